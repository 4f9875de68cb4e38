Namespace FrmPassWard

    ''' <summary>
    ''' パスワード入力画面　入力値は mintPassWord
    ''' 共通設定のパスワードと一致した時だけ DialogResult.Yes
    ''' </summary>
    Public Class frmPassW
        Inherits System.Windows.Forms.Form

#Region "変数"
        ''' <summary>
        ''' Reset to -1 each time the form becomes visible and when Cancel is pressed; after OK it
        ''' holds whatever fncCheck_CInt returns for the typed text, so a caller reads it after
        ''' ShowDialog returns.
        ''' </summary>
        Public mintPassWord As Integer
        Private WithEvents txtPass As New System.Windows.Forms.TextBox
        Private WithEvents btnOK As New System.Windows.Forms.Button
        Private WithEvents btnCancel As New System.Windows.Forms.Button
#End Region

        Public Sub New()
            Me.Text = "パスワード入力"
            Me.FormBorderStyle = FormBorderStyle.FixedDialog
            Me.StartPosition = FormStartPosition.CenterScreen
            Me.MaximizeBox = False
            Me.MinimizeBox = False
            Me.ClientSize = New Size(260, 90)
            Dim lbl As New Label With {.Text = "パスワード:", .Location = New Point(10, 14), .AutoSize = True}
            txtPass.Name = "txtPass"
            txtPass.Location = New Point(90, 10)
            txtPass.Width = 150
            txtPass.PasswordChar = "*"c
            ' Typing stops at eight characters, so the comparison in btnOK_Click only ever sees
            ' text of at most that length.
            txtPass.MaxLength = 8
            btnOK.Name = "btnOK"
            btnOK.Text = "OK"
            btnOK.Location = New Point(90, 50)
            btnCancel.Name = "btnCancel"
            btnCancel.Text = "キャンセル"
            btnCancel.Location = New Point(170, 50)
            Me.Controls.AddRange(New Control() {lbl, txtPass, btnOK, btnCancel})
            ' Enter triggers OK and Esc triggers Cancel, so the dialog can be answered from the
            ' keyboard alone.
            Me.AcceptButton = btnOK
            Me.CancelButton = btnCancel
        End Sub

        ''' <summary>
        ''' Hiding the form also raises VisibleChanged, and the early exit keeps that from clearing
        ''' the value the caller is about to read.
        ''' </summary>
        Private Sub frmPassW_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
            If Not Me.Visible Then Exit Sub
            txtPass.Text = ""
            mintPassWord = -1
            txtPass.Focus()
        End Sub

        Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
            mintPassWord = fncCheck_CInt(txtPass.Text)
            ' Blank input is rejected before the comparison, so Yes needs non-empty text equal to
            ' Xmlパスワード; setting DialogResult closes the modal dialog with that result.
            If txtPass.Text <> "" AndAlso txtPass.Text = gobjCommDB.Xml初期設定.Xmlパスワード Then
                Me.DialogResult = DialogResult.Yes
            Else
                Me.DialogResult = DialogResult.No
            End If
        End Sub

        ''' <summary>
        ''' The result is set to -1 before closing, so a cancelled dialog looks the same as one that
        ''' was never answered.
        ''' </summary>
        Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
            mintPassWord = -1
            Me.DialogResult = DialogResult.Cancel
        End Sub

    End Class

End Namespace
