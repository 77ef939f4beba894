''' <summary>
''' Gives this control's markup the hosting page and its CompanyFAQ table object, both taken in
''' Page_Load; on a page not derived from the site's base class, both stay Nothing.
''' </summary>
Public Class CompanyFAQmaster
    Inherits System.Web.UI.UserControl

    ' Public variables
    Public ParentPage As AspNetMaker9_Travel_System_Centralized
    Public CompanyFAQ As AspNetMaker9_Travel_System_Centralized.cCompanyFAQ

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        If TypeOf Page Is AspNetMaker9_Travel_System_Centralized Then
            ParentPage = CType(Page, AspNetMaker9_Travel_System_Centralized)
            CompanyFAQ = ParentPage.CompanyFAQ
        End If
    End Sub

End Class
