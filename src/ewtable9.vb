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

        Public Sub New(ByVal ATableVar As String, ByVal ATableName As String)
            TableVar = ATableVar
            TableName = ATableName
        End Sub

        ' Add a field; the first one added is the key. A lookup field shows the display field of
        ' the row of the lookup table that has the same key name.
        Protected Function AddField(ByVal AFldName As String, ByVal AFldDataType As Integer, Optional ByVal ALookupTable As String = "", Optional ByVal ALookupDisplayField As String = "") As cField
            Dim fld As New cField(TableVar, AFldName, AFldDataType)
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

        ' The table object holds no connection or reader
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    '
    ' Field
    '
    Public Class cField
        Public TblVar As String
        Public FldName As String
        Public FldExpression As String
        Public FldDataType As Integer
        Public LookupTable As String
        Public LookupDisplayField As String
        Public CurrentValue As Object
        Public OldValue As Object
        Public ViewValue As Object
        Public CellAttrs As New Hashtable
        Public ViewAttrs As New Hashtable
        Public LinkAttrs As New Hashtable

        Public Sub New(ByVal ATblVar As String, ByVal AFldName As String, ByVal AFldDataType As Integer)
            TblVar = ATblVar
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

        Public ReadOnly Property LinkAttributes() As String
            Get
                Return ew_AttributesString(LinkAttrs)
            End Get
        End Property
    End Class

End Class
