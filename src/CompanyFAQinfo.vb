Partial Public Class AspNetMaker9_Travel_System_Centralized

    '
    ' Table CompanyFAQ
    '
    Public Class cCompanyFAQ
        Inherits cTable

        Public CompanyFAQID As cField
        Public CompanyID As cField
        Public Sort As cField
        Public Show As cField

        Public Sub New(ByVal APage As AspNetMakerPage)
            MyBase.New("CompanyFAQ", "CompanyFAQ")
            CompanyFAQID = AddField("CompanyFAQID", EW_DATATYPE_NUMBER)
            ' CompanyFAQmaster reads this table object through the page's CompanyFAQ property.
            CompanyID = AddField("CompanyID", EW_DATATYPE_NUMBER, "Company", "Name_Unused")
            Sort = AddField("Sort", EW_DATATYPE_NUMBER)
            ' Show arrives from a grid as a checkbox: "1" when ticked, otherwise restored as "0".
            Show = AddField("Show", EW_DATATYPE_BOOLEAN)
        End Sub
    End Class

End Class
