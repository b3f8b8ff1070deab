' Stands in for System.Data.OleDb with the Jet/ACE OLE DB providers (not carried out on Mono):
' "Extended Properties=Excel ..." reads the workbook's sheets with NPOI; any other Data Source
' (the .mdb files) is a SQLite file of the same tables, read through Mono.Data.Sqlite (README.md).
Imports System.Data.Common
Imports System.Globalization
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite
Imports NPOI.SS.UserModel

Namespace Global.System.Data.OleDb

    Public Class OleDbConnection
        Private Str As String = ""
        Friend Sqlite As SqliteConnection
        Friend Book As IWorkbook

        Public Sub New()
        End Sub

        Public Sub New(ByVal connectionString As String)
            Str = connectionString
        End Sub

        Public Property ConnectionString() As String
            Get
                Return Str
            End Get
            Set(ByVal value As String)
                If State <> ConnectionState.Closed Then Throw New InvalidOperationException("Not allowed to change the 'ConnectionString' property. The connection's current state is open.")
                Str = value
            End Set
        End Property

        Public ReadOnly Property State() As ConnectionState
            Get
                Return If(Sqlite Is Nothing AndAlso Book Is Nothing, ConnectionState.Closed, ConnectionState.Open)
            End Get
        End Property

        Public Sub Open()
            If State <> ConnectionState.Closed Then Throw New InvalidOperationException("The connection is already open.")
            ' The Provider keyword is never read. Only Data Source and Extended Properties decide
            ' how the file is opened, so no missing or unknown provider is reported here, unlike
            ' OleDbConnection.Open.
            Dim B As New DbConnectionStringBuilder With {.ConnectionString = Str}
            Dim File = LocalPath(If(B.ContainsKey("Data Source"), CStr(B("Data Source")), ""))
            If B.ContainsKey("Extended Properties") AndAlso CStr(B("Extended Properties")).Trim.StartsWith("Excel", StringComparison.OrdinalIgnoreCase) Then
                Using S As New IO.FileStream(File, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite)
                    Book = WorkbookFactory.Create(S)
                End Using
            Else
                Dim Cs As New SqliteConnectionStringBuilder With {.DataSource = File, .FailIfMissing = True}
                Sqlite = New SqliteConnection(Cs.ToString)
                Sqlite.Open()
            End If
        End Sub

        Public Sub Close()
            If Sqlite IsNot Nothing Then Sqlite.Close()
            Sqlite = Nothing : Book = Nothing
        End Sub

        Public Function CreateCommand() As OleDbCommand
            Return New OleDbCommand("", Me)
        End Function

        Public Function BeginTransaction() As OleDbTransaction
            Return New OleDbTransaction With {.Inner = Sqlite.BeginTransaction()}
        End Function

        ' The path as this machine spells it: backslashes as separators and the file name in any case.
        Private Shared Function LocalPath(ByVal P As String) As String
            P = P.Trim.Replace("\"c, IO.Path.DirectorySeparatorChar)
            Dim Dir = IO.Path.GetDirectoryName(IO.Path.GetFullPath(P))
            If P <> "" AndAlso IO.Directory.Exists(Dir) Then
                For Each F In IO.Directory.GetFiles(Dir)
                    If String.Equals(IO.Path.GetFileName(F), IO.Path.GetFileName(P), StringComparison.OrdinalIgnoreCase) Then Return F
                Next
            End If
            Throw New IO.FileNotFoundException("Could not find file '" & P & "'.", P)
        End Function
    End Class

    Public Class OleDbTransaction
        Friend Inner As SqliteTransaction

        Public Sub Commit()
            Inner.Commit()
        End Sub

        Public Sub Rollback()
            Inner.Rollback()
        End Sub
    End Class

    Public Class OleDbCommand
        Private ReadOnly Inner As New SqliteCommand
        Public Property CommandText As String = ""
        Public Property Connection As OleDbConnection
        Public Property Transaction As OleDbTransaction

        Public Sub New()
        End Sub

        Public Sub New(ByVal cmdText As String, ByVal connection As OleDbConnection)
            CommandText = cmdText : Me.Connection = connection
        End Sub

        ' Positional "?" parameters, bound in the order they are added.
        Public ReadOnly Property Parameters() As SqliteParameterCollection
            Get
                ' This is Mono.Data.Sqlite's collection rather than an OleDbParameterCollection,
                ' so the parameters added are SqliteParameter objects.
                Return Inner.Parameters
            End Get
        End Property

        Public Function ExecuteReader() As IDataReader
            If Connection Is Nothing OrElse Connection.State = ConnectionState.Closed Then Throw New InvalidOperationException("ExecuteReader requires an open and available Connection.")
            ' For a workbook connection only the sheet name in the FROM clause is used. Any column
            ' list, WHERE or ORDER BY in the command text is ignored, where Jet evaluates the
            ' whole query.
            If Connection.Book IsNot Nothing Then Return SheetTable().CreateDataReader()
            Inner.Connection = Connection.Sqlite
            Inner.Transaction = If(Transaction Is Nothing, Nothing, Transaction.Inner)
            Inner.CommandText = Regex.Replace(Regex.Replace(CommandText, "#([^#]+)#", Function(M) SqlDate(Date.Parse(M.Groups(1).Value, CultureInfo.InvariantCulture))),
                                              "cdate\(\s*'([^']*)'\s*\)", Function(M) SqlDate(Date.Parse(M.Groups(1).Value)), RegexOptions.IgnoreCase)
            Return Inner.ExecuteReader()
        End Function

        ' Access date literals (#m/d/yyyy#) and CDate('...') become the text the stand-in file keeps dates in.
        Private Shared Function SqlDate(ByVal D As Date) As String
            Return "'" & D.ToString(If(D.TimeOfDay.Ticks = 0, "yyyy-MM-dd", "yyyy-MM-dd HH:mm:ss"), CultureInfo.InvariantCulture) & "'"
        End Function

        ' "select * from [Sheet1$]": the first row names the columns; a column whose cells are all
        ' numbers, dates or true/false is typed so, as Jet types it; otherwise it is text.
        Private Function SheetTable() As DataTable
            Dim M = Regex.Match(CommandText, "from\s*\[([^\]]*)\$\]", RegexOptions.IgnoreCase)
            Dim Sheet = If(M.Success, Connection.Book.GetSheet(M.Groups(1).Value), Nothing)
            If Sheet Is Nothing Then Throw New InvalidOperationException("The Microsoft Jet database engine could not find the object '" & M.Groups(1).Value & "$'.")
            Dim T As New DataTable, Fmt As New DataFormatter(CultureInfo.CurrentCulture), Ev = Connection.Book.GetCreationHelper().CreateFormulaEvaluator()
            Dim Head = Sheet.GetRow(Sheet.FirstRowNum)
            If Head Is Nothing Then Return T
            Dim Rows = Enumerable.Range(Sheet.FirstRowNum + 1, Math.Max(0, Sheet.LastRowNum - Sheet.FirstRowNum)).Select(Function(I) Sheet.GetRow(I)).ToList()
            Dim Last = Rows.Where(Function(R) R IsNot Nothing).Select(Function(R) CInt(R.LastCellNum)).Concat({Head.LastCellNum}).Max()
            Dim First = Math.Max(0, CInt(Head.FirstCellNum))
            For C = First To Last - 1
                Dim At = C
                Dim Kinds = Rows.Select(Function(R) If(R Is Nothing, Nothing, R.GetCell(At))).Where(Function(X) X IsNot Nothing AndAlso Kind(X) <> "").Select(Function(X) Kind(X)).Distinct().ToList()
                Dim Name = If(Head.GetCell(C) Is Nothing, "", Fmt.FormatCellValue(Head.GetCell(C), Ev).Trim.Replace(".", "#"))
                If Name = "" OrElse T.Columns.Contains(Name) Then Name = "F" & (C + 1)
                T.Columns.Add(Name, If(Kinds.Count <> 1, GetType(String), If(Kinds(0) = "N", GetType(Double), If(Kinds(0) = "D", GetType(Date), If(Kinds(0) = "B", GetType(Boolean), GetType(String))))))
            Next
            For Each R In Rows
                Dim Row = T.NewRow()
                For I = 0 To T.Columns.Count - 1
                    Dim X = If(R Is Nothing, Nothing, R.GetCell(First + I))
                    If X Is Nothing OrElse Kind(X) = "" Then Continue For
                    Dim Ty = T.Columns(I).DataType
                    Row(I) = If(Ty Is GetType(Double), CObj(X.NumericCellValue), If(Ty Is GetType(Date), CObj(X.DateCellValue), If(Ty Is GetType(Boolean), CObj(X.BooleanCellValue), Fmt.FormatCellValue(X, Ev))))
                Next
                T.Rows.Add(Row)
            Next
            Return T
        End Function

        Private Shared Function Kind(ByVal X As ICell) As String
            Select Case If(X.CellType = CellType.Formula, X.CachedFormulaResultType, X.CellType)
                Case CellType.Numeric : Return If(DateUtil.IsCellDateFormatted(X), "D", "N")
                Case CellType.Boolean : Return "B"
                Case CellType.String : Return If(X.StringCellValue = "", "", "S")
                Case CellType.Error : Return "S"
            End Select
            Return ""
        End Function
    End Class

    Public Class OleDbDataAdapter
        Public Property SelectCommand As OleDbCommand

        Public Sub New()
        End Sub

        Public Sub New(ByVal selectCommandText As String, ByVal selectConnection As OleDbConnection)
            SelectCommand = New OleDbCommand(selectCommandText, selectConnection)
        End Sub

        ' As a DataAdapter does: a closed connection is opened for the fill and closed after it.
        Public Function Fill(ByVal dataTable As DataTable) As Integer
            Dim Con = SelectCommand.Connection, WasClosed = Con.State = ConnectionState.Closed
            If WasClosed Then Con.Open()
            Try
                Dim N = dataTable.Rows.Count
                Using R = SelectCommand.ExecuteReader()
                    For I = 0 To R.FieldCount - 1
                        If Not dataTable.Columns.Contains(R.GetName(I)) Then dataTable.Columns.Add(R.GetName(I), R.GetFieldType(I))
                    Next
                    While R.Read()
                        Dim Row = dataTable.NewRow()
                        For I = 0 To R.FieldCount - 1
                            Row(R.GetName(I)) = R.GetValue(I)
                        Next
                        ' Rows are left in the Added state and are always appended.
                        ' DbDataAdapter.Fill accepts changes after filling by default, and it
                        ' refreshes existing rows whose primary key matches.
                        dataTable.Rows.Add(Row)
                    End While
                End Using
                Return dataTable.Rows.Count - N
            Finally
                If WasClosed Then Con.Close()
            End Try
        End Function

        Public Function Fill(ByVal dataSet As DataSet) As Integer
            Return Fill(If(dataSet.Tables("Table"), dataSet.Tables.Add("Table")))
        End Function
    End Class

    ' The program only builds one beside each adapter; it takes no part in the reads.
    Public Class OleDbCommandBuilder
        Public Sub New()
        End Sub

        ''' <summary>
        ''' The adapter argument is ignored and no insert, update or delete commands are produced,
        ''' where OleDbCommandBuilder attaches to the adapter to generate them.
        ''' </summary>
        Public Sub New(ByVal adapter As OleDbDataAdapter)
        End Sub
    End Class

End Namespace
