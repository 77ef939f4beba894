Partial Public Class AspNetMaker9_Travel_System_Centralized

    '
    ' Table Application
    '
    Public Class cApplication
        Inherits cTable

        Public ApplicationID As cField
        Public ApplicationName As cField
        Public ApplicationName_EN As cField
        Public Show_About As cField
        Public Show_Terms As cField
        Public Show_FAQ As cField
        Public Show_The_Travel_System_Website As cField
        Public ViewsAR As cField
        Public ViewsEN As cField

        Public Sub New(ByVal APage As AspNetMakerPage)
            ' The table name is passed twice to the base constructor.
            MyBase.New("Application", "Application")
            ' ApplicationDetails and ApplicationPhoto both name this table in their ApplicationID
            ' lookups.
            ApplicationID = AddField("ApplicationID", EW_DATATYPE_NUMBER)
            ' ApplicationDetails and ApplicationPhoto name this field as the second lookup
            ' argument of their ApplicationID.
            ApplicationName = AddField("ApplicationName", EW_DATATYPE_STRING)
            ApplicationName_EN = AddField("ApplicationName_EN", EW_DATATYPE_STRING)
            ' Four boolean flags are added in a row; their storage and display follow the boolean
            ' type given to AddField.
            Show_About = AddField("Show_About", EW_DATATYPE_BOOLEAN)
            Show_Terms = AddField("Show_Terms", EW_DATATYPE_BOOLEAN)
            Show_FAQ = AddField("Show_FAQ", EW_DATATYPE_BOOLEAN)
            Show_The_Travel_System_Website = AddField("Show_The_Travel_System_Website", EW_DATATYPE_BOOLEAN)
            ' ViewsAR and ViewsEN are numeric fields, one for each language suffix used elsewhere
            ' in these tables.
            ViewsAR = AddField("ViewsAR", EW_DATATYPE_NUMBER)
            ViewsEN = AddField("ViewsEN", EW_DATATYPE_NUMBER)
        End Sub
    End Class

End Class
