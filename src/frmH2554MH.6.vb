Partial Public Class frmH2554MH
    Inherits System.Windows.Forms.Form

#Region "伝票検索画面"
    Private mobjDENP_Get As New frmDENP_GET.mFrmDENP_GET
#End Region

#Region "印刷"
    ''' <summary>
    ''' 画面の伝票を読むSQL (@p0:会社 @p1:伝票番号)
    ''' </summary>
    Private Function fncMakeNowSQL() As String
        Return ""
    End Function

    Private Function fncPrint(ByVal objFP As cntFkeyPanel.cntFkeyPanel, ByVal strSQL As String) As Boolean
        Return False
    End Function
#End Region

End Class
