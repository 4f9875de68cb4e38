Namespace frmDENP_GET

    ''' <summary>
    ''' 伝票検索画面
    ''' </summary>
    Public Class mFrmDENP_GET
        Inherits System.Windows.Forms.Form

#Region "入出力"
        Public mcnnMate As Npgsql.NpgsqlConnection
        Public gintInMode As Integer
        Public gintInDenpNo As Integer
        Public gintInIKaisya As Integer
        Public gintIn区分 As Integer
        Public gintIn処理日付 As Integer
        Public gintIn店舗 As Integer
        Public glngIn担当者 As Long
        Public gintIn伝票番号 As Integer
        Public gintIn仕入先 As Integer
        Public gblnInEnableKAKUTEI As Boolean
        Public gblnOutFlag As Boolean
        Public gintOut店舗 As Integer
        Public gintOut店舗2 As Integer
        Public gintOut伝票番号 As Integer
        Public gintOut処理日付 As Integer
#End Region

    End Class

End Namespace
