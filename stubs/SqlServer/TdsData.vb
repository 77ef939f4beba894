' SQL Server stand-in (not SQL Server): the byte-level reading and writing of TDS tokens.
Imports System.IO
Imports System.Text

' Writes little-endian TDS token data.
Public Class TdsWriter
    Private ReadOnly data As New MemoryStream()

    Public Sub [Byte](value As Integer)
        data.WriteByte(CByte(value And 255))
    End Sub

    Public Sub Bytes(value As Byte())
        data.Write(value, 0, value.Length)
    End Sub

    Public Sub [UShort](value As Integer)
        Bytes(BitConverter.GetBytes(CUShort(value And &HFFFF)))
    End Sub

    Public Sub Int(value As Integer)
        Bytes(BitConverter.GetBytes(value))
    End Sub

    Public Sub [Long](value As Long)
        Bytes(BitConverter.GetBytes(value))
    End Sub

    Public Sub Chars(value As String)
        Bytes(Encoding.Unicode.GetBytes(value))
    End Sub

    Public Sub BVarChar(value As String)
        [Byte](value.Length) : Chars(value)
    End Sub

    ' Partially length-prefixed value: total length, one chunk, terminator.
    Public Sub Plp(value As Byte())
        [Long](value.Length)
        If value.Length > 0 Then Int(value.Length) : Bytes(value)
        Int(0)
    End Sub

    Public Sub Done(token As Integer, status As Integer, command As Integer, rows As Long)
        [Byte](token) : [UShort](status) : [UShort](command) : [Long](rows)
    End Sub

    Public Function ToArray() As Byte()
        Return data.ToArray()
    End Function
End Class

' Reads RPC parameter data.
Public Class TdsReader
    Private ReadOnly data As Byte()
    Private position As Integer

    Public Sub New(data As Byte(), position As Integer)
        Me.data = data
        Me.position = position
    End Sub

    Public ReadOnly Property AtEnd As Boolean
        Get
            Return position >= data.Length
        End Get
    End Property

    Public Sub Skip(count As Integer)
        position += count
    End Sub

    Public Function [Byte]() As Integer
        position += 1
        Return data(position - 1)
    End Function

    Public Function Take(count As Integer) As Byte()
        Dim result(count - 1) As Byte
        Array.Copy(data, position, result, 0, count)
        position += count
        Return result
    End Function

    Public Function [UShort]() As Integer
        Return BitConverter.ToUInt16(Take(2), 0)
    End Function

    Public Function BVarChar() As String
        Return Encoding.Unicode.GetString(Take([Byte]() * 2))
    End Function

    ' Reads a TYPE_INFO and the value that follows it.
    Public Function TypedValue() As Object
        Dim type As Integer = [Byte]()
        Select Case type
            Case &H30, &H32 : Return CLng([Byte]()) ' tinyint, bit
            Case &H34 : Return CLng(BitConverter.ToInt16(Take(2), 0))
            Case &H38 : Return CLng(BitConverter.ToInt32(Take(4), 0))
            Case &H7F : Return BitConverter.ToInt64(Take(8), 0)
            Case &H3E : Return BitConverter.ToDouble(Take(8), 0)
            Case &H26, &H68, &H6D, &H6F ' intn, bitn, floatn, datetimen
                [Byte]()
                Dim length As Integer = [Byte]()
                If length = 0 Then Return DBNull.Value
                Dim value As Byte() = Take(length)
                If type = &H6F Then
                    Dim d As DateTime = New DateTime(1900, 1, 1).AddDays(BitConverter.ToInt32(value, 0)).AddMilliseconds(BitConverter.ToUInt32(value, 4) / 0.3)
                    Return d.ToString("yyyy-MM-dd HH:mm:ss.fff")
                End If
                If type = &H6D Then Return If(length = 4, CDbl(BitConverter.ToSingle(value, 0)), BitConverter.ToDouble(value, 0))
                Dim number As Long = 0
                For i As Integer = length - 1 To 0 Step -1
                    number = number * 256 + value(i)
                Next
                If length < 8 AndAlso (value(length - 1) And &H80) <> 0 Then number -= 1L << (8 * length)
                Return number
            ' Decimal and numeric parameters are returned as Double, so digits beyond a Double's
            ' precision are lost. SQL Server keeps the exact decimal value.
            Case &H6A, &H6C ' decimaln, numericn
                [Byte]() : [Byte]()
                Dim scale As Integer = [Byte]()
                Dim length As Integer = [Byte]()
                If length = 0 Then Return DBNull.Value
                Dim sign As Integer = [Byte]()
                Dim magnitude As Byte() = Take(length - 1)
                Dim value As Decimal = 0
                For i As Integer = magnitude.Length - 1 To 0 Step -1
                    value = value * 256 + magnitude(i)
                Next
                value /= CDec(Math.Pow(10, scale))
                Return CDbl(If(sign = 1, value, -value))
            Case &HE7, &HEF, &HA7, &HAF, &HA5, &HAD ' nvarchar, nchar, varchar, char, varbinary, binary
                Dim maxLength As Integer = [UShort]()
                Dim isText As Boolean = type <> &HA5 AndAlso type <> &HAD
                If isText Then Skip(5) ' collation
                Dim value As Byte()
                If maxLength = &HFFFF Then
                    value = Plp()
                Else
                    Dim length As Integer = [UShort]()
                    value = If(length = &HFFFF, Nothing, Take(length))
                End If
                If value Is Nothing Then Return DBNull.Value
                If Not isText Then Return value
                ' Varchar and char text is always decoded as Latin1, ignoring the collation bytes
                ' skipped above. SQL Server uses the code page of that collation.
                Return If(type = &HE7 OrElse type = &HEF, Encoding.Unicode.GetString(value), Encoding.Latin1.GetString(value))
            Case &H63, &H23, &H22 ' ntext, text, image
                Skip(4)
                If type <> &H22 Then Skip(5)
                Dim length As Integer = BitConverter.ToInt32(Take(4), 0)
                If length = -1 Then Return DBNull.Value
                Dim value As Byte() = Take(length)
                If type = &H22 Then Return value
                Return If(type = &H63, Encoding.Unicode.GetString(value), Encoding.Latin1.GetString(value))
        End Select
        ' Parameter types not listed, such as uniqueidentifier, money or datetime2, end here with
        ' NotSupportedException. SQL Server accepts them.
        Throw New NotSupportedException("TDS type " & type)
    End Function

    Private Function Plp() As Byte()
        Dim total As Long = BitConverter.ToInt64(Take(8), 0)
        If total = -1 Then Return Nothing
        Dim value As New MemoryStream()
        Do
            Dim length As Integer = BitConverter.ToInt32(Take(4), 0)
            If length = 0 Then Exit Do
            value.Write(Take(length), 0, length)
        Loop
        Return value.ToArray()
    End Function
End Class
