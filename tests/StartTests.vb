''' <summary>
''' 起動・F1・F3・ヘッダー入力チェック (GAPS 1, 12, 13)
''' </summary>
<Collection("UI")>
Public Class StartTests

    ''' <summary>
    ''' fncKey returns the function-key button named btnF plus the number from the key panel CntFP.
    ''' fncHead reads header label lblHP plus the number from CntHP.
    ''' </summary>
    Private Shared Function fncKey(ByVal frm As frmH2554MH, ByVal intNo As Integer) As Button
        Return CType(frm.CntFP.Controls.Find("btnF" & intNo.ToString, True)(0), Button)
    End Function

    Private Shared Function fncHead(ByVal frm As frmH2554MH, ByVal intNo As Integer) As String
        Return frm.CntHP.Controls.Find("lblHP" & intNo.ToString, True)(0).Text
    End Function

    <Fact>
    Public Sub Start_ShowsHeaderKeysAndNewMode()
        subRunUI(Sub()
                     Dim frm = fncStartForm()
                     Try
                         ' The header labels, by index, are expected to carry the screen title,
                         ' program ID, version, the two "1" values and the staff name.
                         Assert.Equal("歩積み変更入力", fncHead(frm, 0))
                         Assert.Equal("H2554MH", fncHead(frm, 1))
                         Assert.StartsWith("Ver 1.0.0", fncHead(frm, 2))
                         Assert.Equal("1", fncHead(frm, 4))
                         Assert.Equal("1", fncHead(frm, 6))
                         Assert.Equal("山田 太郎", fncHead(frm, 9))
                         Assert.Contains("終了", fncKey(frm, 1).Text)
                         Assert.Contains("新規", fncKey(frm, 6).Text)
                         ' In new mode only F1, F6, F7 and F8 start enabled, and F9, F11 and F12
                         ' stay disabled.
                         Assert.True(fncKey(frm, 1).Enabled And fncKey(frm, 6).Enabled And fncKey(frm, 7).Enabled And fncKey(frm, 8).Enabled)
                         Assert.False(fncKey(frm, 9).Enabled Or fncKey(frm, 11).Enabled Or fncKey(frm, 12).Enabled)
                         Assert.Equal(gstr新規処理, frm.lbl処理区分.Text)
                         Assert.Same(frm.txtTenpo, frm.ActiveControl)
                         '店舗・担当者コンボはマスタの行順
                         Assert.Equal(4, frm.cboTenpo.Items.Count)
                         Assert.Equal(2, frm.cboTanto.Items.Count)
                         frm.cboTanto.SelectedIndex = 1
                         ' Setting SelectedIndex from code does not raise SelectionChangeCommitted
                         ' in WinForms. The protected method is invoked directly so the form
                         ' copies the staff code and name into the fields.
                         subInvoke(frm.cboTanto, "OnSelectionChangeCommitted", EventArgs.Empty)
                         Assert.Equal("2", frm.txtTanto.Text)
                         Assert.Equal("佐藤 花子", frm.lblTantoNM.Text)
                         'Shift で2段目のキー
                         subKey(frm, Keys.ShiftKey)
                         Assert.Contains("担当者", fncKey(frm, 1).Text)
                         subInvoke(frm, "OnKeyUp", New KeyEventArgs(Keys.ShiftKey))
                         Assert.Contains("終了", fncKey(frm, 1).Text)
                     Finally
                         frm.Close()
                     End Try
                 End Sub)
    End Sub

    <Fact>
    Public Sub F1_ClosesAndSavesStaffToCommonSettings()
        subRunUI(Sub()
                     Dim frm = fncStartForm()
                     ' The staff number and last CSV path are set just before F1, so the settings
                     ' file written on close must contain exactly these values.
                     glngIni担当者 = 2
                     gstrIniCSV_WRITE_PATHLast = "/tmp/csv"
                     subKey(frm, Keys.F1)
                     ' F1 may dispose or only hide the form, so the wait accepts either.
                     subWait(Function() frm.IsDisposed OrElse Not frm.Visible)
                     Dim strXml As String = IO.File.ReadAllText(IO.Path.Combine(gstrOutDir, "INI", "共通初期設定.xml"))
                     Assert.Contains("<Xml担当者>2</Xml担当者>", strXml)
                     Assert.Contains("<XmlCSV_WRITE_PATHLast>/tmp/csv</XmlCSV_WRITE_PATHLast>", strXml)
                     '元に戻す
                     gobjCommDB.Xml初期設定.Xml担当者 = "1"
                     gobjCommDB.Xml初期設定.XmlCSV_WRITE_PATHLast = ""
                     gobjCommDB.psb共通終了()
                 End Sub)
    End Sub

    <Fact>
    Public Sub F3_ClearsTheScreen()
        subRunUI(Sub()
                     Dim frm = fncStartForm()
                     Try
                         ' F6 starts a new slip. F3 must then empty the header fields and the
                         ' detail grid and put focus back on the store field.
                         subKey(frm, Keys.F6)
                         frm.txtBiko.Text = "メモ"
                         frm.txtDenp.Text = "123"
                         subKey(frm, Keys.F3)
                         Assert.Equal("", frm.txtBiko.Text)
                         Assert.Equal("", frm.txtDenp.Text)
                         Assert.Equal(0, frm.mrsMeisai.RowCount)
                         Assert.Same(frm.txtTenpo, frm.ActiveControl)
                     Finally
                         frm.Close()
                     End Try
                 End Sub)
    End Sub

    <Fact>
    Public Sub HeaderFields_CheckTheirInput()
        subRunUI(Sub()
                     Dim frm = fncStartForm()
                     Try
                         '存在しない日付はメッセージを出し、フォーカスを離さない
                         frm.txtTDateS.Focus()
                         frm.txtTDateS.Text = "2026/13/45"
                         frm.txtTDateE.Focus()
                         subPump()
                         Assert.Contains("入力の日付が正しくありません", glstShown)
                         Assert.True(frm.txtTDateS.NnsErrValue)
                         Assert.Same(frm.txtTDateS, frm.ActiveControl)
                         '8桁は yyyy/MM/dd に
                         frm.txtTDateS.Text = "20270101"
                         frm.txtTDateE.Focus()
                         subPump()
                         Assert.Equal("2027/01/01", frm.txtTDateS.Text)
                         Assert.False(frm.txtTDateS.NnsErrValue)
                         '伝票番号は 1 以上
                         glstShown.Clear()
                         frm.txtDenp.Focus()
                         ' A slip number of 0 is below the allowed range, so leaving the field
                         ' shows the range message.
                         frm.txtDenp.Text = "0"
                         frm.txtTenpo.Focus()
                         subPump()
                         Assert.Contains("伝票番号は １ ～ ９９９９９９９９ です", glstShown)
                         '数字以外は入らない
                         frm.txtDenp.Text = ""
                         ' Marking a non-digit KeyPress as Handled stops "a" from reaching
                         ' txtTanto's text.
                         Dim ea As New KeyPressEventArgs("a"c)
                         subInvoke(frm.txtTanto, "OnKeyPress", ea)
                         Assert.True(ea.Handled)
                         '最初の空のヘッダー項目を知らせる
                         glstShown.Clear()
                         ' With the end date empty, Enter on the slip number reports the 対象期間
                         ' field. This comes before any later empty header field.
                         frm.txtTDateE.Text = ""
                         frm.txtDenp.Focus()
                         subKey(frm.txtDenp, Keys.Enter)
                         Assert.Equal("対象期間の入力がありません", glstShown.Last)
                     Finally
                         frm.Close()
                     End Try
                 End Sub)
    End Sub

End Class
