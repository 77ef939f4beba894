' Hosts a company dictionary grid page that hands its work to a cCompanyDictionary_grid object.
' Page_Load registers that object as the current page in shared state on the base class, and
' Page_Unload disposes it and puts the previous page back.
Imports System.Web

Namespace ASP
Public Class CompanyDictionarygrid
    Inherits AspNetMaker9_Travel_System_Centralized
    Implements System.Web.SessionState.IRequiresSessionState

    Protected ReadOnly Property Profile() As System.Web.Profile.DefaultProfile
        Get
            Return MyBase.Context.Profile
        End Get
    End Property
    Protected ReadOnly Property ApplicationInstance() As HttpApplication
        Get
            Return MyBase.Context.ApplicationInstance
        End Get
    End Property
    ''' <summary>
    ''' Saves the current page into MasterPage before replacing it, so that Page_Unload can restore
    ''' it. Page_Init has to run before Page_Main, and buffering is turned on before Page_Main
    ''' produces output.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        CompanyDictionary_grid = New cCompanyDictionary_grid(Me)
        AspNetMaker9_Travel_System_Centralized.MasterPage = AspNetMaker9_Travel_System_Centralized.CurrentPage
        AspNetMaker9_Travel_System_Centralized.CurrentPage = CompanyDictionary_grid

        ' Page init (begin)
        CompanyDictionary_grid.Page_Init()
        ' Page init (end)

        Response.Buffer = True
        CompanyDictionary_grid.Page_Main()
    End Sub
    ''' <summary>
    ''' Releases the grid object, then restores the page that was current before Page_Load ran.
    ''' </summary>
    Protected Sub Page_Unload(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not CompanyDictionary_grid Is Nothing Then CompanyDictionary_grid.Dispose()
        AspNetMaker9_Travel_System_Centralized.CurrentPage = AspNetMaker9_Travel_System_Centralized.MasterPage
    End Sub
End Class
End Namespace
