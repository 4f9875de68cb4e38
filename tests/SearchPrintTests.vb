''' <summary>
''' 品番・季節検索 (GAPS 8)、印刷 (GAPS 9)、画面定義設定 (GAPS 11)
''' </summary>
<Collection("UI")>
Public Class SearchPrintTests

    ''' <summary>
    ''' 検索画面で全行にチェックして OK
    ''' </summary>
    Friend Shared Sub subTickAll(ByVal f As Form)
        ' Find with True searches nested controls too, and (0) throws if the control is missing.
        ' Every row is ticked before OK, so the calling screen receives all search results.
        Dim dgv = CType(f.Controls.Find("dgvJanList", True)(0), DataGridView)
        For Each row As DataGridViewRow In dgv.Rows
            row.Cells("chkSelect").Value = True
        Next
        CType(f.Controls.Find("btnOK", True)(0), Button).PerformClick()
    End Sub

    <Fact>
    Public Sub F5AndF4_AppendTheTickedProducts()
        subRunUI(Sub()
                     Dim ctlEdit As Control = Nothing
                     ' fncNewSlip gives a form in new-slip mode that already holds one detail row,
                     ' as the first RowCount check shows.
                     Dim frm = NewSlipTests.fncNewSlip(ctlEdit)
                     Try
                         Dim intDenp As Integer = CInt(frm.txtDenp.Text)
                         '取消は何も足さない
                         subKey(frm, Keys.F5)
                         Assert.Equal(1, frm.mrsMeisai.RowCount)
                         ' This queued action runs inside the modal search screen: it searches by
                         ' 品番 and ticks every hit. After it, the detail grows from 1 to 3 rows.
                         subAnswer(Sub(f)
                                       f.Controls.Find("txtHinban", True)(0).Text = "TS-100"
                                       CType(f.Controls.Find("btnFind", True)(0), Button).PerformClick()
                                       subTickAll(f)
                                   End Sub)
                         subKey(frm, Keys.F5)
                         Assert.Equal(3, frm.mrsMeisai.RowCount)
                         Assert.Equal("Tシャツ 白 M", frm.mrsMeisai(0, "NM").Value)
                         Assert.Equal(3D, CDec(frm.mrsMeisai(1, "BUDUMIP_O").Value))
                         ' Choosing the second season entry and ticking all makes F4 add one row
                         ' (3 to 4). The new row lands at index 2, behind the two T-shirt rows.
                         ' Input focus is then expected in the BUDUMIP_N column of the grid.
                         subAnswer(Sub(f)
                                       CType(f.Controls.Find("cboKisetu", True)(0), ComboBox).SelectedIndex = 1
                                       subTickAll(f)
                                   End Sub)
                         subKey(frm, Keys.F4)
                         Assert.Equal(4, frm.mrsMeisai.RowCount)
                         Assert.Equal("セーター 白 M", frm.mrsMeisai(2, "NM").Value)
                         Assert.Equal("BUDUMIP_N", frm.mrsMeisai.CurrentCell.Name)
                         '確認、歩積み設定の無い商品の問い (店ごと)、印刷する
                         subAnswer(Enumerable.Repeat(DialogResult.Yes, 8).ToArray)
                         subKey(frm, Keys.F12)
                         ' glstShown.Last is the text of the most recent modal dialog, so this
                         ' checks that printing was the last question asked.
                         Assert.Equal("伝票を印刷しますか？　", glstShown.Last)
                         ' Printing writes .txt files under the Print folder. One of them must
                         ' carry this slip's number in the "伝票番号 = n |" form.
                         Assert.Contains(IO.Directory.GetFiles(IO.Path.Combine(gstrOutDir, "Print"), "*.txt"),
                                         Function(f) IO.File.ReadAllText(f).Contains("伝票番号 = " & intDenp & " |"))
                         ' The saved slip is read back from the test database. Nine rows are
                         ' stored, and three of them share one JAN, so a single detail row is
                         ' saved as several t_budumih rows.
                         Dim dtb = fncQuery("SELECT jan FROM t_budumih WHERE denp = @p0", intDenp)
                         Assert.Equal(9, dtb.Rows.Count)
                         Assert.Equal(3, dtb.Select("jan = 4901234000032").Length)
                     Finally
                         ' Closing in Finally stops a failed assertion from leaving the form open
                         ' on the shared UI thread for the next test.
                         frm.Close()
                     End Try
                 End Sub)
    End Sub

    <Fact>
    Public Sub F9_PrintsTheSlipShownAndAspModeWritesPdf()
        subRunUI(Sub()
                     ' fncStoredSlip supplies the number of a slip that already exists in the
                     ' database.
                     Dim intDenp As Integer = ChangeSlipTests.fncStoredSlip()
                     Dim strFolder As String = IO.Path.Combine(gstrOutDir, "Print")
                     ' Deleting the Print folder first makes the later count of exactly two .txt
                     ' files refer only to this test's printouts.
                     If IO.Directory.Exists(strFolder) Then IO.Directory.Delete(strFolder, True)
                     ' The same steps run once with gintSYS_TYPE 0 and once with 1. The flag at
                     ' index 17 of mcntFPintF_FUNC is expected to be set only in type 0.
                     For Each intType As Integer In {0, 1}
                         gobjCommDB.gintSYS_TYPE = intType
                         Dim frm = fncStartForm()
                         Try
                             Assert.Equal(intType = 0, frm.CntFP.mcntFPintF_FUNC(17))
                             ' F9 is pressed before any slip is shown, which must give the "search
                             ' and show first" message. It is pressed again only after the slip
                             ' number is entered and Enter loads it.
                             subKey(frm, Keys.F7)
                             subKey(frm, Keys.F3)
                             subKey(frm, Keys.F9)
                             Assert.Equal("印刷する伝票データを検索、選択し、 表示してから行います。", glstShown.Last)
                             frm.txtDenp.Focus()
                             frm.txtDenp.Text = intDenp.ToString
                             subKey(frm.txtDenp, Keys.Enter)
                             subKey(frm, Keys.F9)
                         Finally
                             frm.Close()
                         End Try
                     Next
                     ' gintSYS_TYPE is put back to 0 so later tests run in the default mode.
                     gobjCommDB.gintSYS_TYPE = 0
                     Dim strFiles = IO.Directory.GetFiles(strFolder, "*.txt")
                     ' Each of the two passes yields one .txt printout, and the folder must also
                     ' hold a PDF named after the program ID and slip number.
                     Assert.Equal(2, strFiles.Length)
                     Assert.True(IO.File.Exists(IO.Path.Combine(strFolder, "H2554MH_" & intDenp & ".pdf")))
                     For Each strFile As String In strFiles
                         Dim strText As String = IO.File.ReadAllText(strFile)
                         ' Every printout must contain the slip number, date, both store names,
                         ' product, category and JAN, plus the 商品 and 部門 captions.
                         For Each strPart As String In {intDenp.ToString, "2026/12/01", "本店", "駅前店", "醤油 1L", "食品", "4901234567894", "商品", "部門"}
                             Assert.Contains(strPart, strText)
                         Next
                     Next
                 End Sub)
    End Sub

    <Fact>
    Public Sub ShiftF5_EditsTheScreenDefinition()
        subRunUI(Sub()
                     ' The screen definition file is read first so Finally can write it back,
                     ' because the test saves changes into it.
                     Dim strFile As String = IO.Path.Combine(gstrOutDir, "INI", "H2554MH_歩積み変更入力.xml")
                     Dim strOrg As String = IO.File.ReadAllText(strFile)
                     Dim frm = fncStartForm()
                     Try
                         '中止は変えない
                         subKey(frm, Keys.ShiftKey)
                         subKey(frm, Keys.F5)
                         Assert.Equal(strOrg, IO.File.ReadAllText(strFile))
                         '備考 Level 0、担当者 Memo1 を変えて保存
                         subAnswer(Sub(f)
                                       Dim dgv = CType(f.Controls.Find("dgv項目", True)(0), DataGridView)
                                       ' Grid rows are addressed by the KeyCtrl value minus 2.
                                       ' Column 1 is set to level 0 for 備考, and column 7 gets the
                                       ' guide text for 担当者. Saving then rewrites the XML file.
                                       dgv.Rows(KeyCtrl.備考 - 2).Cells(1).Value = "0"
                                       dgv.Rows(KeyCtrl.担当者 - 2).Cells(7).Value = "担当者の案内"
                                       CType(f.Controls.Find("btn保存", True)(0), Button).PerformClick()
                                   End Sub)
                         subKey(frm, Keys.ShiftKey)
                         subKey(frm, Keys.F5)
                         ' A 備考 level of 0 is expected to hide txtBiko at once, without restarting
                         ' the screen.
                         Assert.False(frm.txtBiko.Visible)
                         ' Focus events run only while messages are pumped. After subPump, the
                         ' function-key panel's message shows the 担当者 guide text.
                         frm.txtTanto.Focus()
                         subPump()
                         Assert.Equal("担当者の案内", frm.CntFP.mcntFPstrMsg)
                         frm.Close()
                         '再起動後も
                         Assert.Contains("備考：,0000,", IO.File.ReadAllText(strFile))
                         frm = fncStartForm()
                         Assert.False(frm.txtBiko.Visible)
                     Finally
                         frm.Close()
                         ' The original definition is restored even on failure, so other tests see
                         ' the unmodified screen.
                         IO.File.WriteAllText(strFile, strOrg)
                     End Try
                 End Sub)
    End Sub

End Class
