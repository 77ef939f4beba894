Imports Xunit

Public Class PlainGridTests
    ''' <summary>
    ''' Text from the last &lt;tbody&gt; on, so only the final table's rows are checked and the
    ''' master table above is ignored. A page with no tbody makes LastIndexOf return -1 and
    ''' Substring throw.
    ''' </summary>
    Private Shared Function Body(html As String) As String
        Return html.Substring(html.LastIndexOf("<tbody>"))
    End Function

    <Fact>
    Public Sub CompanyDictionaryGridListsTheNamesOfItsCompany()
        Dim languageID = Insert("Language", "Name", Unique("lang"))
        Dim companyID = Insert("Company", "Name_Unused", Unique("company"))
        Dim mine = Unique("name"), other = Unique("name")
        Insert("CompanyDictionary", "CompanyID, LanguageID, Name", companyID, languageID, mine)
        ' A name stored for a different company, which must not appear in this grid.
        Insert("CompanyDictionary", "CompanyID, LanguageID, Name", Insert("Company", "Name_Unused", Unique("company")), languageID, other)
        Dim admin = Browser.Admin()
        Dim html = admin.Text("masterdetail.aspx?showmaster=Company&CompanyID=" & companyID & "&grid=CompanyDictionary_grid.aspx")
        ' The Company master record is shown above the grid.
        Assert.Contains("<td class=""ewTableHeader"">CompanyCode</td>", html)
        ' Language name and dictionary name must sit in adjacent cells of the same row.
        Assert.Contains("<td><div>" & CStr(Sql("SELECT Name FROM Language WHERE LanguageID = @p0", languageID)) & "</div></td>" & vbCrLf & vbTab & vbTab & "<td><div>" & mine & "</div></td>", html)
        Assert.DoesNotContain(other, html)
        Dim empty = admin.Text("masterdetail.aspx?showmaster=Company&CompanyID=" & Insert("Company", "Name_Unused", Unique("company")) & "&grid=CompanyDictionary_grid.aspx")
        ' A company without dictionary rows gets a grid body with no rows.
        Assert.DoesNotContain("<tr>", Body(empty))
    End Sub

    <Fact>
    Public Sub ApplicationDetailsGridListsTheDetailsOfItsApplication()
        Dim applicationID = Insert("Application", "ApplicationName", Unique("app"))
        Dim mine = Unique("detail"), other = Unique("detail")
        Insert("ApplicationDetails", "ApplicationID, Name_AR, Name_EN, Sort, Show", applicationID, mine, mine & " EN", 4, True)
        ' A detail belonging to another application, which must not appear.
        Insert("ApplicationDetails", "ApplicationID, Name_AR", Insert("Application", "ApplicationName", Unique("app")), other)
        Dim html = Browser.Admin().Text("masterdetail.aspx?showmaster=Application&ApplicationID=" & applicationID & "&grid=ApplicationDetailsgrid.aspx")
        ' Cells in column order: Arabic name, English name, sort, and a checked box for Show =
        ' True.
        Assert.Contains("<td><div>" & mine & "</div></td>" & vbCrLf & vbTab & vbTab & "<td><div>" & mine & " EN</div></td>" & vbCrLf & vbTab & vbTab & "<td><div>4</div></td>" & vbCrLf & vbTab & vbTab & "<td><input type=""checkbox"" value=""1"" checked", html)
        Assert.DoesNotContain(other, html)
    End Sub

    <Fact>
    Public Sub ArchiveGridListsTheArchivedRowsOfItsService()
        ' Only Email is set; this record just serves as the master of the archive rows.
        Dim serviceID = Insert("CompanyApplicationServices", "Email", Unique("s"))
        Dim mine = Unique("mail"), other = Unique("mail")
        Insert("CompanyApplicationServices_Archive", "CompanyApplicationServicesID, FromDate, IsPaid, Email", serviceID, New DateTime(2024, 5, 6), True, mine)
        Insert("CompanyApplicationServices_Archive", "CompanyApplicationServicesID, Email", Insert("CompanyApplicationServices", "Email", Unique("s")), other)
        Dim html = Browser.Admin().Text("masterdetail.aspx?showmaster=CompanyApplicationServices&CompanyApplicationServicesID=" & serviceID & "&grid=CompanyApplicationServices_Archivegrid.aspx")
        ' The archived date renders as year/month/day with slashes.
        Assert.Contains("<td><div>2024/05/06</div></td>", html)
        Assert.Contains("<td><div>" & mine & "</div></td>", html)
        Assert.DoesNotContain(other, html)
    End Sub
End Class
