' Stand-in for SQL Server and for the SMS gateway, which can't be had here. One console program:
'   mono SqlServer.exe <database file> [sql port, 1433] [gateway port, 8025]
' It speaks TDS on 127.0.0.1 to Mono's own SqlClient and runs each statement on SQLite, in the
' database file named first, created from Schema.sql (beside the exe) when new. The gateway is
' reached through the http_proxy setting (see Gateway.vb).
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

Module Program

    Public DatabaseFile As String

    Sub Main(ByVal args() As String)
        DatabaseFile = Path.GetFullPath(args(0))
        Dim sqlPort As Integer = If(args.Length > 1, CInt(args(1)), 1433)
        Dim gatewayPort As Integer = If(args.Length > 2, CInt(args(2)), 8025)
        SqliteFunction.RegisterFunction(GetType(RightFunction))
        If Not File.Exists(DatabaseFile) Then CreateDatabase()
        Using db As SqliteConnection = OpenDatabase()
            Using cmd As New SqliteCommand("PRAGMA journal_mode=WAL", db)
                cmd.ExecuteNonQuery()
            End Using
        End Using

        Dim sqlListener As New TcpListener(IPAddress.Loopback, sqlPort)
        Dim gatewayListener As New TcpListener(IPAddress.Loopback, gatewayPort)
        sqlListener.Start()
        gatewayListener.Start()
        Console.WriteLine("SQL Server stand-in on 127.0.0.1:" & sqlPort & ", SMS gateway stand-in on 127.0.0.1:" & gatewayPort & ", database " & DatabaseFile)
        Serve(gatewayListener, Sub(client) Gateway.Answer(client))
        Serve(sqlListener, Sub(client) Call New TdsSession(client).Run())
        Thread.Sleep(Timeout.Infinite)
    End Sub

    Private Sub Serve(ByVal listener As TcpListener, ByVal handler As Action(Of TcpClient))
        Dim accept As New Thread(Sub()
                                     Do
                                         Dim client As TcpClient = listener.AcceptTcpClient()
                                         Dim worker As New Thread(Sub() handler(client))
                                         worker.IsBackground = True
                                         worker.Start()
                                     Loop
                                 End Sub)
        accept.IsBackground = True
        accept.Start()
    End Sub

    Public Function OpenDatabase() As SqliteConnection
        Dim db As New SqliteConnection("Data Source=" & DatabaseFile & ";Version=3;")
        db.Open()
        Using cmd As New SqliteCommand("PRAGMA busy_timeout=10000", db)
            cmd.ExecuteNonQuery()
        End Using
        Return db
    End Function

    Private Sub CreateDatabase()
        Dim schema As String = File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Schema.sql"))
        Using db As SqliteConnection = OpenDatabase()
            For Each statement As String In TSql.Translate(schema)
                Using cmd As New SqliteCommand(statement, db)
                    cmd.ExecuteNonQuery()
                End Using
            Next
        End Using
    End Sub

End Module
