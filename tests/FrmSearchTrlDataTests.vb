''' <summary>
''' Checks the trip picker end to end through a Browser against the site SiteFixture serves. Each
''' test signs in with a year, month and mode, then opens FrmSearchTrlData.aspx with the same mode
''' and reads or posts back the rendered form. The expected keys follow from the five seeded trips.
''' For February 2026 and user E01, trips 1 and 2 overlap the month and are unsettled, while 3 lies
''' in March, 4 belongs to E02 and 5 is settled. Mode 1 renders the name field disabled, and mode 2
''' leaves it editable.
''' </summary>
Public Class FrmSearchTrlDataTests
    Implements IClassFixture(Of SiteFixture)

    Private Shared Function SignIn(ByVal year As Integer, ByVal month As Integer, ByVal mode As Integer) As Browser
        Dim b As New Browser()
        b.Open("SignIn.axd?user=" & Uri.EscapeDataString("王小明") & "&year=" & year & "&month=" & month & "&mod=" & mode)
        b.Open("FrmSearchTrlData.aspx?mod=" & mode)
        Return b
    End Function

    <Fact>
    Public Sub OpensWithTheSessionDefaults()
        Dim b As Browser = SignIn(2026, 2, 1)
        Assert.Matches("value=""王小明"" name=""ctl_EmpName"" disabled=", b.Html)
        Assert.Contains("value=""2026/02/01"" name=""ctl_SDate""", b.Html)
        Assert.Contains("value=""2026/02/28"" name=""ctl_EDate""", b.Html)
        Assert.Contains("<option selected=""selected"" value=""0"">未結報", b.Html)
    End Sub

    <Fact>
    Public Sub Mod2EnablesTheNameAndLeapFebruaryEndsOnThe29th()
        Dim b As Browser = SignIn(2024, 2, 2)
        Assert.Matches("value=""王小明"" name=""ctl_EmpName"" id=", b.Html)
        Assert.Contains("value=""2024/02/29"" name=""ctl_EDate""", b.Html)
    End Sub

    <Fact>
    Public Sub SearchListsTheUsersUnsettledTripsOverlappingTheRange()
        Dim b As Browser = SignIn(2026, 2, 1)
        b.Post("BtnList", "查詢")
        Assert.Equal({"1", "2"}, b.Rows().Keys)
    End Sub

    <Fact>
    Public Sub CodeNameAndSettlementFiltersEachNarrow()
        Dim b As Browser = SignIn(2026, 2, 2)
        b.Post("BtnList", "查詢", "ctl_EmpName", "", "ctl_ActPayFlag", "")
        ' Blank name and settlement filters drop those conditions, leaving every February trip;
        ' each later post starts from the fields the previous response rendered.
        Assert.Equal({"1", "2", "4", "5"}, b.Rows().Keys)
        b.Post("BtnList", "查詢", "ctl_EmpCode", "E02")
        Assert.Equal({"4"}, b.Rows().Keys)
        b.Post("BtnList", "查詢", "ctl_EmpCode", "", "ctl_EmpName", "大")
        Assert.Equal({"4"}, b.Rows().Keys)
        b.Post("BtnList", "查詢", "ctl_EmpName", "", "ctl_ActPayFlag", "1")
        Assert.Equal({"5"}, b.Rows().Keys)
    End Sub

    <Fact>
    Public Sub BadDatesGiveOneAlertAndRocYearsReadAsWestern()
        Dim b As Browser = SignIn(2026, 2, 1)
        b.Post("BtnList", "查詢", "ctl_SDate", "2026/13/01", "ctl_EDate", "2026/02/30")
        ' Both date errors arrive in one alert joined by \r\n, and no rows are listed.
        Assert.Single(Regex.Matches(b.Html, "alert\(""起始日期格式不正確，請重新輸入。\\r\\n結束日期格式不正確，請重新輸入。\\r\\n""\)"))
        Assert.Empty(b.Rows())
        b.Post("BtnList", "查詢", "ctl_SDate", "115/2/1", "ctl_EDate", "115/02/28")
        Assert.Equal({"1", "2"}, b.Rows().Keys)
    End Sub

    <Fact>
    Public Sub PickingATripHandsItsKeyToTheOpener()
        Dim b As Browser = SignIn(2026, 2, 1)
        b.Post("BtnList", "查詢")
        b.Post("__EVENTTARGET", b.Rows()("2"))
        Assert.Contains("fnGetInfo('2');window.close();", b.Html)
    End Sub
End Class
