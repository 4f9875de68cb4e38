''' <summary>
''' 共通ツール・マスタ名称・JAN・歩積み計算の規則
''' </summary>
<Collection("UI")>
Public Class RuleTests

    <Fact>
    Public Sub CheckCInt_TakesTheDigitsOfTheText()
        ' fncCheck_CInt and fncCheck_CLng are expected to keep only the digits of the text.
        ' "2026/12/15" becomes 20261215 and "1,234,567" becomes 1234567. Text with no digits, or
        ' empty text, gives 0.
        Assert.Equal(20261215, fncCheck_CInt("2026/12/15"))
        Assert.Equal(1234567L, fncCheck_CLng("1,234,567"))
        Assert.Equal(0, fncCheck_CInt(""))
        Assert.Equal(0, fncCheck_CInt("abc"))
    End Sub

    <Fact>
    Public Sub GetNM_FindsTheCodeAsNumberOrText()
        ' The CD column is Integer, so "00012" can only match row 12 if the text is read as a
        ' number. A code with no row gives the fixed text "未登録".
        Dim dtb As New DataTable
        dtb.Columns.Add("CD", GetType(Integer))
        dtb.Columns.Add("NM", GetType(String))
        dtb.Rows.Add(12, "港町店")
        Assert.Equal("港町店", fncGetNM_MyTable(dtb, "00012"))
        Assert.Equal("港町店", fncGetNM_MyTable(dtb, 12))
        Assert.Equal("未登録", fncGetNM_MyTable(dtb, 13))
    End Sub

    <Fact>
    Public Sub JanCheckDigit_AcceptsValidCodesOnly()
        ' By the EAN-13 rule (weights 1 and 3), the first twelve digits sum to 126, so the check
        ' digit is 4. The same code ending in 0 is expected to give a negative result. A
        ' five-digit code is not rejected.
        Assert.True(frmMASTER_GET.clsEDIT.fncCheckJAN_Tool("4901234567894", True) >= 0)
        Assert.True(frmMASTER_GET.clsEDIT.fncCheckJAN_Tool("4901234567890", True) < 0)
        Assert.True(frmMASTER_GET.clsEDIT.fncCheckJAN_Tool("12345", True) >= 0)
    End Sub

    ''' <summary>
    ''' The rebate is 5% of 1010, which is 50.5. Type 0 expects 1060, dropping the .5, and type 1
    ''' expects 1061. The rebate is 5% of 1001, which is 50.05, and type 2 expects 1052, so even .05
    ''' is raised to a whole yen.
    ''' </summary>
    <Theory>
    <InlineData(1010, 5, 0, 1060)>
    <InlineData(1010, 5, 1, 1061)>
    <InlineData(1001, 5, 2, 1052)>
    Public Sub PercentRebate_IsRoundedAsTheCompanySets(ByVal intCost As Integer, ByVal intP As Integer, ByVal intType As Integer, ByVal intResult As Integer)
        subRunUI(Sub()
                     gobj共通歩積み = New cls共通歩積み.mcls共通歩積み
                     Using frm As New frmH2554MH
                         Assert.Equal(CDec(intResult), frm.fncGetパーセント歩積み額(intCost, intType, intP))
                     End Using
                 End Sub)
    End Sub

End Class
