Imports System.Web

''' <summary>
''' The icon of a social network.
''' </summary>
Public Class SocialNetwork_SocialNetworkIcon_bv
    Inherits AspNetMaker9_Travel_System_Centralized

    ''' <summary>
    ''' Created in Page_Load and disposed in Page_Unload; it stays Nothing if Page_Load fails before
    ''' the assignment.
    ''' </summary>
    Public SocialNetwork_SocialNetworkIcon_blobview As cSocialNetwork_SocialNetworkIcon_blobview

    '
    ' Page_Load
    '
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        SocialNetwork_SocialNetworkIcon_blobview = New cSocialNetwork_SocialNetworkIcon_blobview(Me)
        ' Set before Page_Init, so CurrentPage already names this object while security is checked
        ' and Page_Load runs.
        CurrentPage = SocialNetwork_SocialNetworkIcon_blobview
        SocialNetwork_SocialNetworkIcon_blobview.Page_Init()
        Response.Buffer = True
        ew_Header(False)
        ' Page_Main runs last, after buffering is on and the header is set, because it writes the
        ' image bytes.
        SocialNetwork_SocialNetworkIcon_blobview.Page_Main()
    End Sub

    '
    ' Page_Unload
    '
    Protected Sub Page_Unload(ByVal sender As Object, ByVal e As System.EventArgs)
        If SocialNetwork_SocialNetworkIcon_blobview IsNot Nothing Then SocialNetwork_SocialNetworkIcon_blobview.Dispose()
    End Sub

#Region "Page class"

    '
    '  Page class
    '
    Public Class cSocialNetwork_SocialNetworkIcon_blobview
        Inherits cBlobViewPage

        Public Sub New(ByVal APage As AspNetMaker9_Travel_System_Centralized)
            ' Only the first page object of a request creates the language; later ones reuse it
            ' through the shared property.
            If Language Is Nothing Then Language = New cLanguage(Me)
            ' The table object must exist before the next line reads its SocialNetworkIcon field;
            ' one already on the page is reused.
            If APage.SocialNetwork Is Nothing Then APage.SocialNetwork = New cSocialNetwork(Me)
            ' Fixes both the table and the blob field, so unlike ewbv9 no tbl or fld parameter is
            ' read; only the key and thumbnail parameters matter.
            Init(APage, APage.SocialNetwork, APage.SocialNetwork.SocialNetworkIcon)
        End Sub
    End Class

#End Region

End Class
