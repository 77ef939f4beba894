Partial Public Class ApplicationPhotogrid

    Public ApplicationPhoto_grid As cApplicationPhoto_grid

#Region "Page class"

    '
    '  Page class: the photos of an application
    '
    Public Class cApplicationPhoto_grid
        Inherits cGridPage

        Public Sub New(ByVal APage As AspNetMaker9_Travel_System_Centralized)
            If Language Is Nothing Then Language = New cLanguage(Me)
            If APage.ApplicationPhoto Is Nothing Then APage.ApplicationPhoto = New cApplicationPhoto(Me)
            Init(APage, APage.ApplicationPhoto, "Application", APage.ApplicationPhoto.ApplicationID)
        End Sub
    End Class

#End Region

End Class
