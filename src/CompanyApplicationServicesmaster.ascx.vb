''' <summary>
''' User control that, on load, borrows the CompanyApplicationServices object from the page hosting
''' it and creates none of its own.
''' </summary>
Public Class CompanyApplicationServicesmaster
    Inherits System.Web.UI.UserControl
    Public ParentPage As AspNetMaker9_Travel_System_Centralized
    Public CompanyApplicationServices As AspNetMaker9_Travel_System_Centralized.cCompanyApplicationServices

    Protected Overloads ReadOnly Property Profile() As System.Web.Profile.DefaultProfile
        Get
            Return CType(Context.Profile, System.Web.Profile.DefaultProfile)
        End Get
    End Property


    Protected Overloads ReadOnly Property ApplicationInstance() As System.Web.HttpApplication
        Get
            Return Context.ApplicationInstance
        End Get
    End Property

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Only a host page of this type is read; on any other host both public fields stay
        ' Nothing, so code using them must handle that.
        If TypeOf Page Is AspNetMaker9_Travel_System_Centralized Then
            ParentPage = CType(Page, AspNetMaker9_Travel_System_Centralized)
            CompanyApplicationServices = ParentPage.CompanyApplicationServices
        End If
    End Sub

End Class
