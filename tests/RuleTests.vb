Imports H2554MH

''' <summary>
''' 共通ツール・マスタ名称・JAN・歩積み計算の規則
''' </summary>
<Collection("UI")>
Public Class RuleTests

    <Fact>
    Public Sub CheckCInt_TakesTheDigitsOfTheText()
        Assert.Equal(20261215, fncCheck_CInt("2026/12/15"))
        Assert.Equal(1234567L, fncCheck_CLng("1,234,567"))
        Assert.Equal(0, fncCheck_CInt(""))
        Assert.Equal(0, fncCheck_CInt("abc"))
    End Sub

    <Fact>
    Public Sub GetNM_FindsTheCodeAsNumberOrText()
        Dim dtb As New DataTable
        dtb.Columns.Add("CD", GetType(Integer))
        dtb.Columns.Add("NM", GetType(String))
        dtb.Rows.Add(12, "港町店")
        Assert.Equal("港町店", fncGetNM_MyTable(dtb, "00012"))
        Assert.Equal("港町店", fncGetNM_MyTable(dtb, 12))
        Assert.Equal("未登録", fncGetNM_MyTable(dtb, 13))
    End Sub

End Class
