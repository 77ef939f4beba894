Imports System.Web

''' <summary>
''' Page_Load must call Page_Init before Page_Main, because Page_Init creates the Security and
''' ObjForm objects that Page_Main reads the posted form with and validates through.
''' </summary>
Public Class login
    Inherits AspNetMaker9_Travel_System_Centralized

    Public login_page As clogin

    '
    ' Page_Load
    '
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        login_page = New clogin(Me)
        CurrentPage = login_page
        login_page.Page_Init()
        Response.Buffer = True
        ew_Header(False)
        login_page.Page_Main()
    End Sub

    '
    ' Page_Unload
    '
    Protected Sub Page_Unload(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The check covers an unload where login_page was never assigned, for example when the
        ' clogin constructor threw.
        If login_page IsNot Nothing Then login_page.Dispose()
    End Sub

#Region "Page class"

    '
    '  Page class
    '
    Public Class clogin
        Inherits AspNetMakerPage

        ''' <summary>
        ''' Set only by Page_Main on a POST, and kept even when the login fails; on a GET it stays
        ''' empty.
        ''' </summary>
        Public Username As String = ""

        '
        ' Page class constructor
        '
        Public Sub New(ByVal APage As AspNetMaker9_Travel_System_Centralized)
            m_ParentPage = APage
            m_Page = Me
            m_PageID = "login"
            m_PageObjName = "login_page"
            m_PageObjTypeName = "clogin"
            ' Language and Conn are created only while still Nothing, so an existing instance is
            ' reused rather than replaced.
            If Language Is Nothing Then Language = New cLanguage(Me)
            If Conn Is Nothing Then Conn = New cConnection()
        End Sub

        ' Page_Init
        Public Sub Page_Init()
            Security = New cAdvancedSecurity(Me)
            ObjForm = New cFormObj()
            Page_Load()
        End Sub

        ' Log the user in; success goes back to the page kept by SaveLastUrl
        Public Sub Page_Main()
            If HttpContext.Current.Request.HttpMethod <> "POST" Then Return
            Username = ObjForm.GetValue("username")
            Dim sPassword As String = ObjForm.GetValue("password")
            ' The checks run in order: a blank user name wins over a blank password, and
            ' ValidateUser is reached only when both are filled.
            If ew_Empty(Username) Then
                FailureMessage = Language.Phrase("EnterUid")
            ElseIf ew_Empty(sPassword) Then
                FailureMessage = Language.Phrase("EnterPwd")
            ElseIf Security.ValidateUser(Username, sPassword, False) Then
                If ObjForm.GetValue("rememberme") <> "" Then Security.SetAutoLogin(Username, sPassword)
                ' The success phrase is set only when no last URL was kept, but Page_Terminate
                ' gets Security.LastUrl either way, empty or not.
                If ew_Empty(Security.LastUrl) Then SuccessMessage = Language.Phrase("LoginSuccess")
                Page_Terminate(Security.LastUrl)
            Else
                FailureMessage = Language.Phrase("InvalidUidPwd")
            End If
        End Sub

    End Class

#End Region

End Class
