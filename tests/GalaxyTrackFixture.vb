Imports System.Data.SqlClient
Imports System.Net
Imports System.Net.Sockets
Imports Melvirix.Mustering.Dashboard

''' <summary>
''' Starts the GalaxyTrack server stand-in on a free port of 127.0.0.1 over a new database file,
''' and points the dashboard's configuration at it.
''' </summary>
Public Class GalaxyTrackFixture
    Implements IDisposable

    Public ReadOnly Port As Integer
    Private ReadOnly _database As String = Path.Combine(Path.GetTempPath(), "galaxytrack-" & Guid.NewGuid().ToString("N") & ".db")
    Private ReadOnly _server As Process

    Public Sub New()
        ' Binding a listener to port 0 lets the operating system pick an unused loopback port. The
        ' listener is then stopped, so the server process can bind that same number.
        Dim probe As New TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        Port = CType(probe.LocalEndpoint, IPEndPoint).Port
        probe.Stop()
        Dim exe As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "GalaxyTrackServer.exe")
        ' Standard output is redirected so the constructor can read the server's first line. The
        ' executable, database path and port are passed as arguments, and the paths are quoted so
        ' that spaces in them survive.
        _server = Process.Start(New ProcessStartInfo("mono", String.Format("""{0}"" --db ""{1}"" --port {2}", exe, _database, Port)) With {.UseShellExecute = False, .RedirectStandardOutput = True})
        ' ReadLine blocks until the server prints its first line, so the fixture reaches the tests
        ' only after the server has announced it is listening.
        Assert.StartsWith("GalaxyTrackServer listening", _server.StandardOutput.ReadLine())
        UseServer()
    End Sub

    Public Sub UseServer()
        App.Configuration.SQLGalaxyTRACKDataSource = "127.0.0.1," & Port
        App.Configuration.SQLGalaxyTRACKUser = "mustering"
        App.Configuration.SQLGalaxyTRACKPassword = "mustering"
        App.Configuration.SQLGalaxyTRACKIntegratedSecurity = False
    End Sub

    ''' <summary>Runs a statement with the values as parameters @p0, @p1, ...</summary>
    Public Sub Execute(sql As String, ParamArray values As Object())
        ' The connection string is built from the configuration that UseServer set, so statements
        ' reach this fixture's server only while that configuration stays in place.
        Using connection As New SqlConnection(DataAccess.StorageHelper.GetGalaxyTrackConnectionString())
            connection.Open()
            Using command As SqlCommand = connection.CreateCommand()
                command.CommandText = sql
                For i As Integer = 0 To values.Length - 1
                    ' Parameters are named by position, so Execute("... @p0, @p1", "a", 2) binds
                    ' "a" to @p0 and 2 to @p1.
                    command.Parameters.AddWithValue("@p" & i, values(i))
                Next
                command.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The process is killed and awaited before the database file is deleted, since it may
        ' still have the file open until it exits.
        _server.Kill()
        _server.WaitForExit()
        File.Delete(_database)
    End Sub

End Class
