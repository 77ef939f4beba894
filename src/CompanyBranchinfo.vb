Partial Public Class AspNetMaker9_Travel_System_Centralized

    '
    ' Table CompanyBranch
    '
    Public Class cCompanyBranch
        Inherits cTable

        Public BranchID As cField
        Public CompanyID As cField
        ''' <summary>
        ''' CountryID and CityID take their display values from the Name column of the Country and
        ''' City tables.
        ''' </summary>
        Public CountryID As cField
        Public CityID As cField
        Public Name_Unused As cField
        Public Show As cField
        Public Sort As cField

        Public Sub New(ByVal APage As AspNetMakerPage)
            MyBase.New("CompanyBranch", "CompanyBranch")
            BranchID = AddField("BranchID", EW_DATATYPE_NUMBER)
            ' Uses the same Company lookup as the other company tables, displaying Name_Unused.
            CompanyID = AddField("CompanyID", EW_DATATYPE_NUMBER, "Company", "Name_Unused")
            CountryID = AddField("CountryID", EW_DATATYPE_NUMBER, "Country", "Name")
            CityID = AddField("CityID", EW_DATATYPE_NUMBER, "City", "Name")
            Name_Unused = AddField("Name_Unused", EW_DATATYPE_STRING)
            ' Sort is numeric, so a grid save adds the field's error message for a non-empty Sort
            ' that fails the integer check, and then writes no row.
            Show = AddField("Show", EW_DATATYPE_BOOLEAN)
            Sort = AddField("Sort", EW_DATATYPE_NUMBER)
        End Sub
    End Class

End Class
