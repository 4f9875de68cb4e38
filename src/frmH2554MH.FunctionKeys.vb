' Handles the keyboard and function-key panel for a slip-entry form whose detail rows sit in the
' mrsMeisai grid and are mirrored in the gudtMeisai array. A key press or panel click reaches
' CntFP, which passes a function-key number to CntFP_cntFkey_Down; that handler chooses an action
' by the current mode held in genmMode (new, change or delete). The mode sets the colours, whether
' the grid is read-only, and which keys are enabled through mblnFkeyUse, which subFkey_Function
' then applies. Saving goes through fnc実行処理 to the gobjBUDUMIH object, and the item-search dialogs
' append the rows the user picks to the grid.
#Region "NameSpace"

Imports GrapeCity.Win.MultiRow
Imports System.Xml.Serialization
Imports System.IO
#End Region

Partial Public Class frmH2554MH
    Inherits System.Windows.Forms.Form

#Region "コントロール"
#End Region

#Region "共通定数"
#End Region

#Region "クラス変数"
#End Region

#Region "KeyDownイベント"
    Private Sub frmH2554MH_KeyDown(ByVal sender As Object, _
                                        ByVal e As System.Windows.Forms.KeyEventArgs) _
                                        Handles Me.KeyDown
        ' Routes form-level key presses: Shift changes the function-key panel display, F1 to F24
        ' become panel key numbers, and Up and Down move focus between controls except from the
        ' controls listed in each case.
        Select Case e.KeyCode
            Case Keys.ShiftKey
                CntFP.cntsubFP_Disp(2)
            Case Keys.F1 To Keys.F24
                ' Converts the key into a 1-based key number using the consecutive Keys values, so
                ' F1 gives 1 and F12 gives 123 - 112 + 1 = 12, matching the case numbers in
                ' CntFP_cntFkey_Down.
                CntFP.cntFkey_Down_Chk(e.KeyCode - Keys.F1 + 1)
            Case Keys.Up
                If Me.ActiveControl IsNot mrsMeisai _
                    AndAlso Me.ActiveControl IsNot txtTenpo Then
                    ' The flag is True only while SelectNextControl runs, so any handler that
                    ' fires during the focus move can see that the move came from the Up key; it
                    ' is cleared right afterwards.
                    mblnFlgUpKey = True    ' アップキーの場合、文字カウントしない
                    Me.SelectNextControl(Me.ActiveControl, False, True, True, True)
                End If
                mblnFlgUpKey = False
            Case Keys.Down
                ' Down does not move focus out of the grid, which uses the arrow keys itself, or
                ' out of txtDenp.
                If Me.ActiveControl IsNot mrsMeisai _
                    AndAlso Me.ActiveControl IsNot txtDenp Then
                    Me.SelectNextControl(Me.ActiveControl, True, True, True, True)
                End If
            Case Keys.PageUp
            Case Keys.PageDown
        End Select
    End Sub
#End Region

#Region "KeyUpイベント"
    Private Sub frmH2554MH_KeyUp(ByVal sender As Object, _
                                      ByVal e As System.Windows.Forms.KeyEventArgs) _
                                      Handles Me.KeyUp
        ' Releasing Shift puts the panel back to display state 1, undoing the state 2 set on key
        ' down.
        Select Case e.KeyCode
            Case Keys.ShiftKey
                CntFP.cntsubFP_Disp(1)
        End Select
    End Sub
#End Region

#Region "Fキー(Form)"
    Private Sub CntFP_cntFkey_Mouse(ByVal e As Boolean, ByVal intI As Integer) Handles CntFP.cntFkey_Mouse

        ' This is called both when the pointer comes over a panel key (e True) and when it leaves
        ' (e False); leaving restores the normal exit check and clears the cancel flag.
        If e = False Then   'マウスが離れたとき

            mblnChk_Cancel = False

            NnsTextBox.NnsTextBox.NnsExitCheckSh = True

            Exit Sub

        End If

        ' Over END (1), CLR (3) or RETURN (13), the text-box exit check is switched off and
        ' mblnChk_Cancel is set, so the focused field's leave validation is skipped when the user
        ' clicks one of these keys. subTANTO_Get reads this flag.
        If intI = 1 Or intI = 3 Or intI = 13 Then

            NnsTextBox.NnsTextBox.NnsExitCheckSh = False
            '処理停止
            mblnChk_Cancel = True


        End If

    End Sub
#End Region

#Region "Fキー時処理(Key)"

    ''' <summary>
    ''' ファンクションキーダウン時の処理を実行します
    ''' </summary>
    ''' <param name="e">
    ''' cntFkeyPanel_cntFkey_Downを参照する
    ''' 設定されているファンクションキーの値がわたってくる
    ''' </param>
    Private Sub CntFP_cntFkey_Down(ByVal e As Integer) Handles CntFP.cntFkey_Down
        ' Each case is a function-key number from CntFP; key numbers with no case do nothing here.
        Select Case e
            Case 1       '**** END ****
                '終了処理
                Me.Close()
            Case 3     '**** CLR ****
                ' CLR resets the screen without rereading the layout, clears the panel message
                ' (display state 5) and puts focus back on the key field.
                sub画面初期化(False)
                CntFP.mcntFPstrMsg = ""
                CntFP.cntsubFP_Disp(5)
                subSetFocus_KeyControl()
            Case 6
                ' F6 switches to new-entry mode: the key fields are reset, the slip number is
                ' cleared, and F11 (search) and F9 (print) are turned off until the key states are
                ' applied again.
                subInit_KeyControl(True)
                genmMode = 処理Mode.新規
                sub処理区分画面設定(genmMode)
                txtDenp.Text = ""
                mblnFkeyUse(11) = False
                mblnFkeyUse(9) = False
                subFkey_Function()
                subSetFocus_KeyControl()
            Case 7
                Dim FrmPass As FrmPassWard.frmPassW = Nothing
                ' The password dialog appears only when the setting is above 0; when it is 0,
                ' OrElse stops before FrmPass is read, so FrmPass can stay Nothing.
                If 0 < gintIni伝票変更Pass Then
                    FrmPass = New FrmPassWard.frmPassW
                    FrmPass.ShowDialog()
                End If
                If 0 = gintIni伝票変更Pass OrElse FrmPass.DialogResult = System.Windows.Forms.DialogResult.Yes Then
                    'パスワードチェック後に、処理を実行する。
                    genmMode = 処理Mode.変更
                    ' On change mode F11 is enabled, so the user can load an existing slip before
                    ' editing it.
                    sub処理区分画面設定(genmMode)
                    mblnFkeyUse(11) = True
                    subFkey_Function()
                    subSetFocus_KeyControl()
                End If
            Case 8
                Dim FrmPass As FrmPassWard.frmPassW = Nothing
                ' Same password rule as F7, but with the delete-password setting; delete mode also
                ' makes the grid read-only.
                If 0 < gintIni伝票削除Pass Then
                    FrmPass = New FrmPassWard.frmPassW
                    FrmPass.ShowDialog()
                End If
                If 0 = gintIni伝票削除Pass OrElse FrmPass.DialogResult = System.Windows.Forms.DialogResult.Yes Then
                    'パスワードチェック後に、処理を実行する。
                    genmMode = 処理Mode.削除
                    sub処理区分画面設定(genmMode)
                    mblnFkeyUse(11) = True
                    subFkey_Function()
                    subSetFocus_KeyControl()
                End If
            Case 9
                ' Printing needs a slip that has already been loaded, so it is ignored in new mode
                ' and refused when the grid has no rows.
                If genmMode = 処理Mode.新規 Then Exit Sub

                If mrsMeisai.RowCount < 1 Then
                    Dim strErr_Msg As String = "印刷する伝票データを検索、選択し、 表示してから行います。"
                    MessageBox.Show(strErr_Msg, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If

                ' The SQL for the slip now on screen is built before the wait cursor is set; after
                ' printing, display state 6 redraws the progress bar at 0 and state 5 shows the
                ' cleared message.
                Dim StrSQL = fncMakeNowSQL()

                Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
                fncPrint(CntFP, StrSQL)
                Me.Cursor = System.Windows.Forms.Cursors.Default

                CntFP.mcntFPintPbar(0) = 0
                CntFP.cntsubFP_Disp(6)

                CntFP.mcntFPstrMsg = ""
                CntFP.cntsubFP_Disp(5)

                subSetFocus_KeyControl()
            Case 11
                ' F11 loads an existing slip only in change or delete mode: the slip lookup, then
                ' the BUDUMIH data read, must both succeed before the slip is shown.
                If genmMode = 処理Mode.変更 Or genmMode = 処理Mode.削除 Then

                    If fnc検索_FrmDENP_GET() Then
                        If gobjBUDUMIH.FncBUDUMIH_DATA_Get() Then
                            sub表示_歩積み変更伝票()
                        End If
                    End If
                End If

            Case 12
                ' fnc実行処理 sets mblnDoubleAction to True and this case resets it at the end, so a
                ' second F12 that arrives while the first is still being handled returns at once.
                If mblnDoubleAction Then Exit Sub

                If fnc実行処理(genmMode) Then
                    ' Only a newly registered slip gets the print prompt; the slip number is then
                    ' cleared so the next entry starts empty.
                    If genmMode = 処理Mode.新規 Then
                        If MessageBox.Show("伝票を印刷しますか？　", "確認", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then

                            Dim StrSQL = fncMakeNowSQL()

                            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
                            fncPrint(CntFP, StrSQL)
                            Me.Cursor = System.Windows.Forms.Cursors.Default

                            CntFP.mcntFPintPbar(0) = 0
                            CntFP.cntsubFP_Disp(6)

                            CntFP.mcntFPstrMsg = ""
                            CntFP.cntsubFP_Disp(5)
                        End If
                        txtDenp.Text = ""
                        txtDenp.Refresh()

                    End If
                    sub画面初期化(False)
                    ' Set after the screen reset so the completion message that fnc実行処理 put on the
                    ' panel stays visible.
                    gblnFlgGuidMsg残す = True       'メッセージを消さない
                    subSetFocus_KeyControl()
                End If
                mblnDoubleAction = False
            Case 13    'RETURN
                mblnChk_Cancel = False
                ' RETURN clears the cancel flag before calling the master lookup with -14, then
                ' redraws the panel in display state 1.
                fnc検索ByMasterGet(-14, Nothing)

                CntFP.cntsubFP_Disp(1)

                subSetFocus_KeyControl()
            Case 15
            Case 17           'F17 画面定義
                Dim frm As frmH2554MH_設定
                frm = New frmH2554MH_設定()
                frm.ShowDialog()
                ' Only a Yes result applies the new settings: the current item settings are
                ' written to the XML file, read back, and the screen items are rebuilt, with a
                ' full reinitialise (True).
                If frm.DialogResult = Windows.Forms.DialogResult.Yes Then
                    subSaveMyXML()
                    subXml_画面定義_Read()
                    subXml_to_項目Data()
                    sub画面項目セット処理()
                    sub画面初期化(True)
                End If
                frm = Nothing
                CntFP.cntsubFP_Disp(1)
                subSetFocus_KeyControl()

            Case 5            '品番検索
                Dim frm As New frmHinban(txtTenpo.Text)
                ' RowCount - 1 is the index of the grid's trailing blank entry row before the
                ' picks are added; 0 means the grid held no data rows. For example, with 3 data
                ' rows and the blank row, RowCount is 4 and the first picked item goes into row 3.
                Dim rowcntB As Integer = mrsMeisai.RowCount - 1
                If frm.ShowDialog() = DialogResult.Yes Then
                    Disp_SelectJan(frm)
                    Me.Refresh()
                    sub処理区分Fkey設定(genmMode)
                    ' With an empty grid, focus moves to the staff field; otherwise the cursor
                    ' goes to the rate cell of the first row just added.
                    If rowcntB = 0 Then
                        txtTanto.Focus()
                    Else
                        mrsMeisai.Focus()
                        mrsMeisai.CurrentCellPosition = New CellPosition(rowcntB, "BUDUMIP_N")
                    End If
                End If
            Case 4 '季節
                ' The season search takes both store fields and adds its picks to the grid in the
                ' same way as the item-number search.
                Dim frm As New frmKisetu(txtTenpo.Text, txtTenpo2.Text)
                Dim rowcntB As Integer = mrsMeisai.RowCount - 1
                If frm.ShowDialog() = DialogResult.Yes Then
                    Disp_SelectJan(frm)
                    Me.Refresh()
                    sub処理区分Fkey設定(genmMode)
                    If rowcntB = 0 Then
                        txtTanto.Focus()
                    Else
                        mrsMeisai.Focus()
                        mrsMeisai.CurrentCellPosition = New CellPosition(rowcntB, "BUDUMIP_N")
                    End If
                End If

        End Select
    End Sub
#End Region

#Region "Xmlコンフィグの保存"
    ''' <summary>
    ''' Rewrites the user XML settings file in the system default encoding, overwriting it (append
    ''' False); only the items assigned below are refreshed from gudt項目Data before mXml画面定義 is
    ''' serialised as a whole.
    ''' </summary>
    Private Sub subSaveMyXML()

        Dim strFileMyXML As String = gstrAPL_PATH & C_FILE_MyXML
        Dim sw As System.IO.StreamWriter = New System.IO.StreamWriter(strFileMyXML, False, System.Text.Encoding.Default)
        Dim serializer As System.Xml.Serialization.XmlSerializer = New System.Xml.Serialization.XmlSerializer(GetType(XmlData))

        mXml画面定義.Xml店舗 = fncMake1Line(gudt項目Data(KeyCtrl.店舗))
        mXml画面定義.Xml店舗2 = fncMake1Line(gudt項目Data(KeyCtrl.店舗2))

        mXml画面定義.Xml備考 = fncMake1Line(gudt項目Data(KeyCtrl.備考))

        mXml画面定義.Xml対象期間開始 = fncMake1Line(gudt項目Data(KeyCtrl.対象期間開始))
        mXml画面定義.Xml対象期間終了 = fncMake1Line(gudt項目Data(KeyCtrl.対象期間終了))


        mXml画面定義.Xml担当者 = fncMake1Line(gudt項目Data(KeyCtrl.担当者))
        mXml画面定義.Xml処理日付 = fncMake1Line(gudt項目Data(KeyCtrl.処理日付))

        mXml画面定義.Xml伝票番号 = fncMake1Line(gudt項目Data(KeyCtrl.伝票番号))


        'シリアル化し、XMLファイルに保存する
        serializer.Serialize(sw, mXml画面定義)
        sw.Close()
    End Sub
#End Region

#Region "処理区分画面設定"
    Private Sub sub処理区分画面設定(ByVal enmMode As 処理Mode)

        ' Sets colours, the mode label and grid editability for the given mode; only delete mode
        ' makes mrsMeisai read-only.
        Select Case enmMode
            Case 処理Mode.新規
                Me.BackColor = gcolB新規
                pnlKey.BackColor = gcolB新規
                lbl処理区分.Text = gstr新規処理
                lbl処理区分.ForeColor = gcolF新規
                lbl処理区分.Text = gstr新規処理
                mrsMeisai.ReadOnly = False

            Case 処理Mode.変更
                Me.BackColor = gcolB変更
                pnlKey.BackColor = gcolB変更
                lbl処理区分.Text = gstr新規処理
                lbl処理区分.ForeColor = gcolF変更
                lbl処理区分.Text = gstr変更処理
                mrsMeisai.ReadOnly = False

            Case 処理Mode.削除
                Me.BackColor = gcolB削除
                pnlKey.BackColor = gcolB削除
                lbl処理区分.Text = gstr新規処理
                lbl処理区分.ForeColor = gcolF削除
                lbl処理区分.Text = gstr削除処理
                mrsMeisai.ReadOnly = True

        End Select
    End Sub
#End Region

#Region "処理区分画面のFキーをON/OFF設定"
    Private Sub sub処理区分Fkey設定(ByVal enmMode As 処理Mode)
        ' Sets which function keys can be used in each mode and applies them through
        ' subFkey_Function. The only difference between the two branches is F9 (print), which is
        ' enabled for change and delete but not for new entries.
        Select Case enmMode
            Case 処理Mode.新規
                mblnFkeyUse(1) = False
                mblnFkeyUse(3) = True
                mblnFkeyUse(5) = True

                mblnFkeyUse(4) = True
                mblnFkeyUse(6) = False

                mblnFkeyUse(7) = False
                mblnFkeyUse(8) = False
                mblnFkeyUse(9) = False
                mblnFkeyUse(11) = False
                mblnFkeyUse(12) = True
                mblnFkeyUse(13) = False

                mblnFkeyUse(17) = False

            Case 処理Mode.変更, 処理Mode.削除
                mblnFkeyUse(1) = False
                mblnFkeyUse(3) = True
                mblnFkeyUse(5) = True

                mblnFkeyUse(4) = True
                mblnFkeyUse(6) = False

                mblnFkeyUse(7) = False
                mblnFkeyUse(8) = False
                mblnFkeyUse(9) = True
                mblnFkeyUse(11) = False
                mblnFkeyUse(12) = True
                mblnFkeyUse(13) = False

                mblnFkeyUse(17) = False
        End Select
        Call subFkey_Function()
    End Sub
#End Region

#Region "担当者番号チェック"

    ''' <summary>
    ''' Checks the staff code shown in header slot 8 and puts the name in slot 9. mblnERR_On stays
    ''' True unless subTANTO_OK accepts the code. The whole check is skipped when a panel click has
    ''' set mblnChk_Cancel; the header is redrawn and the flag is cleared in every case.
    ''' </summary>
    Private Sub subTANTO_Get(ByVal blnCheck As Boolean)
        mblnERR_On = True
        If Me.mblnChk_Cancel = False Then
            Dim flgExist As Boolean
            Dim lngTANTO As Long = CntHP.mcntHP_NAME(8)

            gobjTanto.mintKAISYA = gintIni会社
            gobjTanto.mlngCD = lngTANTO

            flgExist = gobjTanto.fncTANTO_Check               '担当者テーブル読込
            If flgExist = True Then  '担当者が存在する場合
                ' blnCheck False accepts an existing staff code without asking for a password.
                If blnCheck = False Then
                    subTANTO_OK(lngTANTO)
                Else
                    If gobjTanto.mintPassWord = 0 Then   'パスワード無し
                        'パスワード無し
                        subTANTO_OK(lngTANTO)
                    Else                                 'パスワード有り
                        gobjPassWord.ShowDialog()
                        If gobjTanto.mintPassWord = gobjPassWord.mintPassWord Then
                            subTANTO_OK(lngTANTO)
                        Else
                            Dim strErr_Msg As String
                            strErr_Msg = "パスワードが違います。担当者入力できません"
                            MessageBox.Show(strErr_Msg, "確認", MessageBoxButtons.OK, MessageBoxIcon.Warning)

                            mblnERR_On = True
                            ' When the password is wrong, the field goes back to the staff code
                            ' accepted last, padded to five digits, so 12 shows as "00012".
                            CntHP.mcntHP_NAME(8) = Format(glngIni担当者, "00000")
                            fnc検索ByMasterGet(0, Nothing)

                        End If
                    End If
                End If
            Else
                ' An unknown code keeps the typed value and shows a not-registered text in the
                ' name slot.
                CntHP.mcntHP_NAME(9) = "担当者未登録"
                mblnERR_On = True
                fnc検索ByMasterGet(0, Nothing)
            End If
        End If

        CntHP.mcntHP_Disp()

        mblnChk_Cancel = False

    End Sub

    ''' <summary>
    ''' Accepts a staff code: shows it padded to five digits with its name, stores it and its level
    ''' in the global settings, and clears the error flag.
    ''' </summary>
    Private Sub subTANTO_OK(ByVal lngTANTO As Long)
        CntHP.mcntHP_NAME(8) = Format(lngTANTO, "00000")
        CntHP.mcntHP_NAME(9) = gobjTanto.mstrTANTO_Name
        glngIni担当者 = lngTANTO
        gintIni担当Level = gobjTanto.mintLevel
        mblnERR_On = False
    End Sub


#End Region

#Region "実行処理"
    ''' <summary>
    ''' Runs the checks before saving in a set order: data rows exist, header keys valid (skipped
    ''' for delete), no duplicate slip (new only), optional confirmation, and building the data.
    ''' Only then does it insert, update or delete through gobjBUDUMIH. It returns True only when
    ''' that database call succeeds.
    ''' </summary>
    Private Function fnc実行処理(ByVal enmMode As 処理Mode) As Boolean

        Dim flgCheck As Boolean
        Dim strErr_Msg As String = ""
        Dim strMsg As String = ""
        Dim msgRet As DialogResult

        '二重処理防止用
        mblnDoubleAction = True

        ' A RowCount of 1 means only the blank entry row is present, so there is nothing to save.
        If mrsMeisai.RowCount = 1 Then
            strErr_Msg = "データが完全に入力されていません。 処理を中止します。"
            MessageBox.Show(strErr_Msg, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False

        End If

        If enmMode <> 処理Mode.削除 Then
            If fncCheck_HeddaKeyValue() = False Then
                ' Exit Function returns the Boolean default, False, so the caller treats this like
                ' any other refusal.
                Exit Function
            End If
        End If

        If enmMode = 処理Mode.新規 Then
            If fncGetDenpCount() = True Then
                strErr_Msg = "既にこの伝票はあります。 処理を中止します。"
                MessageBox.Show(strErr_Msg, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If
        End If


        ' strMsg gets the mode text only when confirmation is turned on; otherwise it stays "" and
        ' the panel shows just " 実行中・・・".
        If gblnIni実行chk = True Then
            Select Case enmMode
                Case 処理Mode.新規 : strMsg = "　新規登録処理　"
                Case 処理Mode.変更 : strMsg = "　変更登録処理　"
                Case 処理Mode.削除 : strMsg = "　削除処理　"
            End Select
            strErr_Msg = strMsg & "を実行してもいよろしいですか？　"
            msgRet = MessageBox.Show(strErr_Msg, "確認", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If msgRet = Windows.Forms.DialogResult.No Then
                Return False
            End If
        End If


        CntFP.mcntFPstrMsg = strMsg & " 実行中・・・"
        CntFP.cntsubFP_Disp(5)

        ' A negative result from building the change data stops the run before the database is
        ' touched, and the progress message is cleared.
        If fncMake歩積み変更Data(genmMode) < 0 Then
            strErr_Msg = "実行時のデータチェックで失敗しました。 処理を中止します。"
            MessageBox.Show(strErr_Msg, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            CntFP.mcntFPstrMsg = ""
            CntFP.cntsubFP_Disp(5)
            Return False
        End If
        Select Case enmMode
            Case 処理Mode.新規
                flgCheck = gobjBUDUMIH.FncBUDUMIH_Insert_DENP()     '歩積みデータに登録処理
                strMsg = "伝票番号 :   " & txtDenp.Text & " を新規登録しました。"
            Case 処理Mode.変更
                flgCheck = gobjBUDUMIH.FncBUDUMIH_UpDate_DENP()     '歩積みデータに変更処理
                strMsg = "伝票番号 :   " & txtDenp.Text & " を変更登録しました。"
            Case 処理Mode.削除
                flgCheck = gobjBUDUMIH.FncBUDUMIH_Delete_Denp()     '歩積みデータに削除処理
                strMsg = "伝票番号 :   " & txtDenp.Text & " を削除しました。"
        End Select
        ' On success, the panel message is replaced with the slip-number result, which F12 keeps
        ' visible after the screen reset.
        If flgCheck = True Then
            CntFP.mcntFPstrMsg = strMsg
            CntFP.cntsubFP_Disp(5)
        Else
            strErr_Msg = "伝票番号 :   " & txtDenp.Text & " の登録(削除)に失敗しました。"
            MessageBox.Show(strErr_Msg, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            CntFP.mcntFPstrMsg = ""
            CntFP.cntsubFP_Disp(5)
        End If

        Return flgCheck

    End Function

#End Region

#Region "1項目からXml項目1行にする"
    ''' <summary>
    ''' Packs one screen item into a comma-separated line of nine fields. Numbers are zero-padded
    ''' (four digits, five for focus) and strNewSet is right-aligned to width 8. Example: name "A",
    ''' level 1, init 0, index 2, tab stop 1, focus 10, new-set "1" gives
    ''' "A,0001,0000,0002,0001,00010,       1," followed by the two memo fields.
    ''' </summary>
    Private Function fncMake1Line(ByVal udt項目Data As 項目) As String
        fncMake1Line = udt項目Data.strName
        fncMake1Line &= "," & Format(udt項目Data.intLevel, "0000")
        fncMake1Line &= "," & Format(udt項目Data.intInit, "0000")
        fncMake1Line &= "," & Format(udt項目Data.intIndex, "0000")
        fncMake1Line &= "," & Format(udt項目Data.intTabStop, "0000")
        fncMake1Line &= "," & Format(udt項目Data.intFocus, "00000")
        fncMake1Line &= "," & udt項目Data.strNewSet.PadLeft(8)
        fncMake1Line &= "," & udt項目Data.strMemo1
        fncMake1Line &= "," & udt項目Data.strMemo2
    End Function
#End Region

#Region "指定ディレクトリの全レイアウトファイルを一覧表示"
    ''' <summary>
    ''' 指定ディレクトリの全レイアウトファイルを一覧表示します
    ''' </summary>
    ''' <param name="strDirLabel">レイアウトが格納されているディレクトリ</param>
    ''' <param name="lst">一覧表示を受け取るリスト</param>
    Private Sub SetLayoutFiles(ByVal strDirLabel As String, ByVal lst As List(Of String))

        ' A missing directory leaves the list unchanged; existing entries are never cleared, only
        ' added to.
        If My.Computer.FileSystem.DirectoryExists(strDirLabel) = False Then Exit Sub

        Dim fi As IO.FileInfo
        ' Only .mllay files directly in the directory are listed, each name with two leading
        ' spaces.
        For Each fn As String In My.Computer.FileSystem.GetFiles(strDirLabel, FileIO.SearchOption.SearchTopLevelOnly, "*.mllay")
            '見つかった.mllayファイルの情報を取得する
            fi = My.Computer.FileSystem.GetFileInfo(fn)
            'レイアウトの保存名を表示する
            lst.Add("  " + fi.Name)
        Next
    End Sub
#End Region


#Region "選択された品番・JANをセット"
    ''' <summary>
    ''' フォームから受け取った情報をMultiListに代入します。
    ''' </summary>
    ''' <param name="frm"></param>
    Private Sub Disp_SelectJan(ByVal frm As frmHinban)
        Dim pr_row As Integer = 0  '繰り返し用変数
        Dim row As Integer = 0
        Dim udt明細 As clsSYOHN.mclsSYOHN.Data = Nothing
        ' Every checked row in the dialog's list becomes a new detail line, added in list order at
        ' the grid's blank entry row.
        For pr_row = 0 To frm.dgvJanList.RowCount - 1
            With frm.dgvJanList.Rows(pr_row).Cells
                If CBool(.Item("chkSelect").Value) = True Then
                    row = mrsMeisai.RowCount - 1
                    '配列が足りない場合拡張する
                    If gudtMeisai.Length <= (row + 5) Then
                        ReDim Preserve gudtMeisai(row + 5)
                    End If
                    ' The same structure is reused for each pick; every field assigned here is
                    ' written again for each row, with fields the list does not supply set to 0 or
                    ' "".
                    udt明細.mintKAISYA = gintIni会社
                    udt明細.mintTENPO = fncCheck_CInt(txtTenpo.Text)
                    udt明細.mlngCD = .Item("CD").Value
                    udt明細.mlngSCD = udt明細.mlngCD
                    udt明細.mstrNM = "" & .Item("NM").Value.ToString
                    udt明細.mstrKANA = ""
                    udt明細.mstrKIKAKU = ""
                    udt明細.mintBUMON = CInt(.Item("BUMON").Value)
                    udt明細.mintMAKER = CInt(.Item("MAKER").Value)
                    udt明細.mintCLASS = 0
                    udt明細.mintREPOT = 0
                    ' Every row takes its item number from the dialog's search box rather than
                    ' from the list row.
                    udt明細.mstrHINBAN = Trim(frm.txtHinban.Text)
                    udt明細.mstrCOLOR = "" & .Item("COLOR").Value.ToString
                    udt明細.mstrSSIZE = "" & .Item("SSIZE").Value.ToString
                    udt明細.mintURITAX = CInt(.Item("URITAX").Value)
                    udt明細.mintSIRTAX = CInt(.Item("SIRTAX").Value)
                    udt明細.mintITAK = CInt(.Item("ITAK").Value)
                    udt明細.mintSETKUB = CInt(.Item("SETKUB").Value)
                    udt明細.mintNKUBN1 = 0
                    udt明細.mintNKUBN2 = 0
                    udt明細.mintPBAISU = 0
                    udt明細.mintMIX = 0
                    udt明細.mintTANABAN = 0
                    udt明細.mlngTANTO = fncCheck_CLng(txtTanto.Text)
                    udt明細.mintSYUKYU = 0
                    udt明細.mdecDOSUU = 0
                    udt明細.mdecYOURYOU = 0
                    udt明細.mdecIRISUU = 0
                    udt明細.mintTANI = 0

                    udt明細.mdecTEIKA = CDec(.Item("TEIKA").Value)

                    udt明細.mdecIDKIN = 0

                    udt明細.mintSIIRE = CInt(.Item("SIIRE").Value)
                    udt明細.mdecUKINS = CDec(.Item("UKINS").Value)
                    udt明細.mdecUKIN = CDec(.Item("UKIN").Value)
                    udt明細.mdecDKINS = CDec(.Item("DKINS").Value)
                    udt明細.mdecDKIN = CDec(.Item("DKIN").Value)
                    udt明細.mdecSDKIN = CDec(.Item("SDKIN").Value)
                    udt明細.mdecBUDUMI_P = CDec(.Item("BUDUMI_P").Value)
                    udt明細.mdecBUDUMI_PKIN = CDec(.Item("BUDUMI_PKIN").Value)
                    udt明細.mdecBUDUMI_KIN = CDec(.Item("BUDUMI_KIN").Value)
                    udt明細.mintBUDUMI_FLG = CInt(.Item("BUDUMI_FLG").Value)
                    udt明細.mintCOLONO = CInt(.Item("COLONO").Value)
                    udt明細.mintSIZENO = CInt(.Item("SIZENO").Value)
                    udt明細.mintKISETU = CInt(.Item("KISETU").Value)
                    udt明細.mintGENKA = CInt(.Item("GENKA").Value)
                    udt明細.mintPRES = CInt(.Item("PRES").Value)
                    udt明細.mdecZKOSU = CDec(.Item("ZKOSU").Value)

                    ' The row is stored in the array and drawn before the grid grows by one, which
                    ' gives a new blank entry row for the next pick.
                    subSet_MeisaiArray(row, udt明細)
                    subDisp_MeisaiArray(row)
                    mrsMeisai.RowCount += 1
                End If
            End With
        Next pr_row
    End Sub
#End Region

End Class
