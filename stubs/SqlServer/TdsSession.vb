' SQL Server stand-in (not SQL Server): one client connection. Answers PRELOGIN without
' encryption, LOGIN7, SQL batches and RPC sp_executesql, and writes the results of the SQLite
' statements back as COLMETADATA / ROW / DONE tokens, or as an ERROR token.
Imports System.IO
Imports System.Net.Sockets
Imports System.Text
Imports Microsoft.Data.Sqlite

Public Class TdsSession

    Private Const PacketSize As Integer = 4096
    Private ReadOnly client As TcpClient
    Private ReadOnly stream As NetworkStream
    Private ReadOnly db As SqliteConnection

    ' Column kinds sent to the client
    Private Enum Kind
        Int
        Bit
        Float
        DateTime
        Text
        Binary
    End Enum

    Public Sub New(client As TcpClient, connectionString As String)
        Me.client = client
        stream = client.GetStream()
        db = New SqliteConnection(connectionString)
    End Sub

    Public Sub Run()
        Try
            db.Open()
            Using cmd As SqliteCommand = db.CreateCommand()
                cmd.CommandText = "PRAGMA busy_timeout=10000"
                cmd.ExecuteNonQuery()
            End Using
            Do
                Dim type As Integer
                Dim msg As Byte() = ReadMessage(type)
                If msg Is Nothing Then Exit Do
                Dim w As New TdsWriter()
                Select Case type
                    Case &H12 ' PRELOGIN
                        Prelogin(w)
                    Case &H10 ' LOGIN7
                        ' The login is acknowledged without reading the user name or password. SQL
                        ' Server rejects bad credentials.
                        LoginAck(w)
                    Case &H1 ' SQL batch
                        Dim offset As Integer = BitConverter.ToInt32(msg, 0) ' ALL_HEADERS
                        Execute(w, Encoding.Unicode.GetString(msg, offset, msg.Length - offset), New List(Of SqliteParameter)(), False)
                    Case &H3 ' RPC
                        Rpc(w, msg)
                    Case Else ' attention, transaction manager: nothing to do
                        ' Transaction manager requests get only a DONE token, so no transaction is
                        ' begun, committed or rolled back, unlike SQL Server. An attention gets
                        ' the acknowledged bit, but nothing is cancelled.
                        w.Done(&HFD, If(type = 6, &H20, 0), 0, 0)
                End Select
                Send(w.ToArray())
            Loop
        Catch ex As Exception
            If Not TypeOf ex Is IOException Then Console.WriteLine(ex.Message)
        Finally
            db.Dispose()
            client.Close()
        End Try
    End Sub

    ' Reads one message (all packets up to the one marked end of message).
    Private Function ReadMessage(ByRef type As Integer) As Byte()
        Dim body As New MemoryStream()
        Do
            Dim header(7) As Byte
            If Not ReadFully(header) Then Return Nothing
            type = header(0)
            Dim data(header(2) * 256 + header(3) - 9) As Byte
            If Not ReadFully(data) Then Return Nothing
            body.Write(data, 0, data.Length)
            If (header(1) And 1) = 1 Then Return body.ToArray()
        Loop
    End Function

    Private Function ReadFully(buffer As Byte()) As Boolean
        Dim read As Integer = 0
        While read < buffer.Length
            Dim n As Integer = stream.Read(buffer, read, buffer.Length - read)
            If n = 0 Then Return False
            read += n
        End While
        Return True
    End Function

    ' Splits a tabular result into packets.
    Private Sub Send(data As Byte())
        Dim offset As Integer = 0
        Do
            Dim size As Integer = Math.Min(PacketSize - 8, data.Length - offset)
            Dim last As Boolean = offset + size >= data.Length
            Dim header As Byte() = {4, CByte(If(last, 1, 0)), CByte((size + 8) >> 8), CByte((size + 8) And 255), 0, 0, 1, 0}
            stream.Write(header, 0, 8)
            stream.Write(data, offset, size)
            offset += size
            If last Then Exit Do
        Loop
    End Sub

    Private Sub Prelogin(w As TdsWriter)
        ' Options: VERSION, ENCRYPTION (2 = not supported), INSTOPT, THREADID, MARS, terminator
        Dim options As Byte()() = {New Byte() {15, 0, 0, 0, 0, 0}, New Byte() {2}, New Byte() {0}, New Byte() {}, New Byte() {0}}
        Dim offset As Integer = options.Length * 5 + 1
        For i As Integer = 0 To options.Length - 1
            w.Byte(i)
            w.Byte(offset >> 8) : w.Byte(offset And 255)
            w.Byte(options(i).Length >> 8) : w.Byte(options(i).Length And 255)
            offset += options(i).Length
        Next
        w.Byte(&HFF)
        For Each o As Byte() In options
            w.Bytes(o)
        Next
    End Sub

    Private Sub LoginAck(w As TdsWriter)
        ' The database is always reported as master, whatever the login asked for, unlike SQL
        ' Server.
        EnvChange(w, 1, "master")
        EnvChange(w, 2, "us_english")
        EnvChange(w, 4, PacketSize.ToString())
        ' SQL collation (Latin1 general, case insensitive)
        w.Byte(&HE3) : w.UShort(8) : w.Byte(7) : w.Byte(5) : w.Bytes(New Byte() {9, 4, &HD0, 0, &H34}) : w.Byte(0)
        Dim name As String = "SQL Server stand-in"
        w.Byte(&HAD) : w.UShort(1 + 4 + 1 + name.Length * 2 + 4)
        w.Byte(1) : w.Bytes(New Byte() {&H74, 0, 0, 4}) : w.BVarChar(name) : w.Bytes(New Byte() {15, 0, 0, 0})
        w.Done(&HFD, 0, 0, 0)
    End Sub

    Private Sub EnvChange(w As TdsWriter, type As Integer, value As String)
        w.Byte(&HE3) : w.UShort(1 + 1 + value.Length * 2 + 1)
        w.Byte(type) : w.BVarChar(value) : w.Byte(0)
    End Sub

    ' RPC: only sp_executesql (procedure id 10) is used by SqlClient for parameterized text.
    Private Sub Rpc(w As TdsWriter, msg As Byte())
        ' The procedure name or id is read past and never checked, so every RPC runs its first
        ' parameter as SQL, as if it were sp_executesql.
        Dim r As New TdsReader(msg, BitConverter.ToInt32(msg, 0))
        Dim nameLength As Integer = r.UShort()
        If nameLength = &HFFFF Then r.UShort() Else r.Skip(nameLength * 2)
        r.UShort() ' option flags
        Dim sql As String = Nothing
        Dim parameters As New List(Of SqliteParameter)()
        Dim index As Integer = 0
        While Not r.AtEnd
            Dim name As String = r.BVarChar()
            r.Byte() ' status flags
            Dim value As Object = r.TypedValue()
            If index = 0 Then
                sql = CStr(value)
            ElseIf index > 1 Then
                parameters.Add(New SqliteParameter(name, value))
            End If
            index += 1
        End While
        Execute(w, sql, parameters, True)
        w.Byte(&H79) : w.Int(0) ' RETURNSTATUS
        w.Done(&HFE, 0, &HE0, 0)
    End Sub

    Private Sub Execute(w As TdsWriter, sql As String, parameters As List(Of SqliteParameter), inProc As Boolean)
        Dim doneToken As Integer = If(inProc, &HFF, &HFD)
        Try
            Using cmd As SqliteCommand = db.CreateCommand()
                cmd.CommandText = ToSqlite(sql)
                cmd.Parameters.AddRange(parameters)
                Using reader As SqliteDataReader = cmd.ExecuteReader()
                    Do
                        If reader.FieldCount > 0 Then WriteResult(w, reader, doneToken)
                    Loop While reader.NextResult()
                    w.Done(doneToken, &H10, &HC1, Math.Max(reader.RecordsAffected, 0))
                End Using
            End Using
        Catch ex As Exception
            Dim text As String = ex.Message
            w.Byte(&HAA) : w.UShort(4 + 1 + 1 + 2 + text.Length * 2 + 1 + 1 + 4)
            ' Every failure is sent as error 50000, severity 16, state 1 with the SQLite message,
            ' not with SQL Server's own error numbers and texts.
            w.Int(50000) : w.Byte(1) : w.Byte(16) : w.UShort(text.Length) : w.Chars(text) : w.Byte(0) : w.Byte(0) : w.Int(1)
            w.Done(doneToken, 2, &HC1, 0)
        End Try
    End Sub

    Private Sub WriteResult(w As TdsWriter, reader As SqliteDataReader, doneToken As Integer)
        Dim count As Integer = reader.FieldCount
        Dim kinds(count - 1) As Kind
        w.Byte(&H81) : w.UShort(count)
        For i As Integer = 0 To count - 1
            kinds(i) = KindOf(reader, i)
            w.Int(0) : w.UShort(If(kinds(i) = Kind.Text OrElse kinds(i) = Kind.Binary, 9, 1)) ' user type, flags (nullable)
            Select Case kinds(i)
                ' Integer columns always go out as 4-byte int, and decimal or numeric columns go
                ' out as 8-byte float. SQL Server sends bigint and decimal as their own types.
                Case Kind.Int : w.Byte(&H26) : w.Byte(4)
                Case Kind.Bit : w.Byte(&H68) : w.Byte(1)
                Case Kind.Float : w.Byte(&H6D) : w.Byte(8)
                Case Kind.DateTime : w.Byte(&H6F) : w.Byte(8)
                Case Kind.Text : w.Byte(&HE7) : w.UShort(&HFFFF) : w.Bytes(New Byte() {9, 4, &HD0, 0, &H34})
                Case Kind.Binary : w.Byte(&HA5) : w.UShort(&HFFFF)
            End Select
            w.BVarChar(reader.GetName(i))
        Next
        Dim rows As Integer = 0
        While reader.Read()
            rows += 1
            w.Byte(&HD1)
            For i As Integer = 0 To count - 1
                Dim value As Object = reader.GetValue(i)
                If IsDBNull(value) Then
                    If kinds(i) = Kind.Text OrElse kinds(i) = Kind.Binary Then w.Long(-1) Else w.Byte(0)
                    Continue For
                End If
                Select Case kinds(i)
                    Case Kind.Int : w.Byte(4) : w.Int(Convert.ToInt32(value))
                    Case Kind.Bit : w.Byte(1) : w.Byte(If(Convert.ToInt64(value) <> 0, 1, 0))
                    Case Kind.Float : w.Byte(8) : w.Bytes(BitConverter.GetBytes(Convert.ToDouble(value)))
                    Case Kind.DateTime
                        Dim d As DateTime = DateTime.Parse(Convert.ToString(value), Globalization.CultureInfo.InvariantCulture)
                        w.Byte(8) : w.Int(CInt((d.Date - New DateTime(1900, 1, 1)).TotalDays)) : w.Int(CInt(d.TimeOfDay.TotalMilliseconds * 0.3))
                    Case Kind.Text : w.Plp(Encoding.Unicode.GetBytes(Convert.ToString(value, Globalization.CultureInfo.InvariantCulture)))
                    Case Kind.Binary : w.Plp(If(TryCast(value, Byte()), Encoding.UTF8.GetBytes(Convert.ToString(value))))
                End Select
            Next
        End While
        w.Done(doneToken, &H11, &HC1, rows)
    End Sub

    ' The client type of a column, from its declared SQL type.
    Private Shared Function KindOf(reader As SqliteDataReader, i As Integer) As Kind
        Dim declared As String = "TEXT"
        Try
            declared = reader.GetDataTypeName(i).ToLowerInvariant()
        Catch ex As InvalidOperationException
        End Try
        If declared = "bit" Then Return Kind.Bit
        If declared.Contains("int") Then Return Kind.Int
        If declared.Contains("date") Then Return Kind.DateTime
        If declared.Contains("real") OrElse declared.Contains("float") OrElse declared.Contains("decimal") OrElse declared.Contains("numeric") Then Return Kind.Float
        If declared.Contains("binary") OrElse declared.Contains("blob") OrElse declared.Contains("image") Then Return Kind.Binary
        Return Kind.Text
    End Function

End Class
