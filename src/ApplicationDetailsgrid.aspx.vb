''' <summary>
''' Page that hosts an application-details grid object. On load it creates the grid and makes it the
''' current page while saving the previous one, then runs the grid's init and main processing with
''' buffered output. On unload it disposes the grid and restores the saved page.
''' </summary>
Public Class ApplicationDetailsgrid
    Inherits AspNetMaker9_Travel_System_Centralized
    Implements System.Web.SessionState.IRequiresSessionState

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
        ApplicationDetails_grid = New cApplicationDetails_grid(Me)

        ' Global page loading event (in aspnetmaker9_travel_system_centralizedinfo.vb)

        Page_Loading()

        ' Page load event, used in current page

        MasterPage = CurrentPage
        ' The swap must come before Page_Load_Renamed and Page_Init so that both run with the grid
        ' as the current page; Page_Unload puts MasterPage back.
        CurrentPage = ApplicationDetails_grid
        Page_Load_Renamed()


        ApplicationDetails_grid.Page_Init()


        ' Buffer response

        Response.Buffer = True


        ' Page main processing

        ApplicationDetails_grid.Page_Main()
    End Sub

    Protected Sub Page_Unload(ByVal sender As Object, ByVal e As System.EventArgs)
        If ApplicationDetails_grid IsNot Nothing Then
            ApplicationDetails_grid.Dispose()
        End If
        CurrentPage = MasterPage
    End Sub

End Class
