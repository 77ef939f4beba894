Imports Xunit

Public Class LoginAndPhotoTests
    ''' <summary>
    ''' Permission bit that the photo page is checked against below. 31 - List = 23 is 31 with only
    ''' this bit cleared.
    ''' </summary>
    Private Const List As Integer = 8

    <Fact>
    Public Sub PhotoRedirectsToLoginThenReturnsTheStoredBytes()
        ' A 200x100 image whose exact bytes must come back unchanged from the page.
        Dim photo = Png(200, 100)
        Dim cityID = Insert("City", "Name, Photo", Unique("c"), photo)
        Dim browser As New Browser()
        Dim page = "City_Photo_bv.aspx?CityID=" & cityID
        ' Without a session the redirects end on the login page.
        Assert.EndsWith("/Admin/login.aspx", browser.Get(page).RequestMessage.RequestUri.AbsolutePath)
        ' After logging in, the browser is sent back to the page it first asked for, and that
        ' page's body is the stored photo.
        Dim back = browser.Login(NewUser(-1))
        Assert.Contains(page, back.RequestMessage.RequestUri.PathAndQuery)
        Assert.Equal(photo, back.Content.ReadAsByteArrayAsync().Result)
        Dim noPhoto = "City_Photo_bv.aspx?CityID=" & Insert("City", "Name", Unique("c"))
        ' A city without a photo still answers with success, just with an empty body.
        Assert.Empty(browser.Get(noPhoto).EnsureSuccessStatusCode().Content.ReadAsByteArrayAsync().Result)
    End Sub

    <Fact>
    Public Sub ThumbnailKeepsProportions()
        Dim cityID = Insert("City", "Name, Photo", Unique("c"), Png(200, 100))
        Dim browser As New Browser()
        browser.Login(NewUser(-1))
        Dim page = "City_Photo_bv.aspx?CityID=" & cityID & "&showthumbnail=1"
        ' Width 50 alone scales the height by 50/200 to 25. Height 40 alone scales the width by
        ' 40/100 to 80.
        Assert.Equal(New Drawing.Size(50, 25), ImageSize(browser.Bytes(page & "&thumbnailwidth=50")))
        Assert.Equal(New Drawing.Size(80, 40), ImageSize(browser.Bytes(page & "&thumbnailheight=40&interpolation=2")))
        ' Without showthumbnail the width parameter has no effect and the full 200x100 image is
        ' returned.
        Assert.Equal(New Drawing.Size(200, 100), ImageSize(browser.Bytes("City_Photo_bv.aspx?CityID=" & cityID & "&thumbnailwidth=50")))
    End Sub

    <Fact>
    Public Sub WrongPasswordOrNoUserNameGivesAMessageAndNoLogin()
        Dim user = NewUser(-1)
        Dim browser As New Browser()
        Assert.Contains("Incorrect user name or password", browser.Login(user, "wrong").Content.ReadAsStringAsync().Result)
        Assert.Contains("Please enter user name", browser.Login("").Content.ReadAsStringAsync().Result)
        ' The failed logins left no session, so the photo page still redirects to login.
        Assert.EndsWith("/Admin/login.aspx", browser.Get("City_Photo_bv.aspx?CityID=1").RequestMessage.RequestUri.AbsolutePath)
    End Sub

    <Fact>
    Public Sub OnlyUserLevelsWithTheListRightGetThePhoto()
        Dim photo = Png(20, 10)
        Dim page = "City_Photo_bv.aspx?CityID=" & Insert("City", "Name, Photo", Unique("c"), photo)
        Dim noList As New Browser()
        ' This level has every other bit of 31 set but lacks List, and gets an empty body.
        noList.Login(NewUser(NewLevel(), "City", 31 - List))
        Assert.Empty(noList.Bytes(page))
        Dim withList As New Browser()
        withList.Login(NewUser(NewLevel(), "City", List))
        Assert.Equal(photo, withList.Bytes(page))
        Dim admin As New Browser()
        admin.Login(NewUser(-1))
        Assert.Equal(photo, admin.Bytes(page))
    End Sub

    <Fact>
    Public Sub RememberMeLetsANewSessionInWithoutThePasswordInTheCookie()
        Dim photo = Png(20, 10)
        Dim page = "City_Photo_bv.aspx?CityID=" & Insert("City", "Name, Photo", Unique("c"), photo)
        Dim user = Unique("u"), password = Unique("secret")
        Insert("Users", "UserName, Password, UserLevel", user, password, -1)
        Dim first As New Browser()
        first.Login(user, password, remember:=True)
        ' Cookie that the "remember me" login sets.
        Dim autoLogin = first.Cookies.GetCookies(New Uri(BaseUrl))("Travel_System_Centralized_AutoLogin")
        ' The cookie must not carry the password in plain form.
        Assert.DoesNotContain(password, autoLogin.Value)
        Dim second As New Browser()
        ' A fresh browser holding only this cookie, with no login post, reaches the photo.
        second.Cookies.Add(autoLogin)
        Assert.Equal(photo, second.Bytes(page))
    End Sub
End Class
