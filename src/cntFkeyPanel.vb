Namespace cntFkeyPanel

    ''' <summary>
    ''' ファンクションキーパネル（画面下部）
    ''' F1～F12のキーボタン、ガイドメッセージ行、プログレスバーを表示します。
    ''' 配列は 1～12:F1～F12、13～24:Shift+F1～F12（Shift押下中に表示）
    ''' </summary>
    Public Class cntFkeyPanel
        Inherits UserControl

#Region "共通定数"
        Private Const C_KEY_CNT As Integer = 12         'キーボタン数
        ''' <summary>
        ''' Index 0 of each array is unused; 1–12 are F1–F12 and 13–24 are the Shift keys.
        ''' </summary>
        Private Const C_FUNC_MAX As Integer = 24        '配列上限
#End Region

#Region "公開変数"
        ''' <summary>
        ''' All entries start False after mcntFP_Init, so every key stays disabled until the form
        ''' sets it and calls cntsubFP_Disp.
        ''' </summary>
        Public mcntFPintF_FUNC() As Boolean             'キー使用可否
        Public mcntFPstrL_NAME() As String              'キー名（例 "F1"）
        Public mcntFPstrB_NAME() As String              'ボタン名（例 "終了"）
        Public mcntFPcolBColor() As Color               '背景色
        Public mcntFPcolFColor() As Color               '文字色
        Public mcntFPstrMsg As String = ""              'ガイドメッセージ
        ''' <summary>
        ''' Index 0 is the current value and index 1 the maximum.
        ''' </summary>
        Public mcntFPintPbar() As Integer               'プログレスバー (0)現在値 (1)最大値
#End Region

#Region "イベント"
        ''' <summary>ファンクションキー押下（キー番号 1～24）</summary>
        Public Event cntFkey_Down(ByVal e As Integer)
        ''' <summary>キーボタン上のマウス　True:押下（フォーカス移動前） False:離した</summary>
        Public Event cntFkey_Mouse(ByVal e As Boolean, ByVal intI As Integer)
#End Region

#Region "クラス変数"
        Private mbtnFkey() As clsFkeyButton             'キーボタン(1～12)
        Private mlblMsg As Label                        'メッセージ行
        Private mprgPbar As ProgressBar                 'プログレスバー
        ''' <summary>
        ''' Decides through fncSlot whether the buttons show and report slots 1–12 or 13–24.
        ''' </summary>
        Private mintDispMode As Integer = 1             '表示中のキー 1:通常 2:Shift
#End Region

#Region "コンストラクタ"
        Public Sub New()
            MyBase.New()
            Me.Size = New Size(1012, 100)
            Me.TabStop = False
            mcntFP_Init()
        End Sub
#End Region

#Region "初期化 (Sub mcntFP_Init)"
        ''' <summary>
        ''' キーボタン・メッセージ行・プログレスバーを作成し、設定配列をクリアします
        ''' </summary>
        Public Sub mcntFP_Init()
            Dim intI As Integer

            ' ReDim without Preserve resets every setting each time mcntFP_Init is called.
            ReDim mcntFPintF_FUNC(C_FUNC_MAX)
            ReDim mcntFPstrL_NAME(C_FUNC_MAX)
            ReDim mcntFPstrB_NAME(C_FUNC_MAX)
            ReDim mcntFPcolBColor(C_FUNC_MAX)
            ReDim mcntFPcolFColor(C_FUNC_MAX)
            ReDim mcntFPintPbar(1)
            For intI = 0 To C_FUNC_MAX
                mcntFPstrL_NAME(intI) = ""
                mcntFPstrB_NAME(intI) = ""
                mcntFPcolBColor(intI) = SystemColors.Control
                mcntFPcolFColor(intI) = Color.Black
            Next
            ' A default maximum of 100 with a current value of 0 keeps the bar hidden.
            mcntFPintPbar(1) = 100
            mcntFPstrMsg = ""
            mintDispMode = 1

            ' Controls are created only once, so a later init resets the settings but reuses the
            ' existing buttons and their handlers.
            If mbtnFkey Is Nothing Then subCtrl_Create()
            ' Redraws the normal keys, the message and the bar from the freshly cleared arrays.
            cntsubFP_Disp(1)
            cntsubFP_Disp(5)
            cntsubFP_Disp(6)
        End Sub

        Private Sub subCtrl_Create()
            Dim intI As Integer
            Dim intX As Integer = 4

            Me.SuspendLayout()
            'メッセージ行
            mlblMsg = New Label()
            With mlblMsg
                .Name = "lblMsg"
                .Location = New Point(4, 4)
                .Size = New Size(800, 24)
                .BorderStyle = BorderStyle.Fixed3D
                .BackColor = Color.White
                .TextAlign = ContentAlignment.MiddleLeft
                .Font = New Font("ＭＳ ゴシック", 11.25!, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
            End With
            Me.Controls.Add(mlblMsg)

            'プログレスバー
            mprgPbar = New ProgressBar()
            With mprgPbar
                .Name = "prgPbar"
                .Location = New Point(808, 4)
                .Size = New Size(200, 24)
                .Visible = False
            End With
            Me.Controls.Add(mprgPbar)

            'キーボタン（4個ずつ間隔をあける）
            ReDim mbtnFkey(C_KEY_CNT)
            For intI = 1 To C_KEY_CNT
                ' The button keeps its position 1–12 in mintNo, which fncSlot turns into an array
                ' index.
                mbtnFkey(intI) = New clsFkeyButton(intI)
                With mbtnFkey(intI)
                    .Name = "btnF" & intI.ToString
                    .Location = New Point(intX, 32)
                    .Size = New Size(80, 64)
                    .TabStop = False
                    .Font = New Font("ＭＳ ゴシック", 11.25!, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
                End With
                AddHandler mbtnFkey(intI).Click, AddressOf btnFkey_Click
                AddHandler mbtnFkey(intI).FkeyMouse, AddressOf btnFkey_Mouse
                Me.Controls.Add(mbtnFkey(intI))
                intX += 82
                ' Each button takes 82 pixels, and 10 more are added after every fourth, giving
                ' groups F1–F4, F5–F8 and F9–F12; F5 starts at 4 + 4×82 + 10 = 342.
                If intI Mod 4 = 0 Then intX += 10
            Next
            Me.ResumeLayout(False)
        End Sub
#End Region

#Region "表示 (Sub cntsubFP_Disp)"
        ''' <summary>
        ''' 表示更新　1:F1～F12  2:Shift+F1～F12  5:メッセージ  6:プログレスバー
        ''' </summary>
        Public Sub cntsubFP_Disp(ByVal intMode As Integer)
            Select Case intMode
                Case 1, 2
                    ' The arrays are read at call time, so they must be set before calling with
                    ' mode 1 or 2.
                    mintDispMode = intMode
                    For intI As Integer = 1 To C_KEY_CNT
                        subKey_Disp(mbtnFkey(intI), fncSlot(intI))
                    Next
                Case 5
                    mlblMsg.Text = mcntFPstrMsg
                    ' Refresh repaints at once, so the message shows even while the UI thread is
                    ' still busy.
                    mlblMsg.Refresh()
                Case 6
                    ' A maximum of zero or less is ignored and the value is clamped; with a
                    ' maximum of 100 a value of 150 shows as 100, and the bar is visible only
                    ' while the current value is positive.
                    If mcntFPintPbar(1) > 0 Then mprgPbar.Maximum = mcntFPintPbar(1)
                    mprgPbar.Value = Math.Max(mprgPbar.Minimum, Math.Min(mcntFPintPbar(0), mprgPbar.Maximum))
                    mprgPbar.Visible = (mcntFPintPbar(0) > 0)
                    mprgPbar.Refresh()
            End Select
        End Sub

        Private Sub subKey_Disp(ByVal btnKey As Button, ByVal intNo As Integer)
            With btnKey
                ' Shows the key name on the first line and the button name on the second, or
                ' nothing when both are empty.
                If mcntFPstrL_NAME(intNo) <> "" OrElse mcntFPstrB_NAME(intNo) <> "" Then
                    .Text = mcntFPstrL_NAME(intNo) & vbCrLf & mcntFPstrB_NAME(intNo)
                Else
                    .Text = ""
                End If
                .BackColor = mcntFPcolBColor(intNo)
                .ForeColor = mcntFPcolFColor(intNo)
                ' Disabled buttons cannot be clicked, and the keyboard path checks the same flag
                ' in cntFkey_Down_Chk.
                .Enabled = mcntFPintF_FUNC(intNo)
            End With
        End Sub
#End Region

#Region "フォーカス (Sub cntsubFP_Focus)"
        Public Sub cntsubFP_Focus(ByVal intNo As Integer)
            ' Numbers outside 1–12 are ignored.
            If intNo >= 1 AndAlso intNo <= C_KEY_CNT Then mbtnFkey(intNo).Focus()
        End Sub
#End Region

#Region "キー押下チェック (Sub cntFkey_Down_Chk)"
        ''' <summary>
        ''' フォームの KeyDown から（1～24）。Shift表示中の F1～F12 は +12。使用可のキーのみイベント発生
        ''' </summary>
        Public Sub cntFkey_Down_Chk(ByVal intNo As Integer)
            ' Numbers 1–12 follow the current display, so in Shift display 3 becomes 15; numbers
            ' 13–24 pass through unchanged.
            If intNo >= 1 AndAlso intNo <= C_KEY_CNT Then intNo = fncSlot(intNo)
            If intNo < 1 OrElse intNo > C_FUNC_MAX Then Exit Sub
            ' Keys whose flag is off are dropped without raising anything.
            If mcntFPintF_FUNC(intNo) Then RaiseEvent cntFkey_Down(intNo)
        End Sub
#End Region

#Region "キーボタンイベント"
        Private Sub btnFkey_Click(ByVal sender As Object, ByVal e As EventArgs)
            Dim intNo As Integer = fncSlot(CType(sender, clsFkeyButton).mintNo)
            ' Uses the same mapping and enable check as the keyboard path, so a click and the
            ' matching key press raise the same number.
            If mcntFPintF_FUNC(intNo) Then RaiseEvent cntFkey_Down(intNo)
        End Sub

        Private Sub btnFkey_Mouse(ByVal sender As clsFkeyButton, ByVal blnDown As Boolean)
            ' Reports the mapped slot, so listeners get 13–24 while the Shift display is active.
            RaiseEvent cntFkey_Mouse(blnDown, fncSlot(sender.mintNo))
        End Sub

        ''' <summary>ボタン番号(1～12)→表示中の配列番号</summary>
        Private Function fncSlot(ByVal intNo As Integer) As Integer
            If mintDispMode = 2 Then Return intNo + C_KEY_CNT
            Return intNo
        End Function
#End Region

#Region "キーボタンクラス"
        ''' <summary>
        ''' マウス押下をフォーカス移動（＝テキストボックスの終了チェック）より先に通知するボタン
        ''' </summary>
        Private Class clsFkeyButton
            Inherits Button

            Private Const WM_LBUTTONDOWN As Integer = &H201
            Private Const WM_LBUTTONUP As Integer = &H202
            Private Const WM_LBUTTONDBLCLK As Integer = &H203

            Public Event FkeyMouse(ByVal sender As clsFkeyButton, ByVal blnDown As Boolean)
            Public ReadOnly mintNo As Integer           'ボタン番号(1～12)

            Public Sub New(ByVal intNo As Integer)
                MyBase.New()
                mintNo = intNo
            End Sub

            Protected Overrides Sub WndProc(ByRef m As Message)
                Select Case m.Msg
                    ' Raised before base processing, where the button takes focus, so a listener
                    ' can turn off NnsExitCheckSh before the text box being left validates.
                    Case WM_LBUTTONDOWN, WM_LBUTTONDBLCLK
                        RaiseEvent FkeyMouse(Me, True)      'フォーカス移動前
                        MyBase.WndProc(m)
                    Case WM_LBUTTONUP
                        ' Button raises Click during its own mouse-up handling, so the False
                        ' notification comes after Click.
                        MyBase.WndProc(m)                   'Click はこの中
                        RaiseEvent FkeyMouse(Me, False)
                    Case Else
                        MyBase.WndProc(m)
                End Select
            End Sub
        End Class
#End Region

    End Class

End Namespace
