' Page_Load creates the grid page object, makes it the current page, then runs its init and main
' processing; Page_Unload disposes it and restores the page it replaced.
Partial Class CompanyTermsDictionarygrid
    Inherits AspNetMaker9_Travel_System_Centralized

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)

        ' Create page object
        CompanyTermsDictionary_grid = New cCompanyTermsDictionary_grid(Me)
        ' Page Init
        MasterPage = CurrentPage
        ' The grid becomes CurrentPage before Page_Init runs, and the page it replaced is kept in
        ' MasterPage for unload.
        CurrentPage = CompanyTermsDictionary_grid
        CompanyTermsDictionary_grid.Page_Init()

        ' Enable response buffer for export MPDF
        Response.Buffer = True
        ' Page main processing
        CompanyTermsDictionary_grid.Page_Main()
    End Sub

    Protected Sub Page_Unload(ByVal sender As Object, ByVal e As System.EventArgs)
        If (CompanyTermsDictionary_grid IsNot Nothing) Then
            CompanyTermsDictionary_grid.Dispose()
        End If
        CurrentPage = MasterPage
    End Sub
End Class
