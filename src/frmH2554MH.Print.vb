Imports GrapeCity.ActiveReports.Export.Pdf.Section

Partial Public Class frmH2554MH
    Inherits System.Windows.Forms.Form

#Region "伝票検索画面"
    Private mobjDENP_Get As New frmDENP_GET.mFrmDENP_GET
#End Region

#Region "印刷"
    ''' <summary>
    ''' 画面の伝票を読むSQL (@p0:会社 @p1:伝票番号)
    ''' 商品名は明細の店舗の店別商品から、部門名・担当者名・店舗名を結合　行番号順
    ''' </summary>
    Private Function fncMakeNowSQL() As String
        Dim strSQL As String = ""

        ' Reads every detail row of one slip for the company and slip number that fncPrint passes
        ' as @p0 and @p1. Each row gets its product or department name, its staff name and three
        ' store names, with '' wherever a lookup finds nothing.
        strSQL &= "SELECT h.kaisya, h.sdate, h.denp, h.gyo, h.tenpo, h.tenpo2, h.kubn, h.jan, h.bumon,"
        strSQL &= " h.budumip_o, h.budumipkin_o, h.budumie_o, h.budumip_n, h.budumipkin_n, h.budumie_n,"
        strSQL &= " h.sdkin, h.budumi_flg, h.tanto, h.jikkou, h.tdates, h.tdatee, h.memo,"
        '名称　区分 0:部門名 1:商品名
        strSQL &= " CASE WHEN h.kubn = 0 THEN COALESCE(b.bumonnm, '') ELSE COALESCE(s.nm, '') END AS nm,"
        strSQL &= " COALESCE(t.tantonm, '') AS tantonm,"
        strSQL &= " COALESCE(p.tenponm, '') AS tenpo_nm,"
        '伝票の店舗範囲 (1行目の店舗～店舗2) の名称
        strSQL &= " COALESCE(p1.tenponm, '') AS tenponm,"
        strSQL &= " COALESCE(p2.tenponm, '') AS tenponm2"
        strSQL &= " FROM t_budumih h"
        ' The product join also matches the row's own store, so a JAN that is missing from that
        ' store's products gives an empty name.
        strSQL &= " LEFT JOIN m_syohn s ON s.kaisya = h.kaisya AND s.tenpo = h.tenpo AND s.jan = h.jan"
        strSQL &= " LEFT JOIN m_bumon b ON b.kaisya = h.kaisya AND b.bumoncd = h.bumon"
        strSQL &= " LEFT JOIN m_tanto t ON t.kaisya = h.kaisya AND t.tantocd = h.tanto"
        strSQL &= " LEFT JOIN m_tenpo p ON p.kaisya = h.kaisya AND p.tenpocd = h.tenpo"
        strSQL &= " LEFT JOIN m_tenpo p1 ON p1.kaisya = h.kaisya AND p1.tenpocd ="
        ' The subquery takes the store of the slip's first row, ordered by gyo and then tenpo, so
        ' every row carries the same tenponm. tenponm2 comes from each row's own tenpo2.
        strSQL &= " (SELECT f.tenpo FROM t_budumih f WHERE f.kaisya = h.kaisya AND f.denp = h.denp ORDER BY f.gyo, f.tenpo LIMIT 1)"
        strSQL &= " LEFT JOIN m_tenpo p2 ON p2.kaisya = h.kaisya AND p2.tenpocd = h.tenpo2"
        strSQL &= " WHERE h.kaisya = @p0 AND h.denp = @p1"
        ' The report reads the rows in this order, by line number and then by store.
        strSQL &= " ORDER BY h.gyo, h.tenpo"

        Return strSQL
    End Function

    ''' <summary>
    ''' 伝票印刷　ASPモードは印刷フォルダへPDF、それ以外は lblPrinter のプリンターへ
    ''' </summary>
    ''' <returns>True:印刷済</returns>
    Private Function fncPrint(ByVal objFP As cntFkeyPanel.cntFkeyPanel, ByVal strSQL As String) As Boolean
        Dim dtbPrint As DataTable
        Dim intDenp As Integer
        Dim strFolder As String
        Dim rpt As rptH2554MH = Nothing

        Try
            objFP.mcntFPstrMsg = " 印刷中・・・  しばらくお待ち下さい"
            objFP.cntsubFP_Disp(5)

            '伝票読込
            intDenp = fncCheck_CInt(txtDenp.Text)
            ' The company and slip number fill @p0 and @p1 in that order.
            dtbPrint = gobjCommDB.pfcGetDataTable(strSQL, gintIni会社, intDenp)
            If dtbPrint.Rows.Count = 0 Then
                MessageBox.Show("印刷する伝票データがありません。", "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If

            'プログレスバー (明細行数 + 出力分)
            objFP.mcntFPintPbar(1) = dtbPrint.Rows.Count + 1
            ' The bar's maximum is the row count plus one, so output counts as a final step. For
            ' example, 3 rows give a maximum of 4, and the bar is set to 4 after output.
            objFP.mcntFPintPbar(0) = 0
            objFP.cntsubFP_Disp(6)

            '帳票作成
            rpt = New rptH2554MH
            ' Run raises ProgressChanged on this call, and each event moves the bar's current
            ' value.
            AddHandler rpt.ProgressChanged,
                Sub(intCurrent As Integer, intCount As Integer)
                    objFP.mcntFPintPbar(0) = intCurrent
                    objFP.cntsubFP_Disp(6)
                End Sub
            rpt.DataSource = dtbPrint
            rpt.Run()

            '出力フォルダ (相対はプログラムフォルダから)
            strFolder = "" & gobjCommDB.Xml初期設定.XmlPrintPath
            ' A blank setting falls back to "Print". A relative path is placed under gstrAPL_PATH,
            ' so "Print" becomes a subfolder of the program folder.
            strFolder = strFolder.Trim
            If strFolder = "" Then strFolder = "Print"
            If Not System.IO.Path.IsPathRooted(strFolder) Then
                strFolder = System.IO.Path.Combine(gstrAPL_PATH, strFolder)
            End If
            ' The folder is created before the branch because both the PDF export and Print use
            ' it.
            If Not System.IO.Directory.Exists(strFolder) Then
                System.IO.Directory.CreateDirectory(strFolder)
            End If

            ' A value of 1 writes a PDF named with the program id and slip number, and any other
            ' value prints.
            If gobjCommDB.gintSYS_TYPE = 1 Then
                'ASPモード：PDF出力
                Dim objPdf As New PdfExport
                objPdf.Export(rpt.Document, System.IO.Path.Combine(strFolder, C_PGMID & "_" & intDenp.ToString & ".pdf"))
            Else
                'プリンターへ
                rpt.Document.Print(lblPrinter.Text.Trim, strFolder)
            End If

            objFP.mcntFPintPbar(0) = objFP.mcntFPintPbar(1)
            objFP.cntsubFP_Disp(6)

            objFP.mcntFPstrMsg = " 印刷しました"
            objFP.cntsubFP_Disp(5)

            Return True

        Catch ex As Exception
            ' Any failure, including folder creation or the printer, ends here and returns False.
            MessageBox.Show("印刷に失敗しました" & vbCrLf & ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        Finally
            ' Runs on every exit, including the early return for no rows, where rpt is still
            ' Nothing.
            If rpt IsNot Nothing Then rpt.Dispose()
        End Try
    End Function
#End Region

End Class
