Partial Public Class AspNetMaker9_Travel_System_Centralized

    '
    ' Table City
    '
    Public Class cCity
        Inherits cTable

        Public CityID As cField
        Public CountryID As cField
        Public Name As cField
        Public Photo As cField

        Public Sub New(ByVal APage As AspNetMakerPage)
            ' The table name is passed twice, as for the other tables.
            MyBase.New("City", "City")
            CityID = AddField("CityID", EW_DATATYPE_NUMBER)
            ' Added as a plain number, with no lookup arguments, unlike ApplicationID in the
            ' application tables.
            CountryID = AddField("CountryID", EW_DATATYPE_NUMBER)
            Name = AddField("Name", EW_DATATYPE_STRING)
            ' A blob field, declared the same way as ApplicationDetails.Photo.
            Photo = AddField("Photo", EW_DATATYPE_BLOB)
        End Sub
    End Class

End Class
