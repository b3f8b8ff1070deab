' Part of the SQL Server stand-in's tests: starts SqlServer.exe on a free port with an empty data folder and stops it.
Imports System.Data.SqlClient
Imports System.IO
Imports System.Net
Imports System.Net.Sockets

Friend Class SqlStandIn
    Implements IDisposable
    ReadOnly Proc As Process
    Public ReadOnly Port As Integer, DataDir As String
    ' The sa password that the shipped settings (src/Settings/jewellers.txt) give.
    Public Const Password As String = "ALLABEX"

    ' Folder: the working folder it runs in (where relative backup paths land), as start.sh runs it in the program's.
    Sub New(Optional ByVal Folder As String = Nothing)
        Dim l As New TcpListener(IPAddress.Loopback, 0)
        l.Start() : Port = CType(l.LocalEndpoint, IPEndPoint).Port : l.Stop()
        DataDir = Path.Combine(Path.GetTempPath(), "sqlstandin-" & Guid.NewGuid().ToString("N"))
        Dim exe = Path.Combine(Path.GetDirectoryName(New Uri(GetType(SqlStandIn).Assembly.CodeBase).LocalPath), "SqlServer.exe")
        Dim args = """" & exe & """ " & Port & " """ & DataDir & """ " & Password
        Dim Info = If(Type.GetType("Mono.Runtime") Is Nothing, New ProcessStartInfo(exe, args.Substring(exe.Length + 3)), New ProcessStartInfo("mono", args))
        Info.WorkingDirectory = Folder
        Proc = Process.Start(Info)
        Dim until = Now.AddSeconds(30)
        Do
            Try
                Using c As New TcpClient()
                    c.Connect(IPAddress.Loopback, Port)
                End Using
                Exit Do
            Catch When Now < until AndAlso Not Proc.HasExited
                Threading.Thread.Sleep(100)
            End Try
        Loop
    End Sub

    Function ConnectionString(Optional db As String = "master") As String
        Return "Data Source=127.0.0.1," & Port & ";Initial Catalog=" & db & ";User ID=sa;Password=" & Password
    End Function

    ' Opens a connection and runs the given statements (if any) on it.
    Function Open(db As String, ParamArray sql() As String) As SqlConnection
        Dim c As New SqlConnection(ConnectionString(db))
        c.Open()
        For Each s In sql
            Using k As New SqlCommand(s, c)
                k.ExecuteNonQuery()
            End Using
        Next
        Return c
    End Function

    Sub Dispose() Implements IDisposable.Dispose
        If Not Proc.HasExited Then Proc.Kill() : Proc.WaitForExit(5000)
        SqlConnection.ClearAllPools()
        Try
            Directory.Delete(DataDir, True)
        Catch
        End Try
    End Sub
End Class
