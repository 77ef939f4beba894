Imports Xunit

Public Class MasterTests
    ''' <summary>
    ''' Start of a checkbox as the master view renders it, cut before the onclick handler so only
    ''' value and checked state are matched.
    ''' </summary>
    Private Shared Function Checkbox(value As String, checked As Boolean) As String
        Return "<input type=""checkbox"" value=""" & value & """" & If(checked, " checked", "") & " onclick="
    End Function

    ''' <summary>
    ''' Caption cell end plus value cell, with the CRLF and three tabs the view puts between them.
    ''' Matching the whole fragment ties a value to its own caption rather than to any cell.
    ''' </summary>
    Private Shared Function Row(caption As String, value As String) As String
        Return caption & "</td>" & vbCrLf & vbTab & vbTab & vbTab & "<td>" & vbCrLf & "<div>" & value & "</div>"
    End Function

    ''' <summary>
    ''' Creates a country, a city in it and a company pointing to both, and returns the company ID.
    ''' The generated names come back through ByRef so tests can expect them where the view resolves
    ''' the IDs to names. Code, hotline and phone are fixed values checked below.
    ''' </summary>
    Private Shared Function NewCompany(ByRef countryName As String, ByRef cityName As String) As Integer
        countryName = Unique("country") : cityName = Unique("city")
        Dim countryID = Insert("Country", "Name", countryName)
        Dim cityID = Insert("City", "Name, CountryID", cityName, countryID)
        Return Insert("Company", "Name_Unused, CompanyCode, CountryID, CityID, HotLine, Phone", Unique("company"), "C7", countryID, cityID, "1800", "555-1234")
    End Function

    <Fact>
    Public Sub CompanyMasterShowsTheRecordWithLookupNames()
        ' Empty starting values only satisfy the ByRef arguments; NewCompany overwrites both.
        Dim country = "", city = ""
        Dim companyID = NewCompany(country, city)
        Dim html = Browser.Admin().Text("masterdetail.aspx?showmaster=Company&CompanyID=" & companyID)
        Dim name = CStr(Sql("SELECT Name_Unused FROM Company WHERE CompanyID = @p0", companyID))
        ' This value sits after a line break inside its div, so Row cannot match it and the
        ' fragment is spelled out.
        Assert.Contains("<td class=""ewTableHeader"">Name_Unused</td>" & vbCrLf & vbTab & vbTab & vbTab & "<td>" & vbCrLf & "<div>" & vbCrLf & name, html)
        Assert.Contains(Row("CountryID", country), html)
        Assert.Contains(Row("CityID", city), html)
        Assert.Contains(Row("HotLine", "1800"), html)
        Assert.Contains(Row("Phone", "555-1234"), html)
        Assert.Contains("C7", html)
    End Sub

    <Fact>
    Public Sub CompanyBranchMasterShowsTheRecord()
        Dim country = "", city = ""
        Dim companyID = NewCompany(country, city)
        ' The branch reuses the company's country and city, so the same generated names must
        ' appear.
        Dim branchID = Insert("CompanyBranch", "CompanyID, CountryID, CityID, Name_Unused, Show, Sort", companyID, Sql("SELECT CountryID FROM Company WHERE CompanyID = @p0", companyID), Sql("SELECT CityID FROM Company WHERE CompanyID = @p0", companyID), "Harbour", True, 3)
        Dim html = Browser.Admin().Text("masterdetail.aspx?showmaster=CompanyBranch&BranchID=" & branchID)
        ' The company lookup shows the company's Name_Unused value.
        Assert.Contains(Row("CompanyID", CStr(Sql("SELECT Name_Unused FROM Company WHERE CompanyID = @p0", companyID))), html)
        Assert.Contains(Row("CountryID", country), html)
        Assert.Contains(Row("CityID", city), html)
        Assert.Contains(Row("Name_Unused", "Harbour"), html)
        ' Show = True renders a checked box with value 1.
        Assert.Contains(Checkbox("1", True), html)
        Assert.Contains(Row("Sort", "3"), html)
    End Sub

    <Fact>
    Public Sub ApplicationMasterShowsTheRecordWithItsCheckboxes()
        Dim name = Unique("app")
        ' The four Show_ flags are True, False, False, True, matched below by checkbox position.
        Dim applicationID = Insert("Application", "ApplicationName, ApplicationName_EN, Show_About, Show_Terms, Show_FAQ, Show_The_Travel_System_Website, ViewsAR, ViewsEN", name, name & " EN", True, False, False, True, 12, 34)
        Dim html = Browser.Admin().Text("masterdetail.aspx?showmaster=Application&ApplicationID=" & applicationID)
        Assert.Contains(Row("ApplicationName", name), html)
        Assert.Contains(Row("ApplicationName_EN", name & " EN"), html)
        For Each caption In {"Show_About", "Show_Terms", "Show_FAQ", "Show_The_Travel_System_Website"}
            Assert.Contains(caption, html)
        Next
        ' Splitting at each checkbox start and skipping the text before the first one gives one
        ' entry per box, in page order. Each entry records whether that box is checked; four boxes
        ' yield four flags.
        Dim boxes = html.Split({"<input type=""checkbox"""}, StringSplitOptions.None).Skip(1).Select(Function(b) b.Contains(" checked ")).ToArray()
        Assert.Equal({True, False, False, True}, boxes)
        Assert.Contains(Row("ViewsAR", "12"), html)
        Assert.Contains(Row("ViewsEN", "34"), html)
    End Sub

    <Fact>
    Public Sub CompanyApplicationServicesMasterShowsNamesAndDates()
        Dim country = "", city = ""
        Dim companyID = NewCompany(country, city)
        Dim appName = Unique("app"), serviceName = Unique("service")
        Dim applicationID = Insert("Application", "ApplicationName", appName)
        Dim serviceID = Insert("ApplicationService", "Name", serviceName)
        ' IsActive False and IsPaid True cover both checkbox states in one record.
        Dim id = Insert("CompanyApplicationServices", "CompanyID, ApplicationID, ApplicationServiceID, FromDate, ToDate, IsActive, IsPaid, Email", companyID, applicationID, serviceID, New DateTime(2026, 3, 4), New DateTime(2027, 3, 4), False, True, "info@example.com")
        Dim html = Browser.Admin().Text("masterdetail.aspx?showmaster=CompanyApplicationServices&CompanyApplicationServicesID=" & id)
        Assert.Contains(Row("ApplicationID", appName), html)
        Assert.Contains(Row("ApplicationServiceID", serviceName), html)
        ' Dates render as year/month/day with slashes and two-digit parts.
        Assert.Contains(Row("FromDate", "2026/03/04"), html)
        Assert.Contains(Row("ToDate", "2027/03/04"), html)
        ' Boolean rows have a blank line and no div before the box, so Row does not fit. False
        ' renders value 0 without checked.
        Assert.Contains("IsActive</td>" & vbCrLf & vbTab & vbTab & vbTab & "<td>" & vbCrLf & vbCrLf & Checkbox("0", False), html)
        Assert.Contains("IsPaid</td>" & vbCrLf & vbTab & vbTab & vbTab & "<td>" & vbCrLf & vbCrLf & Checkbox("1", True), html)
        Assert.Contains(Row("Email", "info@example.com"), html)
    End Sub

    <Fact>
    Public Sub CompanyFAQMasterShowsCompanySortAndShow()
        Dim country = "", city = ""
        Dim companyID = NewCompany(country, city)
        Dim faqID = Insert("CompanyFAQ", "CompanyID, Sort, Show", companyID, 9, False)
        Dim html = Browser.Admin().Text("masterdetail.aspx?showmaster=CompanyFAQ&CompanyFAQID=" & faqID)
        Assert.Contains(Row("CompanyID", CStr(Sql("SELECT Name_Unused FROM Company WHERE CompanyID = @p0", companyID))), html)
        Assert.Contains(Row("Sort", "9"), html)
        Assert.Contains("Show</td>" & vbCrLf & vbTab & vbTab & vbTab & "<td>" & vbCrLf & vbCrLf & Checkbox("0", False), html)
    End Sub

    <Fact>
    Public Sub AMissingRecordShowsNothingAndALoggedOutUserGoesToLogin()
        ' For an ID with no record the page still answers OK but shows no header cells.
        Dim response = Browser.Admin().Get("masterdetail.aspx?showmaster=CompanyFAQ&CompanyFAQID=999999")
        Assert.Equal(Net.HttpStatusCode.OK, response.StatusCode)
        Assert.DoesNotContain("ewTableHeader", response.Content.ReadAsStringAsync().Result)
        ' Logged out, the same page redirects to login.
        Dim loggedOut = New Browser().Get("masterdetail.aspx?showmaster=CompanyFAQ&CompanyFAQID=1")
        Assert.EndsWith("/Admin/login.aspx", loggedOut.RequestMessage.RequestUri.AbsolutePath)
    End Sub
End Class
