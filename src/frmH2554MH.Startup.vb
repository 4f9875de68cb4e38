Partial Class frmH2554MH
	Inherits System.Windows.Forms.Form

	 ''' <summary>
	 ''' Function-key panel: subFkey_Function copies mblnFkeyUse into it, and subInitDB uses it to
	 ''' show a wait message while master data loads.
	 ''' </summary>
	 Friend WithEvents CntFP As cntFkeyPanel.cntFkeyPanel

	''' <summary>
	''' Head panel: subInitDB puts the staff code in slot 8 of mcntHP_NAME, and mcntHP_Disp repaints
	''' it.
	''' </summary>
	Friend WithEvents CntHP As cntHaedPanel.cntHeadPanel
    Friend WithEvents lbl処理区分 As System.Windows.Forms.Label
	Friend WithEvents pnlKey As System.Windows.Forms.Panel

	Friend WithEvents lblTenpoCD As System.Windows.Forms.Label
	Friend WithEvents lblTenpoNM As System.Windows.Forms.Label
	Friend WithEvents lblTantoCD As System.Windows.Forms.Label
	Friend WithEvents lblTantoNM As System.Windows.Forms.Label
	Friend WithEvents lblSDate As System.Windows.Forms.Label
	Friend WithEvents lblDenp As System.Windows.Forms.Label
	Friend WithEvents txtSDate As NnsTextBox.NnsTextBox
	Friend WithEvents txtDenp As NnsTextBox.NnsTextBox
	Friend WithEvents txtTenpo As NnsTextBox.NnsTextBox
	Friend WithEvents txtTanto As NnsTextBox.NnsTextBox
	Friend WithEvents cboTenpo As System.Windows.Forms.ComboBox
	Friend WithEvents cboTanto As System.Windows.Forms.ComboBox
	Friend WithEvents lblPrinter As System.Windows.Forms.Label
	Friend WithEvents lblPrnTitle As System.Windows.Forms.Label
	 Friend WithEvents lblTDate As System.Windows.Forms.Label
	 ''' <summary>
	 ''' Detail grid: sub画面初期化(False) empties it, and subInitDB gives it a new template when
	 ''' quantities carry decimals.
	 ''' </summary>
	 Friend WithEvents mrsMeisai As GrapeCity.Win.MultiRow.GcMultiRow
	Friend WithEvents Template_F2554F1 As H2554MH.Template_H2554MH
	Friend WithEvents lblKara As System.Windows.Forms.Label
	Friend WithEvents txtTDateE As NnsTextBox.NnsTextBox
	Friend WithEvents txtTDateS As NnsTextBox.NnsTextBox
	Friend WithEvents txtBiko As NnsTextBox.NnsTextBox
	Friend WithEvents lblBiko As System.Windows.Forms.Label
	Friend WithEvents lblTenpoNM2 As System.Windows.Forms.Label
	Friend WithEvents cboTenpo2 As System.Windows.Forms.ComboBox
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents txtTenpo2 As NnsTextBox.NnsTextBox

	Public Sub New()
		' Indexes 1 to 24 are the function keys that subFkey_Function pushes to the panel, and
		' index 0 is not read there. mctrlKey gets ten slots, 0 to 9.
		mblnFkeyUse = New Boolean(24) {}
		mctrlKey = New System.Windows.Forms.Control(9) {}
		mblnDoubleAction = False
		mblnModeASP = False
		InitializeComponent()
	End Sub

	Public Sub New(ByVal strArg As String)
		Me.New()
	End Sub

	''' <summary>
	''' Passing a connection object lets the form share it. The load handler creates its own only
	''' when gobjCommDB is still Nothing.
	''' </summary>
	Public Sub New(ByVal objCommDB As clsCommDB.mclsCommDB)
		Me.New()
		modH2554MH.gobjCommDB = objCommDB
	End Sub

	Public Sub New(ByVal objCommDB As clsCommDB.mclsCommDB, ByVal strArg As String)
		Me.New()
		modH2554MH.gobjCommDB = objCommDB
	End Sub

	Private Sub frmH2554MH_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
		If modH2554MH.gobjCommDB Is Nothing Then
			modH2554MH.gobjCommDB = New clsCommDB.mclsCommDB()
		End If
		' The connection state is captured before startup. FormClosed then closes the connection
		' only if it was closed at this point, so a connection the caller left open stays open.
		mIniCnnState = modH2554MH.gobjCommDB.mcnnMate.State
		modH2554MH.genmMode = modH2554MH.処理Mode.新規
		' A False result from fncStartMain ends the whole application through End, not just this
		' form.
		If Not modH2554MH.fncStartMain() Then
			End
		End If
		subXml_画面定義_Read()
		subInit_HeadPanel()
		subInit_FuncPanel(mblnFkeyUse)
		subSet_MrsPropaty()
		' This first reset runs before any master data is loaded and only sets up the key controls
		' and mode display; subInitDB repeats it with False once the masters are in.
		sub画面初期化(True)
		mblnModeASP = False
		' gintSYS_TYPE 1 selects ASP mode. In that mode subInitDB hides the printer labels and
		' sub画面初期化 turns F17 off.
		If modH2554MH.gobjCommDB.gintSYS_TYPE = 1 Then
			mblnModeASP = True
		End If
		Dim strLabelPath As String = System.Windows.Forms.Application.StartupPath & "\Label"
		' The list is cleared before SetLayoutFiles fills it from the Label folder under the
		' program directory, so loading again does not add duplicates.
		modH2554MH.glstLayOut.Clear()
		SetLayoutFiles(strLabelPath, modH2554MH.glstLayOut)
	End Sub

	Private Sub frmH2554MH_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
		' Shown fires after the first paint. The refresh lets the panels appear before the
		' blocking database work in subInitDB starts.
		subFkey_Function()
		CntHP.mcntHP_Disp()
		Me.Refresh()
		subInitDB()
	End Sub

	Private Sub frmH2554MH_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
		' The last staff code, staff level (as plain digits) and CSV output path are written back
		' into the XML settings before psb共通終了 runs.
		modH2554MH.gobjCommDB.Xml初期設定.Xml担当者 = modH2554MH.glngIni担当者.ToString()
		modH2554MH.gobjCommDB.Xml初期設定.Xml担当Level = Format(modH2554MH.gintIni担当Level, "0")
		modH2554MH.gobjCommDB.Xml初期設定.XmlCSV_WRITE_PATHLast = modH2554MH.gstrIniCSV_WRITE_PATHLast
		modH2554MH.gobjCommDB.psb共通終了()
		' Only a connection that was found closed at load, as recorded in mIniCnnState, is closed
		' here.
		If mIniCnnState = System.Data.ConnectionState.Closed Then
			modH2554MH.gobjCommDB.mcnnMate.Close()
		End If
	End Sub

	Private Sub subInitDB()
		' The wait message is shown and refreshed at once, because the calls that follow block the
		' UI thread.
		CntFP.mcntFPstrMsg = " 初期情報を取得中・・・  しばらくお待ち下さい"
		CntFP.cntsubFP_Disp(5)
		CntFP.Refresh()
		Dim intKbn As Integer
		' fncInitDB returns an empty string on success. Any other text is shown in a message box,
		' and the application then ends.
		Dim strMsg As String = modH2554MH.fncInitDB()
		If strMsg <> "" Then
			System.Windows.Forms.MessageBox.Show(strMsg, "確認", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
			End
		End If
		Dim objTemplate As Template_H2554MH
		' The store combos for both ends of the range and the staff combo are filled. Department,
		' maker and supplier are loaded with Nothing in place of a combo.
		modH2554MH_Get.subMF_Index_Get_Tenpo(cboTenpo)
		modH2554MH_Get.subMF_Index_Get_Tenpo(cboTenpo2)
		modH2554MH_Get.subMF_Index_Get_Tanto(cboTanto)
		modH2554MH_Get.subMF_Index_Get_Bumon(Nothing)
		modH2554MH_Get.subMF_Index_Get_Maker(Nothing)
		modH2554MH_Get.subMF_Index_Get_Siire(Nothing)
		' intKbn picks the その他名 category for each table: 3 for season, 8 for colour and 6 for
		' size. Colour and size are loaded only when gblnColorNameType or gblnSizeNameType is
		' False.
		intKbn = 3
		modH2554MH_Get.subMF_Index_Get_その他名(modH2554MH_Get.gdtb季節, intKbn, Nothing)
		If Not modH2554MH.gblnColorNameType Then
			intKbn = 8
			modH2554MH_Get.subMF_Index_Get_その他名(modH2554MH_Get.gdtbColor, intKbn, Nothing)
		End If
		If Not modH2554MH.gblnSizeNameType Then
			intKbn = 6
			modH2554MH_Get.subMF_Index_Get_その他名(modH2554MH_Get.gdtbSIZE, intKbn, Nothing)
		End If
		' Outside ASP mode, the printer name from the screen definition goes through
		' fncCheckPrinter and the result is shown. In ASP mode both printer labels are hidden.
		If Not mblnModeASP Then
			lblPrinter.Text = modMyTool.fncCheckPrinter(mXml画面定義.XmlMyPrinter.Trim())
		Else
			lblPrinter.Visible = False
			lblPrnTitle.Visible = False
		End If
		' The staff code saved in settings goes into slot 8 of the head panel. subTANTO_Get is
		' called again while that slot holds zero or less.
		subTANTO_Get(False)
		CntHP.mcntHP_NAME(8) = modH2554MH.glngIni担当者.ToString()
		Do While CLng(CntHP.mcntHP_NAME(8)) <= 0
			subTANTO_Get(False)
		Loop
		CntHP.mcntHP_Disp()
		' With the masters loaded, the screen is reset again into entry state, which also sets the
		' function keys.
		sub画面初期化(False)
		pnlKey.Enabled = True
		' 99999 means no fixed store: the range defaults to 0 to 99999 and focus starts on the
		' store field. Any other value locks the store field and combo to that store. For example,
		' gintIni処理店舗 = 12 shows 12 with its name and puts focus on txtTanto.
		If modH2554MH.gintIni処理店舗 <> 99999 Then
			txtTenpo.Text = modH2554MH.gintIni処理店舗.ToString()
			txtTenpo.Enabled = False
			lblTenpoNM.Text = modH2554MH_Get.fncGetNM_MyTable(modH2554MH_Get.gdtbTENPO, modH2554MH.gintIni処理店舗)
			cboTenpo.Enabled = False
			Me.ActiveControl = txtTanto
		Else
			txtTenpo.Text = "0"
			txtTenpo2.Text = "99999"
			lblTenpoNM.Text = modH2554MH_Get.fncGetNM_MyTable(modH2554MH_Get.gdtbTENPO, modMyTool.fncCheck_CInt(txtTenpo.Text))
			lblTenpoNM2.Text = modH2554MH_Get.fncGetNM_MyTable(modH2554MH_Get.gdtbTENPO, modMyTool.fncCheck_CInt(txtTenpo2.Text))
			Me.ActiveControl = txtTenpo
		End If
		' When quantities carry decimals, a fresh template is built with two decimal places on
		' BUDUMIP_O and assigned to the grid.
		If modH2554MH.gbln数量小数桁 Then
			objTemplate = New Template_H2554MH()
			objTemplate.BUDUMIP_O.DecimalPlaces = 2
			mrsMeisai.Template = objTemplate
		End If
		mblnChk_Cancel = False
		Me.Refresh()
	End Sub

	Private Sub subFkey_Function()
		Dim intI As Integer
		For intI = 1 To 24
			CntFP.mcntFPintF_FUNC(intI) = mblnFkeyUse(intI)
		Next
		CntFP.cntsubFP_Disp(1)
	End Sub

	''' <summary>
	''' With blnKeyInit True only the key controls and the mode display are reset. False also
	''' re-enables the entry controls, sets the function keys, clears the grid and replaces
	''' gudtMeisai.
	''' </summary>
	Private Sub sub画面初期化(ByVal blnKeyInit As Boolean)
		' mblnChk_Cancel stays True for the whole reset and is cleared at the end.
		mblnChk_Cancel = True
		subInit_KeyControl(blnKeyInit)
		sub処理区分画面設定(modH2554MH.genmMode)
		If Not blnKeyInit Then
			With Me
				If Not .pnlKey.Enabled Then
					.pnlKey.Enabled = True
				End If
				' The store range fields are re-enabled only in all-store mode; with a fixed store
				' they stay locked as subInitDB left them.
				If modH2554MH.gintIni処理店舗 = 99999 Then
					If Not .txtTenpo.Enabled Then
						.txtTenpo.Enabled = True
					End If
					If Not .txtTenpo2.Enabled Then
						.txtTenpo2.Enabled = True
					End If
					If Not .cboTenpo.Enabled Then
						.cboTenpo.Enabled = True
					End If
					If Not .cboTenpo2.Enabled Then
						.cboTenpo2.Enabled = True
					End If
				End If
				If Not .txtSDate.Enabled Then
					.txtSDate.Enabled = True
				End If
				If Not .txtDenp.Enabled Then
					.txtDenp.Enabled = True
				End If
				.mrsMeisai.Enabled = True
				' The two name labels get a light cyan background, ARGB 192,255,255.
				.lblTenpoNM.BackColor = System.Drawing.Color.FromArgb(192, 255, 255)
				.lblTantoNM.BackColor = System.Drawing.Color.FromArgb(192, 255, 255)
			End With
			' Flags by key number: 1, 3, 6, 7, 8 and 13 on; 4, 5 and 12 off; 9 and 11 only outside
			' 新規 mode; 17 only outside ASP mode. subFkey_Function then pushes all 24 to the panel.
			mblnFkeyUse(1) = True
			mblnFkeyUse(3) = True
			mblnFkeyUse(5) = False
			mblnFkeyUse(4) = False
			mblnFkeyUse(6) = True
			mblnFkeyUse(7) = True
			mblnFkeyUse(8) = True
			If modH2554MH.genmMode = modH2554MH.処理Mode.新規 Then
				mblnFkeyUse(9) = False
				mblnFkeyUse(11) = False
			Else
				mblnFkeyUse(9) = True
				mblnFkeyUse(11) = True
			End If
			mblnFkeyUse(12) = False
			mblnFkeyUse(13) = True
			mblnFkeyUse(17) = Not mblnModeASP
			subFkey_Function()
			If 0 < mrsMeisai.RowCount Then
				mrsMeisai.RowCount = 0
			End If
			' A new array with bounds 0 to 5, six entries, replaces the detail data.
			modH2554MH.gudtMeisai = New clsBUDUMIH.mclsBUDUMIH.Data_M(5) {}
		End If
		mblnChk_Cancel = False
	End Sub
End Class
