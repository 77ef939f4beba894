' Sends the Photo column of one City row, picked by the CityID value read through ew_Get, as the
' response body, and can resize it first. Page_Load builds cCity_Photo_blobview. It then calls
' Page_Init, which checks login and list permission before loading the user ID, and then
' Page_Main, which reads the thumbnail options, filters City by its key and writes the bytes.
' Page_Terminate closes the connection and table objects and redirects only when given a non-empty
' URL. The outer Page_Unload reaches it through Dispose. The message properties collect text in
' session until ShowMessage writes and clears it.
Imports System.Web
Imports System.Web.SessionState

Public Class City_Photo_bv
    Inherits AspNetMaker9_Travel_System_Centralized

    ''' <summary>
    ''' Assigned in Page_Load and disposed in Page_Unload; the Nothing check there covers a failure
    ''' before assignment.
    ''' </summary>
    Public City_Photo_blobview As cCity_Photo_blobview

    '
    ' Page_Load
    '
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        City_Photo_blobview = New cCity_Photo_blobview(Me)
        ' Unlike ApplicationPhotogrid, the previous CurrentPage is not saved here and is not
        ' restored on unload.
        CurrentPage = City_Photo_blobview
        City_Photo_blobview.Page_Init()
        Response.Buffer = True
        ew_Header(False)
        City_Photo_blobview.Page_Main()
    End Sub

    '
    ' Page_Unload
    '
    Protected Sub Page_Unload(ByVal sender As Object, ByVal e As System.EventArgs)
        If City_Photo_blobview IsNot Nothing Then City_Photo_blobview.Dispose()
    End Sub

#Region "Page class"

    '
    '  Page class
    '
    Public Class cCity_Photo_blobview
        Inherits AspNetMakerPage
        Implements IDisposable

        Private RsWrk As ArrayList
        Private drWrk As Data.Common.DbDataReader
        Private sSqlWrk As String
        Private sWhereWrk As String
        Private sFilterWrk As String
        Private arwrk As String()
        Private alwrk As ArrayList
        Private odwrk As Specialized.OrderedDictionary
        Private armultiwrk As String()

        Public Property Message() As String
            Get
                Return ew_Session("Travel_System_Centralized_Message")
            End Get
            Set(ByVal v As String)
                ' The setter appends rather than replaces: ew_AddMessage merges v into the current
                ' session text, and the result is written back. Several assignments in one request
                ' therefore add up until ShowMessage clears them.
                Dim sMessage As String = Convert.ToString(ew_Session("Travel_System_Centralized_Message"))
                ew_AddMessage(sMessage, v)
                ew_Session("Travel_System_Centralized_Message") = sMessage
            End Set
        End Property

        Public Property FailureMessage() As String
            Get
                Return ew_Session("Travel_System_Centralized_Failure_Message")
            End Get
            Set(ByVal v As String)
                ' Same append-and-store pattern as Message, under its own session key.
                Dim sMessage As String = Convert.ToString(ew_Session("Travel_System_Centralized_Failure_Message"))
                ew_AddMessage(sMessage, v)
                ew_Session("Travel_System_Centralized_Failure_Message") = sMessage
            End Set
        End Property

        Public Property SuccessMessage() As String
            Get
                Return ew_Session("Travel_System_Centralized_Success_Message")
            End Get
            Set(ByVal v As String)
                Dim sMessage As String = Convert.ToString(ew_Session("Travel_System_Centralized_Success_Message"))
                ew_AddMessage(sMessage, v)
                ew_Session("Travel_System_Centralized_Success_Message") = sMessage
            End Set
        End Property

        ' Show message
        Public Sub ShowMessage()
            Dim sMessage As String
            Dim sHeader As String
            Dim sFailureMessage As String

            ' "Message" for backward compatibilty
            sMessage = Message
            ' Message_Showing gets the text ByRef before the emptiness check, so a handler can
            ' rewrite or blank it. A blanked message is not written, and its session value is then
            ' left uncleared.
            Message_Showing(sMessage, "")
            If ew_NotEmpty(sMessage) Then
                ew_Write("<p class=""ewMessage"">" & sMessage & "</p>")
                ew_Session("Travel_System_Centralized_Message") = ""
            End If

            ' Success message
            Dim sSuccessMessage As String = SuccessMessage
            Message_Showing(sSuccessMessage, "success")
            If ew_NotEmpty(sSuccessMessage) Then
                ew_Write("<p class=""ewSuccessMessage"">" & sSuccessMessage & "</p>")
                ew_Session("Travel_System_Centralized_Success_Message") = ""
            End If

            ' Failure message
            sFailureMessage = FailureMessage
            Message_Showing(sFailureMessage, "failure")
            If ew_NotEmpty(sFailureMessage) Then
                ew_Write("<p class=""ewErrorMessage"">" & sFailureMessage & "</p>")
                ew_Session("Travel_System_Centralized_Failure_Message") = ""
            End If
        End Sub

        ' Page URL
        Public ReadOnly Property PageUrl() As String
            Get
                ' The trailing "?" lets callers append query parameters directly.
                Return ew_CurrentPage() & "?"
            End Get
        End Property

        ' Compat only
        Public Shadows ReadOnly Property AspNetPage() As City_Photo_bv
            Get
                Return m_ParentPage
            End Get
        End Property

        ' Table object (City)
        Public Shadows Property City() As cCity
            Get
                ' City and Users are read from and stored on the parent page, so the constructor's
                ' Nothing checks create each one only if the parent lacks it, and this page uses
                ' the parent's instance.
                Return ParentPage.City
            End Get
            Set(ByVal v As cCity)
                ParentPage.City = v
            End Set
        End Property

        Public Shadows Property Users() As cUsers
            Get
                Return ParentPage.Users
            End Get
            Set(ByVal v As cUsers)
                ParentPage.Users = v
            End Set
        End Property

        '
        ' Page class constructor
        '
        Public Sub New(ByRef APage As AspNetMaker9_Travel_System_Centralized)
            m_ParentPage = APage
            m_Page = Me
            m_PageID = "blobview"
            m_PageObjName = "City_Photo_blobview"
            m_PageObjTypeName = "cCity_Photo_blobview"
            ' Initialize table object

            If Language Is Nothing Then
                Language = New cLanguage(Me)
            End If
            If City Is Nothing Then
                City = New cCity(Me)
            End If
            If Users Is Nothing Then
                Users = New cUsers(Me)
            End If
            ' Table name (for backward compatibility only)

            m_TableName = "City"
            ' City becomes both the page table and CurrentTable; Page_Main uses the same object
            ' for KeyFilter and SQL.
            m_Table = City
            CurrentTable = City
            ' Open connection to the database

            If Conn Is Nothing Then Conn = New cConnection()
        End Sub

        ' Page_Init
        Public Sub Page_Init()
            ' Security
            Security = New cAdvancedSecurity(Me)
            ' AutoLogin gets one try before the login check. A caller still not logged in has the
            ' last URL saved and is redirected to login.aspx.
            If Not Security.IsLoggedIn() Then Security.AutoLogin()
            If Not Security.IsLoggedIn() Then
                Security.SaveLastUrl()
                ' Response.Redirect with a URL ends the request, so the permission steps below run
                ' only for a logged-in user.
                Page_Terminate("login.aspx")
            End If
            Security.TablePermission_Loading()
            Security.LoadCurrentUserLevel("City")
            Security.TablePermission_Loaded()
            ' The login check is repeated after the table permission events and the user level
            ' load.
            If Not Security.IsLoggedIn() Then
                Security.SaveLastUrl()
                Page_Terminate("login.aspx")
            End If
            ' Viewing a photo requires list permission on City.
            If Not Security.CanList Then ' List permission
                ' With an empty URL Page_Terminate cleans up but does not redirect, so the
                ' response ends here.
                Page_Terminate("")
                ew_End()
            End If
            ' User ID security

            Security.UserID_Loading()
            If Security.IsLoggedIn() Then Security.LoadUserID()
            Security.UserID_Loaded()

            Page_Load()
        End Sub

        ' Page_Terminate
        '
        Public Sub Dispose() _
            Implements IDisposable.Dispose
            ' Dispose passes an empty URL, so cleanup runs without any redirect.
            Page_Terminate("")
        End Sub

        ' Page_Terminate
        Public Sub Page_Terminate(ByVal url As String)
            ' Page Unload event
            Page_Unload()

            Dim sRedirectUrl As String = url
            ' Page_Redirecting gets the URL ByRef; the redirect below uses whatever it leaves, and
            ' an empty result means no redirect.
            Page_Redirecting(sRedirectUrl)
            ' Close connection
            Conn.Dispose()
            ' Terminate page and clean up
            City.Dispose()
            Users.Dispose()
            ' The buffered response is cleared first, so no partial output goes out with the
            ' redirect.
            If ew_NotEmpty(sRedirectUrl) Then
                HttpContext.Current.Response.Clear()
                HttpContext.Current.Response.Redirect(sRedirectUrl)
            End If
        End Sub

        Public Sub Page_Main()
            ' Get key

            If ew_Get("CityID") <> "" Then
                ' Storing the key on the CityID field lets City.KeyFilter build the row filter.
                ' Without a CityID the page cleans up, writes nothing and ends.
                City.CityID.QueryStringValue = ew_Get("CityID")
            Else
                Page_Terminate("") ' Exit
                ew_End()
            End If
            ' Get thumbnail width/height

            Dim bThumbnail, bResize As Boolean
            Dim nThumbnailWidth, nThumbnailHeight, nInterpolation As Integer
            Dim sContentType As String
            bThumbnail = False
            nThumbnailWidth = 0
            nThumbnailHeight = 0
            ' Resizing happens only when showthumbnail is exactly "1". Width and height are just
            ' sizes passed on, and any missing or negative value becomes 0; for example,
            ' thumbnailwidth=-5 gives 0.
            bResize = (ew_Get("showthumbnail") = "1")
            If ew_Get("thumbnailwidth") = "" AndAlso ew_Get("thumbnailheight") = "" Then
                nThumbnailWidth = 0
                nThumbnailHeight = 0
            Else
                If ew_Get("thumbnailwidth") <> "" Then
                    nThumbnailWidth = ew_ConvertToInt(ew_Get("thumbnailwidth"))
                    If nThumbnailWidth < 0 Then
                        nThumbnailWidth = 0
                    End If
                End If
                If ew_Get("thumbnailheight") <> "" Then
                    nThumbnailHeight = ew_ConvertToInt(ew_Get("thumbnailheight"))
                    If nThumbnailHeight < 0 Then
                        nThumbnailHeight = 0
                    End If
                End If
            End If
            If ew_Get("interpolation") <> "" Then
                nInterpolation = ew_ConvertToInt(ew_Get("interpolation"))
                ' Only a numeric value from 0 to 2 is kept. For example, "abc", "-1" and "3" all
                ' become 1, while "2" stays 2. A missing value also defaults to 1.
                If Not (IsNumeric(ew_Get("interpolation")) AndAlso nInterpolation >= 0) OrElse nInterpolation > 2 Then
                    nInterpolation = 1
                End If
            Else
                nInterpolation = 1
            End If

            ' Set up filter (Sql Where Clause) and get Return Sql

            City.CurrentFilter = City.KeyFilter
            ' Get Result Set

            Dim sSql As String = City.SQL
            ' With KeyFilter set as CurrentFilter, City.SQL selects the requested row, and only
            ' the first row read is used.
            Dim rs As SqlClient.SqlDataReader = Conn.GetDataReader(sSql)
            Dim arFldData As Byte()
            If rs.Read() Then
                ' The content type is always image/bmp, whatever bytes the column holds.
                HttpContext.Current.Response.ContentType = "image/bmp"
                If ew_NotEmpty(rs("Photo")) Then
                    HttpContext.Current.Response.AddHeader("Content-Disposition", "attachment; filename=""" & Convert.ToString(rs("Photo")) & """")
                End If
                ' Starts as an empty array so a NULL photo skips resizing and writes nothing,
                ' leaving the response body empty.
                arFldData = New Byte(-1) {}
                If Not IsDBNull(rs("Photo")) Then
                    arFldData = DirectCast(rs("Photo"), Byte())
                End If
                ' Empty data is never resized. With showthumbnail=1 and no sizes given, width and
                ' height are passed as 0.
                If bResize AndAlso arFldData.Length > 0 Then
                    ew_ResizeBinary(arFldData, nThumbnailWidth, nThumbnailHeight, nInterpolation)
                End If
                If arFldData.Length > 0 Then HttpContext.Current.Response.BinaryWrite(arFldData)
            End If
            ' The reader is closed whether or not a row matched; with no match, the response body
            ' stays empty.
            rs.Close()
            rs.Dispose()
        End Sub

        ' Page Load event
        Public Sub Page_Load()
        End Sub

        ' Page Unload event
        Public Sub Page_Unload()
        End Sub

        ' Page Redirecting event
        Public Sub Page_Redirecting(ByRef url As String)
        End Sub

        ' Message Showing event
        ' type = "" | "success" | "failure"
        Public Sub Message_Showing(ByRef msg As String, ByVal type As String)
        End Sub

    End Class

#End Region

End Class
