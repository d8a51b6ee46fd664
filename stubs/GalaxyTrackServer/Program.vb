' GalaxyTrackServer: a stand-in for the Microsoft SQL Server that holds the GalaxyTrack database.
' It serves the TDS protocol to SqlClient on 127.0.0.1 only, and keeps the data in a SQLite file.
' Written from the TDS protocol description (MS-TDS) and from what the client was seen to send:
' PRELOGIN, LOGIN7, SQL batches and sp_executesql RPC requests. Every statement runs on SQLite and
' every result is what SQLite returned.
'
' Usage: mono GalaxyTrackServer.exe --db FILE --port N [--user U] [--password P] [--schema FILE]
' The schema defaults to GalaxyTrack.sql beside the exe; its tables are created when absent.
' Datetimes are stored as text 'yyyy-MM-dd HH:mm:ss.fff', so that text comparison orders them.
Module Program

    Function Main(args As String()) As Integer
        Dim options As New Dictionary(Of String, String) From {
            {"--db", Nothing},
            {"--port", Nothing},
            {"--user", "mustering"},
            {"--password", "mustering"},
            {"--schema", Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "GalaxyTrack.sql")}
        }
        For i = 0 To args.Length - 2 Step 2
            If Not options.ContainsKey(args(i)) Then Exit For
            options(args(i)) = args(i + 1)
        Next
        Dim port As Integer
        If args.Length Mod 2 <> 0 OrElse options("--db") Is Nothing OrElse Not Integer.TryParse(options("--port"), port) Then
            Console.Error.WriteLine("usage: mono GalaxyTrackServer.exe --db FILE --port N [--user U] [--password P] [--schema FILE]")
            Return 2
        End If

        Dim connectionString = "Data Source=" & options("--db")
        CreateSchema(connectionString, options("--schema"))

        Dim listener As New TcpListener(IPAddress.Loopback, port)
        listener.Start()
        Console.WriteLine("GalaxyTrackServer listening on 127.0.0.1:" & port)
        Console.Out.Flush()

        Do
            Dim client = listener.AcceptTcpClient()
            Dim session As New TdsSession(client, connectionString, options("--user"), options("--password"))
            Dim thread As New Thread(AddressOf session.Run) With {.IsBackground = True}
            thread.Start()
        Loop
    End Function

    ''' <summary>Runs the schema script, creating only the tables that are not there yet.</summary>
    Private Sub CreateSchema(connectionString As String, schemaFile As String)
        Dim script = Regex.Replace(File.ReadAllText(schemaFile), "CREATE\s+TABLE\s+", "CREATE TABLE IF NOT EXISTS ", RegexOptions.IgnoreCase)
        Using db As New SqliteConnection(connectionString)
            db.Open()
            Using command = db.CreateCommand()
                command.CommandText = script
                command.ExecuteNonQuery()
            End Using
        End Using
    End Sub

End Module
