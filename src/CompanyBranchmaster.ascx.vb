''' <summary>
''' User control that, on load, stores the hosting page and that page's CompanyBranch object in
''' public fields, and gives typed access to the request's profile and HttpApplication.
''' </summary>
Public Class CompanyBranchmaster
    Inherits System.Web.UI.UserControl

    ' Public variables
    Public ParentPage As AspNetMaker9_Travel_System_Centralized
    ''' <summary>
    ''' Nothing until Page_Load runs on a host of the expected page type.
    ''' </summary>
    Public CompanyBranch As AspNetMaker9_Travel_System_Centralized.cCompanyBranch

    Protected ReadOnly Property Profile() As System.Web.Profile.DefaultProfile
        Get
            Return CType(Me.Context.Profile, System.Web.Profile.DefaultProfile)
        End Get
    End Property

    Protected ReadOnly Property ApplicationInstance() As System.Web.HttpApplication
        Get
            ' Returns the HttpApplication instance serving the current request.
            Return Me.Context.ApplicationInstance
        End Get
    End Property

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        If TypeOf Page Is AspNetMaker9_Travel_System_Centralized Then
            ParentPage = CType(Page, AspNetMaker9_Travel_System_Centralized)
            CompanyBranch = ParentPage.CompanyBranch
        End If
    End Sub

End Class
