' Sets up the slip screen and drives its key fields from an XML screen definition.
' subXml_画面定義_Read deserializes the definition into mXml画面定義, splits each comma-separated item
' definition into gudt項目Data by KeyCtrl index, and uses those entries to show or hide each key
' control. subInit_HeadPanel registers the key text boxes in mctrlKey. subInit_KeyControl and
' subSetFocus_KeyControl then use that array to fill in initial values and choose the first
' focused box, while mblnChk_Cancel keeps lookups quiet during these programmatic changes.
' Pressing Enter in the slip-number box issues or checks the number and branches on genmMode.
' Disp_SelectJan appends the checked rows of a frmKisetu list to the detail array and the MultiRow
' grid.
Imports GrapeCity.Win.MultiRow
Imports System.Xml.Serialization
Imports System.IO

Partial Public Class frmH2554MH
    Inherits System.Windows.Forms.Form

#Region "コンスト"
#End Region

#Region "privateメンバー"

#End Region


#Region "歩積み変更伝票一覧表示"
    ''' <summary>
    ''' Each checked row of frm.dgvJanList is written into the grid's current last row, and then one
    ''' empty row is added. So with RowCount 3, the first selected item goes to row 2 and the next
    ''' one to row 3.
    ''' </summary>
    Private Sub Disp_SelectJan(frm As frmKisetu)
        Dim intMR As Integer = 0
        Dim utJan As clsSYOHN.mclsSYOHN.Data

        ' The single utJan value is reused for every selected row, and each pass assigns all of
        ' its fields before handing it on.
        utJan = Nothing

        intMR = 0

        With frm.dgvJanList
            For ii As Integer = 0 To .RowCount - 1
                With .Rows(ii).Cells
                    ' The check-box cell value is converted to Boolean implicitly, and only ticked
                    ' rows are copied.
                    If .Item("chkSelect").Value Then
                        intMR = mrsMeisai.RowCount - 1

                        ' Grows the array with five spare slots once it gets close to the target
                        ' index. With intMR 2 and a length of 7, the ReDim makes indexes 0–7
                        ' (length 8), and Preserve keeps the entries already stored.
                        If gudtMeisai.Length <= intMR + 5 Then
                            ReDim Preserve gudtMeisai(intMR + 5)
                        End If

                        utJan.mintKAISYA = gintIni会社
                        ' Company, store and staff are taken from the header and are the same for
                        ' every copied row. The store and staff values are converted from the text
                        ' boxes by fncCheck_CInt/fncCheck_CLng.
                        utJan.mintTENPO = fncCheck_CInt(txtTenpo.Text)
                        utJan.mlngCD = CLng(.Item("CD").Value)
                        utJan.mlngSCD = utJan.mlngCD

                        ' Text cells are joined with "" so the field always receives a String.
                        ' Fields that the selection grid doesn't carry are set to zero or to an
                        ' empty string.
                        utJan.mstrNM = "" & .Item("NM").Value.ToString
                        utJan.mstrKANA = ""
                        utJan.mstrKIKAKU = ""
                        utJan.mintBUMON = CInt(.Item("BUMON").Value)
                        utJan.mintMAKER = CInt(.Item("MAKER").Value)
                        utJan.mintCLASS = 0
                        utJan.mintREPOT = 0
                        utJan.mstrHINBAN = ""
                        utJan.mstrCOLOR = "" & .Item("COLOR").Value.ToString
                        utJan.mstrSSIZE = "" & .Item("SSIZE").Value.ToString
                        utJan.mintURITAX = CInt(.Item("URITAX").Value)
                        utJan.mintSIRTAX = CInt(.Item("SIRTAX").Value)
                        utJan.mintITAK = CInt(.Item("ITAK").Value)
                        utJan.mintSETKUB = CInt(.Item("SETKUB").Value)
                        utJan.mintNKUBN1 = 0
                        utJan.mintNKUBN2 = 0
                        utJan.mintPBAISU = 0
                        utJan.mintMIX = 0
                        utJan.mintTANABAN = 0
                        utJan.mlngTANTO = fncCheck_CLng(txtTanto.Text)
                        utJan.mintSYUKYU = 0
                        utJan.mdecDOSUU = 0
                        utJan.mdecYOURYOU = 0
                        utJan.mdecIRISUU = 0
                        utJan.mintTANI = 0
                        utJan.mdecTEIKA = CDec(.Item("TEIKA").Value)
                        utJan.mdecIDKIN = 0

                        ' The cost, price and rebate columns below are converted with CInt/CDec.
                        ' An empty or non-numeric cell raises a cast exception, and this method
                        ' doesn't catch it.
                        utJan.mintSIIRE = CInt(.Item("SIIRE").Value)
                        utJan.mdecUKINS = CDec(.Item("UKINS").Value)
                        utJan.mdecUKIN = CDec(.Item("UKIN").Value)
                        utJan.mdecDKINS = CDec(.Item("DKINS").Value)
                        utJan.mdecDKIN = CDec(.Item("DKIN").Value)
                        utJan.mdecSDKIN = CDec(.Item("SDKIN").Value)
                        utJan.mdecBUDUMI_P = CDec(.Item("BUDUMI_P").Value)
                        utJan.mdecBUDUMI_PKIN = CDec(.Item("BUDUMI_PKIN").Value)
                        utJan.mdecBUDUMI_KIN = CDec(.Item("BUDUMI_KIN").Value)

                        utJan.mintBUDUMI_FLG = CInt(.Item("BUDUMI_FLG").Value)
                        utJan.mintCOLONO = CInt(.Item("COLONO").Value)
                        utJan.mintSIZENO = CInt(.Item("SIZENO").Value)
                        utJan.mintKISETU = CInt(.Item("KISETU").Value)
                        utJan.mintGENKA = CInt(.Item("GENKA").Value)
                        utJan.mintPRES = CInt(.Item("PRES").Value)
                        utJan.mdecZKOSU = CDec(.Item("ZKOSU").Value)



                        ' The record is stored at the target row index first, and that row is then
                        ' displayed from the array. Only after that does the grid grow, so the
                        ' next selected item lands in the new last row.
                        subSet_MeisaiArray(intMR, utJan)
                        subDisp_MeisaiArray(intMR)
                        mrsMeisai.RowCount += 1
                    End If
                End With
            Next

        End With
    End Sub
#End Region

#Region "ヘッドパネル処理 (Sub subInit_HeadPanel() )"
    ''' <summary>
    ''' Fills the header panel with label/value pairs after resetting it, then fixes the window
    ''' style. It also pairs each key text box with its KeyCtrl index both ways, through Tag and
    ''' through mctrlKey.
    ''' </summary>
    Private Sub subInit_HeadPanel()
        '*******************************
        '*  ヘッドパネル　プロパティセット
        '*******************************

        With CntHP
            .mcntHP_Init()
            ' The title is read from mXml画面定義, so subXml_画面定義_Read has to have run first.
            .mcntHP_NAME(0) = mXml画面定義.XmlTitle
            .mcntHP_NAME(1) = gstrPGMID
            .mcntHP_NAME(2) = "Ver " & Me.ProductVersion
            .mcntHP_NAME(3) = "店舗番号:"
            .mcntHP_NAME(4) = gintIni店舗.ToString
            .mcntHP_NAME(5) = "端末番号:"
            .mcntHP_NAME(6) = gintIni端末.ToString
            .mcntHP_NAME(7) = "担当者:"
            .mcntHP_NAME(8) = glngIni担当者.ToString
        End With

        With Me
            .MaximizeBox = False
            .MinimizeBox = False
            ' With no control box the window has no close button, so the form is closed through
            ' the function keys.
            .ControlBox = False
            .StartPosition = FormStartPosition.CenterScreen
            'ファンクションキーイベント用
            .KeyPreview = True
            .Text = " "

            .lblPrnTitle.BorderStyle = BorderStyle.None
            .lblPrinter.BorderStyle = BorderStyle.None
            .lbl処理区分.BorderStyle = BorderStyle.None
        End With

        With Me
            '中断入力対象項目 Control配列セット
            .txtTenpo.Tag = KeyCtrl.店舗
            .txtTenpo2.Tag = KeyCtrl.店舗2
            .txtBiko.Tag = KeyCtrl.備考
            .txtTDateS.Tag = KeyCtrl.対象期間開始
            .txtTDateE.Tag = KeyCtrl.対象期間終了
            .txtTanto.Tag = KeyCtrl.担当者
            .txtSDate.Tag = KeyCtrl.処理日付
            .txtDenp.Tag = KeyCtrl.伝票番号

            ' subInit_KeyControl and subSetFocus_KeyControl index this array by every KeyCtrl
            ' value from 店舗 to 伝票番号, and each slot's index matches the Tag set above.
            mctrlKey(KeyCtrl.店舗) = .txtTenpo
            mctrlKey(KeyCtrl.店舗2) = .txtTenpo2
            mctrlKey(KeyCtrl.備考) = .txtBiko
            mctrlKey(KeyCtrl.対象期間開始) = .txtTDateS
            mctrlKey(KeyCtrl.対象期間終了) = .txtTDateE
            mctrlKey(KeyCtrl.担当者) = .txtTanto

            mctrlKey(KeyCtrl.処理日付) = .txtSDate
            mctrlKey(KeyCtrl.伝票番号) = .txtDenp

        End With
    End Sub
#End Region

#Region "ファンクションパネル処理 (Sub subInit_FuncPanel() )"
    ''' <summary>
    ''' Defines the label, caption, colours and enabled state of each function-key slot, then copies
    ''' the enabled flags into the caller's array. That array needs an upper bound of at least 24.
    ''' </summary>
    Private Sub subInit_FuncPanel(ByRef blnFkeyUse() As Boolean)
        Dim ii As Integer
        '********************************
        '*  ファンクションパネル　プロパティセット
        '********************************

        With CntFP
            .mcntFP_Init()

            '     ***** 起動時　表示名・色を定義 *****
            .mcntFPintF_FUNC(0) = True
            'F1
            .mcntFPintF_FUNC(1) = True
            .mcntFPstrL_NAME(1) = "F1"
            .mcntFPstrB_NAME(1) = "終了"
            .mcntFPcolBColor(1) = Color.LightCoral
            .mcntFPcolFColor(1) = Color.Black

            'F3
            .mcntFPintF_FUNC(3) = False
            .mcntFPstrL_NAME(3) = "F3"
            .mcntFPstrB_NAME(3) = "中止"
            .mcntFPcolBColor(3) = Color.LightPink
            .mcntFPcolFColor(3) = Color.Red

            'F4
            .mcntFPintF_FUNC(4) = False
            .mcntFPstrL_NAME(4) = "F4"
            .mcntFPstrB_NAME(4) = "季節検索"
            .mcntFPcolBColor(4) = gcolB季節
            .mcntFPcolFColor(4) = gcolF季節

            'F5
            .mcntFPintF_FUNC(5) = False
            .mcntFPstrL_NAME(5) = "F5"
            .mcntFPstrB_NAME(5) = "品番検索"
            .mcntFPcolBColor(5) = gcolBフリー
            .mcntFPcolFColor(5) = gcolFフリー

            'F6
            .mcntFPintF_FUNC(6) = False
            .mcntFPstrL_NAME(6) = "F6"
            .mcntFPstrB_NAME(6) = "新規"
            .mcntFPcolBColor(6) = gcolB新規
            .mcntFPcolFColor(6) = gcolF新規

            'F7
            .mcntFPintF_FUNC(7) = False
            .mcntFPstrL_NAME(7) = "F7"
            .mcntFPstrB_NAME(7) = "変更"
            .mcntFPcolBColor(7) = gcolB変更
            .mcntFPcolFColor(7) = gcolF変更

            'F8
            .mcntFPintF_FUNC(8) = False
            .mcntFPstrL_NAME(8) = "F8"
            .mcntFPstrB_NAME(8) = "削除"
            .mcntFPcolBColor(8) = gcolB削除
            .mcntFPcolFColor(8) = gcolF削除

            'F9
            .mcntFPintF_FUNC(9) = False
            .mcntFPstrL_NAME(9) = "F9"
            .mcntFPstrB_NAME(9) = "印刷"
            .mcntFPcolBColor(9) = gcolB印字
            .mcntFPcolFColor(9) = gcolF印字

            'F11
            .mcntFPintF_FUNC(11) = False
            .mcntFPstrL_NAME(11) = "F11"
            .mcntFPstrB_NAME(11) = "検索"
            .mcntFPcolBColor(11) = Color.LightGray
            .mcntFPcolFColor(11) = Color.Black

            'F12
            .mcntFPintF_FUNC(12) = False
            .mcntFPstrL_NAME(12) = "F12"
            .mcntFPstrB_NAME(12) = "実行"
            .mcntFPcolBColor(12) = Color.WhiteSmoke
            .mcntFPcolFColor(12) = Color.DarkGreen

            '     ***** 起動時　表示名・色を定義 *****
            'F1
            .mcntFPintF_FUNC(13) = True
            ' Slots 13–24 hold a second set of the same keys, with the slot number equal to 12
            ' plus the key number (13 is F1, 15 is F3, 17 is F5). Their labels carry a trailing
            ' space.
            .mcntFPstrL_NAME(13) = "F1 "
            .mcntFPstrB_NAME(13) = "担当者"
            .mcntFPcolBColor(13) = Color.LightGray
            .mcntFPcolFColor(13) = Color.Black

            'F3
            .mcntFPintF_FUNC(15) = False
            .mcntFPstrL_NAME(15) = "F3 "
            .mcntFPstrB_NAME(15) = "印刷ｸﾘｱ"
            .mcntFPcolBColor(15) = Color.LightPink
            .mcntFPcolFColor(15) = Color.Red

            'F5
            .mcntFPintF_FUNC(17) = True
            .mcntFPstrL_NAME(17) = "F5 "
            .mcntFPstrB_NAME(17) = "設定"
            .mcntFPcolBColor(17) = Color.LightGray
            .mcntFPcolFColor(17) = Color.Black

            ' Only slots 1–24 are copied, so slot 0 is never passed back. At start-up only F1
            ' (slot 1), second-set F1 (13) and second-set F5 (17) come out True.
            For ii = 1 To 24
                blnFkeyUse(ii) = .mcntFPintF_FUNC(ii)
            Next

        End With

    End Sub
#End Region

#Region "明細部処理 (Sub subSet_MrsPropaty() )"
    ''' <summary>
    ''' Configures the detail grid. Both gradient colours are the same, so alternate rows show a
    ''' flat light cyan.
    ''' </summary>
    Private Sub subSet_MrsPropaty()
        With mrsMeisai
            '背景色設定
            .AlternatingRowsDefaultCellStyle.GradientColors =
                New Color() {Color.FromArgb(192, 255, 255),
                            Color.FromArgb(192, 255, 255)}
            .AlternatingRowsDefaultCellStyle.GradientDirection = GrapeCity.Win.MultiRow.GradientDirection.Vertical
            .AlternatingRowsDefaultCellStyle.GradientStyle = GrapeCity.Win.MultiRow.GradientStyle.ForwardDiagonal

            'フォーカスの移動方法設定無
            .ShortcutKeyManager.Register(SelectionActions.MoveToNextCell, Keys.Return)

            ' Typing starts editing at once, and Enter (registered above) moves to the next cell
            ' instead of committing and staying put.
            .EditMode = EditMode.EditOnKeystrokeOrShortcutKey

            ' Rows are only added by code, through RowCount in Disp_SelectJan and in the
            ' slip-number Enter handler.
            .AllowUserToAddRows = False

        End With
    End Sub
#End Region


#Region "XMLファイル読込み"
    '********************************************************************************
    '*　XMLファイル読込み                                                            *
    '********************************************************************************
    '20180823 コメント追加 
    ''' <summary>
    ''' XMLファイル読込み
    ''' </summary>
    ''' <remarks>
    ''' 2018.08.23 　1.0.0.1  　extend
    ''' </remarks>
    Private Sub subXml_画面定義_Read()
        Dim strFileName As String
        ' The file is read from the application path, decoded with the system's default ANSI code
        ' page, and deserialized into XmlData.
        strFileName = gstrAPL_PATH & C_FILE_MyXML   '設定ファイル
        Dim sr As StreamReader
        Dim serializer As New XmlSerializer(GetType(XmlData))
        Try
            'ファイルを開く
            sr = New StreamReader(strFileName, System.Text.Encoding.Default)
            '逆シリアル化してオブジェクトを得る
            mXml画面定義 = DirectCast(serializer.Deserialize(sr), XmlData)
            ' The reader is closed before the definition is applied, so the steps below never hold
            ' the file open.
            sr.Close()

            '構造体項目今回はそのまま移し入れる
            subXml_to_項目Data()
            '画面項目 属性セット処理
            sub画面項目セット処理()

        Catch ex As Exception
            ' sr is Nothing when the file could not be opened. Close may already have run if the
            ' failure came after deserializing. Calling it again on a StreamReader has no further
            ' effect.
            If sr IsNot Nothing Then sr.Close()

            ' Any failure (missing file, bad XML or a malformed item definition) shows a message
            ' and then stops the whole application with End.
            Dim strMsg As String = ""

            strMsg = "運用設定情報の取得エラー" & vbCrLf &
                     "プログラムを終了します"
            MessageBox.Show(strMsg, "確認", MessageBoxButtons.OK,
                    MessageBoxIcon.Exclamation)

            End
        End Try

    End Sub

#End Region
#Region "項目データ取得"

    ''' <summary>
    ''' Slots 0 and 1 only receive the title and the printer name. Each key item's definition string
    ''' is split on commas and parsed into the gudt項目Data slot for its KeyCtrl index.
    ''' </summary>
    Private Sub subXml_to_項目Data()

        '項目
        gudt項目Data(0).strName = mXml画面定義.XmlTitle
        gudt項目Data(1).strName = mXml画面定義.XmlMyPrinter


        ''詳細設定項目
        Dim strDataSetting() As String
        strDataSetting = Split(mXml画面定義.Xml店舗, ",")
        sub各項目定義変換処理(strDataSetting, KeyCtrl.店舗)

        strDataSetting = Split(mXml画面定義.Xml店舗2, ",")
        sub各項目定義変換処理(strDataSetting, KeyCtrl.店舗2)

        strDataSetting = Split(mXml画面定義.Xml備考, ",")
        sub各項目定義変換処理(strDataSetting, KeyCtrl.備考)

        strDataSetting = Split(mXml画面定義.Xml対象期間開始, ",")
        sub各項目定義変換処理(strDataSetting, KeyCtrl.対象期間開始)
        strDataSetting = Split(mXml画面定義.Xml対象期間終了, ",")
        sub各項目定義変換処理(strDataSetting, KeyCtrl.対象期間終了)

        strDataSetting = Split(mXml画面定義.Xml担当者, ",")
        sub各項目定義変換処理(strDataSetting, KeyCtrl.担当者)
        strDataSetting = Split(mXml画面定義.Xml処理日付, ",")
        sub各項目定義変換処理(strDataSetting, KeyCtrl.処理日付)
        strDataSetting = Split(mXml画面定義.Xml伝票番号, ",")
        sub各項目定義変換処理(strDataSetting, KeyCtrl.伝票番号)


    End Sub

#End Region

#Region "指定項目定義反映"
    ''' <summary>
    ''' Expects at least nine comma-separated fields; any beyond the ninth are ignored. For
    ''' "Name,2,1,3,1,0,1,a,b" the result is level 2, init 1, tab index 3, tab stop 1, focus 0 and
    ''' strNewSet "1". Fewer fields, or non-numeric text in fields 1–5, raise an exception that ends
    ''' the program through the Catch in subXml_画面定義_Read.
    ''' </summary>
    Private Sub sub各項目定義変換処理(strData() As String, intI As Integer)
        With gudt項目Data(intI)
            .strName = strData(0)
            .intLevel = CInt(strData(1))
            .intInit = CInt(strData(2))
            .intIndex = CInt(strData(3))
            .intTabStop = CInt(strData(4))
            .intFocus = CInt(strData(5))
            .strNewSet = strData(6).Trim
            .strMemo1 = strData(7).Trim.TrimEnd
            .strMemo2 = strData(8).TrimEnd
        End With

    End Sub
#End Region

#Region "画面項目　属性セット"
    ''' <summary>
    ''' lblTenpoCD is shared by both store items and lblTDate by both period items. The later call
    ''' for each pair sets that label's final visibility and text.
    ''' </summary>
    Private Sub sub画面項目セット処理()
        '1.ヘッダー
        '3.対象期間開始
        '4.対象期間終了
        '5.備考
        With Me

            subSet画面項目属性(KeyCtrl.店舗, .lblTenpoCD, .txtTenpo, .lblTenpoNM)
            subSet画面項目属性(KeyCtrl.店舗2, .lblTenpoCD, .txtTenpo2, .lblTenpoNM2)
            subSet画面項目属性(KeyCtrl.備考, .lblBiko, .txtBiko)

            subSet画面項目属性(KeyCtrl.対象期間開始, .lblTDate, .txtTDateS)
            subSet画面項目属性(KeyCtrl.対象期間終了, .lblTDate, .txtTDateE)

            subSet画面項目属性(KeyCtrl.担当者, .lblTantoCD, .txtTanto, .lblTantoNM)
            subSet画面項目属性(KeyCtrl.処理日付, .lblSDate, .txtSDate)
            subSet画面項目属性(KeyCtrl.伝票番号, .lblDenp, .txtDenp)

        End With

    End Sub

    ''' <summary>
    ''' 個別項目の "属性セット"
    ''' </summary>
    Private Sub subSet画面項目属性(intI As Integer,
                               lbl項目名 As Label, NnsTxt As Control, Optional lblコメント As Label = Nothing)
        ' Every control is hidden first and shown again only when intLevel is above 0. Level 0 is
        ' therefore treated the same as -1, and levels 1 and 2 are not told apart here.
        If lbl項目名 IsNot Nothing Then lbl項目名.Visible = False
        NnsTxt.Visible = False
        If lblコメント IsNot Nothing Then lblコメント.Visible = False

        With gudt項目Data(intI)
            'intLevel  None:0 Read:1  Write:2  -1:Invisible 
            If .intLevel > 0 Then
                If lbl項目名 IsNot Nothing Then lbl項目名.Visible = True
                NnsTxt.Visible = True
                If lbl項目名 IsNot Nothing Then
                    lbl項目名.Text = Trim(.strName)
                End If

                ' Tab order is only set for visible items. CBool turns any nonzero intTabStop into
                ' True.
                NnsTxt.TabIndex = .intIndex
                NnsTxt.TabStop = CBool(.intTabStop)    'True:1 False:0

                If lblコメント IsNot Nothing Then lblコメント.Visible = True
            End If
        End With


    End Sub

#End Region

#Region "伝票番号キー"
    ''' <summary>
    ''' Acts only on Enter. An empty box first gets a newly issued number, in every mode, and then
    ''' the header keys are checked before the mode branch runs.
    ''' </summary>
    Private Sub txtDenp_KeyDown(sender As Object, e As KeyEventArgs) Handles txtDenp.KeyDown
        Dim strMsg As String = ""
        Dim uc() As DataColumn = New DataColumn(0) {}   '主キー配列1個分設定用

        '処理分岐
        If Not e.KeyCode = Keys.Enter Then Exit Sub


        If txtDenp.Text = "" Then
            gobjCommDB.pfcGetBudumiHSEQ_999()
            txtDenp.Text = gobjCommDB.mintBudumiHSEQ_999.ToString
            txtDenp.Refresh()

        End If

        '１．初期処理（引数がある場合のバリエーションによる分岐処理）
        ' --- M001[mrsDataReadExec]による確認処理 認証(ReadOnly) 更新[mrsDataReadExec]システム日時取得
        'CHECK　キー項目入力必須(Read/None)（ EventCancelー有 Focuter 無 モードNew/Delete以外) NnsEr_CTRL = True
        If Not fncCheck_HeddaKeyValue() Then Exit Sub

        ' In new mode a freshly issued number that already exists as a slip stops processing here,
        ' before any field is locked.
        If genmMode = 処理Mode.新規 Then
            '--- M037[table]からの新規レコード追加
            If fncGetDenpCount() Then       ' 新規伝票採番をした伝票番号が存在した場合
                strMsg = "既にこの伝票はあります。 処理を中止します。"

                MessageBox.Show(strMsg, "確認", MessageBoxButtons.OK,
                      MessageBoxIcon.Exclamation)

                Exit Sub
            End If
        End If

        Select Case genmMode
            Case 処理Mode.新規
                '処理区分　Fkey状態設定
                sub処理区分Fkey設定(genmMode)

                With Me
                    .txtTenpo.Enabled = False        ''新規処理ではもう触らせない
                    .cboTenpo.Enabled = False
                    .txtTenpo2.Enabled = False        ''新規処理ではもう触らせない
                    .cboTenpo2.Enabled = False
                End With

                ' Makes sure the grid has one row to receive input.
                If mrsMeisai.RowCount = 0 Then mrsMeisai.RowCount = 1

                'データテーブル設定処理　()
                If gdtb店舗範囲 Is Nothing Then
                    ' The store-range table is created only once, with TENPOCD as its one-column
                    ' primary key, and is reused on later slips.
                    gdtb店舗範囲 = New DataTable

                    uc(0) = gdtb店舗範囲.Columns.Add("TENPOCD", GetType(Integer))
                    gdtb店舗範囲.PrimaryKey = uc
                    gdtb店舗範囲.Columns.Add("TENPONM", GetType(String))

                End If

                With gobjTenpo
                    .mintKAISYA = gintIni会社
                    .Fnc店舗をDataTableへ(gdtb店舗範囲, fncCheck_CInt(txtTenpo.Text), fncCheck_CInt(txtTenpo2.Text))
                End With

                ' The range count and the first row's TENPOCD are stored for later use. If the
                ' range table has no rows, Rows(0) raises an exception.
                gint範囲店舗数 = gdtb店舗範囲.Rows.Count
                gint範囲内最小店舗 = CInt(gdtb店舗範囲.Rows(0)("TENPOCD"))

                mrsMeisai.Focus()


            ' The existing slip is read only when the grid is still empty. Pressing Enter again
            ' with rows already present just moves focus to the grid.
            Case 処理Mode.変更, 処理Mode.削除

                'Nov 歩積み変更対応 20160229
                '-- M202 歩積み変更伝票() 読込
                If mrsMeisai.RowCount = 0 Then
                    If fncGet_歩積み変更伝票(False) Then
                        'True(データがある）
                        ' --- 表示 歩積み変更伝票
                        sub表示_歩積み変更伝票()
                    End If
                Else
                    mrsMeisai.Focus()
                End If
        End Select

    End Sub

#End Region

#Region "店舗情報セット　txtTenpo_Validated"
    ''' <summary>
    ''' After the store code passes validation, its name is looked up in gdtbTENPO and painted at
    ''' once. The second store box and the staff box below follow the same pattern against their own
    ''' tables.
    ''' </summary>
    Private Sub txtTenpo_Validated(sender As Object, e As EventArgs) Handles txtTenpo.Validated
        Dim tenpoCD As Integer
        Dim tenpoNM As String

        tenpoCD = fncCheck_CInt(txtTenpo.Text)
        tenpoNM = fncGetNM_MyTable(gdtbTENPO, tenpoCD)
        lblTenpoNM.Text = tenpoNM
        lblTenpoNM.Refresh()
    End Sub

#End Region

#Region "店舗情報セット　txtTenpo2_Validated"
    Private Sub txtTenpo2_Validated(sender As Object, e As EventArgs) Handles txtTenpo2.Validated
        Dim tenpoCD As Integer
        Dim tenpoNM As String

        tenpoCD = fncCheck_CInt(txtTenpo2.Text)
        tenpoNM = fncGetNM_MyTable(gdtbTENPO, tenpoCD)
        lblTenpoNM2.Text = tenpoNM
        lblTenpoNM2.Refresh()
    End Sub

#End Region

#Region "担当者情報セット　txtTanto_Validated"

    Private Sub txtTanto_Validated(sender As Object, e As EventArgs) Handles txtTanto.Validated
        Dim tantoCD As Integer
        Dim tantoNM As String

        tantoCD = fncCheck_CInt(txtTanto.Text)
        tantoNM = fncGetNM_MyTable(gdtbTANTO, tantoCD)
        lblTantoNM.Text = tantoNM
        lblTantoNM.Refresh()
    End Sub

#End Region

    ''' <summary>
    ''' Returns 1 when the code is found (strNM is set only then), -1 when the lookup answers "未登録",
    ''' and 0 when the check is skipped or the box is empty. mblnERR_On starts True and is cleared
    ''' only on success or on an allowed unregistered code.
    ''' </summary>
    Private Function fncGetNM(ByVal bln未登録_許可 As Boolean, ByVal sender As Object, ByRef strNM As String, dtb As DataTable) As Integer
        Dim wkTextBox As NnsTextBox.NnsTextBox
        Dim wkTextObj As Object
        Dim strWKNm As String = ""

        wkTextBox = CType(sender, NnsTextBox.NnsTextBox)

        fncGetNM = 0

        mblnERR_On = True

        ' Nothing is looked up when a check is suppressed or the box already reports an error, so
        ' the result stays 0 and mblnERR_On stays True.
        If mblnChk_Cancel Or wkTextBox.NnsErrValue Then

        ElseIf wkTextBox.Text = "" Then
            wkTextBox.Focus()
            mblnERR_On = True
        Else
            wkTextObj = wkTextBox.Text
            strWKNm = fncGetNM_MyTable(dtb, wkTextObj)

            If Not strWKNm = "未登録" Then
                '正常
                wkTextBox.Text = wkTextObj.ToString
                mblnERR_On = False
                strNM = strWKNm
                fncGetNM = 1
            Else
                fncGetNM = -1   '未登録

                ' With bln未登録_許可 set, the caller receives -1 without the error flag and decides
                ' what to do. Otherwise the text is selected and focus is kept in the box.
                If bln未登録_許可 Then
                    'この関数からの戻り値の処理をさせる為
                    mblnERR_On = False
                Else
                    wkTextBox.SelectAll()
                    wkTextBox.Focus()
                    mblnERR_On = True
                End If
            End If
        End If

        ' The suppression flag is cleared after every call, so it covers only one check.
        mblnChk_Cancel = False

    End Function

#Region "キー項目用テキストボックスの初期設定(Sub subInit_KeyControl)"
    ''' <summary>
    ''' ***** キー項目用テキストボックスの初期設定　（引数=True表示変更あり)
    ''' </summary>
    ''' <param name="bln初期化">起動時:True　復帰時:False</param>
    Private Sub subInit_KeyControl(bln初期化 As Boolean)

        ' On start-up every key item is filled. On a return to the screen only items whose intInit
        ' is above 0 are filled again.
        For intI As Integer = KeyCtrl.店舗 To KeyCtrl.伝票番号
            'chk初期値有り、または、gudt項目Data = None:0 Read:1  Write:2  -1:Invisible
            If 0 < gudt項目Data(intI).intInit Or bln初期化 Then
                ' The flag is set again for each item because fncGetNM clears it after a single
                ' check.
                mblnChk_Cancel = True
                Select Case intI
                    Case KeyCtrl.店舗
                        ' gintIni処理店舗 is used unless it equals 99999, in which case the terminal's
                        ' store gintIni店舗 is used.
                        If Not gintIni処理店舗 = 99999 Then
                            mctrlKey(intI).Text = gintIni処理店舗.ToString
                            lblTenpoNM.Text = fncGetNM_MyTable(gdtbTENPO, gintIni処理店舗)
                        Else
                            mctrlKey(intI).Text = gintIni店舗.ToString
                            lblTenpoNM.Text = fncGetNM_MyTable(gdtbTENPO, gintIni店舗)
                        End If

                    Case KeyCtrl.備考
                        mctrlKey(intI).Text = ""

                    Case KeyCtrl.対象期間開始
                        ' When strNewSet parses to 0 the box is left blank; any other value puts
                        ' the placeholder 0000/00/00 in it.
                        If 0 = fncCheck_CInt(gudt項目Data(intI).strNewSet) Then
                            mctrlKey(intI).Text = ""
                        Else
                            mctrlKey(intI).Text = "0000/00/00"
                        End If

                    Case KeyCtrl.対象期間終了
                        If 0 = fncCheck_CInt(gudt項目Data(intI).strNewSet) Then
                            mctrlKey(intI).Text = ""
                        Else
                            mctrlKey(intI).Text = "0000/00/00"
                        End If

                    Case KeyCtrl.担当者
                        mctrlKey(intI).Text = glngIni担当者.ToString
                        lblTantoNM.Text = fncGetNM_MyTable(gdtbTANTO, glngIni担当者)

                    Case KeyCtrl.処理日付
                        If 0 = fncCheck_CInt(gudt項目Data(intI).strNewSet) Then
                            mctrlKey(intI).Text = ""
                        Else
                            ' A nonzero strNewSet fills in today's date in yyyy/MM/dd form.
                            mctrlKey(intI).Text = Format(Today, "yyyy/MM/dd")
                        End If
                    Case Else
                        ' 店舗2, 伝票番号 and any other index in the range get their strNewSet text
                        ' unchanged.
                        mctrlKey(intI).Text = gudt項目Data(intI).strNewSet

                End Select

            End If
        Next


        mblnChk_Cancel = False

    End Sub
#End Region

#Region "キー項目テキストボックスにフォーカスセット (Sub subSetFocus_KeyControl)"
    ''' <summary>
    ''' Gives focus to the first key item, in KeyCtrl order rather than tab order, whose intFocus is
    ''' above 0.
    ''' </summary>
    Private Sub subSetFocus_KeyControl()
        '***** キー項目用テキストボックスにフォーカスセット
        Dim intI As Integer

        ' Checks are suppressed while focus moves and are enabled again once a target is chosen.
        ' If no item asks for focus, focus stays where it is and the flag is still cleared below.
        mblnChk_Cancel = True       '-- この場合はData None Check無

        For intI = KeyCtrl.店舗 To KeyCtrl.伝票番号
            If 0 < gudt項目Data(intI).intFocus Then
                mctrlKey(intI).Focus()
                mblnChk_Cancel = False   '-- この場合はData None Check有
                Exit Sub
            End If
        Next

        mblnChk_Cancel = False
    End Sub
#End Region
End Class
