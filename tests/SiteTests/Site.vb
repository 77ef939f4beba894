Imports System.Data.SqlClient
Imports System.Net
Imports System.Net.Http

' The started site (SITE_PORT, as for ./start) and its database (the connection string of src/web.config)
Public Module Site
    ''' <summary>
    ''' Base URL of the admin area. The port comes from SITE_PORT, or 8080 when that is unset. Every
    ''' page path handed to Browser is relative to this URL.
    ''' </summary>
    Public ReadOnly BaseUrl As String = "http://127.0.0.1:" & If(Environment.GetEnvironmentVariable("SITE_PORT"), "8080") & "/Admin/"
    ''' <summary>
    ''' Read once, when the module is first used.
    ''' </summary>
    Private ReadOnly ConnectionString As String = ReadConnectionString()

    ''' <summary>
    ''' Walks up from the test binaries' folder until a folder contains src/web.config. If no
    ''' ancestor has it, dir becomes Nothing and the loop throws.
    ''' </summary>
    Private Function ReadConnectionString() As String
        Dim dir As New IO.DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        While Not IO.File.Exists(IO.Path.Combine(dir.FullName, "src", "web.config"))
            dir = dir.Parent
        End While
        Dim config = XDocument.Load(IO.Path.Combine(dir.FullName, "src", "web.config"))
        ' Takes the first add element anywhere in the file, so the connection string entry must be
        ' the first add in web.config.
        Return config.Descendants("add").First().Attribute("connectionString").Value
    End Function

    ' Runs SQL with values @p0, @p1, ...; returns the first value of the result
    Public Function Sql(text As String, ParamArray values() As Object) As Object
        ' A fresh connection per call, closed on return, so separate calls share no transaction.
        Using c As New SqlConnection(ConnectionString)
            c.Open()
            Dim cmd As New SqlCommand(text, c)
            For i = 0 To values.Length - 1
                ' Value i becomes parameter @pi. Nothing is sent as DBNull, that is, SQL NULL.
                cmd.Parameters.AddWithValue("@p" & i, If(values(i), DBNull.Value))
            Next
            ' ExecuteScalar returns the first column of the first row: Nothing when there are no
            ' rows, DBNull for a NULL value.
            Return cmd.ExecuteScalar()
        End Using
    End Function

    ' Inserts a row and returns its identity
    Public Function Insert(table As String, columns As String, ParamArray values() As Object) As Integer
        ' For three values this gives "@p0, @p1, @p2", matched by position to the column list.
        Dim names = String.Join(", ", Enumerable.Range(0, values.Length).Select(Function(i) "@p" & i))
        ' Table and column names are pasted into the SQL text. SCOPE_IDENTITY returns this
        ' insert's identity as a decimal, which CInt converts. A table without an identity yields
        ' NULL, and CInt then throws.
        Return CInt(Sql("INSERT INTO [" & table & "] (" & columns & ") VALUES (" & names & "); SELECT SCOPE_IDENTITY()", values))
    End Function

    ' Rows of a query, the columns of a row joined by "|"
    Public Function Rows(text As String, ParamArray values() As Object) As List(Of String)
        Dim result As New List(Of String)
        Using c As New SqlConnection(ConnectionString)
            c.Open()
            Dim cmd As New SqlCommand(text, c)
            For i = 0 To values.Length - 1
                cmd.Parameters.AddWithValue("@p" & i, values(i))
            Next
            Using rs = cmd.ExecuteReader()
                While rs.Read()
                    ' Convert.ToString turns DBNull into "", so a NULL column leaves an empty
                    ' segment; the values 5 and "en" give "5|en".
                    result.Add(String.Join("|", Enumerable.Range(0, rs.FieldCount).Select(Function(i) Convert.ToString(rs(i)))))
                End While
            End Using
        End Using
        Return result
    End Function

    ' The fields a browser posts from a page's form: inputs (checkboxes when checked), the
    ' selected options and the text areas
    Public Function FormFields(html As String) As Dictionary(Of String, String)
        Dim fields As New Dictionary(Of String, String)
        Dim attr = Function(tag As String, name As String) Text.RegularExpressions.Regex.Match(tag, "\b" & name & "=""([^""]*)""").Groups(1).Value
        ' Skips unnamed inputs and $rowindex$ template rows. Unchecked checkboxes are left out the
        ' way a browser omits them.
        For Each m As Text.RegularExpressions.Match In Text.RegularExpressions.Regex.Matches(html, "<input [^>]*>")
            Dim name = attr(m.Value, "name")
            ' AndAlso binds tighter than OrElse, so the checked test applies only to checkbox
            ' inputs.
            If name = "" OrElse name.Contains("$rowindex$") OrElse attr(m.Value, "type") = "checkbox" AndAlso Not m.Value.Contains("checked") Then Continue For
            fields(name) = Net.WebUtility.HtmlDecode(attr(m.Value, "value"))
        Next
        ' Matches selects whose id comes before name, with no $ in the name. The value is that of
        ' the selected option, or "" when none is marked selected.
        For Each m As Text.RegularExpressions.Match In Text.RegularExpressions.Regex.Matches(html, "<select id=""[^""]*"" name=""([^""$]*)""[^>]*>(.*?)</select>", Text.RegularExpressions.RegexOptions.Singleline)
            fields(m.Groups(1).Value) = Text.RegularExpressions.Regex.Match(m.Groups(2).Value, "value=""([^""]*)"" selected").Groups(1).Value
        Next
        ' Text areas must start with their name attribute. Fields found later overwrite earlier
        ' ones of the same name.
        For Each m As Text.RegularExpressions.Match In Text.RegularExpressions.Regex.Matches(html, "<textarea name=""([^""$]*)""[^>]*>(.*?)</textarea>", Text.RegularExpressions.RegexOptions.Singleline)
            fields(m.Groups(1).Value) = Net.WebUtility.HtmlDecode(m.Groups(2).Value)
        Next
        Return fields
    End Function

    Public Function Unique(prefix As String) As String
        ' Appends the first 10 hex digits of a new GUID, so Unique("u") gives "u" followed by 10
        ' hex characters.
        Return prefix & Guid.NewGuid().ToString("N").Substring(0, 10)
    End Function

    ' A user of its own level with these permissions on tables (pairs of table name and bits); password "pw"
    Public Function NewUser(level As Integer, ParamArray permissions() As Object) As String
        Dim name = Unique("u")
        Insert("Users", "UserName, Password, UserLevel", name, "pw", level)
        ' Permissions are read as name and bits pairs; an odd count makes permissions(i + 1) go
        ' out of range.
        For i = 0 To permissions.Length - 1 Step 2
            Insert("UserLevelPermissions", "UserLevelID, TableName, Permission", level, permissions(i), permissions(i + 1))
        Next
        Return name
    End Function

    ''' <summary>
    ''' Level numbers start from the tick count masked to 20 bits, below 1,048,576, so increments
    ''' stay far from overflow. Interlocked keeps levels distinct across tests running in parallel.
    ''' </summary>
    Private levelSeed As Integer = Environment.TickCount And &HFFFFF
    Public Function NewLevel() As Integer
        Return Threading.Interlocked.Increment(levelSeed)
    End Function

    Public Function Png(width As Integer, height As Integer) As Byte()
        Using bmp As New Drawing.Bitmap(width, height), ms As New IO.MemoryStream()
            ' One red pixel marks the image; the size is what the tests compare.
            bmp.SetPixel(0, 0, Drawing.Color.Red)
            bmp.Save(ms, Drawing.Imaging.ImageFormat.Png)
            Return ms.ToArray()
        End Using
    End Function

    Public Function ImageSize(data As Byte()) As Drawing.Size
        ' Decodes the bytes to read their dimensions, and throws for data that is not an image,
        ' such as an empty body.
        Using img = Drawing.Image.FromStream(New IO.MemoryStream(data))
            Return img.Size
        End Using
    End Function
End Module

' One browser: its own cookies, follows redirects
Public Class Browser
    ''' <summary>
    ''' Public so tests can read the cookies a login sets or plant one in another browser.
    ''' </summary>
    Public ReadOnly Cookies As New CookieContainer()
    Private ReadOnly client As HttpClient

    Public Sub New()
        ' HttpClientHandler follows redirects by default, so each response is the final page.
        ' RequestMessage.RequestUri then shows where it ended.
        client = New HttpClient(New HttpClientHandler With {.CookieContainer = Cookies})
    End Sub

    Public Function [Get](page As String) As HttpResponseMessage
        Return client.GetAsync(BaseUrl & page).Result
    End Function

    Public Function Post(page As String, ParamArray fields() As String) As HttpResponseMessage
        Dim pairs As New List(Of KeyValuePair(Of String, String))
        ' Fields are alternating names and values.
        For i = 0 To fields.Length - 1 Step 2
            pairs.Add(New KeyValuePair(Of String, String)(fields(i), fields(i + 1)))
        Next
        Return client.PostAsync(BaseUrl & page, New FormUrlEncodedContent(pairs)).Result
    End Function

    ' Post the form of html as a browser would, with some fields changed ("name", "value", ...)
    Public Function Submit(page As String, html As String, ParamArray changes() As String) As String
        ' Starts from exactly what the page's form would post, then overrides or adds the changed
        ' fields.
        Dim fields = FormFields(html)
        For i = 0 To changes.Length - 1 Step 2
            fields(changes(i)) = changes(i + 1)
        Next
        ' Posts to the given page, not to the form's action attribute.
        Dim content As New FormUrlEncodedContent(fields)
        Return client.PostAsync(BaseUrl & page, content).Result.Content.ReadAsStringAsync().Result
    End Function

    Public Function Text(page As String) As String
        Return [Get](page).Content.ReadAsStringAsync().Result
    End Function

    Public Function Bytes(page As String) As Byte()
        Return [Get](page).Content.ReadAsByteArrayAsync().Result
    End Function

    ' A browser logged in as a new administrator
    Public Shared Function Admin() As Browser
        Dim browser As New Browser()
        browser.Login(NewUser(-1))
        Return browser
    End Function

    Public Function Login(user As String, Optional password As String = "pw", Optional remember As Boolean = False) As HttpResponseMessage
        ' Posts the login fields directly without loading the form first; rememberme is "a" when
        ' remembering and empty otherwise.
        Return Post("login.aspx", "username", user, "password", password, "rememberme", If(remember, "a", ""))
    End Function
End Class
