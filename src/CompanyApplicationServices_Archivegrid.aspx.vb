Imports System.Web

''' <summary>
''' Hosts the archive grid of a company application service inside another page.
''' </summary>
Public Class CompanyApplicationServices_Archivegrid
    Inherits AspNetMaker9_Travel_System_Centralized

    '
    ' Page_Load
    '
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        CompanyApplicationServices_Archive_grid = New cCompanyApplicationServices_Archive_grid(Me)
        ' Saves the current page as MasterPage before replacing it, because this grid runs inside
        ' another page; Page_Unload puts it back.
        MasterPage = CurrentPage
        CurrentPage = CompanyApplicationServices_Archive_grid
        CompanyApplicationServices_Archive_grid.Page_Init()
        Response.Buffer = True
        ' Page_Main runs last, after initialisation and buffering. Unlike the photo page, no
        ' ew_Header call is made.
        CompanyApplicationServices_Archive_grid.Page_Main()
    End Sub

    '
    ' Page_Unload
    '
    Protected Sub Page_Unload(ByVal sender As Object, ByVal e As System.EventArgs)
        If CompanyApplicationServices_Archive_grid IsNot Nothing Then CompanyApplicationServices_Archive_grid.Dispose()
        ' Restores the page saved in Page_Load, so the hosting page is current again after the
        ' grid has finished.
        CurrentPage = MasterPage
    End Sub

    ''' <summary>
    ''' Created in Page_Load and disposed in Page_Unload, as long as it is not Nothing.
    ''' </summary>
    Public CompanyApplicationServices_Archive_grid As cCompanyApplicationServices_Archive_grid

#Region "Page class"

    '
    '  Page class: the archived rows of a company application service
    '
    Public Class cCompanyApplicationServices_Archive_grid
        Inherits cGridPage

        Public Sub New(ByVal APage As AspNetMaker9_Travel_System_Centralized)
            If Language Is Nothing Then Language = New cLanguage(Me)
            If APage.CompanyApplicationServices_Archive Is Nothing Then APage.CompanyApplicationServices_Archive = New cCompanyApplicationServices_Archive(Me)
            ' Reuses or creates the archive table, then passes it to Init together with the name
            ' CompanyApplicationServices and the CompanyApplicationServicesID field.
            Init(APage, APage.CompanyApplicationServices_Archive, "CompanyApplicationServices", APage.CompanyApplicationServices_Archive.CompanyApplicationServicesID)
        End Sub
    End Class

#End Region

End Class
