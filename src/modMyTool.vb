''' <summary>
''' 共通ツール
''' </summary>
Module modMyTool

#Region "数値変換"
    ''' <summary>
    ''' 文字列の数字部分を Integer に ("2026/12/15"→20261215、""・数字以外→0)
    ''' </summary>
    Public Function fncCheck_CInt(ByVal strText As String) As Integer
        ' A value outside the Integer range makes CInt throw an OverflowException.
        Return CInt(fncCheck_CLng(strText))
    End Function

    Public Function fncCheck_CLng(ByVal strText As String) As Long
        Dim strWork As String = ("" & strText).Replace("/", "").Replace(",", "").Trim
        If strWork = "" OrElse Not IsNumeric(strWork) Then Return 0
        ' Slashes and commas are removed first, and any fraction is truncated toward zero:
        ' "1,234.9" gives 1234 and "-3.7" gives -3.
        Return CLng(Fix(CDec(strWork)))
    End Function
#End Region

#Region "プリンタ"
    ''' <summary>
    ''' 指定プリンタが在ればその名前、無ければ既定のプリンタ名
    ''' </summary>
    Public Function fncCheckPrinter(ByVal strName As String) As String
        Try
            For Each strPrn As String In System.Drawing.Printing.PrinterSettings.InstalledPrinters
                If strPrn = strName Then Return strName
            Next
            Dim strDefault As String = New System.Drawing.Printing.PrinterSettings().PrinterName
            If strDefault <> "" Then Return strDefault
        Catch ex As Exception
        End Try
        ' Reached when no printer is installed, the default name is empty, or reading the printers
        ' throws.
        Return "プリンタがありません"
    End Function
#End Region

End Module
