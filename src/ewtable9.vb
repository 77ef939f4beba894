'
' Bases of the table and field objects
'
Partial Public Class AspNetMaker9_Travel_System_Centralized

    Public Const EW_DATATYPE_NUMBER As Integer = 1
    Public Const EW_DATATYPE_DATE As Integer = 2
    Public Const EW_DATATYPE_STRING As Integer = 3
    Public Const EW_DATATYPE_BOOLEAN As Integer = 4
    Public Const EW_DATATYPE_BLOB As Integer = 5
    Public Const EW_DATE_FORMAT As String = "yyyy/MM/dd"

    ' Attributes as they are written into a tag: name="value" ...
    Public Shared Function ew_AttributesString(ByVal attrs As Hashtable) As String
        Dim sAtt As String = ""
        For Each key As String In attrs.Keys
            If ew_NotEmpty(attrs(key)) Then sAtt &= " " & key & "=""" & ew_HtmlEncode(attrs(key)) & """"
        Next
        Return sAtt
    End Function

    ' The table object of a table (Nothing if there is none)
    Public Shared Function ew_CreateTable(ByVal tbl As String, ByVal APage As AspNetMakerPage) As cTable
        Dim tableType As Type = GetType(AspNetMaker9_Travel_System_Centralized).GetNestedType("c" & tbl)
        If tableType Is Nothing OrElse Not tableType.IsSubclassOf(GetType(cTable)) Then Return Nothing
        Return Activator.CreateInstance(tableType, APage)
    End Function

    '
    ' Table
    '
    Public Class cTable
        Implements IDisposable

        Public TableVar As String
        Public TableName As String
        Public CurrentFilter As String = ""
        Public Fields As New List(Of cField)
        Public KeyField As cField
        Public CurrentMode As String = ""
        Public CurrentAction As String = ""
        Public EventCancelled As Boolean = False
        Public Export As String = ""
        Public GridAddRowCount As Integer = 5
        Public AllowAddDeleteRow As Boolean = True
        Public TableCustomInnerHtml As String = ""
        Public RowType As Integer
        Public RowAttrs As New Hashtable
        Public CssClass As String = ""
        Public CssStyle As String = ""

        Public Sub New(ByVal ATableVar As String, ByVal ATableName As String)
            TableVar = ATableVar
            TableName = ATableName
        End Sub

        ' Add a field; the first one added is the key. A lookup field shows the display field of
        ' the row of the lookup table that has the same key name.
        Protected Function AddField(ByVal AFldName As String, ByVal AFldDataType As Integer, Optional ByVal ALookupTable As String = "", Optional ByVal ALookupDisplayField As String = "") As cField
            Dim fld As New cField(AFldName, AFldDataType)
            fld.LookupTable = ALookupTable
            fld.LookupDisplayField = ALookupDisplayField
            If KeyField Is Nothing Then KeyField = fld
            Fields.Add(fld)
            Return fld
        End Function

        Public ReadOnly Property TableCaption() As String
            Get
                Return TableName
            End Get
        End Property

        ' Attributes of the current row, with its CSS class and style
        Public ReadOnly Property RowAttributes() As String
            Get
                Dim attrs As Hashtable = CType(RowAttrs.Clone(), Hashtable)
                attrs("class") = ew_AppendClass(Convert.ToString(attrs("class")), CssClass)
                attrs("style") = CssStyle
                Return ew_AttributesString(attrs)
            End Get
        End Property

        Public Sub ResetAttrs()
            RowAttrs.Clear()
            For Each fld As cField In Fields
                fld.CellAttrs.Clear()
                fld.ViewAttrs.Clear()
                fld.EditAttrs.Clear()
                fld.LinkAttrs.Clear()
            Next
        End Sub

        ' The grids are not sorted by the user, so no column has a sort URL
        Public Function SortUrl(ByVal fld As cField) As String
            Return ""
        End Function

        ' Filter on the key; a key that is not a number matches no row
        Public ReadOnly Property KeyFilter() As String
            Get
                If Not IsNumeric(KeyField.CurrentValue) Then Return "0=1"
                Return KeyField.FldExpression & " = " & CInt(KeyField.CurrentValue)
            End Get
        End Property

        ' SQL of the table with the current filter
        Public ReadOnly Property SQL() As String
            Get
                Dim sSql As String = "SELECT * FROM [" & TableName & "]"
                If ew_NotEmpty(CurrentFilter) Then sSql &= " WHERE " & CurrentFilter
                Return sSql
            End Get
        End Property

        ' Load the values of the current row (blobs are not loaded); booleans become "1" or "0"
        Public Sub LoadRowValues(ByVal rs As Data.Common.DbDataReader)
            For Each fld As cField In Fields
                If fld.FldDataType = EW_DATATYPE_BLOB Then Continue For
                Dim value As Object = rs(fld.FldName)
                If IsDBNull(value) Then
                    value = Nothing
                ElseIf fld.FldDataType = EW_DATATYPE_BOOLEAN Then
                    value = If(CBool(value), "1", "0")
                End If
                fld.CurrentValue = value
                fld.OldValue = value
            Next
        End Sub

        ' Set the view values of the fields from their current values
        Public Sub RenderViewValues()
            For Each fld As cField In Fields
                fld.ViewValue = fld.CurrentValue
                If ew_Empty(fld.CurrentValue) Then Continue For
                If ew_NotEmpty(fld.LookupTable) Then
                    Dim sDisplay As Object = Conn.ExecuteScalar("SELECT [" & fld.LookupDisplayField & "] FROM [" & fld.LookupTable & "] WHERE " & fld.FldExpression & " = @p0", fld.CurrentValue)
                    If ew_NotEmpty(sDisplay) Then fld.ViewValue = sDisplay
                ElseIf fld.FldDataType = EW_DATATYPE_DATE Then
                    fld.ViewValue = CDate(fld.CurrentValue).ToString(EW_DATE_FORMAT)
                End If
            Next
        End Sub

        ' Edit values of the fields: the options of a lookup, else the encoded current value
        Public Sub RenderEditValues()
            For Each fld As cField In Fields
                If ew_NotEmpty(fld.LookupTable) Then
                    fld.EditValue = fld.LookupList()
                Else
                    fld.EditValue = ew_HtmlEncode(fld.CurrentValue)
                End If
            Next
        End Sub

        ' Fields written by InsertRow and UpdateRow
        Private Function EditFields() As List(Of cField)
            Return Fields.FindAll(Function(fld) fld IsNot KeyField AndAlso fld.FldDataType <> EW_DATATYPE_BLOB)
        End Function

        ' Insert the current values as a new row
        Public Sub InsertRow()
            Dim flds As List(Of cField) = EditFields()
            Dim names As New List(Of String), values As New List(Of Object)
            For Each fld As cField In flds
                names.Add("@p" & values.Count)
                values.Add(fld.DbValue)
            Next
            Conn.Execute("INSERT INTO [" & TableName & "] (" & String.Join(", ", flds.ConvertAll(Function(fld) fld.FldExpression)) & ") VALUES (" & String.Join(", ", names) & ")", values.ToArray())
        End Sub

        ' Update the row of the current key with the current values
        Public Sub UpdateRow()
            Dim sets As New List(Of String), values As New List(Of Object)
            For Each fld As cField In EditFields()
                sets.Add(fld.FldExpression & " = @p" & values.Count)
                values.Add(fld.DbValue)
            Next
            values.Add(KeyField.DbValue)
            Conn.Execute("UPDATE [" & TableName & "] SET " & String.Join(", ", sets) & " WHERE " & KeyField.FldExpression & " = @p" & (values.Count - 1), values.ToArray())
        End Sub

        ' Delete the row of the current key
        Public Sub DeleteRow()
            Conn.Execute("DELETE FROM [" & TableName & "] WHERE " & KeyField.FldExpression & " = @p0", KeyField.DbValue)
        End Sub

        ' The table object holds no connection or reader
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    '
    ' Field
    '
    Public Class cField
        Public FldName As String
        Public FldExpression As String
        Public FldDataType As Integer
        Public LookupTable As String
        Public LookupDisplayField As String
        Public Required As Boolean = False
        Public Visible As Boolean = True
        Public [ReadOnly] As Boolean = False
        Public Sort As String = ""
        Public CurrentValue As Object
        Public OldValue As Object
        Public ViewValue As Object
        Public EditValue As Object
        Public SessionValue As String = ""
        Public CellAttrs As New Hashtable
        Public ViewAttrs As New Hashtable
        Public EditAttrs As New Hashtable
        Public LinkAttrs As New Hashtable

        Public Sub New(ByVal AFldName As String, ByVal AFldDataType As Integer)
            FldName = AFldName
            FldExpression = "[" & AFldName & "]"
            FldDataType = AFldDataType
        End Sub

        Public WriteOnly Property QueryStringValue() As String
            Set(ByVal v As String)
                CurrentValue = v
            End Set
        End Property

        Public ReadOnly Property FldCaption() As String
            Get
                Return FldName
            End Get
        End Property

        ' Message for a value that is not an integer
        Public ReadOnly Property FldErrMsg() As String
            Get
                Return Language.Phrase("IncorrectInteger") & " - " & FldCaption
            End Get
        End Property

        ' Current value as it is written to the database (empty is NULL)
        Public ReadOnly Property DbValue() As Object
            Get
                If ew_Empty(CurrentValue) Then Return DBNull.Value
                Select Case FldDataType
                    Case EW_DATATYPE_NUMBER : Return CInt(CurrentValue)
                    Case EW_DATATYPE_BOOLEAN : Return Convert.ToString(CurrentValue) = "1"
                    Case EW_DATATYPE_DATE : Return CDate(CurrentValue)
                End Select
                Return Convert.ToString(CurrentValue)
            End Get
        End Property

        ' Options of a lookup field whose display value starts with q: ordered dictionaries of key
        ' (0) and display value (1), the first one empty
        Public Function LookupList(Optional ByVal q As String = "") As ArrayList
            Dim list As New ArrayList
            Dim empty As New Specialized.OrderedDictionary
            empty.Add("Key", "")
            empty.Add("Display", Language.Phrase("PleaseSelect"))
            list.Add(empty)
            Using rs As SqlClient.SqlDataReader = Conn.GetDataReader("SELECT " & FldExpression & ", [" & LookupDisplayField & "] FROM [" & LookupTable & "] WHERE [" & LookupDisplayField & "] LIKE @p0 ORDER BY [" & LookupDisplayField & "]", q & "%")
                While rs.Read()
                    Dim od As New Specialized.OrderedDictionary
                    od.Add("Key", rs(0))
                    od.Add("Display", rs(1))
                    list.Add(od)
                End While
            End Using
            Return list
        End Function

        ' View value in a list ("&nbsp;" when empty)
        Public ReadOnly Property ListViewValue() As String
            Get
                If ew_Empty(ViewValue) Then Return "&nbsp;"
                Return Convert.ToString(ViewValue)
            End Get
        End Property

        Public ReadOnly Property CellAttributes() As String
            Get
                Return ew_AttributesString(CellAttrs)
            End Get
        End Property

        Public ReadOnly Property ViewAttributes() As String
            Get
                Return ew_AttributesString(ViewAttrs)
            End Get
        End Property

        Public ReadOnly Property EditAttributes() As String
            Get
                Return ew_AttributesString(EditAttrs)
            End Get
        End Property

        Public ReadOnly Property LinkAttributes() As String
            Get
                Return ew_AttributesString(LinkAttrs)
            End Get
        End Property
    End Class

End Class
