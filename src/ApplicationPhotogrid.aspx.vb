' Creates ApplicationPhoto_grid on load, makes it the current page while keeping the previous one
' in MasterPage, then runs it. On unload it disposes the grid and restores that saved page.
Imports System.Web
Imports System.Web.SessionState

Public Class ApplicationPhotogrid
    Inherits AspNetMaker9_Travel_System_Centralized

    '
    ' Page_Load
    '
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        ApplicationPhoto_grid = New cApplicationPhoto_grid(Me)
        MasterPage = CurrentPage
        CurrentPage = ApplicationPhoto_grid
        ApplicationPhoto_grid.Page_Init()
        Response.Buffer = True
        ApplicationPhoto_grid.Page_Main()
    End Sub

    '
    ' Page_Unload
    '
    Protected Sub Page_Unload(ByVal sender As Object, ByVal e As System.EventArgs)
        If ApplicationPhoto_grid IsNot Nothing Then ApplicationPhoto_grid.Dispose()
        CurrentPage = MasterPage
    End Sub

End Class
