' SQL Server stand-in (not SQL Server): listens on 127.0.0.1 only, speaks the part of TDS 7.4
' that Mono's managed SqlClient uses, and runs the statements on a SQLite database file.
'
' Usage: SqlServer <port> <database file> [schema file]
' The schema file (T-SQL) is run when the database file does not exist yet.
Imports System.Net
Imports System.Net.Sockets
Imports System.Text.RegularExpressions
Imports System.Threading
Imports Microsoft.Data.Sqlite

Module Program

    Sub Main(args As String())
        Dim port As Integer = Integer.Parse(args(0))
        Dim connectionString As String = New SqliteConnectionStringBuilder With {.DataSource = args(1), .Pooling = False}.ToString()
        If args.Length > 2 AndAlso Not IO.File.Exists(args(1)) Then
            Using db As New SqliteConnection(connectionString)
                db.Open()
                Using cmd As SqliteCommand = db.CreateCommand()
                    cmd.CommandText = "PRAGMA journal_mode=WAL;" & ToSqlite(IO.File.ReadAllText(args(2)))
                    cmd.ExecuteNonQuery()
                End Using
            End Using
        End If
        Dim listener As New TcpListener(IPAddress.Loopback, port)
        listener.Start()
        Console.WriteLine("SQL Server stand-in listening on 127.0.0.1:" & port)
        Do
            Dim client As TcpClient = listener.AcceptTcpClient()
            Dim session As New TdsSession(client, connectionString)
            Dim worker As New Thread(AddressOf session.Run) With {.IsBackground = True}
            worker.Start()
        Loop
    End Sub

    ' Maps the few T-SQL forms the schema and the site use to SQLite.
    Public Function ToSqlite(sql As String) As String
        sql = Regex.Replace(sql, "\bint\s+IDENTITY\s*\(\s*1\s*,\s*1\s*\)", "INTEGER", RegexOptions.IgnoreCase)
        sql = Regex.Replace(sql, "\(\s*max\s*\)", "", RegexOptions.IgnoreCase)
        sql = Regex.Replace(sql, "\bSCOPE_IDENTITY\s*\(\s*\)|@@IDENTITY\b", "last_insert_rowid()", RegexOptions.IgnoreCase)
        Return sql
    End Function

End Module
