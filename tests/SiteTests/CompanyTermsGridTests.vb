Imports Xunit

Public Class CompanyTermsGridTests
    ''' <summary>
    ''' Two languages shared by every test in the class, created once when the class is first used.
    ''' Their unique names keep them from clashing with rows already in the shared database.
    ''' </summary>
    Private Shared ReadOnly Arabic As Integer = Insert("Language", "Name", Unique("ar"))
    Private Shared ReadOnly English As Integer = Insert("Language", "Name", Unique("en"))

    ''' <summary>
    ''' Builds the master/detail URL of one terms record with its dictionary grid. An empty mode
    ''' leaves out the a= parameter, so Page(5) asks for the read-only view and Page(5, "edit") for
    ''' the edit form.
    ''' </summary>
    Private Shared Function Page(termsID As Integer, Optional mode As String = "") As String
        Return "masterdetail.aspx?showmaster=CompanyTerms&CompanyTermsID=" & termsID & "&grid=CompanyTermsDictionarygrid.aspx" & If(mode = "", "", "&a=" & mode)
    End Function

    ''' <summary>
    ''' Dictionary rows of one terms record in insertion order, each as "LanguageID|Terms". That is
    ''' the shape the assertions compare against.
    ''' </summary>
    Private Shared Function Texts(termsID As Integer) As List(Of String)
        Return Rows("SELECT LanguageID, Terms FROM CompanyTermsDictionary WHERE CompanyTermsID = @p0 ORDER BY DictionaryID", termsID)
    End Function

    ''' <summary>
    ''' Creates a terms record plus one dictionary row per given text, all in Arabic. With no texts
    ''' the record starts with an empty grid.
    ''' </summary>
    Private Shared Function NewTerms(ParamArray texts() As String) As Integer
        Dim termsID = Insert("CompanyTerms", "Title", Unique("terms"))
        For Each terms In texts
            Insert("CompanyTermsDictionary", "CompanyTermsID, LanguageID, Terms", termsID, Arabic, terms)
        Next
        Return termsID
    End Function

    <Fact>
    Public Sub ViewListsTheTextsOfItsTermsPerLanguage()
        Dim mine = Unique("text"), other = Unique("text")
        Dim termsID = NewTerms(mine)
        ' Text of a second record that must not leak into the first record's grid.
        NewTerms(other)
        Dim html = Browser.Admin().Text(Page(termsID))
        Assert.Contains("<div>" & CStr(Sql("SELECT Title FROM CompanyTerms WHERE CompanyTermsID = @p0", termsID)) & "</div>", html)
        Assert.Contains("<div>" & CStr(Sql("SELECT Name FROM Language WHERE LanguageID = @p0", Arabic)) & "</div>", html)
        Assert.Contains("<div>" & mine & "</div>", html)
        Assert.DoesNotContain(other, html)
    End Sub

    <Fact>
    Public Sub AddInsertsTheTextsOfTwoLanguages()
        Dim termsID = NewTerms()
        Dim admin = Browser.Admin()
        ' Loads the blank add form first so its hidden fields are posted back unchanged. Grid rows
        ' x1 and x2 are then filled in.
        Dim html = admin.Submit(Page(termsID, "add"), admin.Text(Page(termsID, "add")), "x1_LanguageID", CStr(Arabic), "x1_Terms", "<p>ar</p>", "x2_LanguageID", CStr(English), "x2_Terms", "en")
        Assert.Equal({Arabic & "|<p>ar</p>", English & "|en"}, Texts(termsID))
        Assert.Contains("Insert succeeded", html)
    End Sub

    <Fact>
    Public Sub CopyAddsCopiesOfTheRows()
        Dim termsID = NewTerms("t1")
        Dim admin = Browser.Admin()
        Dim form = admin.Text(Page(termsID, "copy"))
        ' The copy form prefills each row with the existing text.
        Assert.Contains("<textarea name=""x1_Terms"" id=""x1_Terms"" cols=""35"" rows=""4"">t1</textarea>", form)
        ' Only the language changes, so the copy stores t1 again under English next to the
        ' original Arabic row.
        admin.Submit(Page(termsID, "copy"), form, "x1_LanguageID", CStr(English))
        Assert.Equal({Arabic & "|t1", English & "|t1"}, Texts(termsID))
    End Sub

    <Fact>
    Public Sub EditChangesATextAndDeletesATickedRow()
        Dim termsID = NewTerms("t1", "t2")
        Dim admin = Browser.Admin()
        ' Row 1 gets a new text while row 2 is marked for deletion through its k2_action field.
        ' Only the changed row should remain.
        admin.Submit(Page(termsID, "edit"), admin.Text(Page(termsID, "edit")), "x1_Terms", "changed", "k2_action", "delete")
        Assert.Equal({Arabic & "|changed"}, Texts(termsID))
    End Sub

    <Fact>
    Public Sub ARowWithNoLanguageSavesNothing()
        Dim termsID = NewTerms()
        Dim admin = Browser.Admin()
        ' Row 2 has a text but no language, which fails the required-field check.
        Dim html = admin.Submit(Page(termsID, "add"), admin.Text(Page(termsID, "add")), "x1_LanguageID", CStr(Arabic), "x1_Terms", "ok", "x2_Terms", "typed")
        Assert.Contains("<p class=""ewErrorMessage"">Please enter required field - LanguageID</p>", html)
        ' The rejected form comes back with what was typed still in place.
        Assert.Contains(">typed</textarea>", html)
        ' Row 1 was valid on its own, yet nothing is stored, so one bad row blocks the whole save.
        Assert.Empty(Texts(termsID))
    End Sub
End Class
