''' <summary>
''' User control that, on load, copies the hosting page and its Application object into public
''' fields, and exposes the request's profile and HttpApplication.
''' </summary>
Public Class Applicationmaster
    Inherits System.Web.UI.UserControl

    ' Public variables
    Public ParentPage As AspNetMaker9_Travel_System_Centralized
    Public Application As AspNetMaker9_Travel_System_Centralized.cApplication

    Protected ReadOnly Property Profile() As System.Web.Profile.DefaultProfile
        Get
            ' CType throws if the request's profile is not a DefaultProfile.
            Return CType(Me.Context.Profile, System.Web.Profile.DefaultProfile)
        End Get
    End Property

    Protected ReadOnly Property ApplicationInstance() As System.Web.HttpApplication
        Get
            Return Me.Context.ApplicationInstance
        End Get
    End Property

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Other host pages leave both fields unset, so they stay Nothing unless assigned
        ' elsewhere.
        If TypeOf Page Is AspNetMaker9_Travel_System_Centralized Then
            ParentPage = CType(Page, AspNetMaker9_Travel_System_Centralized)
            Application = ParentPage.Application
        End If
    End Sub

End Class
