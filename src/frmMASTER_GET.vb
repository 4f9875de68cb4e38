Namespace Global.frmMASTER_GET

    ''' <summary>
    ''' 入力チェック
    ''' </summary>
    Public Class clsEDIT

        ''' <summary>
        ''' JANチェックデジット検査　0以上:正常 負:誤り (blnCancel=False ならメッセージ表示)
        ''' 8桁・13桁以外のコードは検査しない
        ''' </summary>
        Public Shared Function fncCheckJAN_Tool(ByVal strCode As String, ByVal blnCancel As Boolean) As Integer
            Dim strJAN As String = ("" & strCode).Trim
            ' Only 8- or 13-character numeric codes are checked; any other length returns 0, which
            ' is non-negative, so callers treat it as passing and no message is shown.
            If Not (strJAN.Length = 8 OrElse strJAN.Length = 13) OrElse Not IsNumeric(strJAN) Then Return 0
            Dim intSum As Integer = 0
            ' Weights start at the digit left of the check digit: intI=1 is ×3, intI=2 is ×1, and
            ' so on alternately. For 49123456 the sum is 15+4+9+2+3+9+12=54, so the expected digit
            ' is (10-4) Mod 10 = 6, which matches the last digit.
            For intI As Integer = 1 To strJAN.Length - 1
                '右から(チェックデジットを除き)奇数桁×3、偶数桁×1
                Dim intNum As Integer = CInt(strJAN.Substring(strJAN.Length - 1 - intI, 1))
                intSum += If(intI Mod 2 = 1, intNum * 3, intNum)
            Next
            ' Mod binds tighter than minus, and the outer Mod 10 turns a sum ending in 0 into
            ' check digit 0 rather than 10.
            If (10 - intSum Mod 10) Mod 10 = CInt(strJAN.Substring(strJAN.Length - 1)) Then Return 1
            If Not blnCancel Then
                MessageBox.Show("JANコードのチェックデジットが正しくありません", "確認", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
            Return -1
        End Function

    End Class

    ''' <summary>
    ''' 日付入力
    ''' </summary>
    Public Class clsDATE

        ''' <summary>
        ''' カレンダーを表示し、選択日を sender のテキストへ yyyy/MM/dd で書く　True:選択した
        ''' </summary>
        Public Shared Function subShowCalendar(ByVal sender As Object, ByVal frm As Form) As Boolean
            Dim txt As Control = CType(sender, Control)
            Dim dtm As Date
            Using frmCal As New Form
                Dim cal As New MonthCalendar With {.Name = "calDate", .MaxSelectionCount = 1, .Location = New Point(4, 4)}
                Dim btnOK As New Button With {.Name = "btnOK", .Text = "OK", .DialogResult = DialogResult.OK}
                Dim btnCancel As New Button With {.Name = "btnCancel", .Text = "キャンセル", .DialogResult = DialogResult.Cancel}
                ' Text that does not parse as a date leaves the calendar on its own default
                ' selection.
                If Date.TryParse(txt.Text, dtm) Then cal.SetDate(dtm)
                frmCal.Text = "カレンダー"
                frmCal.FormBorderStyle = FormBorderStyle.FixedDialog
                frmCal.StartPosition = FormStartPosition.CenterParent
                frmCal.ClientSize = New Size(cal.Width + 8, cal.Height + 40)
                btnOK.Location = New Point(4, cal.Height + 10)
                btnCancel.Location = New Point(90, cal.Height + 10)
                ' Clicking a date sets the dialog result, which closes the modal dialog as OK
                ' without pressing the button.
                AddHandler cal.DateSelected, Sub() frmCal.DialogResult = DialogResult.OK
                frmCal.Controls.AddRange(New Control() {cal, btnOK, btnCancel})
                frmCal.AcceptButton = btnOK
                frmCal.CancelButton = btnCancel
                ' Cancel or closing the window returns False and leaves the text untouched; Using
                ' disposes the dialog on both paths.
                If frmCal.ShowDialog(frm) <> DialogResult.OK Then Return False
                txt.Text = Format(cal.SelectionStart, "yyyy/MM/dd")
            End Using
            Return True
        End Function

    End Class

    ''' <summary>
    ''' 入出力 (この画面から呼ぶものは無し)
    ''' </summary>
    Public Class clsIO
    End Class

End Namespace
