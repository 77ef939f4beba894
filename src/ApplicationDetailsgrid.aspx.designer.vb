Partial Public Class ApplicationDetailsgrid

    Public ApplicationDetails_grid As cApplicationDetails_grid

#Region "Page class"

    '
    '  Page class: the details of an application
    '
    Public Class cApplicationDetails_grid
        Inherits cGridPage

        Public Sub New(ByVal APage As AspNetMaker9_Travel_System_Centralized)
            If Language Is Nothing Then Language = New cLanguage(Me)
            If APage.ApplicationDetails Is Nothing Then APage.ApplicationDetails = New cApplicationDetails(Me)
            Init(APage, APage.ApplicationDetails, "Application", APage.ApplicationDetails.ApplicationID)
        End Sub
    End Class

#End Region

    ' Page Load event
    Public Sub Page_Load_Renamed()
    End Sub

End Class
