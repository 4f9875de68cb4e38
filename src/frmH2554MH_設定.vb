''' <summary>
''' 画面定義設定
''' </summary>
Public Class frmH2554MH_設定
    Inherits System.Windows.Forms.Form

End Class
