Imports GrapeCity.Win.MultiRow

<System.ComponentModel.ToolboxItem(True)> _
Partial Public Class Template_H2554MH
    Inherits Template

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    Public Sub New()
        ' この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化処理を追加します。
    End Sub

End Class
