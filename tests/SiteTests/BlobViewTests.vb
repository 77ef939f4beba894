Imports Xunit

Public Class BlobViewTests
    <Fact>
    Public Sub SocialNetworkIconReturnsTheStoredOrResizedBytes()
        Dim icon = Png(200, 100)
        Dim id = Insert("SocialNetwork", "Name, SocialNetworkIcon", Unique("sn"), icon)
        Dim admin = Browser.Admin()
        Assert.Equal(icon, admin.Bytes("SocialNetwork_SocialNetworkIcon_bv.aspx?SocialNetworkID=" & id))
        ' A 200x100 image asked for at thumbnailwidth=50 comes back as 50x25, keeping its aspect
        ' ratio.
        Assert.Equal(New Drawing.Size(50, 25), ImageSize(admin.Bytes("SocialNetwork_SocialNetworkIcon_bv.aspx?SocialNetworkID=" & id & "&showthumbnail=1&thumbnailwidth=50")))
        ' With no key in the query string, the body is empty.
        Assert.Empty(admin.Bytes("SocialNetwork_SocialNetworkIcon_bv.aspx"))
    End Sub

    <Fact>
    Public Sub ApplicationDetailsPhotoReturnsTheStoredBytesBehindLogin()
        Dim photo = Png(30, 60)
        Dim id = Insert("ApplicationDetails", "Name_AR, Photo", Unique("d"), photo)
        Dim page = "ApplicationDetails_Photo_bv.aspx?DetailsID=" & id
        ' An anonymous request ends on the admin login page, as seen from the final request URI
        ' after redirects.
        Assert.EndsWith("/Admin/login.aspx", New Browser().Get(page).RequestMessage.RequestUri.AbsolutePath)
        Dim admin = Browser.Admin()
        Assert.Equal(photo, admin.Bytes(page))
        ' Only the height is given here, so a 30x60 image at thumbnailheight=20 comes back as
        ' 10x20.
        Assert.Equal(New Drawing.Size(10, 20), ImageSize(admin.Bytes(page & "&showthumbnail=1&thumbnailheight=20")))
        Dim noPhoto = "ApplicationDetails_Photo_bv.aspx?DetailsID=" & Insert("ApplicationDetails", "Name_AR", Unique("d"))
        ' A record with no photo still answers with a success status, but with an empty body.
        Assert.Empty(admin.Get(noPhoto).EnsureSuccessStatusCode().Content.ReadAsByteArrayAsync().Result)
    End Sub

    <Fact>
    Public Sub Ewbv9ReturnsABlobFieldOfATableTheUserMayList()
        Dim icon = Png(20, 10), photo = Png(10, 20)
        Dim iconID = Insert("SocialNetwork", "Name, SocialNetworkIcon", Unique("sn"), icon)
        Dim cityID = Insert("City", "Name, Photo", Unique("c"), photo)
        Dim user As New Browser()
        ' The new user's level grants rights on SocialNetwork only, so the City photo comes back
        ' empty while the admin gets it.
        user.Login(NewUser(NewLevel(), "SocialNetwork", 8))
        Assert.Equal(icon, user.Bytes("ewbv9.aspx?tbl=SocialNetwork&fld=SocialNetworkIcon&SocialNetworkID=" & iconID))
        Assert.Empty(user.Bytes("ewbv9.aspx?tbl=City&fld=Photo&CityID=" & cityID))
        Assert.Equal(photo, Browser.Admin().Bytes("ewbv9.aspx?tbl=City&fld=Photo&CityID=" & cityID))
    End Sub

    <Fact>
    Public Sub Ewbv9ReturnsNothingForAFieldThatIsNotABlobFieldOfATable()
        Dim cityID = Insert("City", "Name, Photo", Unique("c"), Png(10, 20))
        Dim admin = Browser.Admin()
        ' A non-blob field, an unknown field and an unknown table each give an empty body.
        Assert.Empty(admin.Bytes("ewbv9.aspx?tbl=City&fld=Name&CityID=" & cityID))
        Assert.Empty(admin.Bytes("ewbv9.aspx?tbl=City&fld=Nope&CityID=" & cityID))
        Assert.Empty(admin.Bytes("ewbv9.aspx?tbl=Town&fld=Photo&CityID=" & cityID))
    End Sub
End Class
