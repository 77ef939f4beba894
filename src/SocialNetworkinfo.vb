Partial Public Class AspNetMaker9_Travel_System_Centralized

    '
    ' Table SocialNetwork
    '
    Public Class cSocialNetwork
        Inherits cTable

        Public SocialNetworkID As cField
        Public Name As cField
        Public SocialNetworkIcon As cField

        Public Sub New(ByVal APage As AspNetMakerPage)
            MyBase.New("SocialNetwork", "SocialNetwork")
            SocialNetworkID = AddField("SocialNetworkID", EW_DATATYPE_NUMBER)
            Name = AddField("Name", EW_DATATYPE_STRING)
            ' SocialNetwork_SocialNetworkIcon_bv sends this blob field. A grid neither restores it
            ' from the form nor counts it when deciding whether a row is empty.
            SocialNetworkIcon = AddField("SocialNetworkIcon", EW_DATATYPE_BLOB)
        End Sub
    End Class

End Class
