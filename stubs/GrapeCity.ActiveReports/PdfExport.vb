' 帳票エンジンの簡易代替実装（このプロジェクト用に書いた動作する代用品。ベンダーのコードは含まない）
' Plain stand-in for the report engine, written for this project (no vendor code).
' PDF 出力：ページの文字を最小限の PDF 1.4 (ASCII、非ASCIIは \uXXXX) で書き、同じ文字を <file>.txt (UTF-8) にも書く。

Namespace GrapeCity.ActiveReports.Export.Pdf.Section

    Public Class PdfExport

        Private Const C_WIDTH As Integer = 842      'A4 横
        Private Const C_HEIGHT As Integer = 595
        Private Const C_FONT As Integer = 8
        Private Const C_LEAD As Integer = 11

        Public Sub Export(ByVal document As GrapeCity.ActiveReports.Document, ByVal fileName As String)
            Dim strDir As String = Path.GetDirectoryName(Path.GetFullPath(fileName))
            Directory.CreateDirectory(strDir)

            Dim lstObj As New List(Of String)     '1番から順のオブジェクト本体
            Dim intPages As Integer = Math.Max(1, document.Pages.Count)
            ' 1:Catalog 2:Pages 3:Font 以降 ページ毎に Page, Contents
            lstObj.Add("<< /Type /Catalog /Pages 2 0 R >>")
            Dim sbKids As New StringBuilder()
            For intP As Integer = 0 To intPages - 1
                sbKids.Append((4 + intP * 2).ToString() & " 0 R ")
            Next
            lstObj.Add("<< /Type /Pages /Kids [" & sbKids.ToString().Trim() & "] /Count " & intPages.ToString() & " >>")
            lstObj.Add("<< /Type /Font /Subtype /Type1 /BaseFont /Courier /Encoding /WinAnsiEncoding >>")
            For intP As Integer = 0 To intPages - 1
                Dim lstLines As New List(Of String)
                If intP < document.Pages.Count Then lstLines.AddRange(document.Pages(intP).Lines)
                Dim strStream As String = fncContent(lstLines)
                lstObj.Add("<< /Type /Page /Parent 2 0 R /MediaBox [0 0 " & C_WIDTH.ToString() & " " & C_HEIGHT.ToString() &
                           "] /Resources << /Font << /F1 3 0 R >> >> /Contents " & (5 + intP * 2).ToString() & " 0 R >>")
                lstObj.Add("<< /Length " & strStream.Length.ToString() & " >>" & vbLf & "stream" & vbLf & strStream & vbLf & "endstream")
            Next

            ' 全て ASCII なので文字数 = バイト数
            Dim sb As New StringBuilder()
            sb.Append("%PDF-1.4" & vbLf)
            Dim lstOffset As New List(Of Integer)
            For intI As Integer = 0 To lstObj.Count - 1
                lstOffset.Add(sb.Length)
                sb.Append((intI + 1).ToString() & " 0 obj" & vbLf & lstObj(intI) & vbLf & "endobj" & vbLf)
            Next
            Dim intXref As Integer = sb.Length
            sb.Append("xref" & vbLf & "0 " & (lstObj.Count + 1).ToString() & vbLf)
            sb.Append("0000000000 65535 f " & vbLf)
            For Each intOff As Integer In lstOffset
                sb.Append(intOff.ToString("0000000000") & " 00000 n " & vbLf)
            Next
            sb.Append("trailer" & vbLf & "<< /Size " & (lstObj.Count + 1).ToString() & " /Root 1 0 R >>" & vbLf)
            sb.Append("startxref" & vbLf & intXref.ToString() & vbLf & "%%EOF" & vbLf)

            File.WriteAllBytes(fileName, Encoding.ASCII.GetBytes(sb.ToString()))
            ' The UTF-8 .txt copy beside the PDF and the setting of document.LastFile are extras
            ' of this stub; the library's PdfExport writes only the PDF.
            File.WriteAllText(fileName & ".txt", document.ToText("pdf: " & Path.GetFileName(fileName)), New UTF8Encoding(False))
            document.LastFile = fileName
        End Sub

        ''' <summary>1ページの描画命令 (上から1行ずつ)</summary>
        Private Function fncContent(ByVal lstLines As List(Of String)) As String
            Dim sb As New StringBuilder()
            sb.Append("BT /F1 " & C_FONT.ToString() & " Tf " & C_LEAD.ToString() & " TL 28 " & (C_HEIGHT - 36).ToString() & " Td" & vbLf)
            For Each strLine As String In lstLines
                sb.Append("(" & fncEscape(strLine) & ") Tj T*" & vbLf)
            Next
            sb.Append("ET")
            Return sb.ToString()
        End Function

        ''' <summary>PDF 文字列用：( ) \ をエスケープ、非ASCIIは \uXXXX の文字で表す</summary>
        Private Function fncEscape(ByVal strText As String) As String
            Dim sb As New StringBuilder()
            For Each c As Char In strText
                Select Case c
                    Case "("c, ")"c, "\"c
                        sb.Append("\"c).Append(c)
                    Case Else
                        If AscW(c) >= 32 AndAlso AscW(c) < 127 Then
                            sb.Append(c)
                        Else
                            sb.Append("\\u" & AscW(c).ToString("X4"))
                        End If
                End Select
            Next
            Return sb.ToString()
        End Function

    End Class

End Namespace
