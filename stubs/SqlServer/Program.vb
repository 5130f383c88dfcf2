' Stand-in for Microsoft SQL Server, which can't run on these machines. It listens on 127.0.0.1,
' speaks the part of TDS 7.4 that Mono's System.Data.SqlClient uses (PRELOGIN without encryption,
' LOGIN7, RPC, SQL batch, transaction requests) and runs the work in one SQLite database that all
' client connections share for the stand-in's lifetime:
'   Database/schema.sql       creates the tables and the seed rows (SQL Server type names)
'   Procedures/NAME.sql       the body of stored procedure NAME, parameters bound by @name
'                             (SQLite has no IF: a select of status columns only, SP_RETURN,
'                             SP_ERROR, SP_SUB1, SP_SUB2, that finds no row sends no result set)
' Usage: SqlServer [port]   (0 or none picks a free port). Prints "listening on PORT" when ready.
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading
Imports Microsoft.Data.Sqlite

Module Program

    Public DatabaseFile As String
    Public ProcedureFolder As String

    Function Main(args As String()) As Integer
        Encoding.RegisterProvider(CodePagesEncodingProvider.Instance)
        Dim port = If(args.Length > 0, Integer.Parse(args(0)), 0)
        Dim root = FindRoot()
        ProcedureFolder = Path.Combine(root, "Procedures")
        DatabaseFile = Path.Combine(Path.GetTempPath(), "sqlserver-standin-" & Guid.NewGuid().ToString("N") & ".db")
        CreateDatabase(Path.Combine(root, "Database", "schema.sql"))

        Dim listener As New TcpListener(IPAddress.Loopback, port)
        listener.Start()
        AddHandler AppDomain.CurrentDomain.ProcessExit, Sub() DeleteDatabase()
        Console.WriteLine("listening on " & CType(listener.LocalEndpoint, IPEndPoint).Port)
        Console.Out.Flush()

        ' The stand-in ends when its standard input closes (the process that started it is gone).
        Dim watcher As New Thread(Sub()
                                      Do While Console.In.Read() <> -1
                                      Loop
                                      DeleteDatabase()
                                      Environment.Exit(0)
                                  End Sub)
        watcher.IsBackground = True
        watcher.Start()

        Do
            Dim client = listener.AcceptTcpClient()
            Dim session As New TdsSession(client)
            Dim worker As New Thread(AddressOf session.Run)
            worker.IsBackground = True
            worker.Start()
        Loop
    End Function

    ''' <summary>The folder that holds Procedures/ and Database/: beside the program, or above it.</summary>
    Private Function FindRoot() As String
        Dim folder = AppContext.BaseDirectory
        Do While folder IsNot Nothing
            If Directory.Exists(Path.Combine(folder, "Procedures")) AndAlso File.Exists(Path.Combine(folder, "Database", "schema.sql")) Then
                Return folder
            End If
            folder = Path.GetDirectoryName(folder.TrimEnd(Path.DirectorySeparatorChar))
        Loop
        Throw New DirectoryNotFoundException("Procedures/ and Database/schema.sql not found above " & AppContext.BaseDirectory)
    End Function

    Private Sub CreateDatabase(schemaFile As String)
        Using connection = OpenDatabase()
            Using command = connection.CreateCommand()
                command.CommandText = "PRAGMA journal_mode=WAL;" & File.ReadAllText(schemaFile)
                command.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    Private Sub DeleteDatabase()
        SqliteConnection.ClearAllPools()
        For Each suffix In {"", "-wal", "-shm"}
            Try
                File.Delete(DatabaseFile & suffix)
            Catch
            End Try
        Next
    End Sub

    Public Function OpenDatabase() As SqliteConnection
        Dim connection As New SqliteConnection("Data Source=" & DatabaseFile & ";Default Timeout=30;Pooling=False")
        connection.Open()
        Return connection
    End Function

End Module
