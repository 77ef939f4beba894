'
' Login state, auto login and user level permissions
'
Partial Public Class AspNetMaker9_Travel_System_Centralized

    ''' <summary>
    ''' Keeps the permission bits of one table for the current user. The login state itself lives in
    ''' the session, so each new instance, such as the one CheckSecurity creates on every call, sees
    ''' the same login.
    ''' </summary>
    Public Class cAdvancedSecurity
        ''' <summary>
        ''' Bit mask of EW_ALLOW_* rights. It stays 0 until LoadCurrentUserLevel runs, so every Can*
        ''' property is False before that call.
        ''' </summary>
        Private m_Permission As Integer = 0
        ''' <summary>
        ''' Filled only by LoadUserID, from the session.
        ''' </summary>
        Public CurrentUserID As Object

        Public Sub New(ByVal APage As AspNetMakerPage)
        End Sub

        Public Function IsLoggedIn() As Boolean
            ' A session key that was never set converts to "", so a new session counts as logged
            ' out.
            Return Convert.ToString(ew_Session(EW_SESSION_STATUS)) = "login"
        End Function

        Public ReadOnly Property CurrentUserLevelID() As Integer
            Get
                ' A missing or non-numeric level becomes 0, so a session that is not logged in
                ' never matches the admin level of -1.
                Return ew_ConvertToInt(ew_Session(EW_SESSION_USER_LEVEL_ID))
            End Get
        End Property

        ' Check the user name and password (with autologin, the token of the auto login cookie);
        ' on success the user is logged in for this session
        Public Function ValidateUser(ByVal usr As String, ByVal pwd As String, ByVal autologin As Boolean) As Boolean
            ' Fails without a query when either value is empty, which includes an auto login
            ' cookie that lacks either key.
            If ew_Empty(usr) OrElse ew_Empty(pwd) Then Return False
            Dim valid As Boolean = False
            ' The user name goes in as parameter @p0, and only the first matching row is read. The
            ' Using block closes the reader, and with it the reader's own connection.
            Using rs As SqlClient.SqlDataReader = Conn.GetDataReader("SELECT [UserID], [Password], [UserLevel] FROM [Users] WHERE [UserName] = @p0", usr)
                If rs.Read() Then
                    Dim sPassword As String = Convert.ToString(rs("Password"))
                    ' With autologin, pwd holds the cookie token, which is compared with a token
                    ' recomputed from the stored password. Changing the stored password therefore
                    ' makes old cookies fail.
                    valid = (pwd = If(autologin, AutoLoginToken(usr, sPassword), sPassword))
                    If valid Then
                        ' The four session entries are set together. IsLoggedIn reads the status,
                        ' CurrentUserLevelID reads the level and LoadUserID reads the user ID.
                        ew_Session(EW_SESSION_STATUS) = "login"
                        ew_Session(EW_SESSION_USER_NAME) = usr
                        ew_Session(EW_SESSION_USER_ID) = rs("UserID")
                        ew_Session(EW_SESSION_USER_LEVEL_ID) = rs("UserLevel")
                    End If
                End If
            End Using
            Return valid
        End Function

        ' The cookie keeps a keyed hash of the user name, never the password
        Private Shared Function AutoLoginToken(ByVal usr As String, ByVal pwd As String) As String
            ' HMAC-SHA256 keyed with the UTF-8 bytes of the password, over the UTF-8 bytes of the
            ' user name. The 32-byte hash is returned as 44 Base64 characters.
            Using h As New Global.System.Security.Cryptography.HMACSHA256(Text.Encoding.UTF8.GetBytes(pwd))
                Return Convert.ToBase64String(h.ComputeHash(Text.Encoding.UTF8.GetBytes(usr)))
            End Using
        End Function

        ' Remember the user on this browser
        Public Sub SetAutoLogin(ByVal usr As String, ByVal pwd As String)
            ' The two subkeys are what AutoLogin reads back. The token comes from the same
            ' AutoLoginToken that ValidateUser recomputes, so the two must stay in step.
            Dim cookie As New HttpCookie(EW_AUTOLOGIN_COOKIE)
            cookie("username") = usr
            cookie("token") = AutoLoginToken(usr, pwd)
            ' Expires one year after today's midnight, not after the current time.
            cookie.Expires = DateTime.Today.AddDays(365)
            ' HttpOnly keeps the cookie out of reach of page script.
            cookie.HttpOnly = True
            HttpContext.Current.Response.Cookies.Add(cookie)
        End Sub

        Public Function AutoLogin() As Boolean
            Dim cookie As HttpCookie = HttpContext.Current.Request.Cookies(EW_AUTOLOGIN_COOKIE)
            ' Without the cookie the session is left unchanged.
            If cookie Is Nothing Then Return False
            ' A missing subkey reads as Nothing, which ValidateUser rejects as empty.
            Return ValidateUser(cookie("username"), cookie("token"), True)
        End Function

        ' The URL to go back to after login
        Public Sub SaveLastUrl()
            ' RawUrl keeps the query string, so the user can return to the exact page.
            ' CheckSecurity saves it just before sending the user to login.aspx.
            ew_Session(EW_SESSION_LAST_URL) = HttpContext.Current.Request.RawUrl
        End Sub

        Public ReadOnly Property LastUrl() As String
            Get
                ' Gives "" when no URL was saved.
                Return Convert.ToString(ew_Session(EW_SESSION_LAST_URL))
            End Get
        End Property

        ' Load the permissions of the current user level on a table
        Public Sub LoadCurrentUserLevel(ByVal Table As String)
            ' Each branch overwrites the bits, so rights loaded for a previous table never carry
            ' over.
            If Not IsLoggedIn() Then
                m_Permission = 0
            ElseIf CurrentUserLevelID = EW_ADMIN_USER_LEVEL_ID Then
                ' The admin level gets all five bits (31) without a query.
                m_Permission = EW_ALLOW_ALL
            Else
                ' No row gives Nothing and a NULL gives DBNull, and both convert to 0, meaning no
                ' rights.
                m_Permission = ew_ConvertToInt(Conn.ExecuteScalar("SELECT [Permission] FROM [UserLevelPermissions] WHERE [UserLevelID] = @p0 AND [TableName] = @p1", CurrentUserLevelID, Table))
            End If
        End Sub

        Public ReadOnly Property CanAdd() As Boolean
            Get
                ' Mask test. For example, with permission 12 (edit + list), 12 And 1 = 0, so
                ' CanAdd is False, while 12 And 8 = 8, so CanList is True.
                Return (m_Permission And EW_ALLOW_ADD) = EW_ALLOW_ADD
            End Get
        End Property

        Public ReadOnly Property CanDelete() As Boolean
            Get
                Return (m_Permission And EW_ALLOW_DELETE) = EW_ALLOW_DELETE
            End Get
        End Property

        Public ReadOnly Property CanEdit() As Boolean
            Get
                Return (m_Permission And EW_ALLOW_EDIT) = EW_ALLOW_EDIT
            End Get
        End Property

        Public ReadOnly Property CanList() As Boolean
            Get
                Return (m_Permission And EW_ALLOW_LIST) = EW_ALLOW_LIST
            End Get
        End Property

        Public Sub LoadUserID()
            ' Copies whatever the session holds, which is Nothing before a login.
            CurrentUserID = ew_Session(EW_SESSION_USER_ID)
        End Sub

        ' Table Permission Loading event
        Public Sub TablePermission_Loading()
        End Sub

        ' Table Permission Loaded event
        Public Sub TablePermission_Loaded()
        End Sub

        ' User ID Loading event
        Public Sub UserID_Loading()
        End Sub

        ' User ID Loaded event
        Public Sub UserID_Loaded()
        End Sub
    End Class

End Class
