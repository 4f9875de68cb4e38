Namespace cls共通歩積み

    ''' <summary>
    ''' 歩積み計算
    ''' </summary>
    Public Class mcls共通歩積み

#Region "変数"
        Public mdecBUDUMIOutData As Decimal     '原価
        Public mdecBUDUMIP As Decimal           '％歩積み
        Public mintInType As Integer            '端数処理 0:切捨 1:四捨五入 2:切上
        Public mintInKeta As Integer            '小数桁
        Public mdecBUDUMIInData As Decimal      '結果 (原価＋％歩積み)
#End Region

        ''' <summary>
        ''' 原価に％歩積みを加えた額を端数処理して mdecBUDUMIInData へ
        ''' </summary>
        Public Sub subBUDUMIIN()
            ' 10 ^ n is computed as Double and then converted; mintInKeta 2 gives a scale of 100.
            Dim decScale As Decimal = CDec(10 ^ mintInKeta)
            ' Example: cost 123 with 5% and 0 digits gives 123 × 105 / 100 = 129.15, which becomes
            ' 129 by truncation or rounding and 130 by rounding up.
            Dim decWork As Decimal = mdecBUDUMIOutData * (100 + mdecBUDUMIP) / 100 * decScale
            Select Case mintInType
                Case 1
                    decWork = Math.Round(decWork, MidpointRounding.AwayFromZero)
                Case 2
                    ' Rounds away from zero on both signs, so -129.15 becomes -130.
                    decWork = Math.Sign(decWork) * Math.Ceiling(Math.Abs(decWork))
                Case Else
                    decWork = Math.Truncate(decWork)
            End Select
            ' Dividing by the scale puts back the decimal places: 1.2345 with 2 digits scales to
            ' 123.45, truncates to 123 and returns 1.23.
            mdecBUDUMIInData = decWork / decScale
        End Sub

    End Class

End Namespace
