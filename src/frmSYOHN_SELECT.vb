Namespace Global.frmSYOHN_SELECT

    ''' <summary>
    ''' 商品選択画面
    ''' </summary>
    Public Class mFrmSYOHN_SELECT
        Inherits System.Windows.Forms.Form

        Public Structure OutSYOHN
            Dim lngCD As Long
        End Structure

#Region "入出力"
        Public CommDB As Global.H2554MH.clsCommDB.mclsCommDB
        Public mintInKaisya As Integer
        Public mintInTENPO As Integer
        Public mblnMultiSelect As Boolean
        Public mbln初期表示 As Boolean
        Public mblnTaxMode As Boolean
        Public mintSyohnTenpoLock As Integer
        Public mblnOutFlag As Boolean
        Public mudtOutSYOHN() As OutSYOHN = New OutSYOHN(0) {}
#End Region

    End Class

End Namespace
