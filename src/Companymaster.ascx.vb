''' <summary>
''' User control that, on load, keeps the hosting page and that page's Company object in public
''' fields, and offers typed access to the request's profile and HttpApplication.
''' </summary>
Public Class Companymaster
    Inherits System.Web.UI.UserControl

    ' Public variables
    Public ParentPage As AspNetMaker9_Travel_System_Centralized
    Public Company As AspNetMaker9_Travel_System_Centralized.cCompany

    Protected ReadOnly Property Profile() As System.Web.Profile.DefaultProfile
        Get
            ' Throws InvalidCastException when the configured profile is not a DefaultProfile.
            Return CType(Me.Context.Profile, System.Web.Profile.DefaultProfile)
        End Get
    End Property

    Protected ReadOnly Property ApplicationInstance() As System.Web.HttpApplication
        Get
            Return Me.Context.ApplicationInstance
        End Get
    End Property

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        If TypeOf Page Is AspNetMaker9_Travel_System_Centralized Then
            ' The TypeOf test above guarantees this cast succeeds.
            ParentPage = CType(Page, AspNetMaker9_Travel_System_Centralized)
            Company = ParentPage.Company
        End If
    End Sub

End Class
