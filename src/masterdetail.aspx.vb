Imports System.Web

''' <summary>
''' Hosts a master record control: loads the record named by showmaster=&lt;Table&gt;&amp;&lt;key&gt;=n
''' and shows the table's master control.
''' </summary>
Public Class masterdetail
    Inherits AspNetMaker9_Travel_System_Centralized

    Public masterdetail_page As cmasterdetail

    '
    ' Page_Load
    '
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        masterdetail_page = New cmasterdetail(Me)
        CurrentPage = masterdetail_page
        masterdetail_page.Page_Init()
        Response.Buffer = True
        ew_Header(False)
        masterdetail_page.Page_Main()
    End Sub

    '
    ' Page_Unload
    '
    Protected Sub Page_Unload(ByVal sender As Object, ByVal e As System.EventArgs)
        If masterdetail_page IsNot Nothing Then masterdetail_page.Dispose()
    End Sub

#Region "Page class"

    '
    '  Page class
    '
    Public Class cmasterdetail
        Inherits AspNetMakerPage

        '
        ' Page class constructor
        '
        Public Sub New(ByVal APage As AspNetMaker9_Travel_System_Centralized)
            m_ParentPage = APage
            m_Page = Me
            m_PageID = "masterdetail"
            m_PageObjName = "masterdetail_page"
            m_PageObjTypeName = "cmasterdetail"
            If Language Is Nothing Then Language = New cLanguage(Me)
            If Conn Is Nothing Then Conn = New cConnection()
        End Sub

        ' Page_Init
        Public Sub Page_Init()
            ' CheckSecurity runs before Page_Load and before Page_Main reads anything from the
            ' query string.
            CheckSecurity()
            Page_Load()
        End Sub

        ' Load the master record and add its control, if the table has one
        Public Sub Page_Main()
            Dim sMaster As String = ew_Get("showmaster")
            ' Any showmaster value not listed, including a missing one, returns here before
            ' m_Table, m_TableName or the controls are touched.
            Select Case sMaster
                Case "Company"
                    ' Each case puts the new table object on the parent page as well as in
                    ' m_Table, so it can be reached through ParentPage too.
                    ParentPage.Company = New cCompany(Me)
                    m_Table = ParentPage.Company
                Case "CompanyBranch"
                    ParentPage.CompanyBranch = New cCompanyBranch(Me)
                    m_Table = ParentPage.CompanyBranch
                Case "Application"
                    ParentPage.Application = New cApplication(Me)
                    m_Table = ParentPage.Application
                Case "CompanyApplicationServices"
                    ParentPage.CompanyApplicationServices = New cCompanyApplicationServices(Me)
                    m_Table = ParentPage.CompanyApplicationServices
                Case "CompanyFAQ"
                    ParentPage.CompanyFAQ = New cCompanyFAQ(Me)
                    m_Table = ParentPage.CompanyFAQ
                Case "CompanyTerms"
                    ParentPage.CompanyTerms = New cCompanyTerms(Me)
                    m_Table = ParentPage.CompanyTerms
                Case Else
                    Return
            End Select
            m_TableName = sMaster
            ' The key comes from the query parameter named after the table's key field. For
            ' example, showmaster=Application&ApplicationID=5 sets the key to 5. It is set before
            ' KeyFilter is read, so the filter is taken from that value.
            m_Table.KeyField.QueryStringValue = ew_Get(m_Table.KeyField.FldName)
            m_Table.CurrentFilter = m_Table.KeyFilter
            ' Using closes the reader on the early return as well.
            Using rs As SqlClient.SqlDataReader = Conn.GetDataReader(m_Table.SQL)
                ' When no row matches, nothing is rendered and no master control is added.
                If Not rs.Read() Then Return ' No record
                m_Table.LoadRowValues(rs)
            End Using
            m_Table.RenderViewValues()
            ' The control name is the showmaster value plus master.ascx, for example
            ' Applicationmaster.ascx. When no such file exists, the record is still loaded and
            ' rendered but no control is added.
            If IO.File.Exists(HttpContext.Current.Server.MapPath(sMaster & "master.ascx")) Then ParentPage.Controls.Add(ParentPage.LoadControl(sMaster & "master.ascx"))
        End Sub

    End Class

#End Region

End Class
