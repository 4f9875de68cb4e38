''' <summary>
''' 季節検索画面
''' </summary>
Public Class frmKisetu
    Inherits System.Windows.Forms.Form

    Public dgvJanList As New DataGridView

    Public Sub New(ByVal strTenpo As String, ByVal strTenpo2 As String)
    End Sub

End Class
