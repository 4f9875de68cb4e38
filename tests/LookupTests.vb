''' <summary>
''' マスタ検索・カレンダー・担当者変更 (GAPS 6, 7, 10)
''' </summary>
<Collection("UI")>
Public Class LookupTests

    ''' <summary>
    ''' 一覧 (dgvList) の先頭列がコードの行を選んで OK
    ''' </summary>
    Friend Shared Function fncPick(ByVal lngCD As Long) As Action(Of Form)
        ' Returns a dialog callback that picks the row whose first cell, read as Long, equals
        ' lngCD. First throws when no row matches, which fails the test.
        Return Sub(f)
                   Dim dgv = CType(f.Controls.Find("dgvList", True)(0), DataGridView)
                   dgv.CurrentCell = dgv.Rows.Cast(Of DataGridViewRow).First(Function(r) CLng(r.Cells(0).Value) = lngCD).Cells(0)
                   CType(f.Controls.Find("btnOK", True)(0), Button).PerformClick()
               End Sub
    End Function

    ''' <summary>
    ''' Returns a dialog callback that types strPass into the password box and confirms it.
    ''' </summary>
    Private Shared Function fncPassWord(ByVal strPass As String) As Action(Of Form)
        Return Sub(f)
                   f.Controls.Find("txtPass", True)(0).Text = strPass
                   CType(f.Controls.Find("btnOK", True)(0), Button).PerformClick()
               End Sub
    End Function

    ''' <summary>
    ''' Each lookup is opened in its own way: Home in a text box, a double click on txtTenpo2 or
    ''' txtTDateE, or a click on lblTantoCD. A pick fills both the code box and its name label.
    ''' </summary>
    <Fact>
    Public Sub HeaderLookups_FillCodeAndName()
        subRunUI(Sub()
                     Dim frm = fncStartForm()
                     Try
                         subAnswer(fncPick(2))
                         ' The registered pick of 2 answers the store list that Home opens.
                         subKey(frm.txtTenpo, Keys.Home)
                         Assert.Equal("2", frm.txtTenpo.Text)
                         Assert.Equal("駅前店", frm.lblTenpoNM.Text)
                         subAnswer(fncPick(3))
                         ' A double click opens the same store list for the second store.
                         subInvoke(frm.txtTenpo2, "OnDoubleClick", EventArgs.Empty)
                         Assert.Equal("3", frm.txtTenpo2.Text)
                         Assert.Equal("港町店", frm.lblTenpoNM2.Text)
                         subAnswer(fncPick(2))
                         ' Clicking the staff code label opens the staff list.
                         subInvoke(frm.lblTantoCD, "OnClick", EventArgs.Empty)
                         Assert.Equal("2", frm.txtTanto.Text)
                         Assert.Equal("佐藤 花子", frm.lblTantoNM.Text)
                         '取消は何も変えない
                         subKey(frm.txtTenpo, Keys.Home)
                         Assert.Equal("2", frm.txtTenpo.Text)
                         Assert.Equal("駅前店", frm.lblTenpoNM.Text)
                         'カレンダー
                         subAnswer(Sub(f)
                                       ' Sets the calendar dialog's date directly. #2/3/2027# is
                                       ' February 3, which comes back as 2027/02/03.
                                       CType(f.Controls.Find("calDate", True)(0), MonthCalendar).SetDate(#2/3/2027#)
                                       CType(f.Controls.Find("btnOK", True)(0), Button).PerformClick()
                                   End Sub)
                         subKey(frm.txtTDateS, Keys.Home)
                         Assert.Equal("2027/02/03", frm.txtTDateS.Text)
                         ' The calendar is cancelled here, so the end date keeps its empty display
                         ' 0000/00/00.
                         subInvoke(frm.txtTDateE, "OnDoubleClick", EventArgs.Empty)
                         Assert.Equal("0000/00/00", frm.txtTDateE.Text)
                     Finally
                         frm.Close()
                     End Try
                 End Sub)
    End Sub

    ''' <summary>
    ''' コンボを X のクリックで開き、intRow 行目をクリックで選ぶ
    ''' </summary>
    Private Shared Sub subClickPick(ByVal cbo As ComboBox, ByVal intRow As Integer)
        ' Uses real X mouse clicks through xdotool, converting control coordinates to screen
        ' coordinates first.
        Dim pt As Drawing.Point = cbo.PointToScreen(New Drawing.Point(cbo.Width \ 2, cbo.Height \ 2))
        FatalPathTests.fncRun("xdotool", "mousemove " & pt.X & " " & pt.Y & " click 1")
        subWait(Function() cbo.DroppedDown)
        ' The click assumes the list starts right below the box, so row intRow's middle lies at
        ' Height + ItemHeight × intRow + ItemHeight / 2. For Height 24, ItemHeight 16 and row 2
        ' that is y 64.
        pt = cbo.PointToScreen(New Drawing.Point(cbo.Width \ 2, cbo.Height + cbo.ItemHeight * intRow + cbo.ItemHeight \ 2))
        FatalPathTests.fncRun("xdotool", "mousemove " & pt.X & " " & pt.Y & " click 1")
        ' Waits for the list to close after the item is chosen, then lets the selection events
        ' run.
        subWait(Function() Not cbo.DroppedDown)
        subPump()
    End Sub

    <Fact>
    Public Sub Combos_FillCodeAndNameAndKeepTheirWidth()
        subRunUI(Sub()
                     Dim frm = fncStartForm()
                     Try
                         ' Each tuple holds the combo, code box, name label, master table and row
                         ' index to click. The picks go 0 then 2 on the store combo and 1 then 0
                         ' on the staff combo, so each pick changes the previous value.
                         For Each objPick In {Tuple.Create(frm.cboTenpo, frm.txtTenpo, frm.lblTenpoNM, gdtbTENPO, 0),
                                              Tuple.Create(frm.cboTenpo, frm.txtTenpo, frm.lblTenpoNM, gdtbTENPO, 2),
                                              Tuple.Create(frm.cboTenpo2, frm.txtTenpo2, frm.lblTenpoNM2, gdtbTENPO, 3),
                                              Tuple.Create(frm.cboTanto, frm.txtTanto, frm.lblTantoNM, gdtbTANTO, 1),
                                              Tuple.Create(frm.cboTanto, frm.txtTanto, frm.lblTantoNM, gdtbTANTO, 0)}
                             Dim intWidth As Integer = objPick.Item1.Width
                             subClickPick(objPick.Item1, objPick.Item5)
                             ' The code box must hold the CD of the clicked row, the label its NM,
                             ' and the combo's width must be unchanged after the list closes.
                             Assert.Equal(CInt(objPick.Item4.Rows(objPick.Item5)("CD")), fncCheck_CInt(objPick.Item2.Text))
                             Assert.Equal(objPick.Item4.Rows(objPick.Item5)("NM").ToString, objPick.Item3.Text)
                             Assert.Equal(intWidth, objPick.Item1.Width)
                         Next
                     Finally
                         frm.Close()
                     End Try
                 End Sub)
    End Sub

    <Fact>
    Public Sub GridLookups_FillTheCodeCell()
        subRunUI(Sub()
                     Dim ctlEdit As Control = Nothing
                     Dim frm = NewSlipTests.fncNewSlip(ctlEdit)
                     Try
                         ' kubn 0 makes the line a department line, so Home on the code cell opens
                         ' the department list.
                         NewSlipTests.subType(frm, "0")
                         subAnswer(fncPick(20))
                         ' Home goes to the grid's numeric editing control, which subType has left
                         ' in the code cell.
                         subKey(frm.mrsMeisai.Controls.OfType(Of GrapeCity.Win.MultiRow.NumericUpDownEditingControl).First, Keys.Home)
                         Assert.Equal("日用品", frm.mrsMeisai(0, "NM").Value)
                         ' Department 20 brings old rate 3.5.
                         Assert.Equal(3.5D, CDec(frm.mrsMeisai(0, "BUDUMIP_O").Value))
                         frm.mrsMeisai.CurrentCellPosition = New GrapeCity.Win.MultiRow.CellPosition(1, "KUBN")
                         NewSlipTests.subType(frm, "1")
                         ' For a product line the search dialog is first filtered by 醤油 through
                         ' btnFind, then the JAN row is picked from the result.
                         subAnswer(Sub(f)
                                       f.Controls.Find("txtFind", True)(0).Text = "醤油"
                                       CType(f.Controls.Find("btnFind", True)(0), Button).PerformClick()
                                       fncPick(4901234567894L)(f)
                                   End Sub)
                         subKey(frm.mrsMeisai.Controls.OfType(Of GrapeCity.Win.MultiRow.NumericUpDownEditingControl).First, Keys.Home)
                         Assert.Equal("醤油 1L", frm.mrsMeisai(1, "NM").Value)
                         Assert.Equal(5D, CDec(frm.mrsMeisai(1, "BUDUMIE_O").Value))
                     Finally
                         frm.Close()
                     End Try
                 End Sub)
    End Sub

    <Fact>
    Public Sub ShiftF1_ChangesTheStaffWithItsPassword()
        subRunUI(Sub()
                     Dim frm = fncStartForm()
                     ' lblHP8 and lblHP9 on CntHP show the signed-in staff code and name, checked
                     ' together with glngIni担当者.
                     Dim lblName As Control = frm.CntHP.Controls.Find("lblHP9", True)(0)
                     Dim lblCode As Control = frm.CntHP.Controls.Find("lblHP8", True)(0)
                     Try
                         '誤ったパスワード、開いた一覧を取消: 元の担当者のまま
                         subAnswer(fncPick(2))
                         subAnswer(fncPassWord("1"))
                         ' ShiftKey followed by F1 gives Shift+F1.
                         subKey(frm, Keys.ShiftKey)
                         subKey(frm, Keys.F1)
                         Assert.Contains("パスワードが違います。担当者入力できません", glstShown)
                         Assert.Equal(1L, glngIni担当者)
                         Assert.Equal(1, fncCheck_CInt(lblCode.Text))
                         Assert.Equal("山田 太郎", lblName.Text)
                         '誤ったパスワードの後の一覧で選び、正しいパスワード
                         subAnswer(fncPick(2))
                         subAnswer(fncPassWord("9999"))
                         subAnswer(DialogResult.OK)
                         subAnswer(fncPick(2))
                         subAnswer(fncPassWord("1234"))
                         subKey(frm, Keys.ShiftKey)
                         subKey(frm, Keys.F1)
                         Assert.Equal(2L, glngIni担当者)
                         Assert.Equal(2, fncCheck_CInt(lblCode.Text))
                         Assert.Equal("佐藤 花子", lblName.Text)
                         'パスワードの無い担当者
                         subAnswer(fncPick(1))
                         subKey(frm, Keys.ShiftKey)
                         subKey(frm, Keys.F1)
                         Assert.Equal(1L, glngIni担当者)
                         Assert.Equal("山田 太郎", lblName.Text)
                     Finally
                         frm.Close()
                     End Try
                 End Sub)
    End Sub

End Class
