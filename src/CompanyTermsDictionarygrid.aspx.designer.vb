Partial Public Class CompanyTermsDictionarygrid

    Public CompanyTermsDictionary_grid As cCompanyTermsDictionary_grid

#Region "Page class"

    '
    '  Page class: the texts of a terms record per language
    '
    Public Class cCompanyTermsDictionary_grid
        Inherits cGridPage

        Public Sub New(ByVal APage As AspNetMaker9_Travel_System_Centralized)
            If Language Is Nothing Then Language = New cLanguage(Me)
            If APage.CompanyTermsDictionary Is Nothing Then APage.CompanyTermsDictionary = New cCompanyTermsDictionary(Me)
            Init(APage, APage.CompanyTermsDictionary, "CompanyTerms", APage.CompanyTermsDictionary.CompanyTermsID)
        End Sub
    End Class

#End Region

End Class
