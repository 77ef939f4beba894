Imports System.Web

''' <summary>
''' Any blob field of a table object: tbl=&lt;table&gt;&amp;fld=&lt;field&gt;&amp;&lt;key&gt;=n.
''' </summary>
Public Class ewbv9
    Inherits AspNetMaker9_Travel_System_Centralized

    Public ewbv9_blobview As cewbv9_blobview

    '
    ' Page_Load
    '
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        ewbv9_blobview = New cewbv9_blobview(Me)
        CurrentPage = ewbv9_blobview
        ewbv9_blobview.Page_Init()
        Response.Buffer = True
        ew_Header(False)
        ewbv9_blobview.Page_Main()
    End Sub

    '
    ' Page_Unload
    '
    Protected Sub Page_Unload(ByVal sender As Object, ByVal e As System.EventArgs)
        If ewbv9_blobview IsNot Nothing Then ewbv9_blobview.Dispose()
    End Sub

#Region "Page class"

    '
    '  Page class
    '
    Public Class cewbv9_blobview
        Inherits cBlobViewPage

        Public Sub New(ByVal APage As AspNetMaker9_Travel_System_Centralized)
            If Language Is Nothing Then Language = New cLanguage(Me)
            ' The table object named by tbl and its blob field named by fld
            Dim table As cTable = ew_CreateTable(ew_Get("tbl"), Me)
            Dim blob As cField = Nothing
            If table IsNot Nothing Then blob = table.Fields.Find(Function(fld) fld.FldName = ew_Get("fld") AndAlso fld.FldDataType = EW_DATATYPE_BLOB)
            Init(APage, table, blob)
        End Sub
    End Class

#End Region

End Class
