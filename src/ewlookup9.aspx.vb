Imports System.Web

''' <summary>
''' The options of a lookup field: t=&lt;table&gt;&amp;f=&lt;field&gt;[&amp;q=&lt;text&gt;] gives the key and the
''' display value of each option whose display value starts with q, one per line, a tab between.
''' </summary>
Public Class ewlookup9
    Inherits AspNetMaker9_Travel_System_Centralized

    Public ewlookup9_page As cewlookup9

    '
    ' Page_Load
    '
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        ewlookup9_page = New cewlookup9(Me)
        CurrentPage = ewlookup9_page
        ewlookup9_page.Page_Init()
        Response.Buffer = True
        ew_Header(False)
        ewlookup9_page.Page_Main()
    End Sub

    '
    ' Page_Unload
    '
    Protected Sub Page_Unload(ByVal sender As Object, ByVal e As System.EventArgs)
        If ewlookup9_page IsNot Nothing Then ewlookup9_page.Dispose()
    End Sub

#Region "Page class"

    '
    '  Page class
    '
    Public Class cewlookup9
        Inherits AspNetMakerPage

        Private m_LookupField As cField

        Public Sub New(ByVal APage As AspNetMaker9_Travel_System_Centralized)
            m_ParentPage = APage
            m_Page = Me
            m_PageID = "lookup"
            m_PageObjName = "ewlookup9_page"
            m_PageObjTypeName = "cewlookup9"
            If Language Is Nothing Then Language = New cLanguage(Me)
            If Conn Is Nothing Then Conn = New cConnection()
            ' The table object named by t and its lookup field named by f
            m_Table = ew_CreateTable(ew_Get("t"), Me)
            If m_Table IsNot Nothing Then m_LookupField = m_Table.Fields.Find(Function(fld) fld.FldName = ew_Get("f") AndAlso ew_NotEmpty(fld.LookupTable))
            If m_LookupField IsNot Nothing Then m_TableName = m_LookupField.LookupTable
        End Sub

        ' Page_Init
        Public Sub Page_Init()
            CheckSecurity(m_TableName) ' list right of the lookup table
            Page_Load()
        End Sub

        Public Sub Page_Main()
            If m_LookupField Is Nothing Then Return
            HttpContext.Current.Response.ContentType = "text/plain"
            Dim options As ArrayList = m_LookupField.LookupList(ew_Get("q"))
            For i As Integer = 1 To options.Count - 1 ' the first option is the empty one
                Dim od As Specialized.OrderedDictionary = options(i)
                ew_Write(od(0) & vbTab & od(1) & vbCrLf)
            Next
        End Sub
    End Class

#End Region

End Class
