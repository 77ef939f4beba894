'
' Functions and classes shared by every page of the site
'
Partial Public Class AspNetMaker9_Travel_System_Centralized

    ''' <summary>
    ''' Prefixes every session key and the auto login cookie name, and also names the connection
    ''' string that cConnection reads from web.config, so it must match that entry.
    ''' </summary>
    Public Const EW_PROJECT_NAME As String = "Travel_System_Centralized"
    Public Const EW_SESSION_STATUS As String = EW_PROJECT_NAME & "_Status"
    Public Const EW_SESSION_USER_NAME As String = EW_PROJECT_NAME & "_Status_UserName"
    Public Const EW_SESSION_USER_ID As String = EW_PROJECT_NAME & "_Status_UserID"
    Public Const EW_SESSION_USER_LEVEL_ID As String = EW_PROJECT_NAME & "_Status_UserLevel"
    Public Const EW_SESSION_LAST_URL As String = EW_PROJECT_NAME & "_LastUrl"
    Public Const EW_AUTOLOGIN_COOKIE As String = EW_PROJECT_NAME & "_AutoLogin"
    ''' <summary>
    ''' LoadCurrentUserLevel gives this level every right. Because a missing level converts to 0, a
    ''' session that is not logged in never reaches it.
    ''' </summary>
    Public Const EW_ADMIN_USER_LEVEL_ID As Integer = -1

    ' User level permissions, one bit per right
    Public Const EW_ALLOW_ADD As Integer = 1
    Public Const EW_ALLOW_DELETE As Integer = 2
    Public Const EW_ALLOW_EDIT As Integer = 4
    Public Const EW_ALLOW_LIST As Integer = 8
    Public Const EW_ALLOW_VIEW As Integer = 16
    ''' <summary>
    ''' 1 Or 2 Or 4 Or 8 Or 16 = 31.
    ''' </summary>
    Public Const EW_ALLOW_ALL As Integer = EW_ALLOW_ADD Or EW_ALLOW_DELETE Or EW_ALLOW_EDIT Or EW_ALLOW_LIST Or EW_ALLOW_VIEW

    ' Session variable
    Public Shared Property ew_Session(ByVal name As String) As Object
        Get
            Return HttpContext.Current.Session(name)
        End Get
        Set(ByVal v As Object)
            HttpContext.Current.Session(name) = v
        End Set
    End Property

    ' Query string value ("" if missing)
    Public Shared Function ew_Get(ByVal name As String) As String
        ' Convert.ToString turns a missing key (Nothing) into "".
        Return Convert.ToString(HttpContext.Current.Request.QueryString(name))
    End Function

    ' Append a message to the messages already shown
    Public Shared Sub ew_AddMessage(ByRef msg As String, ByVal msgtoadd As String)
        ' Adding an empty text leaves msg unchanged. The separator goes only between two non-empty
        ' texts: "" plus "Saved" gives "Saved", and then plus "Done" gives "Saved<br />Done".
        If ew_Empty(msgtoadd) Then Return
        If ew_NotEmpty(msg) Then msg &= "<br />"
        msg &= msgtoadd
    End Sub

    Public Shared Function ew_Empty(ByVal value As Object) As Boolean
        ' Only Nothing, DBNull and values whose text is "" count as empty. " " and 0 are not
        ' empty.
        Return value Is Nothing OrElse IsDBNull(value) OrElse Convert.ToString(value) = ""
    End Function

    Public Shared Function ew_NotEmpty(ByVal value As Object) As Boolean
        Return Not ew_Empty(value)
    End Function

    Public Shared Sub ew_Write(ByVal value As Object)
        HttpContext.Current.Response.Write(value)
    End Sub

    Public Shared Sub ew_End()
        HttpContext.Current.Response.End()
    End Sub

    ' File name of the current page
    Public Shared Function ew_CurrentPage() As String
        ' Gives only the file name. For example, "/app/list.aspx" gives "list.aspx", without any
        ' folder or query string.
        Return VirtualPathUtility.GetFileName(HttpContext.Current.Request.FilePath)
    End Function

    ' Response headers; without cache the browser is told not to keep the page
    Public Shared Sub ew_Header(ByVal cache As Boolean)
        ' The no-cache header is set only when cache is False. The UTF-8 encoding is set in both
        ' cases.
        If Not cache Then HttpContext.Current.Response.Cache.SetCacheability(HttpCacheability.NoCache)
        HttpContext.Current.Response.ContentEncoding = Text.Encoding.UTF8
    End Sub

    Public Shared Function ew_ConvertToInt(ByVal value As Object) As Integer
        ' Anything IsNumeric rejects, including Nothing and DBNull, gives 0 instead of an
        ' exception.
        If IsNumeric(value) Then Return Convert.ToInt32(value)
        Return 0
    End Function

    Public Shared Function ew_HtmlEncode(ByVal value As Object) As String
        Return HttpUtility.HtmlEncode(Convert.ToString(value))
    End Function

    Public Shared Function ew_CheckInteger(ByVal value As Object) As Boolean
        ' An optional sign followed by digits. "+12" and "-3" match, while "1.0", " 5" and "" do
        ' not. The size of the number is not checked.
        Return Text.RegularExpressions.Regex.IsMatch(Convert.ToString(value), "^[+-]?\d+$")
    End Function

    Public Shared Function ew_SameStr(ByVal v1 As Object, ByVal v2 As Object) As Boolean
        ' Both values are trimmed before comparing, so " a" equals "a ". Nothing counts as "".
        Return Convert.ToString(v1).Trim() = Convert.ToString(v2).Trim()
    End Function

    Public Shared Function ew_IsArrayList(ByVal value As Object) As Boolean
        Return TypeOf value Is ArrayList
    End Function

    ' Text for a JavaScript string in double quotes
    Public Shared Function ew_JsEncode2(ByVal value As Object) As String
        ' Backslashes are doubled first, so the backslashes that the later replacements add are
        ' not doubled again. A"b becomes A\"b.
        Return Convert.ToString(value).Replace("\", "\\").Replace("""", "\""").Replace(vbCr, "\r").Replace(vbLf, "\n")
    End Function

    Public Shared Function ew_AppendClass(ByVal cls As String, ByVal addcls As String) As String
        ' An empty part returns the other one unchanged. ("a", "b") gives "a b", and ("", "b")
        ' gives "b".
        If ew_Empty(addcls) Then Return cls
        If ew_Empty(cls) Then Return addcls
        Return cls & " " & addcls
    End Function

    ' Copy the attributes of values (if any) into attrs
    Public Shared Sub ew_SetAttr(ByVal attrs As Hashtable, ByVal values As Hashtable)
        ' Nothing leaves attrs as it is. Keys already in attrs are overwritten by the values from
        ' values.
        If values Is Nothing Then Return
        For Each key As Object In values.Keys
            attrs(key) = values(key)
        Next
    End Sub

    ' Resize an image to width x height; a size of 0 keeps the proportions of the other one
    Public Shared Function ew_ResizeBinary(ByRef filedata As Byte(), ByRef width As Integer, ByRef height As Integer, Optional ByVal interpolation As Integer = 1) As Boolean
        ' With no usable size at all, returns False and leaves filedata untouched.
        If width <= 0 AndAlso height <= 0 Then Return False
        Dim modes() As Drawing.Drawing2D.InterpolationMode = {Drawing.Drawing2D.InterpolationMode.NearestNeighbor, Drawing.Drawing2D.InterpolationMode.Bilinear, Drawing.Drawing2D.InterpolationMode.HighQualityBicubic}
        Try
            Using img As Drawing.Image = Drawing.Image.FromStream(New IO.MemoryStream(filedata))
                ' Width is derived first, using the given height. For example, an 800x600 image
                ' with width 200 and height 0 gives height = 600 * 200 / 800 = 150. Math.Max keeps
                ' each side at least 1 pixel.
                If width <= 0 Then width = Math.Max(1, CInt(img.Width * height / img.Height))
                If height <= 0 Then height = Math.Max(1, CInt(img.Height * width / img.Width))
                Using thumb As New Drawing.Bitmap(width, height)
                    Using g As Drawing.Graphics = Drawing.Graphics.FromImage(thumb)
                        ' Clamped to 0..2 (nearest neighbor, bilinear, high quality bicubic). The
                        ' default of 1 is bilinear, and a value of 5 acts as 2.
                        g.InterpolationMode = modes(Math.Min(Math.Max(interpolation, 0), 2))
                        g.DrawImage(img, 0, 0, width, height)
                    End Using
                    ' The output keeps the source format, except that an in-memory bitmap with no
                    ' file format is saved as PNG.
                    Dim format As Drawing.Imaging.ImageFormat = img.RawFormat
                    If Drawing.Imaging.ImageFormat.MemoryBmp.Equals(format) Then format = Drawing.Imaging.ImageFormat.Png
                    Using ms As New IO.MemoryStream()
                        thumb.Save(ms, format)
                        ' filedata, width and height are ByRef, so the caller gets the new bytes
                        ' and the computed size.
                        filedata = ms.ToArray()
                    End Using
                End Using
            End Using
            Return True
        Catch ex As ArgumentException ' not an image
            Return False
        End Try
    End Function

    '
    ' Base of the page objects
    '
    Public Class AspNetMakerPage
        Protected m_ParentPage As AspNetMaker9_Travel_System_Centralized
        Protected m_Page As AspNetMakerPage
        Protected m_PageID As String
        Protected m_PageObjName As String
        Protected m_PageObjTypeName As String
        Protected m_TableName As String
        ''' <summary>
        ''' Disposed by Page_Terminate if set.
        ''' </summary>
        Protected m_Table As cTable

        Public ReadOnly Property ParentPage() As AspNetMaker9_Travel_System_Centralized
            Get
                Return m_ParentPage
            End Get
        End Property

        Public ReadOnly Property PageObjName() As String
            Get
                Return m_PageObjName
            End Get
        End Property

        Public Property Message() As String
            Get
                ' Returns the raw session value, which is Nothing until a message has been set.
                Return ew_Session(EW_PROJECT_NAME & "_Message")
            End Get
            Set(ByVal v As String)
                ' The setter appends instead of replacing: setting "A" and then "B" stores "A<br
                ' />B". Setting "" changes nothing, which is why ShowMessage clears the session
                ' key directly.
                Dim sMessage As String = Convert.ToString(ew_Session(EW_PROJECT_NAME & "_Message"))
                ew_AddMessage(sMessage, v)
                ew_Session(EW_PROJECT_NAME & "_Message") = sMessage
            End Set
        End Property

        Public Property FailureMessage() As String
            Get
                Return ew_Session(EW_PROJECT_NAME & "_Failure_Message")
            End Get
            Set(ByVal v As String)
                Dim sMessage As String = Convert.ToString(ew_Session(EW_PROJECT_NAME & "_Failure_Message"))
                ew_AddMessage(sMessage, v)
                ew_Session(EW_PROJECT_NAME & "_Failure_Message") = sMessage
            End Set
        End Property

        Public Property SuccessMessage() As String
            Get
                Return ew_Session(EW_PROJECT_NAME & "_Success_Message")
            End Get
            Set(ByVal v As String)
                Dim sMessage As String = Convert.ToString(ew_Session(EW_PROJECT_NAME & "_Success_Message"))
                ew_AddMessage(sMessage, v)
                ew_Session(EW_PROJECT_NAME & "_Success_Message") = sMessage
            End Set
        End Property

        ' Show the messages once, then clear them
        Public Sub ShowMessage()
            ' Each of the three messages is read, passed ByRef to Message_Showing (which may
            ' change it), written only if not empty, and then cleared. The text is written as HTML
            ' without encoding.
            Dim sMessage As String = Message
            Message_Showing(sMessage, "")
            If ew_NotEmpty(sMessage) Then ew_Write("<p class=""ewMessage"">" & sMessage & "</p>")
            ' Clearing right after showing means a message appears on one page only.
            ew_Session(EW_PROJECT_NAME & "_Message") = ""
            Dim sSuccessMessage As String = SuccessMessage
            Message_Showing(sSuccessMessage, "success")
            If ew_NotEmpty(sSuccessMessage) Then ew_Write("<p class=""ewSuccessMessage"">" & sSuccessMessage & "</p>")
            ew_Session(EW_PROJECT_NAME & "_Success_Message") = ""
            Dim sFailureMessage As String = FailureMessage
            Message_Showing(sFailureMessage, "failure")
            If ew_NotEmpty(sFailureMessage) Then ew_Write("<p class=""ewErrorMessage"">" & sFailureMessage & "</p>")
            ew_Session(EW_PROJECT_NAME & "_Failure_Message") = ""
        End Sub

        ' Send a user who is not logged in (after trying auto login) to login.aspx; with a table,
        ' end the response unless the user may list it
        Protected Sub CheckSecurity(Optional ByVal Table As String = Nothing)
            ' A new object on each call. The login state it sees comes from the session.
            Security = New cAdvancedSecurity(Me)
            ' Auto login is tried only when the session is not already logged in.
            If Not Security.IsLoggedIn() Then Security.AutoLogin()
            If Not Security.IsLoggedIn() Then
                ' The URL is saved before the redirect so the login page can send the user back.
                ' Response.Redirect ends the response, so the table check below does not run.
                Security.SaveLastUrl()
                Page_Terminate("login.aspx")
            End If
            ' Without a table, only the login is checked.
            If Table Is Nothing Then Return
            Security.LoadCurrentUserLevel(Table)
            ' Only the list right is enforced here. Callers check the other rights through the
            ' Can* properties after this has loaded them.
            If Not Security.CanList Then ' List permission
                ' Cleans up without redirecting, then ends the response, so a user without the
                ' list right gets no page content.
                Page_Terminate("")
                ew_End()
            End If
        End Sub

        Public Sub Dispose()
            ' The same cleanup as Page_Terminate, with no redirect.
            Page_Terminate("")
        End Sub

        ' Clean up, then go to url (nowhere if it is empty)
        Public Sub Page_Terminate(ByVal url As String)
            ' Page_Unload runs first, then Page_Redirecting may change the target ByRef. The
            ' readers are closed before Response.Redirect, which ends the response.
            Page_Unload()
            Dim sRedirectUrl As String = url
            Page_Redirecting(sRedirectUrl)
            Conn.Dispose()
            If m_Table IsNot Nothing Then m_Table.Dispose()
            If ew_NotEmpty(sRedirectUrl) Then
                ' Drops any output already buffered so that only the redirect is sent.
                HttpContext.Current.Response.Clear()
                HttpContext.Current.Response.Redirect(sRedirectUrl)
            End If
        End Sub

        ' Page Load event
        Public Overridable Sub Page_Load()
        End Sub

        ' Page Unload event
        Public Overridable Sub Page_Unload()
        End Sub

        ' Page Redirecting event
        Public Overridable Sub Page_Redirecting(ByRef url As String)
        End Sub

        ' Message Showing event
        Public Overridable Sub Message_Showing(ByRef msg As String, ByVal type As String)
        End Sub
    End Class

    '
    ' Connection to the database (connection string "Travel_System_Centralized" in web.config)
    '
    Public Class cConnection
        Implements IDisposable

        ''' <summary>
        ''' Every reader handed out by GetDataReader is kept here, so Dispose can close any reader a
        ''' caller left open.
        ''' </summary>
        Private ReadOnly m_Readers As New List(Of SqlClient.SqlDataReader)

        Private Function Open() As SqlClient.SqlConnection
            ' Every call opens a new connection. The connection string is looked up under the
            ' project name.
            Dim c As New SqlClient.SqlConnection(Configuration.ConfigurationManager.ConnectionStrings(EW_PROJECT_NAME).ConnectionString)
            c.Open()
            Return c
        End Function

        Private Function Command(ByVal c As SqlClient.SqlConnection, ByVal sql As String, ByVal values() As Object) As SqlClient.SqlCommand
            Dim cmd As New SqlClient.SqlCommand(sql, c)
            For i As Integer = 0 To values.Length - 1
                ' Values bind by position to @p0, @p1, ..., and a Nothing value is sent as DBNull.
                cmd.Parameters.AddWithValue("@p" & i, If(values(i), DBNull.Value))
            Next
            Return cmd
        End Function

        ' Reader on a connection of its own, closed with the reader; values go in as @p0, @p1, ...
        Public Function GetDataReader(ByVal sql As String, ByVal ParamArray values() As Object) As SqlClient.SqlDataReader
            ' With CommandBehavior.CloseConnection, closing the reader also closes the connection
            ' Open created for it.
            Dim rs As SqlClient.SqlDataReader = Command(Open(), sql, values).ExecuteReader(CommandBehavior.CloseConnection)
            m_Readers.Add(rs)
            Return rs
        End Function

        Public Function ExecuteScalar(ByVal sql As String, ByVal ParamArray values() As Object) As Object
            Using c As SqlClient.SqlConnection = Open()
                ' Returns the first column of the first row, or Nothing when there is no row. The
                ' connection closes when the Using block ends.
                Return Command(c, sql, values).ExecuteScalar()
            End Using
        End Function

        Public Function Execute(ByVal sql As String, ByVal ParamArray values() As Object) As Integer
            Using c As SqlClient.SqlConnection = Open()
                ' Returns the number of rows affected.
                Return Command(c, sql, values).ExecuteNonQuery()
            End Using
        End Function

        ' Close the readers still open
        Public Sub Dispose() Implements IDisposable.Dispose
            ' Closing a reader the caller already closed does nothing, so every tracked reader can
            ' simply be closed.
            For Each rs As SqlClient.SqlDataReader In m_Readers
                rs.Close()
            Next
            m_Readers.Clear()
        End Sub
    End Class

    '
    ' Posted form values; with Index > 0, "x_Field" is read as "x<Index>_Field"
    '
    Public Class cFormObj
        ''' <summary>
        ''' 0 reads names as they are. A value above 0 selects the row of a grid form.
        ''' </summary>
        Public Index As Integer = 0

        Private Function IndexedName(ByVal name As String) As String
            ' With Index 3, "x_Name" becomes "x3_Name". A name whose second character is not "_"
            ' is left unchanged.
            If Index > 0 AndAlso name.Length > 1 AndAlso name.Substring(1, 1) = "_" Then Return name.Substring(0, 1) & Index & name.Substring(1)
            Return name
        End Function

        Public Function HasValue(ByVal name As String) As Boolean
            ' Tells a field that was not posted (Nothing) from one posted empty, which GetValue
            ' cannot do because both give "".
            Return HttpContext.Current.Request.Form(IndexedName(name)) IsNot Nothing
        End Function

        Public Function GetValue(ByVal name As String) As String
            Return Convert.ToString(HttpContext.Current.Request.Form(IndexedName(name)))
        End Function
    End Class

    '
    ' Phrases of the site, from App_Data/english.xml
    '
    Public Class cLanguage
        ''' <summary>
        ''' Shared by every instance and request, and loaded once by the first constructor call.
        ''' Phrase depends on a constructor having run first.
        ''' </summary>
        Private Shared m_Phrases As Dictionary(Of String, String)

        Public Sub New(ByVal APage As AspNetMakerPage)
            If m_Phrases Is Nothing Then
                ' Filled in a local dictionary and assigned only when complete, so Phrase never
                ' sees a partly loaded table.
                Dim phrases As New Dictionary(Of String, String)
                Dim doc As New Xml.XmlDocument()
                doc.Load(HttpContext.Current.Server.MapPath("~/App_Data/english.xml"))
                For Each node As Xml.XmlElement In doc.SelectNodes("//global/phrase")
                    ' Ids are stored in lower case. When an id appears twice, the later phrase
                    ' wins.
                    phrases(node.GetAttribute("id").ToLowerInvariant()) = node.GetAttribute("value")
                Next
                m_Phrases = phrases
            End If
        End Sub

        Public Function Phrase(ByVal Id As String) As String
            Dim value As String = Nothing
            ' The lookup ignores case because both sides are lowercased. An unknown id is returned
            ' as it is.
            If m_Phrases.TryGetValue(Id.ToLowerInvariant(), value) Then Return value
            Return Id
        End Function
    End Class

End Class
