''' <summary>
''' 歩積み変更入力　共通モジュール
''' </summary>
Module modH2554MH

#Region "定数"
    ''' <summary>
    ''' fncStartMain copies this into gstrPGMID.
    ''' </summary>
    Public Const C_PGMID As String = "H2554MH"
#End Region

#Region "列挙・構造体"
    Public Enum 処理Mode
        新規
        変更
        削除
    End Enum

    ''' <summary>
    ''' 画面定義XMLの1項目 (名称,Level,初期化,TabIndex,TabStop,Focus,新規値,Memo1,Memo2)
    ''' </summary>
    Public Structure 項目
        Dim strName As String
        Dim intLevel As Integer
        Dim intInit As Integer
        Dim intIndex As Integer
        Dim intTabStop As Integer
        Dim intFocus As Integer
        Dim strNewSet As String
        Dim strMemo1 As String
        Dim strMemo2 As String
    End Structure

    ''' <summary>
    ''' ヘッダー項目の gudt項目Data / mctrlKey 添字
    ''' </summary>
    Public Enum KeyCtrl
        店舗 = 2
        店舗2 = 3
        備考 = 4
        担当者 = 5
        対象期間開始 = 6
        対象期間終了 = 7
        処理日付 = 8
        伝票番号 = 9
    End Enum
#End Region

#Region "共通オブジェクト"
    ''' <summary>
    ''' fncStartMain reads gobjCommDB but does not create it, so it must be assigned before
    ''' fncStartMain runs; fncStartMain creates the other objects below.
    ''' </summary>
    Public gobjCommDB As clsCommDB.mclsCommDB
    Public gobjTanto As clsTANTO.mclsTANTO
    Public gobjPassWord As FrmPassWard.frmPassW
    Public gobjTenpo As clsTENPO.mclsTENPO
    Public gobjBumon As clsBUMON.mclsBUMON
    Public gobjSYOHN As clsSYOHN.mclsSYOHN
    Public gobjBUDUMIH As clsBUDUMIH.mclsBUDUMIH
    Public gobj共通歩積み As cls共通歩積み.mcls共通歩積み
    ''' <summary>
    ''' Built with gobjCommDB, so the lookup form uses the same database object as this module.
    ''' </summary>
    Public gFrmMs_Get As frmMASTER_GET.mFrmMASTER_GET
#End Region

#Region "変数"
    Public genmMode As 処理Mode
    ''' <summary>
    ''' Ten elements, 0 to 9; KeyCtrl values 2 to 9 index into it, so a KeyCtrl member above 9 needs
    ''' this bound raised.
    ''' </summary>
    Public gudt項目Data(9) As 項目
    Public gudtMeisai() As clsBUDUMIH.mclsBUDUMIH.Data_M
    Public glstLayOut As New List(Of String)

    Public gstrAPL_PATH As String = ""
    Public gstrPGMID As String = ""

    '共通設定
    Public gintIni会社 As Integer
    ''' <summary>
    ''' fncStartMain fills these settings; fncInitDB queries by gintIni会社, so fncStartMain must run
    ''' first or the company reads as 0.
    ''' </summary>
    Public gintIni店舗 As Integer
    Public gintIni端末 As Integer
    Public glngIni担当者 As Long
    Public gintIni担当Level As Integer
    Public gintIni処理店舗 As Integer
    Public gintIni伝票変更Pass As Integer
    Public gintIni伝票削除Pass As Integer
    Public gblnIni実行chk As Boolean
    Public gstrIniCSV_WRITE_PATHLast As String = ""

    'システム値 (m_system)
    Public gintMAX仕入伝票行 As Integer
    ''' <summary>
    ''' These system values stay 0 or False until fncInitDB reads the company's m_system row.
    ''' </summary>
    Public gint歩積み端数処理 As Integer
    Public gbln数量小数桁 As Boolean
    Public gblnColorNameType As Boolean
    Public gblnSizeNameType As Boolean
    Public gintSyohnTenpoLock As Integer

    'ワーク
    Public gdtb店舗範囲 As DataTable
    Public gint範囲店舗数 As Integer
    Public gint範囲内最小店舗 As Integer
    Public gintLastGyo As Integer
    Public gblnFlgGuidMsg残す As Boolean
#End Region

#Region "色・表示文字"
    Public gcolB新規 As Color = Color.FromArgb(204, 255, 204)
    Public gcolF新規 As Color = Color.DarkGreen
    Public gcolB変更 As Color = Color.FromArgb(255, 255, 192)
    Public gcolF変更 As Color = Color.Blue
    Public gcolB削除 As Color = Color.FromArgb(255, 210, 210)
    Public gcolF削除 As Color = Color.Red
    Public gcolB季節 As Color = Color.LightSkyBlue
    Public gcolF季節 As Color = Color.Black
    Public gcolBフリー As Color = Color.PaleTurquoise
    Public gcolFフリー As Color = Color.Black
    Public gcolB印字 As Color = Color.Khaki
    Public gcolF印字 As Color = Color.Black

    Public gstr新規処理 As String = "新規登録"
    Public gstr変更処理 As String = "変更登録"
    Public gstr削除処理 As String = "削除処理"

    Public gstrMsg歩積み設定 As String = "商品に歩積み設定がありません。歩積みを設定しますか？"
    Public gstrMsg商品未登録 As String = "商品が登録されていません"
    Public gstrMsg部門未登録 As String = "部門が登録されていません"
#End Region

#Region "起動処理"
    ''' <summary>
    ''' 共通設定の読込と共通オブジェクトの生成　False:終了
    ''' </summary>
    Public Function fncStartMain() As Boolean
        gstrAPL_PATH = System.Windows.Forms.Application.StartupPath
        gstrPGMID = C_PGMID

        ' Without the settings object the company and store are unknown, so startup stops here
        ' before any object is created.
        If gobjCommDB.Xml初期設定 Is Nothing Then
            MessageBox.Show("共通設定ファイルが読めません" & vbCrLf & "プログラムを終了します", "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If
        With gobjCommDB.Xml初期設定
            ' fncCheck_CInt turns a blank or non-numeric setting into 0 rather than failing, so a
            ' missing value reads as 0.
            gintIni会社 = fncCheck_CInt(.Xml会社)
            gintIni店舗 = fncCheck_CInt(.Xml店舗)
            gintIni端末 = fncCheck_CInt(.Xml端末)
            glngIni担当者 = fncCheck_CLng(.Xml担当者)
            gintIni担当Level = fncCheck_CInt(.Xml担当Level)
            gintIni処理店舗 = fncCheck_CInt(.Xml処理店舗)
            gintIni伝票変更Pass = fncCheck_CInt(.Xml伝票変更Pass)
            gintIni伝票削除Pass = fncCheck_CInt(.Xml伝票削除Pass)
            ' The run check is on only when the setting is exactly 1; any other value, blank
            ' included, means off.
            gblnIni実行chk = (fncCheck_CInt(.Xml実行chk) = 1)
            ' Prefixing an empty string turns a Nothing path into an empty string.
            gstrIniCSV_WRITE_PATHLast = "" & .XmlCSV_WRITE_PATHLast
        End With

        gobjTanto = New clsTANTO.mclsTANTO
        gobjPassWord = New FrmPassWard.frmPassW
        gobjTenpo = New clsTENPO.mclsTENPO
        gobjBumon = New clsBUMON.mclsBUMON
        gobjSYOHN = New clsSYOHN.mclsSYOHN
        gobjBUDUMIH = New clsBUDUMIH.mclsBUDUMIH
        gobj共通歩積み = New cls共通歩積み.mcls共通歩積み
        gFrmMs_Get = New frmMASTER_GET.mFrmMASTER_GET(gobjCommDB)
        Return True
    End Function

    ''' <summary>
    ''' DB接続とシステム値の取得　戻値 "":正常 それ以外:エラーメッセージ
    ''' </summary>
    Public Function fncInitDB() As String
        Dim dtb As DataTable
        Try
            ' The connection is opened only when it is Closed, so a repeated call reuses an open
            ' one.
            If gobjCommDB.mcnnMate.State = ConnectionState.Closed Then gobjCommDB.mcnnMate.Open()
            dtb = gobjCommDB.pfcGetDataTable("SELECT * FROM m_system WHERE kaisya = @p0", gintIni会社)
        Catch ex As Exception
            ' Errors come back as message text instead of an exception, and an empty string means
            ' success, so the caller shows the text and ends the program.
            Return "データベースに接続できません" & vbCrLf & ex.Message & vbCrLf & "プログラムを終了します"
        End Try
        ' A company with no m_system row gets its own message naming the company number.
        If dtb.Rows.Count = 0 Then
            Return "会社 " & gintIni会社.ToString & " のシステム情報がありません" & vbCrLf & "プログラムを終了します"
        End If
        ' Only the first row is read.
        With dtb.Rows(0)
            gintMAX仕入伝票行 = CInt(.Item("max_gyo"))
            gint歩積み端数処理 = CInt(.Item("budumi_hasu"))
            ' Each flag is True only when its column is exactly 1; for example, suryo_keta 2 gives
            ' False.
            gbln数量小数桁 = (CInt(.Item("suryo_keta")) = 1)
            gblnColorNameType = (CInt(.Item("color_type")) = 1)
            gblnSizeNameType = (CInt(.Item("size_type")) = 1)
            gintSyohnTenpoLock = CInt(.Item("syohn_tenpo_lock"))
        End With
        Return ""
    End Function
#End Region

End Module
