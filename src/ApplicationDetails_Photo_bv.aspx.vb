Imports System.Web

''' <summary>
''' The photo of an application detail.
''' </summary>
Public Class ApplicationDetails_Photo_bv
    Inherits AspNetMaker9_Travel_System_Centralized

    ''' <summary>
    ''' Created fresh in every Page_Load and disposed in Page_Unload.
    ''' </summary>
    Public ApplicationDetails_Photo_blobview As cApplicationDetails_Photo_blobview

    '
    ' Page_Load
    '
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The order matters: the page object is created, registered as CurrentPage, initialised,
        ' output is buffered, ew_Header(False) runs, and only then does Page_Main run.
        ApplicationDetails_Photo_blobview = New cApplicationDetails_Photo_blobview(Me)
        CurrentPage = ApplicationDetails_Photo_blobview
        ApplicationDetails_Photo_blobview.Page_Init()
        Response.Buffer = True
        ew_Header(False)
        ApplicationDetails_Photo_blobview.Page_Main()
    End Sub

    '
    ' Page_Unload
    '
    Protected Sub Page_Unload(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Guarded against Nothing so that unload does not fail when Page_Load never reached the
        ' assignment.
        If ApplicationDetails_Photo_blobview IsNot Nothing Then ApplicationDetails_Photo_blobview.Dispose()
    End Sub

#Region "Page class"

    '
    '  Page class
    '
    Public Class cApplicationDetails_Photo_blobview
        Inherits cBlobViewPage

        Public Sub New(ByVal APage As AspNetMaker9_Travel_System_Centralized)
            ' Language is created only when none exists yet; otherwise the existing instance is
            ' reused.
            If Language Is Nothing Then Language = New cLanguage(Me)
            ' Reuses the page's ApplicationDetails table object if it already exists. Init then
            ' binds this page, that table and its Photo blob field.
            If APage.ApplicationDetails Is Nothing Then APage.ApplicationDetails = New cApplicationDetails(Me)
            Init(APage, APage.ApplicationDetails, APage.ApplicationDetails.Photo)
        End Sub
    End Class

#End Region

End Class
