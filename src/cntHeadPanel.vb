Namespace cntHaedPanel

    ''' <summary>
    ''' ヘッドパネル（画面上部）
    ''' 画面タイトル・プログラムID・バージョン・店舗・端末・担当者を表示します。
    ''' </summary>
    Public Class cntHeadPanel
        Inherits UserControl

#Region "共通定数"
        ''' <summary>
        ''' Upper bound, not count: arrays declared with it hold indexes 0 to 9, ten entries.
        ''' </summary>
        Private Const C_NAME_MAX As Integer = 9         '表示項目上限
#End Region

#Region "公開変数"
        ''' <summary>
        ''' 表示内容　0:タイトル 1:プログラムID 2:バージョン 3/4:店舗(見出し/値)
        ''' 5/6:端末(見出し/値) 7:担当者見出し 8:担当者コード 9:担当者名
        ''' </summary>
        Public mcntHP_NAME(C_NAME_MAX) As String
#End Region

#Region "クラス変数"
        ''' <summary>
        ''' Stays Nothing until subCtrl_Create runs; mcntHP_Disp indexes it without a check, so the
        ''' labels must exist before any display.
        ''' </summary>
        Private mlblHP() As Label                       '表示ラベル(0～9)
#End Region

#Region "コンストラクタ"
        Public Sub New()
            MyBase.New()
            ' This fixed size fits the label layout, whose rightmost edge is 816 + 188 = 1004.
            Me.Size = New Size(1012, 96)
            Me.TabStop = False
            ' Runs here so the labels exist and all texts are empty before a caller sets
            ' mcntHP_NAME.
            mcntHP_Init()
        End Sub
#End Region

#Region "初期化 (Sub mcntHP_Init)"
        ''' <summary>
        ''' ラベルを作成し、表示内容をクリアします
        ''' </summary>
        Public Sub mcntHP_Init()
            For intI As Integer = 0 To C_NAME_MAX
                mcntHP_NAME(intI) = ""
            Next
            ' The Nothing check lets mcntHP_Init be called again to clear the texts without adding
            ' a second set of labels.
            If mlblHP Is Nothing Then subCtrl_Create()
            mcntHP_Disp()
        End Sub

        Private Sub subCtrl_Create()
            Dim fntNormal As New Font("ＭＳ ゴシック", 11.25!, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))

            ' Layout is suspended while the ten labels are added; ResumeLayout(False) at the end
            ' does not force an immediate layout pass.
            Me.SuspendLayout()
            ReDim mlblHP(C_NAME_MAX)
            'タイトル（大きく中央）
            mlblHP(0) = fncLabel_Create(0, 264, 16, 544, 40, ContentAlignment.MiddleCenter)
            ' The title has its own font, so the font loop below starts at 1 and leaves it alone.
            mlblHP(0).Font = New Font("ＭＳ ゴシック", 24.0!, FontStyle.Bold, GraphicsUnit.Point, CType(128, Byte))
            '左：プログラムID・バージョン
            mlblHP(1) = fncLabel_Create(1, 8, 6, 250, 18, ContentAlignment.MiddleLeft)
            mlblHP(2) = fncLabel_Create(2, 8, 26, 250, 18, ContentAlignment.MiddleLeft)
            '右：店舗・端末・担当者
            mlblHP(3) = fncLabel_Create(3, 816, 6, 88, 18, ContentAlignment.MiddleRight)
            ' Each right-hand pair puts a right-aligned heading 88 wide at x 816 and a
            ' left-aligned value at 904 = 816 + 88, so the two meet.
            mlblHP(4) = fncLabel_Create(4, 904, 6, 100, 18, ContentAlignment.MiddleLeft)
            mlblHP(5) = fncLabel_Create(5, 816, 26, 88, 18, ContentAlignment.MiddleRight)
            mlblHP(6) = fncLabel_Create(6, 904, 26, 100, 18, ContentAlignment.MiddleLeft)
            mlblHP(7) = fncLabel_Create(7, 816, 46, 88, 18, ContentAlignment.MiddleRight)
            mlblHP(8) = fncLabel_Create(8, 904, 46, 100, 18, ContentAlignment.MiddleLeft)
            ' Label 9 spans 188 = 88 + 100, the width of a whole heading and value pair.
            mlblHP(9) = fncLabel_Create(9, 816, 66, 188, 18, ContentAlignment.MiddleRight)
            For intI As Integer = 1 To C_NAME_MAX
                mlblHP(intI).Font = fntNormal
            Next
            Me.ResumeLayout(False)
        End Sub

        Private Function fncLabel_Create(ByVal intNo As Integer, ByVal intX As Integer, ByVal intY As Integer, _
                                         ByVal intW As Integer, ByVal intH As Integer, _
                                         ByVal enmAlign As ContentAlignment) As Label
            Dim lblWK As New Label()
            With lblWK
                .Name = "lblHP" & intNo.ToString
                .Location = New Point(intX, intY)
                .Size = New Size(intW, intH)
                .TextAlign = enmAlign
                ' AutoSize is off so the fixed size and TextAlign take effect.
                .AutoSize = False
                .BackColor = Color.Transparent
            End With
            Me.Controls.Add(lblWK)
            Return lblWK
        End Function
#End Region

#Region "表示 (Sub mcntHP_Disp)"
        ''' <summary>
        ''' 現在の表示内容をラベルに表示します
        ''' </summary>
        Public Sub mcntHP_Disp()
            ' Only this method copies mcntHP_NAME into the labels, so it must be called after the
            ' array changes; Refresh repaints at once.
            For intI As Integer = 0 To C_NAME_MAX
                mlblHP(intI).Text = mcntHP_NAME(intI)
            Next
            Me.Refresh()
        End Sub
#End Region

    End Class

End Namespace
