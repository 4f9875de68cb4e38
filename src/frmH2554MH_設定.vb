''' <summary>
''' 画面定義設定 (ヘッダー項目 2～9 の gudt項目Data を編集)
''' 保存で書き戻し DialogResult.Yes、中止は変更なし
''' </summary>
Public Class frmH2554MH_設定
    Inherits System.Windows.Forms.Form

#Region "コントロール"
    Private WithEvents dgv項目 As New DataGridView
    Private WithEvents btn保存 As New Button
    Private WithEvents btn中止 As New Button
#End Region

#Region "定数"
    ''' <summary>
    ''' Header text of the nine grid columns. The save handler reads cells back by position 0 to 8,
    ''' so this order must match both the Rows.Add call and the save loop.
    ''' </summary>
    Private ReadOnly mstrCol() As String = {"名称", "Level", "初期化", "TabIndex", "TabStop", "Focus", "新規値", "Memo1", "Memo2"}
#End Region

    Public Sub New()
        Me.Text = "画面定義設定"
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.ClientSize = New Size(980, 330)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        With dgv項目
            .Name = "dgv項目"
            .Location = New Point(8, 8)
            .Size = New Size(964, 270)
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .RowHeadersVisible = False
            For Each strCol As String In mstrCol
                .Columns.Add(strCol, strCol)
            Next
            ' The name column is 110 px, columns 1 to 6 (Level to 新規値) are 60 px, Memo1 is 300 px
            ' and Memo2 is 120 px.
            .Columns(0).Width = 110
            For intC As Integer = 1 To 6
                .Columns(intC).Width = 60
            Next
            .Columns(7).Width = 300
            .Columns(8).Width = 120
        End With
        btn保存.Name = "btn保存"
        btn保存.Text = "保存"
        btn保存.Location = New Point(780, 290)
        btn中止.Name = "btn中止"
        btn中止.Text = "中止"
        btn中止.Location = New Point(880, 290)
        Me.Controls.AddRange(New Control() {dgv項目, btn保存, btn中止})
        ' Esc clicks btn中止, which returns Cancel without touching gudt項目Data.
        Me.CancelButton = btn中止

        '項目 2～9 を表示
        For intI As Integer = KeyCtrl.店舗 To KeyCtrl.伝票番号
            ' Rows follow KeyCtrl order from 店舗 onward, so grid row n holds item KeyCtrl.店舗 + n.
            With gudt項目Data(intI)
                dgv項目.Rows.Add(.strName, .intLevel, .intInit, .intIndex, .intTabStop, .intFocus, .strNewSet, .strMemo1, .strMemo2)
            End With
        Next
    End Sub

#Region "保存・中止"
    Private Sub btn保存_Click(sender As Object, e As EventArgs) Handles btn保存.Click
        ' EndEdit commits a cell that is still being edited, so its text is included in the save.
        dgv項目.EndEdit()
        For intI As Integer = KeyCtrl.店舗 To KeyCtrl.伝票番号
            With dgv項目.Rows(intI - KeyCtrl.店舗)
                ' Concatenating with "" turns an empty cell's Nothing into "" before the text or
                ' numeric conversion.
                gudt項目Data(intI).strName = "" & .Cells(0).Value
                gudt項目Data(intI).intLevel = fncCheck_CInt("" & .Cells(1).Value)
                gudt項目Data(intI).intInit = fncCheck_CInt("" & .Cells(2).Value)
                gudt項目Data(intI).intIndex = fncCheck_CInt("" & .Cells(3).Value)
                gudt項目Data(intI).intTabStop = fncCheck_CInt("" & .Cells(4).Value)
                gudt項目Data(intI).intFocus = fncCheck_CInt("" & .Cells(5).Value)
                gudt項目Data(intI).strNewSet = "" & .Cells(6).Value
                gudt項目Data(intI).strMemo1 = "" & .Cells(7).Value
                gudt項目Data(intI).strMemo2 = "" & .Cells(8).Value
            End With
        Next
        ' Setting DialogResult closes the modal dialog, and Yes tells the caller the items were
        ' rewritten.
        Me.DialogResult = DialogResult.Yes
    End Sub

    Private Sub btn中止_Click(sender As Object, e As EventArgs) Handles btn中止.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub
#End Region

End Class
