Namespace Global.frmMASTER_GET

    ''' <summary>
    ''' マスタ検索画面 (3:店舗 5:部門 8:仕入先 14:担当者)
    ''' </summary>
    Public Class mFrmMASTER_GET
        Inherits System.Windows.Forms.Form

#Region "入出力"
        Public mintInMaster As Integer
        Public mintInKaisya As Integer
        Public mblnInCond1_Flag As Boolean
        Public mstrInCond1_Name As String = ""
        Public mlngInCond1_From As Long
        Public mlngInCond1_To As Long
        Public mblnInCond2_Flag As Boolean
        Public mstrInCond2_Name As String = ""
        Public mlngInCond2_From As Long
        Public mlngInCond2_To As Long
        Public mblnOutFlag As Boolean
        Public mlngOutCD As Long
        Public mstrOutNM As String = ""
#End Region

        Private mobjCommDB As Global.H2554MH.clsCommDB.mclsCommDB

        Public Sub New(ByVal objCommDB As Global.H2554MH.clsCommDB.mclsCommDB)
            mobjCommDB = objCommDB
        End Sub

    End Class

End Namespace
