''' <summary>
''' 歩積み変更伝票　帳票
''' DataSource は fncMakeNowSQL の結果 (t_budumih 1行 = 1店舗の1明細、行番号順)
''' </summary>
Public Class rptH2554MH
    Inherits GrapeCity.ActiveReports.SectionReport

#Region "定数"
    Private Const C_TITLE As String = "歩積み変更伝票"
    ''' <summary>
    ''' DetailsPerPage is set from this, so each page carries up to 25 detail lines.
    ''' </summary>
    Private Const C_MEISAI_MAX As Integer = 25      '1ページの明細行数
#End Region

#Region "変数"
    Private mdrHead As DataRow = Nothing            '伝票ヘッダー (1行目)
#End Region

    Public Sub New()
        MyBase.New()
        Me.DetailsPerPage = C_MEISAI_MAX
    End Sub

#Region "開始"
    ''' <summary>
    ''' The first data row is kept as the slip header, so every page header shows the same slip even
    ''' when that page begins with a later row.
    ''' </summary>
    Protected Overrides Sub OnReportStart()
        Dim dtb As DataTable = TryCast(Me.DataSource, DataTable)
        If dtb IsNot Nothing AndAlso dtb.Rows.Count > 0 Then
            mdrHead = dtb.Rows(0)
        Else
            ' An empty source, or one that is not a DataTable, leaves no header row, and
            ' OnPageHeader then uses the page's own row.
            mdrHead = Nothing
        End If
    End Sub
#End Region

#Region "ページヘッダー"
    ''' <summary>
    ''' 見出し：伝票番号・処理日付・店舗範囲・対象期間・担当者・備考 (伝票の1行目から)
    ''' </summary>
    Protected Overrides Sub OnPageHeader(ByVal page As GrapeCity.ActiveReports.Page, ByVal row As DataRow)
        ' The two-argument If returns row only when mdrHead is Nothing.
        Dim dr As DataRow = If(mdrHead, row)

        page.AddFields("タイトル", C_TITLE)
        page.AddFields("伝票番号", fncStr(dr("denp")),
                       "処理日付", fncDate(dr("sdate")))
        ' Store codes are padded to five digits, so 12 prints as 00012.
        page.AddFields("店舗範囲", Format(fncInt(dr("tenpo")), "00000") & " " & fncStr(dr("tenponm")) &
                                   " ～ " & Format(fncInt(dr("tenpo2")), "00000") & " " & fncStr(dr("tenponm2")))
        page.AddFields("対象期間", fncDate(dr("tdates")) & " ～ " & fncDate(dr("tdatee")))
        page.AddFields("担当者", Format(fncInt(dr("tanto")), "00000"),
                       "担当者名", fncStr(dr("tantonm")))
        page.AddFields("備考", fncStr(dr("memo")))
        page.AddText(New String("-"c, 40))
    End Sub
#End Region

#Region "明細"
    ''' <summary>
    ''' 明細1行：店舗・区分・コード・名称・％歩積み新旧・％歩積み額新旧・円歩積み新旧
    ''' </summary>
    Protected Overrides Sub OnDetail(ByVal page As GrapeCity.ActiveReports.Page, ByVal row As DataRow)
        Dim intKubn As Integer = fncInt(row("kubn"))
        Dim strKubn As String
        Dim strCode As String

        ' kubn 0 marks a department line that shows the bumon code; any other value is a product
        ' line that shows the JAN.
        If intKubn = 0 Then
            strKubn = "部門"
            strCode = fncStr(row("bumon"))
        Else
            strKubn = "商品"
            strCode = fncStr(row("jan"))
        End If

        ' Amounts and rates go through fncDec, so a null prints as 0.00 rather than blank.
        page.AddFields("行", fncStr(row("gyo")),
                       "店舗", Format(fncInt(row("tenpo")), "00000") & " " & fncStr(row("tenpo_nm")),
                       "区分", strKubn,
                       "コード", strCode,
                       "名称", fncStr(row("nm")),
                       "旧％", fncDec(row("budumip_o")),
                       "新％", fncDec(row("budumip_n")),
                       "旧％額", fncDec(row("budumipkin_o")),
                       "新％額", fncDec(row("budumipkin_n")),
                       "旧円", fncDec(row("budumie_o")),
                       "新円", fncDec(row("budumie_n")))
    End Sub
#End Region

#Region "ページフッター"
    Protected Overrides Sub OnPageFooter(ByVal page As GrapeCity.ActiveReports.Page, ByVal intPageNo As Integer, ByVal intPageCount As Integer)
        page.AddText(New String("-"c, 40))
        page.AddFields("明細", page.DetailCount.ToString & "行",
                       "頁", intPageNo.ToString & " / " & intPageCount.ToString)
    End Sub
#End Region

#Region "編集"
    Private Function fncStr(ByVal obj As Object) As String
        If obj Is Nothing OrElse IsDBNull(obj) Then Return ""
        Return obj.ToString.Trim
    End Function

    Private Function fncInt(ByVal obj As Object) As Integer
        If obj Is Nothing OrElse IsDBNull(obj) Then Return 0
        ' CInt rounds a fractional value to the nearest integer, with halves going to the even
        ' number.
        Return CInt(obj)
    End Function

    ''' <summary>
    ''' 金額・率　小数2桁
    ''' </summary>
    Private Function fncDec(ByVal obj As Object) As String
        If obj Is Nothing OrElse IsDBNull(obj) Then Return "0.00"
        ' Uses thousands separators and two decimals, so 1234.5 prints as 1,234.50.
        Return Format(CDec(obj), "#,##0.00")
    End Function

    ''' <summary>
    ''' yyyyMMdd の数値を yyyy/MM/dd に (0 は空白)
    ''' </summary>
    Private Function fncDate(ByVal obj As Object) As String
        Dim intDate As Integer = fncInt(obj)
        If intDate = 0 Then Return ""
        ' 20261215 prints as 2026/12/15; null and 0 both give an empty string through fncInt.
        Return Format(intDate, "0000/00/00")
    End Function
#End Region

End Class
