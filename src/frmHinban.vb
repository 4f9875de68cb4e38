''' <summary>
''' 品番検索画面
''' </summary>
Public Class frmHinban
    Inherits System.Windows.Forms.Form

    Public dgvJanList As New DataGridView
    Public txtHinban As New TextBox

    Public Sub New(ByVal strTenpo As String)
    End Sub

End Class
