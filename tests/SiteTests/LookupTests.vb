Imports Xunit

Public Class LookupTests
    <Fact>
    Public Sub LookupListsTheApplicationsWhoseNameStartsWithQ()
        Dim prefix = Unique("Tr")
        Dim first = Insert("Application", "ApplicationName", prefix & "ain")
        Dim second = Insert("Application", "ApplicationName", prefix & "avel")
        Dim other = Insert("Application", "ApplicationName", Unique("Bus"))
        Dim admin = Browser.Admin()
        ' Without q the lookup returns every application, one "ID<tab>name" line per row, each
        ' ending in CRLF.
        Dim all = admin.Text("ewlookup9.aspx?t=ApplicationPhoto&f=ApplicationID")
        Assert.Contains(other & vbTab & CStr(Sql("SELECT ApplicationName FROM Application WHERE ApplicationID = @p0", other)) & vbCrLf, all)
        Assert.Contains(first & vbTab & prefix & "ain" & vbCrLf, all)
        ' With q only names starting with the prefix come back. first precedes second, which both
        ' their insertion order and their name order agree on.
        Assert.Equal(first & vbTab & prefix & "ain" & vbCrLf & second & vbTab & prefix & "avel" & vbCrLf, admin.Text("ewlookup9.aspx?t=ApplicationPhoto&f=ApplicationID&q=" & prefix))
    End Sub

    <Fact>
    Public Sub LookupRefusesAnUnknownFieldOrAUserWithoutTheListRight()
        Insert("Application", "ApplicationName", Unique("app"))
        Dim admin = Browser.Admin()
        ' An unknown field or an unknown table gives an empty body rather than an error page.
        Assert.Equal("", admin.Text("ewlookup9.aspx?t=ApplicationPhoto&f=Name_AR"))
        Assert.Equal("", admin.Text("ewlookup9.aspx?t=Nope&f=ApplicationID"))
        Dim user As New Browser()
        ' All bits 31 on ApplicationPhoto are not enough here, and the result is empty as well.
        user.Login(NewUser(NewLevel(), "ApplicationPhoto", 31))
        Assert.Equal("", user.Text("ewlookup9.aspx?t=ApplicationPhoto&f=ApplicationID"))
        ' A logged-out request is redirected to the login page.
        Assert.EndsWith("/Admin/login.aspx", New Browser().Get("ewlookup9.aspx?t=ApplicationPhoto&f=ApplicationID").RequestMessage.RequestUri.AbsolutePath)
    End Sub
End Class
