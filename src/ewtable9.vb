'
' Bases of the table and field objects
'
Partial Public Class AspNetMaker9_Travel_System_Centralized

    '
    ' Table
    '
    Public Class cTable
        Implements IDisposable

        Public TableVar As String
        Public TableName As String
        Public CurrentFilter As String = ""
        Protected m_KeyField As cField

        Public Sub New(ByVal ATableVar As String, ByVal ATableName As String)
            TableVar = ATableVar
            TableName = ATableName
        End Sub

        ' Add a field; the first number field added is the key
        Protected Function AddField(ByVal AFldName As String, ByVal AFldDataType As Integer) As cField
            Dim fld As New cField(TableVar, AFldName, AFldDataType)
            If m_KeyField Is Nothing Then m_KeyField = fld
            Return fld
        End Function

        ' Filter on the key; a key that is not a number matches no row
        Public ReadOnly Property KeyFilter() As String
            Get
                If Not IsNumeric(m_KeyField.CurrentValue) Then Return "0=1"
                Return m_KeyField.FldExpression & " = " & CInt(m_KeyField.CurrentValue)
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

        ' The table object holds no connection or reader
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Const EW_DATATYPE_NUMBER As Integer = 1
    Public Const EW_DATATYPE_STRING As Integer = 3
    Public Const EW_DATATYPE_BLOB As Integer = 5

    '
    ' Field
    '
    Public Class cField
        Public TblVar As String
        Public FldName As String
        Public FldExpression As String
        Public FldDataType As Integer
        Public CurrentValue As Object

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
    End Class

End Class
