Partial Public Class AspNetMaker9_Travel_System_Centralized

    '
    ' Table CompanyTermsDictionary
    '
    Public Class cCompanyTermsDictionary
        Inherits cTable

        Public DictionaryID As cField
        Public CompanyTermsID As cField
        Public LanguageID As cField
        Public Terms As cField

        Public Sub New(ByVal APage As AspNetMakerPage)
            MyBase.New("CompanyTermsDictionary", "CompanyTermsDictionary")
            DictionaryID = AddField("DictionaryID", EW_DATATYPE_NUMBER)
            ' CompanyTermsID takes its display value from the Title column of CompanyTerms.
            CompanyTermsID = AddField("CompanyTermsID", EW_DATATYPE_NUMBER, "CompanyTerms", "Title")
            LanguageID = AddField("LanguageID", EW_DATATYPE_NUMBER, "Language", "Name")
            ' This is the only field marked Required in these table classes. A grid save with
            ' LanguageID empty adds the EnterRequiredField message and returns before any row is
            ' written.
            LanguageID.Required = True
            Terms = AddField("Terms", EW_DATATYPE_STRING)
        End Sub
    End Class

End Class
