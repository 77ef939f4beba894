Partial Public Class AspNetMaker9_Travel_System_Centralized

    '
    ' Table Company
    '
    Public Class cCompany
        Inherits cTable

        Public CompanyID As cField
        Public Name_Unused As cField
        Public CompanyCode As cField
        Public CountryID As cField
        Public CityID As cField
        Public HotLine As cField
        Public Phone As cField

        Public Sub New(ByVal APage As AspNetMakerPage)
            MyBase.New("Company", "Company")
            ' Every table here with a CompanyID field looks up this key and displays Name_Unused.
            CompanyID = AddField("CompanyID", EW_DATATYPE_NUMBER)
            ' This column is the display value of all those Company lookups, so it cannot be
            ' dropped or renamed without changing them.
            Name_Unused = AddField("Name_Unused", EW_DATATYPE_STRING)
            CompanyCode = AddField("CompanyCode", EW_DATATYPE_STRING)
            CountryID = AddField("CountryID", EW_DATATYPE_NUMBER, "Country", "Name")
            CityID = AddField("CityID", EW_DATATYPE_NUMBER, "City", "Name")
            ' HotLine and Phone are plain strings with no lookup or required flag set here.
            HotLine = AddField("HotLine", EW_DATATYPE_STRING)
            Phone = AddField("Phone", EW_DATATYPE_STRING)
        End Sub
    End Class

End Class
