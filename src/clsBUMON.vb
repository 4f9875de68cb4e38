Namespace clsBUMON

    ''' <summary>
    ''' 部門マスタ (m_bumon)
    ''' </summary>
    Public Class mclsBUMON

        Public Structure Data
            Dim mintKAISYA As Integer
            Dim mintCD As Integer
            Dim mstrNM As String
            Dim mdecBUDUMIP As Decimal      '％歩積み
            Dim mdecBUDUMIKIN As Decimal    '円歩積み
        End Structure

        ''' <summary>
        ''' Only slot 0 is used, both as the lookup key (mintKAISYA, mintCD) and as the result.
        ''' </summary>
        Public mudtBUMON() As Data = New Data(0) {}

        ''' <summary>
        ''' mudtBUMON(0) の会社・コードで読込　True:存在する
        ''' </summary>
        Public Function fnc部門_get() As Boolean
            Dim dtb As DataTable = gobjCommDB.pfcGetDataTable(
                "SELECT bumonnm, budumip, budumikin FROM m_bumon WHERE kaisya = @p0 AND bumoncd = @p1",
                mudtBUMON(0).mintKAISYA, mudtBUMON(0).mintCD)
            ' When nothing is found, the name and rates in slot 0 keep their earlier values.
            If dtb.Rows.Count = 0 Then Return False
            With mudtBUMON(0)
                .mstrNM = dtb.Rows(0)("bumonnm").ToString
                .mdecBUDUMIP = CDec(dtb.Rows(0)("budumip"))
                .mdecBUDUMIKIN = CDec(dtb.Rows(0)("budumikin"))
            End With
            Return True
        End Function

        Public Sub sub部門_Clear_All()
            ' Replacing the array clears the key fields as well, so they must be set again before
            ' the next fnc部門_get.
            mudtBUMON = New Data(0) {}
        End Sub

    End Class

End Namespace
