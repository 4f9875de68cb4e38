Imports GrapeCity.Win.MultiRow

''' <summary>
''' 新規伝票 (GAPS 2): 明細入力と F12 登録
''' </summary>
<Collection("UI")>
Public Class NewSlipTests

    ''' <summary>
    ''' F6 から伝票番号 Enter まで (店舗 1～3)
    ''' </summary>
    Friend Shared Function fncNewSlip(ByRef ctlEdit As Control) As frmH2554MH
        ' Leaves the form ready for detail input in new mode, with stores 1 to 3, staff 1, a
        ' January 2027 period, a memo and an empty slip number so that one is assigned.
        Dim frm = fncStartForm()
        Dim ctl As Control = Nothing
        ' Stores the editing control each time the grid starts editing. Waiting for it to be set
        ' tells the caller that the first row's cell is ready.
        AddHandler frm.mrsMeisai.EditingControlShowing, Sub(s, e) ctl = e.Control
        subKey(frm, Keys.F6)
        frm.txtTenpo.Text = "1"
        frm.txtTenpo2.Text = "3"
        frm.txtTanto.Text = "1"
        frm.txtTDateS.Text = "2027/01/01"
        frm.txtTDateE.Text = "2027/01/31"
        frm.txtBiko.Text = "テスト伝票"
        frm.txtDenp.Focus()
        ' The number box is cleared before Enter. The caller then reads the assigned number back
        ' and checks that it is positive.
        frm.txtDenp.Text = ""
        subKey(frm.txtDenp, Keys.Enter)
        subWait(Function() ctl IsNot Nothing)
        ctlEdit = ctl
        Return frm
    End Function

    ''' <summary>
    ''' 編集中のセルに入力して Enter
    ''' </summary>
    Friend Shared Sub subType(ByVal frm As frmH2554MH, ByVal strText As String)
        ' Types into the grid's numeric editing control and runs MoveToNextCell, which commits the
        ' value and moves on as Enter does. Each call leaves the next cell in edit, so calls chain
        ' across a line: kubn, code, BUDUMIP_N, then BUDUMIE_N.
        Dim ctl As Control = frm.mrsMeisai.Controls.OfType(Of NumericUpDownEditingControl).First
        ctl.Text = strText
        SelectionActions.MoveToNextCell.Execute(frm.mrsMeisai)
        ' Pumps messages so that validation, lookups and any message run before the caller checks.
        subPump(20)
    End Sub

    ''' <summary>
    ''' Lines entered once must be stored once per store of the range, numbered in order, with
    ''' deleted lines left out.
    ''' </summary>
    <Fact>
    Public Sub NewSlip_StoresEachLineOncePerStore()
        subRunUI(Sub()
                     Dim ctlEdit As Control = Nothing
                     Dim frm = fncNewSlip(ctlEdit)
                     Try
                         Dim intDenp As Integer = CInt(frm.txtDenp.Text)
                         Assert.True(intDenp > 0)
                         Assert.Equal(1, frm.mrsMeisai.RowCount)
                         Assert.Equal("KUBN", frm.mrsMeisai.CurrentCell.Name)
                         '商品: 名称・変更前歩積み、新％ 5 の額 (1000 → 1050 の差 50)
                         subType(frm, "1")
                         subType(frm, "4901234567894")
                         Assert.Equal("醤油 1L", frm.mrsMeisai(0, "NM").Value)
                         Assert.Equal(2D, CDec(frm.mrsMeisai(0, "BUDUMIP_O").Value))
                         Assert.Equal(5D, CDec(frm.mrsMeisai(0, "BUDUMIE_O").Value))
                         Assert.Equal("BUDUMIP_N", frm.mrsMeisai.CurrentCell.Name)
                         subType(frm, "5")
                         Assert.Equal(50D, CDec(frm.mrsMeisai(0, "BUDUMIPKIN_N").Value))
                         subType(frm, "3")
                         '歩積み設定のない商品は設定するか問う
                         subType(frm, "1")
                         subAnswer(DialogResult.Yes)
                         subType(frm, "4901234000018")
                         Assert.Equal(gstrMsg歩積み設定, glstShown.Last)
                         Assert.Equal("Tシャツ 白 M", frm.mrsMeisai(1, "NM").Value)
                         ' Skips BUDUMIP_N and BUDUMIE_N, leaving them empty, to reach the next
                         ' line.
                         SelectionActions.MoveToNextCell.Execute(frm.mrsMeisai)
                         SelectionActions.MoveToNextCell.Execute(frm.mrsMeisai)
                         '部門
                         subType(frm, "0")
                         subType(frm, "10")
                         Assert.Equal("食品", frm.mrsMeisai(2, "NM").Value)
                         Assert.Equal(2D, CDec(frm.mrsMeisai(2, "BUDUMIP_O").Value))
                         '削除にチェックした行は登録しない
                         SelectionActions.MoveToNextCell.Execute(frm.mrsMeisai)
                         SelectionActions.MoveToNextCell.Execute(frm.mrsMeisai)
                         ' The 8-digit JAN is entered on row 3 and its delete box is ticked. The
                         ' five rows are the four lines plus the empty one.
                         subType(frm, "1")
                         subType(frm, "49123456")
                         ChangeSlipTests.subClickCheck(frm, 3)
                         Assert.Equal(5, frm.mrsMeisai.RowCount)
                         'F12: 確認 はい、印刷 いいえ
                         subAnswer(DialogResult.Yes, DialogResult.No)
                         subKey(frm, Keys.F12)
                         Assert.Equal("伝票番号 :   " & intDenp & " を新規登録しました。", frm.CntFP.mcntFPstrMsg)
                         Dim dtb = fncQuery("SELECT * FROM t_budumih WHERE kaisya = 1 AND denp = @p0 ORDER BY gyo", intDenp)
                         ' Three kept lines times stores 1 to 3 make nine rows, numbered 1 to 9
                         ' without gaps.
                         Assert.Equal(9, dtb.Rows.Count)
                         Assert.Equal(Enumerable.Range(1, 9), dtb.Rows.Cast(Of DataRow).Select(Function(r) CInt(r("gyo"))))
                         For Each intTenpo As Integer In {1, 2, 3}
                             Assert.Equal(3, dtb.Select("tenpo = " & intTenpo).Length)
                         Next
                         ' The store 2 copy carries the same values as the line entered once.
                         Dim drJan = dtb.Select("jan = 4901234567894 AND tenpo = 2")(0)
                         Assert.Equal(5D, CDec(drJan("budumip_n")))
                         Assert.Equal(50D, CDec(drJan("budumipkin_n")))
                         Assert.Equal(3D, CDec(drJan("budumie_n")))
                         Assert.Equal(1, CInt(dtb.Select("jan = 4901234000018")(0)("budumi_flg")))
                         Assert.Equal(3, dtb.Select("kubn = 0 AND bumon = 10").Length)
                         Assert.Empty(dtb.Select("jan = 49123456"))
                         For Each dr As DataRow In dtb.Rows
                             Assert.Equal(20270101, CInt(dr("tdates")))
                             Assert.Equal(20270131, CInt(dr("tdatee")))
                             Assert.Equal(1, CInt(dr("tanto")))
                             Assert.Equal(If(CInt(dr("gyo")) = 1, "テスト伝票", ""), dr("memo").ToString)
                         Next
                         '同じ番号の新規は断る
                         glstShown.Clear()
                         frm.txtDenp.Text = intDenp.ToString
                         subKey(frm.txtDenp, Keys.Enter)
                         Assert.Equal("既にこの伝票はあります。 処理を中止します。", glstShown.Last)
                     Finally
                         frm.Close()
                     End Try
                 End Sub)
    End Sub

    ''' <summary>
    ''' A declined rebate question at F12 stores nothing. A second F12 with Yes answered for each
    ''' store stores the slip.
    ''' </summary>
    <Fact>
    Public Sub RebateQuestionDeclinedAtF12_NextF12StoresTheSlip()
        subRunUI(Sub()
                     Dim ctlEdit As Control = Nothing
                     Dim frm = fncNewSlip(ctlEdit)
                     Try
                         Dim intDenp As Integer = CInt(frm.txtDenp.Text)
                         subType(frm, "1")
                         subType(frm, "4901234567894")
                         subType(frm, "5")
                         '季節 秋冬: 歩積み設定の無い セーター 白 M
                         subAnswer(Sub(f)
                                       CType(f.Controls.Find("cboKisetu", True)(0), ComboBox).SelectedIndex = 1
                                       SearchPrintTests.subTickAll(f)
                                   End Sub)
                         subKey(frm, Keys.F4)
                         '確認 はい、2行目の問いに いいえ: 登録しない
                         subAnswer(DialogResult.Yes, DialogResult.No)
                         subKey(frm, Keys.F12)
                         Assert.Equal("実行時のデータチェックで失敗しました。 処理を中止します。", glstShown.Last)
                         Assert.Equal(0, fncQuery("SELECT * FROM t_budumih WHERE denp = @p0", intDenp).Rows.Count)
                         '再度 F12: 確認と問い (店ごと) に はい、印刷 いいえ
                         subAnswer(DialogResult.Yes, DialogResult.Yes, DialogResult.Yes, DialogResult.Yes, DialogResult.No)
                         subKey(frm, Keys.F12)
                         Assert.Equal("伝票番号 :   " & intDenp & " を新規登録しました。", frm.CntFP.mcntFPstrMsg)
                         Dim dtb = fncQuery("SELECT gyo FROM t_budumih WHERE denp = @p0 ORDER BY gyo", intDenp)
                         Assert.Equal(Enumerable.Range(1, 6), dtb.Rows.Cast(Of DataRow).Select(Function(r) CInt(r("gyo"))))
                     Finally
                         frm.Close()
                     End Try
                 End Sub)
    End Sub

    ''' <summary>
    ''' Wrong codes are refused with a message, and the cursor stays on CODE.
    ''' </summary>
    <Fact>
    Public Sub DetailCodes_AreRefusedWhenWrong()
        subRunUI(Sub()
                     Dim ctlEdit As Control = Nothing
                     Dim frm = fncNewSlip(ctlEdit)
                     Try
                         subType(frm, "1")
                         'チェックデジット誤り
                         subType(frm, "4901234567890")
                         Assert.Equal("JANコードのチェックデジットが正しくありません", glstShown.Last)
                         Assert.Equal("CODE", frm.mrsMeisai.CurrentCell.Name)
                         '未登録の商品
                         subType(frm, "4901234999992")
                         Assert.Equal(gstrMsg商品未登録, glstShown.Last)
                         Assert.Equal("CODE", frm.mrsMeisai.CurrentCell.Name)
                         '削除日のある商品も未登録
                         subType(frm, "4901234000056")
                         Assert.Equal(gstrMsg商品未登録, glstShown.Last)
                         '歩積み設定を断ると入らない
                         subAnswer(DialogResult.No)
                         subType(frm, "4901234000032")
                         Assert.Equal(gstrMsg歩積み設定, glstShown.Last)
                         Assert.Equal("CODE", frm.mrsMeisai.CurrentCell.Name)
                         Assert.Equal(1, frm.mrsMeisai.RowCount)
                         '8桁JAN
                         subType(frm, "49123456")
                         Assert.Equal("ガム", frm.mrsMeisai(0, "NM").Value)
                         '未登録の部門
                         SelectionActions.MoveToNextCell.Execute(frm.mrsMeisai)
                         SelectionActions.MoveToNextCell.Execute(frm.mrsMeisai)
                         subType(frm, "0")
                         subType(frm, "99")
                         Assert.Equal(gstrMsg部門未登録, glstShown.Last)
                         Assert.Equal("CODE", frm.mrsMeisai.CurrentCell.Name)
                     Finally
                         frm.Close()
                     End Try
                 End Sub)
    End Sub

End Class
