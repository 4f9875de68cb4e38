Namespace clsTENPO

    ''' <summary>
    ''' 店舗マスタ (m_tenpo)
    ''' </summary>
    Public Class mclsTENPO

        Public mintKAISYA As Integer

        ''' <summary>
        ''' 範囲内の店舗をコード順に TENPOCD / TENPONM へ
        ''' </summary>
        Public Sub Fnc店舗をDataTableへ(ByVal dtb As DataTable, ByVal intFrom As Integer, ByVal intTo As Integer)
            ' Existing rows are cleared even when the query finds nothing; Rows.Add fills by
            ' position, so the caller's table needs code and name as its first two columns.
            dtb.Rows.Clear()
            For Each dr As DataRow In gobjCommDB.pfcGetDataTable(
                    "SELECT tenpocd, tenponm FROM m_tenpo WHERE kaisya = @p0 AND tenpocd BETWEEN @p1 AND @p2 ORDER BY tenpocd",
                    mintKAISYA, intFrom, intTo).Rows
                dtb.Rows.Add(dr("tenpocd"), dr("tenponm"))
            Next
        End Sub

    End Class

End Namespace
