'
' Base of the grid page objects: the rows of a detail table for the key of its master, shown,
' added, copied or edited as a grid and saved from the posted grid.
'
Partial Public Class AspNetMaker9_Travel_System_Centralized

    Public Const EW_ROWTYPE_VIEW As Integer = 1
    Public Const EW_ROWTYPE_ADD As Integer = 2
    Public Const EW_ROWTYPE_EDIT As Integer = 3

    Public Class cGridPage
        Inherits AspNetMakerPage

        Public Recordset As SqlClient.SqlDataReader
        Public StartRec As Integer
        Public StopRec As Integer
        Public DisplayRecs As Integer
        Public TotalRecs As Integer
        Public RecCnt As Integer
        Public RowCnt As Integer
        Public EditRowCnt As Integer
        Public KeyCount As Integer
        Public RowIndex As Object
        Public RowAction As String = ""
        Public RowOldKey As String = ""
        Public MultiSelectKey As String = ""
        Public ListOptions As New cListOptions

        ' The master table and the field of this table that holds its key
        Protected m_MasterTable As String
        Protected m_MasterField As cField

        ' Set up the page object for a table and its master
        Protected Sub Init(ByVal APage As AspNetMaker9_Travel_System_Centralized, ByVal ATable As cTable, ByVal AMasterTable As String, ByVal AMasterField As cField)
            m_ParentPage = APage
            m_Page = Me
            m_PageID = "grid"
            m_PageObjName = ATable.TableVar & "_grid"
            m_PageObjTypeName = "c" & ATable.TableVar & "_grid"
            m_TableName = ATable.TableName
            m_Table = ATable
            m_MasterTable = AMasterTable
            m_MasterField = AMasterField
            CurrentTable = ATable
            If Conn Is Nothing Then Conn = New cConnection()
        End Sub

        ' Page_Init
        Public Sub Page_Init()
            CheckSecurity(m_TableName)
            ObjForm = New cFormObj()
            Page_Load()
        End Sub

        Public Sub Page_Main()
            ' Master key (showmaster=<master table>&<key>=n); without a master, all rows
            m_Table.CurrentFilter = ""
            If ew_Get("showmaster") = m_MasterTable Then
                m_MasterField.SessionValue = ew_Get(m_MasterField.FldName)
                m_Table.CurrentFilter = m_MasterField.FldExpression & " = " & If(IsNumeric(m_MasterField.SessionValue), CStr(CInt(m_MasterField.SessionValue)), "NULL")
            End If

            ' Grid mode (a=add|copy|edit)
            Dim sMode As String = ew_Get("a")
            If (sMode = "add" OrElse sMode = "copy") AndAlso Security.CanAdd Then
                m_Table.CurrentMode = sMode
                m_Table.CurrentAction = "gridadd"
            ElseIf sMode = "edit" AndAlso Security.CanEdit Then
                m_Table.CurrentMode = sMode
                m_Table.CurrentAction = "gridedit"
            End If

            ' Save the posted grid; on success show the rows, else the grid again in its mode
            Dim sAction As String = ObjForm.GetValue("a_list")
            Dim bSaved As Boolean
            If sAction = "gridinsert" AndAlso m_Table.CurrentAction = "gridadd" Then
                bSaved = SaveGrid(Language.Phrase("InsertSuccess"))
            ElseIf sAction = "gridupdate" AndAlso m_Table.CurrentAction = "gridedit" Then
                bSaved = SaveGrid(Language.Phrase("UpdateSuccess"))
            Else
                Return
            End If
            If bSaved Then
                m_Table.CurrentMode = ""
                m_Table.CurrentAction = ""
            Else
                m_Table.EventCancelled = True
            End If
        End Sub

        ' Validate every posted row, then insert, update or delete them
        Private Function SaveGrid(ByVal sSuccess As String) As Boolean
            Dim nRows As Integer = ew_ConvertToInt(ObjForm.GetValue("key_count"))
            Dim sErrors As String = ""
            For i As Integer = 1 To nRows
                ObjForm.Index = i
                Dim sRowAction As String = RowOfForm()
                If sRowAction = "" OrElse sRowAction = "delete" Then Continue For
                RestoreCurrentRowFormValues(i)
                For Each fld As cField In m_Table.Fields
                    If fld Is m_Table.KeyField Then Continue For
                    If fld.Required AndAlso ew_Empty(fld.CurrentValue) Then ew_AddMessage(sErrors, Language.Phrase("EnterRequiredField") & " - " & fld.FldCaption)
                    If fld.FldDataType = EW_DATATYPE_NUMBER AndAlso ew_NotEmpty(fld.CurrentValue) AndAlso Not ew_CheckInteger(fld.CurrentValue) Then ew_AddMessage(sErrors, fld.FldErrMsg)
                Next
            Next
            ObjForm.Index = 0
            If ew_NotEmpty(sErrors) Then
                FailureMessage = sErrors
                Return False
            End If
            For i As Integer = 1 To nRows
                ObjForm.Index = i
                Dim sRowAction As String = RowOfForm()
                If sRowAction = "" Then Continue For
                RestoreCurrentRowFormValues(i)
                If sRowAction = "delete" Then
                    If Security.CanDelete Then m_Table.DeleteRow()
                ElseIf sRowAction = "insert" Then
                    m_Table.InsertRow()
                Else
                    m_Table.UpdateRow()
                End If
            Next
            ObjForm.Index = 0
            SuccessMessage = sSuccess
            Return True
        End Function

        ' What to do with the posted row of ObjForm.Index: "" (nothing, a blank new row), "insert",
        ' "update" or "delete"
        Private Function RowOfForm() As String
            If m_Table.CurrentAction = "gridadd" Then Return If(EmptyRow(), "", "insert")
            If ObjForm.GetValue("k_action") = "delete" Then Return "delete"
            If ObjForm.HasValue("x_" & m_Table.KeyField.FldName) Then Return "update"
            Return ""
        End Function

        ' Posted row with nothing entered (the fixed master key and unticked boxes aside)
        Public Function EmptyRow() As Boolean
            For Each fld As cField In m_Table.Fields
                If fld Is m_Table.KeyField OrElse fld Is m_MasterField AndAlso ew_NotEmpty(fld.SessionValue) OrElse fld.FldDataType = EW_DATATYPE_BLOB Then Continue For
                Dim sValue As String = ObjForm.GetValue("x_" & fld.FldName)
                If fld.FldDataType = EW_DATATYPE_BOOLEAN Then
                    If sValue = "1" Then Return False
                ElseIf sValue <> "" Then
                    Return False
                End If
            Next
            Return True
        End Function

        ' Rows of the table for the current filter
        Public Function LoadRecordset() As SqlClient.SqlDataReader
            Dim sWhere As String = If(ew_NotEmpty(m_Table.CurrentFilter), " WHERE " & m_Table.CurrentFilter, "")
            TotalRecs = ew_ConvertToInt(Conn.ExecuteScalar("SELECT COUNT(*) FROM [" & m_Table.TableName & "]" & sWhere))
            Return Conn.GetDataReader(m_Table.SQL & " ORDER BY " & m_Table.KeyField.FldExpression)
        End Function

        Public Sub LoadRowValues(ByVal rs As SqlClient.SqlDataReader)
            m_Table.LoadRowValues(rs)
        End Sub

        Public Sub SetRecordKey(ByRef key As String, ByVal rs As SqlClient.SqlDataReader)
            key = Convert.ToString(rs(m_Table.KeyField.FldName))
        End Sub

        ' Values of a new row: empty, the master key fixed
        Public Sub LoadDefaultValues()
            For Each fld As cField In m_Table.Fields
                fld.CurrentValue = Nothing
                fld.OldValue = Nothing
            Next
            If m_MasterField IsNot Nothing AndAlso ew_NotEmpty(m_MasterField.SessionValue) Then
                m_MasterField.CurrentValue = m_MasterField.SessionValue
                m_MasterField.OldValue = m_MasterField.SessionValue
            End If
        End Sub

        ' Values of posted row idx (x<idx>_Field, old values from o<idx>_Field)
        Public Sub RestoreCurrentRowFormValues(ByVal idx As Object)
            ObjForm.Index = ew_ConvertToInt(idx)
            For Each fld As cField In m_Table.Fields
                If fld.FldDataType = EW_DATATYPE_BLOB Then Continue For
                Dim sValue As String = ObjForm.GetValue("x_" & fld.FldName)
                If fld.FldDataType = EW_DATATYPE_BOOLEAN Then sValue = If(sValue = "1", "1", "0")
                fld.CurrentValue = sValue
                fld.OldValue = ObjForm.GetValue("o_" & fld.FldName)
            Next
            If m_MasterField IsNot Nothing AndAlso ew_NotEmpty(m_MasterField.SessionValue) Then m_MasterField.CurrentValue = m_MasterField.SessionValue
        End Sub

        ' View values, and for add and edit rows the edit values
        Public Sub RenderRow()
            If m_Table.RowType <> EW_ROWTYPE_VIEW AndAlso m_Table.RowType <> EW_ROWTYPE_ADD AndAlso m_Table.RowType <> EW_ROWTYPE_EDIT Then Return
            m_Table.RenderViewValues()
            If m_Table.RowType <> EW_ROWTYPE_VIEW Then m_Table.RenderEditValues()
        End Sub

        ' The delete option of a row in grid edit: a checkbox for k<RowIndex>_action
        Public Sub RenderListOptions()
            Dim item As cListOption = ListOptions.Item("delete")
            item.Visible = m_Table.CurrentAction = "gridedit" AndAlso Security.CanDelete
            item.Header = Language.Phrase("DeleteLink")
            item.Body = "<input type=""checkbox"" name=""k" & RowIndex & "_action"" id=""k" & RowIndex & "_action"" value=""delete"" />"
        End Sub

        ' Page header and footer from the Page_DataRendering and Page_DataRendered events
        Public Sub ShowPageHeader()
            Dim sHeader As String = ""
            Page_DataRendering(sHeader)
            If ew_NotEmpty(sHeader) Then ew_Write("<p class=""aspnetmaker"">" & sHeader & "</p>")
        End Sub

        Public Sub ShowPageFooter()
            Dim sFooter As String = ""
            Page_DataRendered(sFooter)
            If ew_NotEmpty(sFooter) Then ew_Write("<p class=""aspnetmaker"">" & sFooter & "</p>")
        End Sub

        ' Page Data Rendering event
        Public Overridable Sub Page_DataRendering(ByRef header As String)
        End Sub

        ' Page Data Rendered event
        Public Overridable Sub Page_DataRendered(ByRef footer As String)
        End Sub
    End Class

    '
    ' Options of the rows of a list (cells on the left of the row)
    '
    Public Class cListOption
        Public Name As String
        Public Visible As Boolean
        Public Header As String = ""
        Public Body As String = ""
    End Class

    Public Class cListOptions
        Private ReadOnly m_Items As New List(Of cListOption)

        ' The option of this name, added if missing
        Public Function Item(ByVal Name As String) As cListOption
            Dim opt As cListOption = m_Items.Find(Function(o) o.Name = Name)
            If opt Is Nothing Then
                opt = New cListOption With {.Name = Name}
                m_Items.Add(opt)
            End If
            Return opt
        End Function

        ' Write the cells of the visible options for part "header" or "body"
        Public Sub Render(ByVal Part As String, ByVal Pos As String)
            If Pos <> "left" Then Return
            For Each opt As cListOption In m_Items
                If opt.Visible Then ew_Write("<td>" & If(Part = "header", opt.Header, opt.Body) & "</td>")
            Next
        End Sub
    End Class

End Class
