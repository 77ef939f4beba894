'
' Base page class of the site: the state shared by the page objects of one request, and the
' table objects of the page.
'
Partial Public Class AspNetMaker9_Travel_System_Centralized
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    ' Work fields used by the renders
    Public alwrk As ArrayList
    Public odwrk As Specialized.OrderedDictionary
    Public selwrk As String
    Public emptywrk As Boolean

    ' Table objects of this page
    Public Property City As cCity
    ''' <summary>
    ''' Each is Nothing until something assigns it, as the SocialNetwork blob view does before
    ''' calling Init.
    ''' </summary>
    Public Property Users As cUsers
    Public Property Company As cCompany
    Public Property CompanyBranch As cCompanyBranch
    ''' <summary>
    ''' Shadows hides System.Web.UI.Page.Application, so here and in derived pages Application means
    ''' the cApplication table object; the application state is still reachable as
    ''' Context.Application.
    ''' </summary>
    Public Shadows Property Application As cApplication
    Public Property CompanyApplicationServices As cCompanyApplicationServices
    Public Property CompanyFAQ As cCompanyFAQ
    Public Property ApplicationPhoto As cApplicationPhoto
    Public Property CompanyTerms As cCompanyTerms
    Public Property CompanyTermsDictionary As cCompanyTermsDictionary
    Public Property CompanyDictionary As cCompanyDictionary
    Public Property ApplicationDetails As cApplicationDetails
    Public Property CompanyApplicationServices_Archive As cCompanyApplicationServices_Archive
    Public Property SocialNetwork As cSocialNetwork

    ' Global page loading event
    Public Sub Page_Loading()
    End Sub

    '
    ' Per-request state, kept in HttpContext.Items so that requests never share it
    '
    Public Shared Property CurrentPage() As AspNetMakerPage
        Get
            ' These shared properties need HttpContext.Current; off a request thread, reading
            ' Items fails. Items starts empty for each request, so this is Nothing until a page's
            ' Page_Load assigns its page object.
            Return HttpContext.Current.Items("EW_CurrentPage")
        End Get
        Set(ByVal v As AspNetMakerPage)
            HttpContext.Current.Items("EW_CurrentPage") = v
        End Set
    End Property

    Public Shared Property MasterPage() As AspNetMakerPage
        Get
            Return HttpContext.Current.Items("EW_MasterPage")
        End Get
        Set(ByVal v As AspNetMakerPage)
            HttpContext.Current.Items("EW_MasterPage") = v
        End Set
    End Property

    Public Shared Property Language() As cLanguage
        Get
            ' Page constructors create a cLanguage only when this is Nothing, so the first page
            ' object of a request builds it and later ones share it.
            Return HttpContext.Current.Items("EW_Language")
        End Get
        Set(ByVal v As cLanguage)
            HttpContext.Current.Items("EW_Language") = v
        End Set
    End Property

    Public Shared Property Security() As cAdvancedSecurity
        Get
            ' The grid reads CanAdd, CanEdit and CanDelete from this object after CheckSecurity
            ' has run in Page_Init.
            Return HttpContext.Current.Items("EW_Security")
        End Get
        Set(ByVal v As cAdvancedSecurity)
            HttpContext.Current.Items("EW_Security") = v
        End Set
    End Property

    Public Shared Property Conn() As cConnection
        Get
            ' Each page base's Init creates a cConnection only when none exists, so all page
            ' objects of a request use the same one.
            Return HttpContext.Current.Items("EW_Conn")
        End Get
        Set(ByVal v As cConnection)
            HttpContext.Current.Items("EW_Conn") = v
        End Set
    End Property

    Public Shared Property ObjForm() As cFormObj
        Get
            ' The grid's Page_Init assigns a new cFormObj on each call, and SaveGrid and RowOfForm
            ' move its Index over the posted rows and reset it to 0.
            Return HttpContext.Current.Items("EW_ObjForm")
        End Get
        Set(ByVal v As cFormObj)
            HttpContext.Current.Items("EW_ObjForm") = v
        End Set
    End Property

    Public Shared Property CurrentTable() As cTable
        Get
            ' The grid's Init always sets this, but the blob view's Init sets it only when a table
            ' was found. A later Init in the same request overwrites it.
            Return HttpContext.Current.Items("EW_CurrentTable")
        End Get
        Set(ByVal v As cTable)
            HttpContext.Current.Items("EW_CurrentTable") = v
        End Set
    End Property

End Class
