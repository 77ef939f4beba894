Partial Public Class AspNetMaker9_Travel_System_Centralized

    '
    ' Table ApplicationDetails
    '
    Public Class cApplicationDetails
        Inherits cTable

        ''' <summary>
        ''' Each field is assigned from AddField in the constructor, so the fields are Nothing until
        ''' construction completes.
        ''' </summary>
        Public DetailsID As cField
        Public ApplicationID As cField
        Public Name_AR As cField
        Public Name_EN As cField
        Public Photo As cField
        Public Sort As cField
        Public Show As cField

        Public Sub New(ByVal APage As AspNetMakerPage)
            ' The table name is passed twice to the cTable constructor.
            MyBase.New("ApplicationDetails", "ApplicationDetails")
            DetailsID = AddField("DetailsID", EW_DATATYPE_NUMBER)
            ' The extra arguments link ApplicationID to the Application table, with
            ' ApplicationName as the second name given; cApplication declares both fields.
            ApplicationID = AddField("ApplicationID", EW_DATATYPE_NUMBER, "Application", "ApplicationName")
            Name_AR = AddField("Name_AR", EW_DATATYPE_STRING)
            Name_EN = AddField("Name_EN", EW_DATATYPE_STRING)
            ' The only blob field here; the photo blob-view page binds to it.
            Photo = AddField("Photo", EW_DATATYPE_BLOB)
            Sort = AddField("Sort", EW_DATATYPE_NUMBER)
            ' Declared boolean, yet the grid ticks its checkbox only when the value converts to
            ' "1".
            Show = AddField("Show", EW_DATATYPE_BOOLEAN)
        End Sub
    End Class

End Class
