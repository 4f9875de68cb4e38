' Loads an existing 歩積み change slip, shows its detail lines in the mrsMeisai grid and rebuilds
' gobjBUDUMIH's entry array from the grid for saving. fncGet_歩積み変更伝票 loads the slip into
' gobjBUDUMIH. sub表示_歩積み変更伝票 must run after it: it copies the loaded entries into gudtMeisai,
' builds the store-range table gdtb店舗範囲 and fills the grid through subDisp_MrsGrid, which also
' sets gintLastGyo. fncMake歩積み変更Data later relies on gdtb店舗範囲, gint範囲店舗数 and gintLastGyo to expand
' each new grid row into one entry per store and to number those entries. The other routines run
' the slip and master search dialogs, limit keystrokes in numeric cells and colour grid rows.
Partial Public Class frmH2554MH
    Inherits System.Windows.Forms.Form

    'メインルーチン====================================================================
    Public Structure XmlData
        ''' <summary>
        ''' Every member is a String, so numeric values such as dates, store codes or slip numbers
        ''' must be formatted as text before being stored here.
        ''' </summary>
        Public Xml名称 As String
        Public XmlTitle As String
        Public XmlMyPrinter As String
        Public Xml店舗 As String
        Public Xml店舗2 As String
        Public Xml備考 As String
        Public Xml対象期間開始 As String
        Public Xml対象期間終了 As String
        Public Xml担当者 As String
        Public Xml処理日付 As String
        Public Xml伝票番号 As String
    End Structure

#Region " 項目置換処理 "

#Region "=== 明細部の設定処理 ==="

    '+----------------------------------------------+
    '| [関数名] 
    '|   明細部グリッド(コントロール)への表示処理
    '| [機能] 
    '|   データを明細グリッドに表示
    '| [引数] 
    '|   
    '| [戻値] 
    '|   なし
    '+----------------------------------------------+
    Private Sub subDisp_MeisaiArray(ByVal intMRow As Integer)

        ' gudtMeisai is 1-based while grid rows are 0-based, so grid row intMRow shows detail
        ' entry intMRow + 1.
        With gudtMeisai(intMRow + 1)

            ' Department rows (mintKUBN 0) always show zero amounts; only product rows show the
            ' stored amount columns.
            If .mintKUBN = 0 Then
                mrsMeisai(intMRow, "KUBNNM").Value = "部門"
                mrsMeisai(intMRow, "CODE").Value = .mintBUMON
                mrsMeisai(intMRow, "BUDUMIPKIN_O").Value = 0
                mrsMeisai(intMRow, "BUDUMIPKIN_N").Value = 0
            Else
                mrsMeisai(intMRow, "KUBNNM").Value = "商品"
                mrsMeisai(intMRow, "CODE").Value = .mlngJAN
                mrsMeisai(intMRow, "BUDUMIPKIN_O").Value = .mdecBUDUMIPKIN_O
                mrsMeisai(intMRow, "BUDUMIPKIN_N").Value = .mdecBUDUMIPKIN_N
            End If

            mrsMeisai(intMRow, "NM").Value = .mstrNM
            mrsMeisai(intMRow, "BUDUMIP_N").Value = .mdecBUDUMIP_N
            mrsMeisai(intMRow, "BUDUMIE_N").Value = .mdecBUDUMIE_N
            mrsMeisai(intMRow, "BUDUMIP_O").Value = .mdecBUDUMIP_O
            mrsMeisai(intMRow, "BUDUMIE_O").Value = .mdecBUDUMIE_O
        End With

    End Sub


    '+----------------------------------------------+
    '| [関数名] 
    '|   明細部グリッドへの表示処理
    '| [機能] 
    '|   Gridにデータを表示
    '| [引数] 
    '|   なし
    '| [戻値] 
    '|   なし
    '+----------------------------------------------+
    Private Sub subDisp_MrsGrid(ByVal intReadMax As Integer)

        Dim intGYO As Integer = 0
        Dim intRow As Integer

        Dim blnFound As Boolean

        Dim strJANTemp As String = ""
        Dim strNMTemp As String = ""

        Dim int開始店舗 As Integer
        Dim int終了店舗 As Integer

        ' The product lookup below uses the store range typed in the two header boxes, not the
        ' store held on each entry.
        int開始店舗 = fncCheck_CInt(txtTenpo.Text)
        int終了店舗 = fncCheck_CInt(txtTenpo2.Text)

        ' One row more than the entries read, which leaves an empty row at the end;
        ' fncMake歩積み変更Data stops before that last row.
        mrsMeisai.RowCount = intReadMax + 1

        For intRow = 1 To intReadMax
            ' For example, entry 1 goes to grid row 0 and entry 3 goes to grid row 2.
            intGYO = intRow - 1

            With gudtMeisai(intRow)

                If .mintKUBN = 1 Then

                    '商品名称取得
                    gobjSYOHN.sub商品_Clear_All()

                    mrsMeisai(intGYO, "KUBN").Value = 1
                    mrsMeisai(intGYO, "KUBNNM").Value = "商品"

                    ' The lookup key is company, store range and JAN code; mblnTENPO_HANI is set
                    ' so the search covers the range instead of one store.
                    gobjSYOHN.mudtSYOHN(0).mintKAISYA = gintIni会社
                    '変更後は伝票の開始店舗で固定
                    gobjSYOHN.mudtSYOHN(0).mintTENPO = int開始店舗
                    gobjSYOHN.mudtSYOHN(0).mintTENPO2 = int終了店舗
                    gobjSYOHN.mudtSYOHN(0).mlngCD = .mlngJAN
                    gobjSYOHN.mblnTENPO_HANI = True
                    blnFound = gobjSYOHN.fnc商品_get()

                    ' A product counts as registered only when it is found and its mintDELDATE is
                    ' 0; any other DELDATE value shows the same message as a missing product.
                    If blnFound = True And gobjSYOHN.mudtSYOHN(0).mintDELDATE = 0 Then
                        mrsMeisai(intGYO, "CODE").Value = .mlngJAN
                        mrsMeisai(intGYO, "NM").Value = gobjSYOHN.mudtSYOHN(0).mstrNM
                        .mstrNM = gobjSYOHN.mudtSYOHN(0).mstrNM
                        ' The name and mdecSDKIN are written back into the detail entry, so
                        ' entries copied into mudtM later carry the master values.
                        .mdecSDKIN = gobjSYOHN.mudtSYOHN(0).mdecSDKIN
                    Else
                        ' When the lookup fails the CODE cell is not set, so it keeps whatever
                        ' value the row already had.
                        mrsMeisai(intGYO, "NM").Value = gstrMsg商品未登録
                    End If

                Else
                    ' Department rows are looked up by company and department code only, with no
                    ' store range.
                    gobjBumon.sub部門_Clear_All()

                    mrsMeisai(intGYO, "KUBN").Value = 0
                    mrsMeisai(intGYO, "KUBNNM").Value = "部門"

                    gobjBumon.mudtBUMON(0).mintKAISYA = gintIni会社
                    gobjBumon.mudtBUMON(0).mintCD = .mintBUMON
                    blnFound = gobjBumon.fnc部門_get()

                    If blnFound = True Then
                        mrsMeisai(intGYO, "CODE").Value = .mintBUMON
                        mrsMeisai(intGYO, "NM").Value = gobjBumon.mudtBUMON(0).mstrNM
                        .mstrNM = gobjBumon.mudtBUMON(0).mstrNM
                    Else
                        mrsMeisai(intGYO, "NM").Value = gstrMsg部門未登録
                    End If

                End If

                ' The percentage and amount columns are copied for both kinds of row, unlike
                ' subDisp_MeisaiArray, which shows zero amounts for department rows.
                mrsMeisai(intGYO, "BUDUMIP_O").Value = .mdecBUDUMIP_O
                mrsMeisai(intGYO, "BUDUMIP_N").Value = .mdecBUDUMIP_N
                mrsMeisai(intGYO, "BUDUMIPKIN_O").Value = .mdecBUDUMIPKIN_O
                mrsMeisai(intGYO, "BUDUMIPKIN_N").Value = .mdecBUDUMIPKIN_N
                mrsMeisai(intGYO, "BUDUMIE_O").Value = .mdecBUDUMIE_O
                mrsMeisai(intGYO, "BUDUMIE_N").Value = .mdecBUDUMIE_N

            End With

        Next

        ' fncMake歩積み変更Data uses this value as the base for numbering new lines when the mode is
        ' not 新規.
        gintLastGyo = gobjBUDUMIH.mintM_LastGyo

    End Sub

#End Region

#End Region

#Region "=== 歩積み変更伝票 データ処理 ==="

    '========================================================================================
    '機  能 :　画面に表示するデータを構造体に格納
    '
    '戻り値 : True/False
    '
    '引き数 : ARG1 - 処理ﾓｰﾄﾞ（登録/更新/削除） 
    '
    '備  考 : 
    '
    '========================================================================================
    Private Function fncMake歩積み変更Data(ByVal enmMode As 処理Mode) As Integer

        Dim intI As Integer
        Dim intRow As Integer
        Dim intMRow As Integer
        Dim intGyo As Integer
        Dim int範囲内行 As Integer

        ' The result stays 0 unless the user declines the confirmation, which gives -1.
        fncMake歩積み変更Data = 0

        intRow = 0
        intGyo = 0
        int範囲内行 = 0

        ' New lines continue after the slip's last existing line. For example, with gintLastGyo 6
        ' and one new row across 2 stores, the new entries get line numbers 7 and 8.
        If genmMode <> 処理Mode.新規 Then
            intGyo = gintLastGyo
        End If
        intMRow = 0


        With gobjBUDUMIH

            .mudtKEY.mintKAISYA = gintIni会社
            .mudtKEY.mintSDATE = fncCheck_CInt(txtSDate.Text)
            .mudtKEY.mintDENP = fncCheck_CInt(txtDenp.Text)

        End With

        '歩進み変更M-Arrayの設定
        ReDim gobjBUDUMIH.mudtM(mrsMeisai.RowCount * gint範囲店舗数)

        ' In 削除 mode no entries are built, so mintM_Max ends up 0.
        If genmMode <> 処理Mode.削除 Then
            ' RowCount - 2 skips the empty entry row at the bottom of the grid.
            For intRow = 0 To mrsMeisai.RowCount - 2

                ' An entry with mintGYO 0 has no line number yet. It is expanded into one entry
                ' per store in gdtb店舗範囲; numbered rows are copied once.
                If gudtMeisai(intRow + 1).mintGYO = 0 Then

                    For int範囲内行 = 0 To gint範囲店舗数 - 1
                        '備考を除く明細の１行目のデータは必須
                        With gudtMeisai(intRow + 1)
                            '新規処理時、商品の場合
                            If genmMode = 処理Mode.新規 Then
                                ' The confirmation is asked only in 新規 mode, for product rows
                                ' whose 歩積み flag is 0 and that are not ticked for deletion.
                                If .mintBUDUMI_FLG = 0 And .mintKUBN = 1 And CInt(mrsMeisai(intRow, "chkDelete").Value) = 0 Then
                                    ' Declining returns -1 and stops the whole build. The caller
                                    ' must treat -1 as cancelled, not as zero lines; the line
                                    ' numbers given so far are cleared, so F12 can run again.
                                    If MessageBox.Show((intRow + 1).ToString & "行目の" & gstrMsg歩積み設定, "確認", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) <> Windows.Forms.DialogResult.Yes Then
                                        For intI = 1 To intRow + 1
                                            gudtMeisai(intI).mintGYO = 0
                                        Next
                                        Return -1
                                    End If

                                End If
                            End If


                            ' Rows ticked in chkDelete get no line number and no entry, so
                            ' deleting a new row simply drops it.
                            If CInt(mrsMeisai(intRow, "chkDelete").Value) = 0 Then
                                intGyo = intGyo + 1
                                .mintGYO = intGyo
                                .mintCheck = 1
                                ' The store code comes from the matching row of gdtb店舗範囲, so the
                                ' order of that table decides the order of line numbers.
                                .mintTENPO = CInt(gdtb店舗範囲.Rows(int範囲内行).Item("TENPOCD"))

                                intMRow = intMRow + 1
                                ' Each store gets its own entry. For example, one product row over
                                ' stores A and B fills mudtM(1) for A and mudtM(2) for B, with
                                ' line numbers 1 and 2 in 新規 mode.
                                gobjBUDUMIH.mudtM(intMRow) = gudtMeisai(intRow + 1)
                                gobjBUDUMIH.mudtM(intMRow).mintTENPO = CInt(gdtb店舗範囲.Rows(int範囲内行).Item("TENPOCD"))


                            End If

                        End With

                    Next

                Else

                    '備考行以降
                    If CInt(mrsMeisai(intRow, "chkDelete").Value) = 0 Then
                        ' mintCheck marks what to do with the line: 1 for a new line, 2 for a kept
                        ' existing line and 3 for an existing line ticked for deletion.
                        gudtMeisai(intRow + 1).mintCheck = 2
                    Else
                        gudtMeisai(intRow + 1).mintCheck = 3
                    End If

                    ' Rows that already have a line number are not expanded per store; they go to
                    ' mudtM once, whether kept or marked for deletion.
                    intMRow = intMRow + 1
                    gobjBUDUMIH.mudtM(intMRow) = gudtMeisai(intRow + 1)

                End If

                ' The memo lives only on the first entry; prefixing "" keeps the value a string
                ' even when the text is Nothing.
                If intMRow >= 1 Then
                    'Memoは店別の１行目のデータより取得
                    '備考はカンマを付加しない
                    gobjBUDUMIH.mudtM(1).mstrMEMO = "" & txtBiko.Text
                End If

            Next

        End If

        With gobjBUDUMIH
            .mintTNMTNO = gintIni端末
            .mstrPGMID = gstrPGMID
            ' mintM_Max is the count of filled entries; index 0 of mudtM is never filled here.
            .mintM_Max = intMRow
        End With

    End Function


#End Region

#Region "=== その他サブルーチン ==="

    '********************************************************************************
    '機　能：パーセント歩積み額計算
    'arg1:素原価
    'arg2:端数処理
    'arg3:パーセント歩積み
    'retv:歩積み額
    '********************************************************************************
    Public Function fncGetパーセント歩積み額(ByVal dec素原価 As Decimal, ByVal int端数処理 As Integer, ByVal decパーセント歩積み As Decimal) As Decimal

        ' The calculation runs on the shared gobj共通歩積み object, so its input fields are overwritten
        ' on every call.
        fncGetパーセント歩積み額 = 0
        With gobj共通歩積み
            .mdecBUDUMIOutData = dec素原価
            .mdecBUDUMIP = decパーセント歩積み
            .mintInType = int端数処理
            ' mintInKeta is always set to 0 here; only the rounding type comes from the caller.
            .mintInKeta = 0
            'パーセント歩積みの計算
            .subBUDUMIIN()
        End With
        ' The initial 0 above is replaced by whatever subBUDUMIIN left in mdecBUDUMIInData.
        Return gobj共通歩積み.mdecBUDUMIInData

    End Function


#End Region

#Region "=== データ取得処理 ==="

    '========================================================================================
    '機  能 : 歩積み変更伝票の取得
    '
    '戻り値 : True/False
    '
    '引き数 : ARG1 - キーのみor全ﾃﾞｰﾀ(True-キーのみ/False-全ﾃﾞｰﾀ)
    '
    '備  考 : 
    '
    '========================================================================================
    Private Function fncGet_歩積み変更伝票(ByVal blnFullKey As Boolean) As Boolean

        Dim strMsg As String = ""
        fncGet_歩積み変更伝票 = False

        ' fncGetDenpCount rebuilds the key from the date and slip-number boxes before checking, so
        ' these boxes must be filled first.
        If fncGetDenpCount() = False Then
            strMsg = "この伝票は在りません。 処理を中止します"
            MessageBox.Show(strMsg, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If

        '歩積み変更伝票データ取得処理
        fncGet_歩積み変更伝票 = gobjBUDUMIH.FncBUDUMIH_DATA_Get()
        ' The store boxes are refilled from the first entry, for example store 12 becomes "00012".
        If fncGet_歩積み変更伝票 = True Then
            txtTenpo.Text = Format(gobjBUDUMIH.mudtM(1).mintTENPO, "00000")
            txtTenpo2.Text = Format(gobjBUDUMIH.mudtM(1).mintTENPO2, "00000")
        End If

    End Function

#End Region


#Region "=== 表示処理 ==="

    Private Sub sub表示_歩積み変更伝票()

        Dim strMsg As String = ""
        Dim blnCheck As Boolean = False
        Dim uc(0) As DataColumn

        ' A slip already run (mintJIKKOU 1) is still shown, but blnCheck later disables the grid
        ' and F12.
        If gobjBUDUMIH.mudtM(1).mintJIKKOU = 1 Then
            strMsg = "実行済のデータは編集出来ません。"

            MessageBox.Show(strMsg, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            blnCheck = True
        End If

        ' The upper bound is the loaded array's length plus 5, which leaves spare slots after the
        ' copied entries for rows added in the grid.
        ReDim gudtMeisai(gobjBUDUMIH.mudtM.Length + 5)
        ' Copying starts at index 0, so indexes match: gudtMeisai(1) is mudtM(1).
        gobjBUDUMIH.mudtM.CopyTo(gudtMeisai, 0)

        With Me
            .lblTenpoNM.Text = fncGetNM_MyTable(gdtbTENPO, txtTenpo.Text)
            .lblTenpoNM2.Text = fncGetNM_MyTable(gdtbTENPO, txtTenpo2.Text)
        End With

        ' The table is built once with TENPOCD as primary key and then reused on later loads.
        If gdtb店舗範囲 Is Nothing Then
            gdtb店舗範囲 = New DataTable
            uc(0) = gdtb店舗範囲.Columns.Add("TENPOCD", GetType(Integer))
            gdtb店舗範囲.PrimaryKey = uc

            gdtb店舗範囲.Columns.Add("TENPONM", GetType(String))

        End If

        With gobjTenpo
            .mintKAISYA = gintIni会社
            .Fnc店舗をDataTableへ(gdtb店舗範囲, fncCheck_CInt(txtTenpo.Text), fncCheck_CInt(txtTenpo2.Text))
        End With
        ' fncMake歩積み変更Data uses this count to size mudtM and to loop over the stores. Rows(0) on
        ' the next line needs at least one store in the range, or it throws.
        gint範囲店舗数 = gdtb店舗範囲.Rows.Count
        gint範囲内最小店舗 = CInt(gdtb店舗範囲.Rows(0).Item("TENPOCD"))

        ' The grid is filled only after gudtMeisai and the store range are ready, because the
        ' product lookup reads the range boxes.
        Call subDisp_MrsGrid(gobjBUDUMIH.mintM_Max)

        With Me

            .txtBiko.Text = gudtMeisai(1).mstrMEMO
            ' An 8-digit yyyymmdd integer is shown with slashes after the fourth and sixth digits.
            .txtSDate.Text = Format(gobjBUDUMIH.mudtKEY.mintSDATE, "0000/00/00")
            .txtTDateS.Text = Format(gudtMeisai(1).mintTDATES, "0000/00/00")
            .txtTDateE.Text = Format(gudtMeisai(1).mintTDATEE, "0000/00/00")
            .txtTanto.Text = gudtMeisai(1).mlngTANTO.ToString
            .lblTantoNM.Text = fncGetNM_MyTable(gdtbTANTO, gudtMeisai(1).mlngTANTO)

        End With

        ' Key fields are locked so the loaded slip cannot be swapped for another while it is being
        ' edited.
        With Me
            .txtTenpo.Enabled = False
            .cboTenpo.Enabled = False
            .txtTenpo2.Enabled = False
            .cboTenpo2.Enabled = False
            .txtSDate.Enabled = False
            .txtDenp.Enabled = False
        End With

        Call sub処理区分Fkey設定(genmMode)

        ' 変更 mode moves focus to the grid; 削除 mode shows a prompt and focuses the F12 key instead.
        If genmMode = 処理Mode.変更 Then
            mrsMeisai.Focus()
        ElseIf genmMode = 処理Mode.削除 Then
            '削除の場合
            txtDenp.Enabled = False
            CntFP.mcntFPstrMsg = " F12実行で、この伝票を削除します。"
            CntFP.cntsubFP_Disp(5)
            CntFP.cntsubFP_Focus(12)
        End If

        ' This runs last so it overrides the function-key settings made by sub処理区分Fkey設定 above.
        If blnCheck = True Then
            mrsMeisai.Enabled = False
            mblnFkeyUse(12) = False
            Call subFkey_Function()
        End If


    End Sub


#End Region

#Region "=== 検索処理 ==="

    '========================================================================================
    '機  能 :　伝票番号検索
    '
    '戻り値 : True/False
    '
    Private Function fnc検索_FrmDENP_GET() As Boolean
        Dim blnReturn As Boolean = False

        Dim int通常 As Integer = 1

        ' Only the store filter is taken from the form; date, person, slip number and supplier are
        ' passed as 0.
        With mobjDENP_Get
            .mcnnMate = gobjCommDB.mcnnMate
            .gintInMode = 1
            .gintInDenpNo = 86
            .gintInIKaisya = gintIni会社
            .gintIn区分 = int通常
            .gintIn処理日付 = 0
            .gintIn店舗 = fncCheck_CInt(txtTenpo.Text)
            .glngIn担当者 = 0
            .gintIn伝票番号 = 0
            .gintIn仕入先 = 0
            .gblnInEnableKAKUTEI = False
        End With

        '伝票検索画面を起動
        mobjDENP_Get.ShowDialog()
        ' The form is repainted after the modal dialog closes and before the results are read.
        Me.Refresh()
        If mobjDENP_Get.gblnOutFlag = True Then

            With mobjDENP_Get

                ' The store boxes get plain ToString values here, without the five-digit padding
                ' fncGet_歩積み変更伝票 uses.
                txtTenpo.Text = .gintOut店舗.ToString
                txtTenpo2.Text = .gintOut店舗2.ToString
                txtDenp.Text = .gintOut伝票番号.ToString
                txtSDate.Text = Format(.gintOut処理日付, "0000/00/00")

                '退避
                gobjBUDUMIH.mudtKEY.mintKAISYA = gintIni会社
                ' The chosen key is also stored in gobjBUDUMIH.mudtKEY, including the store, which
                ' fncGetDenpCount does not overwrite.
                gobjBUDUMIH.mudtKEY.mintSDATE = .gintOut処理日付
                gobjBUDUMIH.mudtKEY.mintTENPO = .gintOut店舗
                gobjBUDUMIH.mudtKEY.mintDENP = .gintOut伝票番号

            End With

            blnReturn = True

        End If

        Return blnReturn

    End Function

    '********************************************************************************
    '機　能：マスター共通データ検索
    'arg1:マスタ種別（-):チェックのみ+:入力指示）
    'arg2:マスタ名称表示ラベル
    'retv:マスタ数値（文字型）
    '********************************************************************************
    Private Function fnc検索ByMasterGet(ByVal intMaster As Integer, Optional ByVal lblNM As Label = Nothing) As Long

        ' -1 is returned when the dialog is closed without a choice.
        fnc検索ByMasterGet = -1

        With gFrmMs_Get
            .mblnInCond1_Flag = False
            .mstrInCond1_Name = ""
            .mlngInCond1_From = 0
            .mlngInCond1_To = 0
            .mblnInCond2_Flag = False
            .mstrInCond2_Name = ""
            .mlngInCond2_From = 0
            .mlngInCond2_To = 0
        End With

        ' A negative intMaster opens the same master as its absolute value, but the sign is kept
        ' for the handling after the dialog. For example, -14 opens master 14 and then takes the
        ' 担当者 path.
        If intMaster < 0 Then
            gFrmMs_Get.mintInMaster = intMaster * -1
        Else
            gFrmMs_Get.mintInMaster = intMaster
        End If

        gFrmMs_Get.mintInKaisya = gintIni会社

        With gFrmMs_Get
            ' Masters 3, 5 and 8 get a range filter and a taller dialog; any other value opens the
            ' dialog without filters at its current height.
            Select Case .mintInMaster
                Case 3  '店舗マスターの場合
                    .mblnInCond1_Flag = True
                    .mstrInCond1_Name = "店舗:"
                    .mlngInCond1_From = 0
                    .mlngInCond1_To = 999
                Case 5  '部門マスタ
                    .mblnInCond1_Flag = True
                    .mstrInCond1_Name = "部門:"
                    .mlngInCond1_From = 0
                    .mlngInCond1_To = 9999
                Case 8  '仕入先マスター
                    .mblnInCond1_Flag = True
                    .mstrInCond1_Name = "仕入先:"
                    .mlngInCond1_From = 1
                    .mlngInCond1_To = 999999
            End Select
            If .mblnInCond1_Flag Then
                .Height = 500
                If .mblnInCond2_Flag Then
                    .Height = 525
                End If
            End If
        End With

        ' The flag is True only while the modal dialog is open.
        mblnChk_Cancel = True
        gFrmMs_Get.ShowDialog()
        mblnChk_Cancel = False

        With gFrmMs_Get
            If .mblnOutFlag = True Then

                ' 5 leaves focus where it is; every other value except -14 and 0 moves focus to
                ' the next control.
                Select Case intMaster
                    Case -14, 0     '担当者DBにない場合
                        CntHP.mcntHP_NAME(8) = .mlngOutCD.ToString
                        Call subTANTO_Get(True)
                    Case 5

                    Case Else
                        Me.SelectNextControl(Me.ActiveControl, True, True, True, True)
                End Select

                ' The code is returned for any selection, and the name is copied into lblNM only
                ' when a label is given, with trailing spaces removed.
                fnc検索ByMasterGet = .mlngOutCD
                If lblNM IsNot Nothing Then
                    lblNM.Text = .mstrOutNM.TrimEnd
                End If

            End If
        End With

    End Function

#End Region

#Region "=== チェック処理 ==="

    '========================================================================================
    '機  能 :　伝票番号のチェック
    '
    '戻り値 : True/False
    '
    '引き数 : 
    '
    '備  考 : 
    '
    '========================================================================================
    Private Function fncGetDenpCount() As Boolean

        ' Only company, date and slip number are set; the store part of the key keeps its earlier
        ' value.
        With gobjBUDUMIH
            .mudtKEY.mintKAISYA = gintIni会社
            .mudtKEY.mintSDATE = fncCheck_CInt(txtSDate.Text)
            .mudtKEY.mintDENP = fncCheck_CInt(txtDenp.Text)
        End With

        fncGetDenpCount = gobjBUDUMIH.FncBUDUMIH_DENP_Check()

    End Function


#End Region

    Private Sub mrsMeisai_EditingControlShowing(sender As Object, e As GrapeCity.Win.MultiRow.EditingControlShowingEventArgs) Handles mrsMeisai.EditingControlShowing
        Dim ctl As Control = e.Control ' エディティングコントロール取得

        ' Each handler is removed before being added, so an editing control that the grid shows
        ' again does not get the same handler twice and fire it twice.
        If ctl IsNot Nothing Then
            ' イベントハンドラ追加
            RemoveHandler ctl.KeyDown, AddressOf EditingControl_KeyDown
            AddHandler ctl.KeyDown, AddressOf EditingControl_KeyDown
            RemoveHandler ctl.DoubleClick, AddressOf EditingControl_DoubleClick
            AddHandler ctl.DoubleClick, AddressOf EditingControl_DoubleClick

            ' The KeyPress filter is attached only when the current cell is a NumericUpDownCell,
            ' because the handler casts CurrentCell to that type.
            If TypeOf (Me.mrsMeisai.CurrentCell) Is GrapeCity.Win.MultiRow.NumericUpDownCell Then
                ' NumericUpDownCellの場合

                ' イベントハンドラ追加
                RemoveHandler ctl.KeyPress, AddressOf EditingControl_KeyPress
                AddHandler ctl.KeyPress, AddressOf EditingControl_KeyPress
            End If
        End If
    End Sub

    Private Sub EditingControl_KeyPress(sender As Object, e As KeyPressEventArgs)
        Dim c As GrapeCity.Win.MultiRow.NumericUpDownCell = CType(Me.mrsMeisai.CurrentCell, GrapeCity.Win.MultiRow.NumericUpDownCell)

        ' キーが押された時の処理.
        Select Case e.KeyChar
            ' Backspace and Enter have empty cases, so they are never blocked by the length rule
            ' under Case Else.
            Case ChrW(Keys.Back)
                ' バックスペースは通常の処理.

            Case ChrW(Keys.Enter)
                ' Enterキーは押下されていることをTabコントロールに伝える

            Case "-"c
                ' minimumに"0"未満の値が設定されていない場合は無効にする
                If c.Minimum >= 0 Then
                    ' Setting Handled drops the key, so a minus sign cannot be typed when the
                    ' cell's Minimum is 0 or more.
                    e.Handled = True
                End If

            Case "."c
                ' 小数点桁数が"0"の場合は無効にする
                If c.DecimalPlaces = 0 Then
                    e.Handled = True
                End If

            Case Else
                ' 数字を入力した場合
                ' エディティングコントロール取得
                Dim tb As Control = CType(sender, Control)
                ' The length check looks at the text before the new key is added. For example,
                ' with Maximum 9999 the text "12,345.6" gives integer part "12345", whose 5
                ' characters exceed 4, so the key is dropped.
                If tb.Text IsNot Nothing Then

                    ' 小数点文字の判定.
                    Dim s As String = tb.Text
                    Dim idx As Integer = s.IndexOf("."c)

                    ' 小数点を含む場合は, 小数点文字より前の文字数を求める.
                    If idx >= 0 Then
                        s = s.Substring(0, idx)
                    End If

                    ' カンマは除去.
                    s = s.Replace(",", "")

                    ' 文字数が上限を超えている場合は入力無効.
                    If Len(s) > c.Maximum.ToString.Length Then
                        e.Handled = True
                    End If

                End If
        End Select
    End Sub

    Private Sub ChageRowColor(ByVal intMRow As Integer, ByVal color As Color)
        Dim ce As GrapeCity.Win.MultiRow.Cell

        ' DisabledBackColor is set as well, so the row keeps its colour when the grid is disabled,
        ' as happens for slips already run.
        For Each ce In Me.mrsMeisai.Rows(intMRow).Cells
            ce.Style.GradientStyle = GrapeCity.Win.MultiRow.GradientStyle.Horizontal
            ce.Style.BackColor = color
            ce.Style.DisabledBackColor = color
        Next

    End Sub

    Private Sub SetForeColor(ByVal intMRow As Integer)
        Dim ce As GrapeCity.Win.MultiRow.Cell

        For Each ce In Me.mrsMeisai.Rows(intMRow).Cells

            If TypeOf ce Is GrapeCity.Win.MultiRow.NumericUpDownCell Then

                ' CDec turns an empty value (Nothing) into 0, so empty numeric cells are shown in
                ' black.
                If CDec(ce.Value) < 0 Then
                    ce.Style.ForeColor = Color.Red

                Else
                    ce.Style.ForeColor = Color.Black

                End If
            End If
        Next

    End Sub

End Class
