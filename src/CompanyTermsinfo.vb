Partial Public Class AspNetMaker9_Travel_System_Centralized

    '
    ' Table CompanyTerms
    '
    Public Class cCompanyTerms
        Inherits cTable

        Public CompanyTermsID As cField
        Public CompanyID As cField
        Public Title As cField

        Public Sub New(ByVal APage As AspNetMakerPage)
            MyBase.New("CompanyTerms", "CompanyTerms")
            CompanyTermsID = AddField("CompanyTermsID", EW_DATATYPE_NUMBER)
            CompanyID = AddField("CompanyID", EW_DATATYPE_NUMBER, "Company", "Name_Unused")
            ' Title is the display column of the CompanyTermsID lookup in CompanyTermsDictionary,
            ' so renaming it means changing that lookup too.
            Title = AddField("Title", EW_DATATYPE_STRING)
        End Sub
    End Class

End Class
