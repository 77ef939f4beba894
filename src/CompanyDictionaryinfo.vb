Partial Public Class AspNetMaker9_Travel_System_Centralized

    '
    ' Table CompanyDictionary
    '
    Public Class cCompanyDictionary
        Inherits cTable

        Public DictionaryID As cField
        Public CompanyID As cField
        ''' <summary>
        ''' LanguageID looks up Language.Name, so each row joins a Name text to one company and one
        ''' language.
        ''' </summary>
        Public LanguageID As cField
        Public Name As cField

        Public Sub New(ByVal APage As AspNetMakerPage)
            MyBase.New("CompanyDictionary", "CompanyDictionary")
            DictionaryID = AddField("DictionaryID", EW_DATATYPE_NUMBER)
            CompanyID = AddField("CompanyID", EW_DATATYPE_NUMBER, "Company", "Name_Unused")
            LanguageID = AddField("LanguageID", EW_DATATYPE_NUMBER, "Language", "Name")
            ' Unlike LanguageID in CompanyTermsDictionary, no field is marked Required in this
            ' constructor.
            Name = AddField("Name", EW_DATATYPE_STRING)
        End Sub
    End Class

End Class
