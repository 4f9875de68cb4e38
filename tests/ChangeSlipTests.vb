Imports GrapeCity.Win.MultiRow

''' <summary>
''' 伝票の変更・削除・検索 (GAPS 3, 4, 5)
''' </summary>
<Collection("UI")>
Public Class ChangeSlipTests

    ''' <summary>
    ''' 店舗 1～2 に 商品 4901234567894 (行1,2) と 部門 10 (行3,4) の伝票を置く
    ''' </summary>
    Friend Shared Function fncStoredSlip(Optional ByVal intJikkou As Integer = 0) As Integer
        ' Takes the slip number from the sequence, so each call stores under a fresh number and
        ' the tests do not collide with one another.
        Dim intDenp As Integer = CInt(fncQuery("SELECT nextval('budumih_seq')").Rows(0)(0))
        ' Every column except the parameters is fixed: sale amount 1000, old rate 2 with amount 20
        ' and BUDUMIE 5, new rate 3 with amount 30 and BUDUMIE 6, and period 20270101 to 20270131.
        ' The tests read these back as displayed values, such as the new rate 3 on the second grid
        ' row and the end date 2027/01/31.
        Dim strSQL As String = "INSERT INTO t_budumih (kaisya, sdate, denp, gyo, tenpo, tenpo2, kubn, jan, bumon, budumip_o," &
            " budumipkin_o, budumie_o, budumip_n, budumipkin_n, budumie_n, sdkin, budumi_flg, tanto, jikkou, tdates, tdatee, memo)" &
            " VALUES (1, 20261201, @p0, @p1, @p2, 2, @p3, @p4, @p5, 2, 20, 5, 3, 30, 6, 1000, 1, 1, @p6, 20270101, 20270131, @p7)"
        For intGyo As Integer = 1 To 4
            Dim blnSyohn As Boolean = intGyo <= 2
            fncQuery(strSQL & " RETURNING gyo", intDenp, intGyo, 2 - intGyo Mod 2, If(blnSyohn, 1, 0),
                     If(blnSyohn, 4901234567894L, 0L), If(blnSyohn, 10, 10), intJikkou, If(intGyo = 1, "メモ", ""))
        Next
        Return intDenp
    End Function

    ''' <summary>
    ''' Clicks a grid row by calling the protected OnMouseDown directly. The y coordinate steps 40
    ''' per row from 48 and adds 20, so row 1 is clicked at y 108. Callers expect this click to
    ''' toggle that row's chkDelete cell.
    ''' </summary>
    Friend Shared Sub subClickCheck(ByVal frm As frmH2554MH, ByVal intRow As Integer)
        subInvoke(frm.mrsMeisai, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 961, 48 + intRow * 40 + 20, 0))
        ' Lets the form handle the click before the caller reads the cell.
        subPump(20)
    End Sub

    ''' <summary>
    ''' Loads a slip the way a user does. The number goes into txtDenp, which gets the focus first
    ''' so that it handles the Enter key.
    ''' </summary>
    Private Shared Sub subReadSlip(ByVal frm As frmH2554MH, ByVal intDenp As Integer)
        frm.txtDenp.Focus()
        frm.txtDenp.Text = intDenp.ToString
        subKey(frm.txtDenp, Keys.Enter)
    End Sub

    ''' <summary>
    ''' In change mode (F7) the form must load all four stored lines, edit one, drop one and add
    ''' one. F12 must then store the kept lines under their old numbers and the new ones after them.
    ''' </summary>
    <Fact>
    Public Sub ChangeSlip_UpdatesKeptDeletedAndNewLines()
        subRunUI(Sub()
                     Dim intDenp As Integer = fncStoredSlip()
                     Dim frm = fncStartForm()
                     Try
                         subKey(frm, Keys.F7)
                         Assert.Equal(gstr変更処理, frm.lbl処理区分.Text)
                         subReadSlip(frm, intDenp)
                         ' Five rows: the four stored lines one by one (products in rows 0 and 1,
                         ' the department in rows 2 and 3), plus one empty row for input.
                         Assert.Equal(5, frm.mrsMeisai.RowCount)
                         Assert.Equal("醤油 1L", frm.mrsMeisai(0, "NM").Value)
                         Assert.Equal("食品", frm.mrsMeisai(2, "NM").Value)
                         Assert.Equal(3D, CDec(frm.mrsMeisai(1, "BUDUMIP_N").Value))
                         ' Stores 1 and 2 come back as the zero-padded range 00001 to 00002, and
                         ' the integer end date 20270131 comes back as 2027/01/31.
                         Assert.Equal("00001", frm.txtTenpo.Text)
                         Assert.Equal("00002", frm.txtTenpo2.Text)
                         Assert.Equal("2027/01/31", frm.txtTDateE.Text)
                         Assert.Equal("メモ", frm.txtBiko.Text)
                         Assert.Equal("山田 太郎", frm.lblTantoNM.Text)
                         ' Once a slip is read, the number box and the store box are locked.
                         Assert.False(frm.txtDenp.Enabled Or frm.txtTenpo.Enabled)
                         '1行目の新％を変え、2行目を削除、商品行を追加
                         frm.mrsMeisai.CurrentCellPosition = New CellPosition(0, "BUDUMIP_N")
                         NewSlipTests.subType(frm, "7")
                         Assert.Equal(70D, CDec(frm.mrsMeisai(0, "BUDUMIPKIN_N").Value))
                         subClickCheck(frm, 1)
                         Assert.Equal(1, CInt(frm.mrsMeisai(1, "chkDelete").Value))
                         ' Row 4 is the empty row. It gets kubn 1, a JAN, then new rate 4, and
                         ' subType moves to the next cell after each value.
                         frm.mrsMeisai.CurrentCellPosition = New CellPosition(4, "KUBN")
                         NewSlipTests.subType(frm, "1")
                         NewSlipTests.subType(frm, "4901234000049")
                         NewSlipTests.subType(frm, "4")
                         ' Registered before F12 so that its confirmation is answered Yes.
                         subAnswer(DialogResult.Yes)
                         subKey(frm, Keys.F12)
                         Assert.Equal("伝票番号 :   " & intDenp & " を変更登録しました。", frm.CntFP.mcntFPstrMsg)
                         Dim dtb = fncQuery("SELECT * FROM t_budumih WHERE denp = @p0 ORDER BY gyo", intDenp)
                         Assert.Equal({1, 3, 4, 5, 6}, dtb.Rows.Cast(Of DataRow).Select(Function(r) CInt(r("gyo"))).ToArray)
                         Assert.Equal(7D, CDec(dtb.Rows(0)("budumip_n")))
                         Assert.Equal(70D, CDec(dtb.Rows(0)("budumipkin_n")))
                         Assert.Equal("メモ", dtb.Rows(0)("memo"))
                         Assert.Equal(3D, CDec(dtb.Rows(1)("budumip_n")))
                         ' Both new rows hold the new JAN and rate 4.
                         For Each dr As DataRow In dtb.Select("gyo >= 5")
                             Assert.Equal(4901234000049L, CLng(dr("jan")))
                             Assert.Equal(4D, CDec(dr("budumip_n")))
                         Next
                         ' The new rows are numbered in store order, with store 1 before store 2.
                         Assert.Equal({1, 2}, dtb.Select("gyo >= 5").Select(Function(r) CInt(r("tenpo"))).ToArray)
                     Finally
                         ' Closed in Finally so that a failed assertion does not leave the form
                         ' open for the next test.
                         frm.Close()
                     End Try
                 End Sub)
    End Sub

    ''' <summary>
    ''' A slip with jikkou 1 is shown but locked. F3 clears it, and the next slip that is read can
    ''' be changed.
    ''' </summary>
    <Fact>
    Public Sub ExecutedSlip_IsShownReadOnlyUntilTheNextSlip()
        subRunUI(Sub()
                     Dim intDenp As Integer = fncStoredSlip(1)
                     Dim frm = fncStartForm()
                     Try
                         subKey(frm, Keys.F7)
                         subReadSlip(frm, intDenp)
                         ' The locked slip still loads all five rows, but the grid is disabled and
                         ' F12 is not offered.
                         Assert.Contains("実行済のデータは編集出来ません。", glstShown)
                         Assert.Equal(5, frm.mrsMeisai.RowCount)
                         Assert.False(frm.mrsMeisai.Enabled)
                         Assert.False(frm.CntFP.mcntFPintF_FUNC(12))
                         'F3 の後の伝票は変更できる
                         Dim intDenpA As Integer = fncStoredSlip()
                         ' F3 comes before the read, so the lock from the executed slip is gone
                         ' when the second slip loads.
                         subKey(frm, Keys.F3)
                         subReadSlip(frm, intDenpA)
                         frm.mrsMeisai.CurrentCellPosition = New CellPosition(0, "BUDUMIP_N")
                         NewSlipTests.subType(frm, "7")
                         subAnswer(DialogResult.Yes)
                         subKey(frm, Keys.F12)
                         Assert.Equal(7D, CDec(fncQuery("SELECT budumip_n FROM t_budumih WHERE denp = @p0 AND gyo = 1", intDenpA).Rows(0)(0)))
                     Finally
                         frm.Close()
                     End Try
                 End Sub)
    End Sub

    ''' <summary>
    ''' In delete mode (F8) an unknown number is reported and loads nothing. A stored number loads,
    ''' and F12 answered Yes removes every stored row with that number.
    ''' </summary>
    <Fact>
    Public Sub DeleteSlip_RemovesItAndUnknownNumbersAreReported()
        subRunUI(Sub()
                     Dim intDenp As Integer = fncStoredSlip()
                     Dim frm = fncStartForm()
                     Try
                         subKey(frm, Keys.F8)
                         Assert.Equal(gstr削除処理, frm.lbl処理区分.Text)
                         ' The test relies on this number not being stored.
                         subReadSlip(frm, 99999998)
                         Assert.Equal("この伝票は在りません。 処理を中止します", glstShown.Last)
                         Assert.Equal(0, frm.mrsMeisai.RowCount)
                         subReadSlip(frm, intDenp)
                         Assert.Equal(5, frm.mrsMeisai.RowCount)
                         subAnswer(DialogResult.Yes)
                         subKey(frm, Keys.F12)
                         Assert.Equal("伝票番号 :   " & intDenp & " を削除しました。", frm.CntFP.mcntFPstrMsg)
                         Assert.Equal(0, fncQuery("SELECT * FROM t_budumih WHERE denp = @p0", intDenp).Rows.Count)
                     Finally
                         frm.Close()
                     End Try
                 End Sub)
    End Sub

    ''' <summary>
    ''' F11 opens the slip search, and the callback registered before it picks the stored slip in
    ''' the dialog's list.
    ''' </summary>
    <Fact>
    Public Sub F11_PicksAStoredSlip()
        subRunUI(Sub()
                     Dim intDenp As Integer = fncStoredSlip()
                     Dim frm = fncStartForm()
                     Try
                         subKey(frm, Keys.F7)
                         subAnswer(Sub(f)
                                       Dim dgv = CType(f.Controls.Find("dgvList", True)(0), DataGridView)
                                       ' Finds the row by any cell whose text equals the number,
                                       ' without relying on which column holds it.
                                       Dim row = dgv.Rows.Cast(Of DataGridViewRow).First(Function(r) r.Cells.Cast(Of DataGridViewCell).Any(Function(c) ("" & c.Value.ToString) = intDenp.ToString))
                                       ' Sets the current cell to a visible cell, because
                                       ' DataGridView refuses an invisible one as current cell.
                                       dgv.CurrentCell = row.Cells.Cast(Of DataGridViewCell).First(Function(c) c.Visible)
                                       CType(f.Controls.Find("btnOK", True)(0), Button).PerformClick()
                                   End Sub)
                         subKey(frm, Keys.F11)
                         ' The pick fills the number, shows the slip date 20261201 as 2026/12/01,
                         ' and loads the same five rows as reading by number does.
                         Assert.Equal(intDenp.ToString, frm.txtDenp.Text)
                         Assert.Equal("2026/12/01", frm.txtSDate.Text)
                         Assert.Equal(5, frm.mrsMeisai.RowCount)
                         Assert.Equal("醤油 1L", frm.mrsMeisai(0, "NM").Value)
                     Finally
                         frm.Close()
                     End Try
                 End Sub)
    End Sub

    ''' <summary>
    ''' With gintIni伝票変更Pass set to 1, F7 asks for a password. 9999 leaves the form in new-entry
    ''' mode and 1111 switches it to change mode. The wrong password comes first, so the mode is
    ''' still new when it is checked.
    ''' </summary>
    <Fact>
    Public Sub SlipPassword_OnlyTheRightOneChangesTheMode()
        subRunUI(Sub()
                     Dim frm = fncStartForm()
                     Try
                         gintIni伝票変更Pass = 1
                         For Each strPass As String In {"9999", "1111"}
                             subAnswer(Sub(f)
                                           f.Controls.Find("txtPass", True)(0).Text = strPass
                                           CType(f.Controls.Find("btnOK", True)(0), Button).PerformClick()
                                       End Sub)
                             subKey(frm, Keys.F7)
                             Assert.Equal(If(strPass = "1111", gstr変更処理, gstr新規処理), frm.lbl処理区分.Text)
                         Next
                     Finally
                         ' This setting is shared global state. It is reset here so that later
                         ' tests in the collection do not get the password prompt.
                         gintIni伝票変更Pass = 0
                         frm.Close()
                     End Try
                 End Sub)
    End Sub

End Class
