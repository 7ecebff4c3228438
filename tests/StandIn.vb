''' <summary>
''' Starts the SQL Server stand-in (stubs/SqlServer) on a free port with a new database file made
''' from db/schema.sql, and points the program's connections at it.
''' </summary>
Public Class StandIn
    Implements IDisposable

    Public ReadOnly ConnectionString As String
    Private ReadOnly pProcess As Process

    Public Sub New()
        Dim aListener As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        aListener.Start()
        Dim aPort As Integer = CType(aListener.LocalEndpoint, Net.IPEndPoint).Port
        aListener.Stop()
        Dim aOut As String = AppDomain.CurrentDomain.BaseDirectory.TrimEnd(Path.DirectorySeparatorChar)
        Dim aServer As String = Path.GetFullPath(Path.Combine(aOut, "..", "..", "..", "..", "stubs", "SqlServer", "bin", Path.GetFileName(Path.GetDirectoryName(aOut)), "net10.0", "SqlServer.dll"))
        Dim aFile As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".db")
        pProcess = Process.Start(New ProcessStartInfo("dotnet", """" & aServer & """ """ & aFile & """ " & aPort) With {.UseShellExecute = False, .RedirectStandardOutput = True})
        pProcess.StandardOutput.ReadLine()
        ConnectionString = "Server=127.0.0.1," & aPort & ";DataBase=Common;Pwd=x;User ID=sa;Connect Timeout=10"
        ' PAP.INI of a program folder of its own, pointing every setting at this server.
        Folder = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N")) & Path.DirectorySeparatorChar
        Directory.CreateDirectory(Folder)
        Dim aPassword As String = ElmeLin.Security.EncodeStr("x")
        File.WriteAllLines(Folder & "PAP.INI", {"[ServerInfo]", "Server=127.0.0.1," & aPort, "UserID=sa", "Password=" & aPassword, "Timeout=10",
                                                 "[AlertServerInfo]", "Server=127.0.0.1," & aPort, "UserID=sa", "Password=" & aPassword, "Timeout=10",
                                                 "[CumulativeServerInfo]", "SaleMIS=127.0.0.1," & aPort, "ISS=127.0.0.1," & aPort})
        Reset()
    End Sub

    Public ReadOnly Folder As String

    ''' <summary>Points the program at this server again, as the start does.</summary>
    Public Sub Reset()
        ElmeLin.AppPath = Folder
        ElmeLin.cn = New ElmeLin.CConnection(ConnectionString)
        ElmeLin.CnAlerts = New ElmeLin.CConnection(ConnectionString)
    End Sub

    ''' <summary>Runs statements with parameters (@p0, @p1, ...) through the program's connection.</summary>
    Public Sub Execute(ByVal aSql As String, ByVal ParamArray aValues() As Object)
        Dim aCmd = ElmeLin.cn.NewSqlCommand(aSql, aValues)
        ElmeLin.cn.OpenConnection()
        aCmd.ExecuteNonQuery()
        ElmeLin.cn.CloseConnection()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        pProcess.Kill()
        pProcess.WaitForExit()
    End Sub
End Class

''' <summary>A test class on the stand-in that every test of the class shares.</summary>
Public MustInherit Class DbTest
    Implements IClassFixture(Of StandIn)

    Protected ReadOnly pDb As StandIn

    Protected Sub New(ByVal aDb As StandIn)
        pDb = aDb
        aDb.Reset()
    End Sub
End Class
