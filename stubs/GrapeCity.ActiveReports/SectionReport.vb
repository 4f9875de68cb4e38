' 帳票エンジンの簡易代替実装（このプロジェクト用に書いた動作する代用品。ベンダーのコードは含まない）
' Plain stand-in for the report engine, written for this project (no vendor code).
' 帳票の基底クラス：データ行ごとにページを作り、派生帳票が項目 (名称 = 値) を書き込む。

Namespace GrapeCity.ActiveReports

    ''' <summary>
    ''' 帳票の基底。DataSource (DataTable) の行ごとに OnDetail を呼び、
    ''' DetailsPerPage 行ごとに改ページして OnPageHeader / OnPageFooter を呼ぶ。
    ''' </summary>
    Public Class SectionReport
        Implements IDisposable

        Public Property DataSource As Object
        ''' <summary>
        ''' Pages break after this many detail rows, with a minimum of one; ActiveReports itself
        ''' breaks pages by section heights and the paper size.
        ''' </summary>
        Public Property DetailsPerPage As Integer = 25
        Public ReadOnly Property Document As New Document()

        ''' <summary>明細1行を作るごとに (現在行, 全行数)</summary>
        Public Event ProgressChanged(ByVal intCurrent As Integer, ByVal intCount As Integer)

        Public Sub Run()
            Document.Pages.Clear()
            Dim dtb As DataTable = fncTable()
            OnReportStart()
            Dim page As Page = Nothing
            For intI As Integer = 0 To dtb.Rows.Count - 1
                If page Is Nothing OrElse page.DetailCount >= Math.Max(1, DetailsPerPage) Then
                    page = New Page()
                    Document.Pages.Add(page)
                    OnPageHeader(page, dtb.Rows(intI))
                End If
                OnDetail(page, dtb.Rows(intI))
                page.DetailCount += 1
                RaiseEvent ProgressChanged(intI + 1, dtb.Rows.Count)
            Next
            For intP As Integer = 0 To Document.Pages.Count - 1
                OnPageFooter(Document.Pages(intP), intP + 1, Document.Pages.Count)
            Next
            OnReportEnd()
        End Sub

        Private Function fncTable() As DataTable
            If DataSource Is Nothing Then Return New DataTable()
            If TypeOf DataSource Is DataTable Then Return DirectCast(DataSource, DataTable)
            If TypeOf DataSource Is DataView Then Return DirectCast(DataSource, DataView).ToTable()
            If TypeOf DataSource Is DataSet AndAlso DirectCast(DataSource, DataSet).Tables.Count > 0 Then
                Return DirectCast(DataSource, DataSet).Tables(0)
            End If
            ' Only a DataTable, a DataView or a DataSet's first table can be bound here, and
            ' anything else throws; ActiveReports also binds other sources such as object lists
            ' and data readers.
            Throw New ArgumentException("DataSource must be a DataTable, DataView or DataSet.")
        End Function

        Protected Overridable Sub OnReportStart()
        End Sub

        Protected Overridable Sub OnPageHeader(ByVal page As Page, ByVal row As DataRow)
        End Sub

        Protected Overridable Sub OnDetail(ByVal page As Page, ByVal row As DataRow)
        End Sub

        Protected Overridable Sub OnPageFooter(ByVal page As Page, ByVal intPageNo As Integer, ByVal intPageCount As Integer)
        End Sub

        Protected Overridable Sub OnReportEnd()
        End Sub

        Public Overridable Sub Dispose() Implements IDisposable.Dispose
        End Sub

    End Class

    ''' <summary>1ページ：行の並び (各行は「名称 = 値」を " | " で繋いだもの)</summary>
    Public Class Page
        Public ReadOnly Property Lines As New List(Of String)
        Public Property DetailCount As Integer

        ''' <summary>名称と値を交互に渡して1行を追加</summary>
        Public Sub AddFields(ByVal ParamArray objNameValue() As Object)
            Dim lst As New List(Of String)
            For intI As Integer = 0 To objNameValue.Length - 1 Step 2
                Dim objV As Object = If(intI + 1 < objNameValue.Length, objNameValue(intI + 1), "")
                lst.Add(CStr(objNameValue(intI)) & " = " & If(objV Is Nothing OrElse IsDBNull(objV), "", objV.ToString()))
            Next
            Lines.Add(String.Join(" | ", lst))
        End Sub

        Public Sub AddText(ByVal strText As String)
            Lines.Add(strText)
        End Sub
    End Class

    ''' <summary>帳票の出来上がり (ページの並び)。印刷は出力フォルダへのテキストファイル書出し。</summary>
    Public Class Document
        Public ReadOnly Property Pages As New List(Of Page)
        Public Property PrinterName As String = ""
        Public Property OutputFolder As String = ""
        ''' <summary>最後に書き出したファイル</summary>
        Public Property LastFile As String = ""

        ''' <summary>全ページの文字 (1ページごとに区切り行)</summary>
        Public Function ToText(ByVal strHead As String) As String
            Dim sb As New StringBuilder()
            sb.AppendLine("# " & strHead)
            sb.AppendLine("# pages: " & Pages.Count.ToString())
            For intP As Integer = 0 To Pages.Count - 1
                sb.AppendLine("--- page " & (intP + 1).ToString() & " / " & Pages.Count.ToString() & " ---")
                For Each strLine As String In Pages(intP).Lines
                    sb.AppendLine(strLine)
                Next
            Next
            Return sb.ToString()
        End Function

        ''' <summary>指定プリンター名で印刷：OutputFolder\プリンター名_yyyyMMddHHmmssfff.txt を書く</summary>
        Public Function Print(ByVal strPrinter As String, ByVal strFolder As String) As String
            PrinterName = If(strPrinter, "")
            OutputFolder = If(strFolder, "")
            Return Print()
        End Function

        ''' <summary>
        ''' Nothing is sent to a printer in this stub: the pages are written as UTF-8 text to a new
        ''' file, whereas ActiveReports prints the document.
        ''' </summary>
        Public Function Print() As String
            Dim strFolder As String = If(OutputFolder = "", Environment.CurrentDirectory, OutputFolder)
            Directory.CreateDirectory(strFolder)
            Dim strName As String = If(PrinterName.Trim() = "", "printer", PrinterName.Trim())
            For Each c As Char In Path.GetInvalidFileNameChars()
                strName = strName.Replace(c, "_"c)
            Next
            LastFile = Path.Combine(strFolder, strName & "_" & DateTime.Now.ToString("yyyyMMddHHmmssfff") & ".txt")
            File.WriteAllText(LastFile, ToText("printer: " & PrinterName), New UTF8Encoding(False))
            Return LastFile
        End Function
    End Class

End Namespace
