Namespace clsTANTO

    ''' <summary>
    ''' 担当者マスタ (m_tanto)
    ''' </summary>
    Public Class mclsTANTO

#Region "変数"
        Public mintKAISYA As Integer
        Public mlngCD As Long
        Public mstrTANTO_Name As String = ""
        Public mintLevel As Integer
        ''' <summary>
        ''' Read from the password column, and set to 0 again when the lookup fails.
        ''' </summary>
        Public mintPassWord As Integer      '0:パスワード無し
#End Region

        ''' <summary>
        ''' 会社・担当者コードで読込　True:存在する
        ''' </summary>
        Public Function fncTANTO_Check() As Boolean
            Dim dtb As DataTable = gobjCommDB.pfcGetDataTable(
                "SELECT tantonm, level, password FROM m_tanto WHERE kaisya = @p0 AND tantocd = @p1", mintKAISYA, mlngCD)
            ' Unlike the other master lookups, a miss clears name, level and password, so values
            ' from an earlier lookup do not linger.
            If dtb.Rows.Count = 0 Then
                mstrTANTO_Name = ""
                mintLevel = 0
                mintPassWord = 0
                Return False
            End If
            mstrTANTO_Name = dtb.Rows(0)("tantonm").ToString
            mintLevel = CInt(dtb.Rows(0)("level"))
            mintPassWord = CInt(dtb.Rows(0)("password"))
            Return True
        End Function

    End Class

End Namespace
