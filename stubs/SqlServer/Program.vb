' Part of the SQL Server stand-in: start-up and the SQLite files that hold the databases.
Imports System.IO
Imports Mono.Data.Sqlite

Module Program
    ' mono SqlServer.exe <port> <datafolder> [sa password [database=script.sql ...]]
    Sub Main(args As String())
        If args.Length < 2 Then Console.Error.WriteLine("usage: SqlServer.exe <port> <datafolder> [sa password]") : Environment.Exit(2)
        Store.Open(args(1))
        Dim l As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, CInt(args(0)))
        l.Start()
        Console.WriteLine("SQL Server stand-in listening on 127.0.0.1:" & args(0))
        Call New Threading.Thread(Sub() CreateDatabases(args)).Start()
        Do
            Dim c = l.AcceptTcpClient()
            Dim s As New Session(c, If(args.Length > 2, args(2), Nothing))
            Dim t As New Threading.Thread(AddressOf s.Run) With {.IsBackground = True}
            t.Start()
        Loop
    End Sub

    ' Makes each named database that does not exist yet and runs its script in it, through the server itself.
    Sub CreateDatabases(args As String())
        For Each pair In args.Skip(3)
            Dim name = pair.Split("="c)(0)
            If Store.Find(name) IsNot Nothing Then Continue For
            Using c As New Data.SqlClient.SqlConnection("Data Source=127.0.0.1," & args(0) & ";User ID=sa;Password=" & args(2))
                c.Open()
                Call New Data.SqlClient.SqlCommand("CREATE DATABASE [" & name & "]", c).ExecuteNonQuery()
                c.ChangeDatabase(name)
                Call New Data.SqlClient.SqlCommand(File.ReadAllText(pair.Substring(name.Length + 1)), c).ExecuteNonQuery()
            End Using
            Console.WriteLine("Created database " & name)
        Next
        Console.WriteLine("Ready")
    End Sub
End Module

' One SQLite connection serves every session; each database is a file attached under its own name.
Friend Module Store
    Public Folder As String, Con As SqliteConnection, Trace As Boolean = Environment.GetEnvironmentVariable("SQLSTANDIN_TRACE") = "1"
    Public ReadOnly Lock As New Object
    ReadOnly Attached As New List(Of String)
    ReadOnly Schema As New Dictionary(Of String, List(Of String()))(StringComparer.OrdinalIgnoreCase)
    ReadOnly TxList As New List(Of Object()) ' {session, savepoint, done}

    Sub Open(dir As String)
        Folder = Path.GetFullPath(dir)
        Directory.CreateDirectory(Folder)
        Fn.RegisterAll()
        Con = New SqliteConnection("Data Source=:memory:")
        Con.Open()
        Run("PRAGMA recursive_triggers=OFF")
        Run("PRAGMA legacy_alter_table=ON")
        If Find("master") Is Nothing Then Create("master")
        For Each n In Names().Take(8)
            Attach(n)
        Next
    End Sub

    Function FileOf(name As String) As String
        Return Path.Combine(Folder, name & ".db")
    End Function

    ' The database's name as it was created, or Nothing.
    Function Find(name As String) As String
        Return Names().FirstOrDefault(Function(n) String.Equals(n, name, StringComparison.OrdinalIgnoreCase))
    End Function

    Function Names() As List(Of String)
        Dim l = Directory.GetFiles(Folder, "*.db").Select(Function(f) Path.GetFileNameWithoutExtension(f)).OrderBy(Function(n) n, StringComparer.OrdinalIgnoreCase).ToList()
        Dim m = l.FindIndex(Function(n) n.ToLowerInvariant() = "master")
        If m > 0 Then l.Insert(0, l(m)) : l.RemoveAt(m + 1)
        Return l
    End Function

    Sub Create(name As String)
        Using c As New SqliteConnection("Data Source=" & FileOf(name))
            c.Open()
            Using k = c.CreateCommand()
                k.CommandText = "PRAGMA user_version=1"
                k.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    Sub Drop(name As String)
        Dim n = name.ToLowerInvariant()
        If Attached.Contains(n) Then Run("DETACH DATABASE " & Q(n)) : Attached.Remove(n)
        SqliteConnection.ClearAllPools()
        File.Delete(FileOf(Find(name)))
        Schema.Clear()
    End Sub

    ' Makes the database reachable as schema "<name in lower case>"; the oldest unused one makes room.
    Sub Attach(name As String)
        Dim n = name.ToLowerInvariant()
        If Attached.Contains(n) Then Attached.Remove(n) : Attached.Add(n) : Return
        If Attached.Count >= 9 AndAlso TxList.Count = 0 Then Run("DETACH DATABASE " & Q(Attached(0))) : Attached.RemoveAt(0)
        Run("ATTACH DATABASE @f AS " & Q(n), New Dictionary(Of String, Object) From {{"@f", FileOf(Find(name))}})
        ' With synchronous off, writes are not flushed to disk before returning, so unlike SQL
        ' Server a crash can lose data that was reported as committed.
        Run("PRAGMA " & Q(n) & ".synchronous=OFF")
        Attached.Add(n)
    End Sub

    Function Q(s As String) As String
        Return """" & s.Replace("""", """""") & """"
    End Function

    Function Cmd(sql As String, Optional pars As IDictionary(Of String, Object) = Nothing) As SqliteCommand
        If Trace Then Console.Error.WriteLine("SQL: " & sql)
        Dim k As New SqliteCommand(sql, Con)
        If pars IsNot Nothing Then
            For Each p In pars
                If sql.IndexOf(p.Key, StringComparison.OrdinalIgnoreCase) >= 0 Then k.Parameters.Add(New SqliteParameter(p.Key, p.Value))
            Next
        End If
        Return k
    End Function

    Function Run(sql As String, Optional pars As IDictionary(Of String, Object) = Nothing) As Integer
        Using k = Cmd(sql, pars)
            Return k.ExecuteNonQuery()
        End Using
    End Function

    Function Scalar2(sql As String, pars As IDictionary(Of String, Object)) As Object
        Using k = Cmd(sql, pars)
            Return k.ExecuteScalar()
        End Using
    End Function

    ' Columns of a table as {name, declared type, notnull, default, pk}; Nothing when there is no such table.
    Function Cols(db As String, table As String) As List(Of String())
        Dim key = db & "." & table, l As List(Of String()) = Nothing
        If Schema.TryGetValue(key, l) Then Return l
        If Find(db) Is Nothing Then Return Nothing
        Attach(db)
        l = New List(Of String())
        Using k = Cmd("PRAGMA " & Q(db.ToLowerInvariant()) & ".table_info(" & Q(table) & ")"), r = k.ExecuteReader()
            While r.Read()
                l.Add({CStr(r(1)), Convert.ToString(r(2)), Convert.ToString(r(3)), Convert.ToString(r(4)), Convert.ToString(r(5))})
            End While
        End Using
        If l.Count = 0 Then l = Nothing
        Schema(key) = l
        Return l
    End Function

    Sub SchemaChanged()
        Schema.Clear()
    End Sub

    ' Transactions of all sessions share SQLite's one transaction; each session keeps a savepoint in it.
    Sub BeginTx(s As Session)
        If TxList.Any(Function(t) t(0) Is s) Then Return
        Dim sp = "tx" & s.Spid & "_" & Environment.TickCount
        Run("SAVEPOINT " & sp)
        TxList.Add({s, sp, False})
    End Sub

    ''' <summary>
    ''' Unlike SQL Server, sessions do not get separate transactions. A commit only marks the
    ''' session's savepoint done, and nothing is released until every listed transaction has
    ''' committed. A rollback also drops the savepoints of sessions that began after this one, so
    ''' one session can see and undo another's uncommitted changes.
    ''' </summary>
    Sub EndTx(s As Session, commit As Boolean)
        Dim i = TxList.FindIndex(Function(t) t(0) Is s)
        If i < 0 Then Return
        If commit Then
            TxList(i)(2) = True
        Else
            Run("ROLLBACK TO " & TxList(i)(1).ToString())
            Run("RELEASE " & TxList(i)(1).ToString())
            TxList.RemoveRange(i, TxList.Count - i)
        End If
        If TxList.Count > 0 AndAlso TxList.All(Function(t) CBool(t(2))) Then
            Run("RELEASE " & TxList(0)(1).ToString())
            TxList.Clear()
        End If
    End Sub

    Function InTx(s As Session) As Boolean
        Return TxList.Any(Function(t) t(0) Is s AndAlso Not CBool(t(2)))
    End Function
End Module
