Partial Public Class AspNetMaker9_Travel_System_Centralized

    '
    ' Table Users
    '
    Public Class cUsers
        Inherits cTable

        Public UserID As cField
        ''' <summary>
        ''' UserName and Password are plain strings with no lookup.
        ''' </summary>
        Public UserName As cField
        Public Password As cField
        Public UserLevel As cField

        Public Sub New(ByVal APage As AspNetMakerPage)
            MyBase.New("Users", "Users")
            UserID = AddField("UserID", EW_DATATYPE_NUMBER)
            UserName = AddField("UserName", EW_DATATYPE_STRING)
            Password = AddField("Password", EW_DATATYPE_STRING)
            ' UserLevel is numeric, so in a grid save a non-empty value that fails the integer
            ' check stops the whole save.
            UserLevel = AddField("UserLevel", EW_DATATYPE_NUMBER)
        End Sub
    End Class

End Class
