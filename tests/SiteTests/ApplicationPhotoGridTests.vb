Imports Xunit

''' <summary>
''' Drives the ApplicationPhoto grid inside masterdetail.aspx with showmaster=Application as an
''' admin, then checks both the returned HTML and the rows stored for that application.
''' </summary>
Public Class ApplicationPhotoGridTests
    Private Shared Function Page(applicationID As Integer, Optional mode As String = "") As String
        ' For example, Page(5, "add") gives
        ' masterdetail.aspx?showmaster=Application&ApplicationID=5&grid=ApplicationPhotogrid.aspx&a=add.
        ' An empty mode adds no a parameter.
        Return "masterdetail.aspx?showmaster=Application&ApplicationID=" & applicationID & "&grid=ApplicationPhotogrid.aspx" & If(mode = "", "", "&a=" & mode)
    End Function

    Private Shared Function Photos(applicationID As Integer) As List(Of String)
        ' Ordering by PhotoID lists rows in insertion order, for example p1|p1 EN|1|True. A null
        ' Sort shows as an empty field.
        Return Rows("SELECT Name_AR, Name_EN, Sort, Show FROM ApplicationPhoto WHERE ApplicationID = @p0 ORDER BY PhotoID", applicationID)
    End Function

    Private Shared Function NewApplication(ParamArray photos() As String) As Integer
        ' Each call makes its own uniquely named application, so tests never see each other's
        ' photos. Every seeded photo gets Sort 1 and Show True.
        Dim applicationID = Insert("Application", "ApplicationName", Unique("app"))
        For Each name In photos
            Insert("ApplicationPhoto", "ApplicationID, Name_AR, Name_EN, Sort, Show", applicationID, name, name & " EN", 1, True)
        Next
        Return applicationID
    End Function

    <Fact>
    Public Sub ViewListsThePhotosOfItsApplicationUnderTheMasterRecord()
        Dim mine = Unique("photo"), other = Unique("photo")
        Dim applicationID = NewApplication(mine)
        NewApplication(other)
        Dim html = Browser.Admin().Text(Page(applicationID))
        Assert.Contains("<td class=""ewTableHeader"">ApplicationName</td>", html)
        Assert.Contains("<div>" & mine & "</div>", html)
        Assert.Contains("<div>" & mine & " EN</div>", html)
        ' The other application's photo must be absent, so the grid is filtered by the master key.
        Assert.DoesNotContain(other, html)
    End Sub

    <Fact>
    Public Sub AddInsertsTheFilledRowsWithTheMasterKey()
        Dim applicationID = NewApplication()
        Dim admin = Browser.Admin()
        Dim form = admin.Text(Page(applicationID, "add"))
        ' The master key is carried into each new row as a hidden field, and the form offers at
        ' least five blank rows.
        Assert.Contains("<input type=""hidden"" id=""x1_ApplicationID"" name=""x1_ApplicationID"" value=""" & applicationID & """>", form)
        Assert.Contains("<input type=""text"" name=""x5_Name_AR""", form)
        Dim html = admin.Submit(Page(applicationID, "add"), form, "x1_Name_AR", "a1", "x1_Name_EN", "e1", "x1_Sort", "2", "x1_Show", "1", "x2_Name_AR", "a2", "x2_Name_EN", "e2")
        ' Row 2 posted no Sort or Show, so it is stored with an empty Sort and Show False. Rows 3
        ' to 5 were left blank and are not inserted.
        Assert.Equal({"a1|e1|2|True", "a2|e2||False"}, Photos(applicationID))
        Assert.Contains("<p class=""ewSuccessMessage"">Insert succeeded</p>", html)
        Assert.Contains("<div>a2</div>", html)
        ' After a successful add, the grid comes back read-only, with no text inputs.
        Assert.DoesNotContain("<input type=""text""", html)
    End Sub

    <Fact>
    Public Sub CopyOffersTheRowsAsNewOnes()
        Dim applicationID = NewApplication("p1", "p2")
        Dim admin = Browser.Admin()
        Dim form = admin.Text(Page(applicationID, "copy"))
        Assert.Contains("<input type=""text"" name=""x2_Name_AR"" id=""x2_Name_AR"" size=""85"" maxlength=""200"" value=""p2"" />", form)
        admin.Submit(Page(applicationID, "copy"), form, "x2_Name_AR", "p2 copy")
        ' Copy keeps the originals and inserts every row again, with the edited name only on the
        ' second copy.
        Assert.Equal({"p1|p1 EN|1|True", "p2|p2 EN|1|True", "p1|p1 EN|1|True", "p2 copy|p2 EN|1|True"}, Photos(applicationID))
    End Sub

    <Fact>
    Public Sub EditChangesTheRowsAndDeletesATickedRow()
        Dim applicationID = NewApplication("p1", "p2", "p3")
        Dim admin = Browser.Admin()
        Dim form = admin.Text(Page(applicationID, "edit"))
        Assert.Contains("<input type=""checkbox"" name=""k2_action"" id=""k2_action"" value=""delete"" />", form)
        ' Row 2 is ticked for deletion, and row 3 posts an empty Show, which is stored as False.
        Dim html = admin.Submit(Page(applicationID, "edit"), form, "x1_Name_EN", "changed", "x1_Sort", "7", "k2_action", "delete", "x3_Show", "")
        Assert.Equal({"p1|changed|7|True", "p3|p3 EN|1|False"}, Photos(applicationID))
        Assert.Contains("<p class=""ewSuccessMessage"">Update succeeded</p>", html)
    End Sub

    <Fact>
    Public Sub ABlankNameOrANonIntegerSortSavesNothingAndShowsTheTypedValues()
        Dim applicationID = NewApplication("p1")
        Dim admin = Browser.Admin()
        ' Row 1 lacks Name_AR and row 2 has a non-integer Sort. Both errors appear in one message,
        ' the typed values are shown again in add mode, and nothing is saved.
        Dim add = admin.Submit(Page(applicationID, "add"), admin.Text(Page(applicationID, "add")), "x1_Name_EN", "typed", "x2_Name_AR", "a2", "x2_Name_EN", "e2", "x2_Sort", "x")
        Assert.Contains("<p class=""ewErrorMessage"">Please enter required field - Name_AR<br />Incorrect integer - Sort</p>", add)
        Assert.Contains("Add&nbsp;", add)
        Assert.Contains("id=""x1_Name_EN"" size=""85"" maxlength=""200"" value=""typed""", add)
        Assert.Contains("id=""x2_Sort"" size=""30"" value=""x""", add)
        ' 1.5 is rejected as an integer too, and the last assert shows that the original row is
        ' unchanged.
        Dim edit = admin.Submit(Page(applicationID, "edit"), admin.Text(Page(applicationID, "edit")), "x1_Sort", "1.5")
        Assert.Contains("Incorrect integer - Sort", edit)
        Assert.Contains("Edit&nbsp;", edit)
        Assert.Contains("id=""x1_Sort"" size=""30"" value=""1.5""", edit)
        Assert.Equal({"p1|p1 EN|1|True"}, Photos(applicationID))
    End Sub
End Class
