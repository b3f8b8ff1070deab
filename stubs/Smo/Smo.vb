' Stands in for SQL Server Management Objects (Microsoft.SqlServer.Management.Smo / .Common) as FrmBackUp uses them:
' the backup is a BACKUP DATABASE statement sent through SqlClient with the program's master connection (conset.MastStr).
Imports System.Data.SqlClient

Namespace Global.Microsoft.SqlServer.Management.Common
    Public Class ServerConnection
        Public ServerInstance As String
        ''' <summary>
        ''' The connection string comes from conset.MastStr whatever instance name the constructor
        ''' is given, where SMO's ServerConnection connects to the instance named.
        ''' </summary>
        Public ConnectionString As String = Global.ALLABEX.conset.MastStr
        Public StatementTimeout As Integer
        Public Sub New(ByVal serverInstance As String)
            Me.ServerInstance = serverInstance
        End Sub
    End Class
End Namespace

Namespace Global.Microsoft.SqlServer.Management.Smo
    Public Enum DeviceType
        File = 2
    End Enum

    Public Enum BackupActionType
        Database = 0
    End Enum

    Public Class Server
        Public ReadOnly ConnectionContext As Common.ServerConnection
        Public Sub New(ByVal name As String)
            ConnectionContext = New Common.ServerConnection(name)
        End Sub
    End Class

    Public Class BackupDeviceItem
        Public Name As String, DeviceType As DeviceType
    End Class

    Public Class BackupDeviceList
        Inherits Collections.Generic.List(Of BackupDeviceItem)
        Public Sub AddDevice(ByVal name As String, ByVal deviceType As DeviceType)
            Add(New BackupDeviceItem With {.Name = name, .DeviceType = deviceType})
        End Sub
    End Class

    Public Class PercentCompleteEventArgs
        Inherits EventArgs
        Public Percent As Integer, Message As String
    End Class
    Public Delegate Sub PercentCompleteEventHandler(ByVal sender As Object, ByVal e As PercentCompleteEventArgs)

    Public Class Backup
        Public ReadOnly Devices As New BackupDeviceList
        Public Database As String
        Public Action As BackupActionType
        Public Initialize As Boolean
        Public PercentCompleteNotification As Integer = 10
        Public Event PercentComplete As PercentCompleteEventHandler

        ' The server reports progress as "nn percent processed." messages, every PercentCompleteNotification percent.
        Public Sub SqlBackup(ByVal srv As Server)
            Using Con As New SqlConnection(srv.ConnectionContext.ConnectionString)
                Dim Cmd As New SqlCommand("", Con) With {.CommandTimeout = srv.ConnectionContext.StatementTimeout}
                Dim Disks As New Collections.Generic.List(Of String)
                Cmd.Parameters.AddWithValue("@db", Database)
                For i As Integer = 0 To Devices.Count - 1
                    Disks.Add("DISK = @d" & i)
                    Cmd.Parameters.AddWithValue("@d" & i, Devices(i).Name)
                Next
                ' Action is never read, so the statement is always BACKUP DATABASE, where SMO also
                ' honours log and file backup actions.
                Cmd.CommandText = "BACKUP DATABASE @db TO " & Join(Disks.ToArray, ", ") & " WITH " & If(Initialize, "INIT", "NOINIT") & ", STATS = " & PercentCompleteNotification
                AddHandler Con.InfoMessage, Sub(s, e)
                                                Dim M = Text.RegularExpressions.Regex.Match(e.Message, "^(\d+) percent processed")
                                                If M.Success Then RaiseEvent PercentComplete(Me, New PercentCompleteEventArgs With {.Percent = CInt(M.Groups(1).Value), .Message = e.Message})
                                            End Sub
                Con.Open()
                Cmd.ExecuteNonQuery()
            End Using
        End Sub
    End Class
End Namespace
