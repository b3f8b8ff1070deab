' Part of the SQL Server stand-in: runs T-SQL batches on SQLite and answers as SQL Server does.
Imports System.IO
Imports System.Text.RegularExpressions
Imports Microsoft.SqlServer.TransactSql.ScriptDom
Imports Mono.Data.Sqlite

Friend Class SqlErr
    Inherits Exception
    Public ReadOnly Num, Cls As Integer
    Sub New(n As Integer, text As String, Optional c As Integer = 16)
        MyBase.New(text) : Num = n : Cls = c
    End Sub
End Class

' A result column: K is I int, L bigint, B bit, F float, D decimal(P,Sc), T datetime, S nvarchar, X varbinary.
Friend Class Col
    Public Name, Decl As String, K As Char, P As Byte = 18, Sc As Byte, Max As Boolean
End Class

Friend Class Result
    Public Cols As New List(Of Col), Rows As New List(Of Object())
End Class

Partial Friend Class Session
    Const SelectCmd = &HC1, InsertCmd = &HC3, DeleteCmd = &HC4, UpdateCmd = &HC5
    Const DateGlob = "[0-9][0-9][0-9][0-9]-[0-9][0-9]-[0-9][0-9] [0-9][0-9]:[0-9][0-9]:[0-9][0-9].[0-9][0-9][0-9]"

    Sub Batch(text As String, pars As Dictionary(Of String, Object), rpc As Boolean)
        Params = If(pars, New Dictionary(Of String, Object))
        InProc = rpc
        Dim errs As IList(Of ParseError) = Nothing
        Dim tree = New TSql160Parser(True).Parse(New StringReader(text), errs)
        ' Any error stops everything left in the text, later batches included, whether or not
        ' XACT_ABORT is on. SQL Server stops only the failing statement for many errors, such as a
        ' key violation, and then goes on with the batch.
        Try
            ' Every parse error becomes error 102 and carries the ScriptDom parser's message. SQL
            ' Server uses its own wording and other error numbers for many syntax errors.
            If errs.Count > 0 Then Throw New SqlErr(102, errs(0).Message)
            For Each b In CType(tree, TSqlScript).Batches
                For Each st In b.Statements
                    Exec(st)
                Next
            Next
        Catch ex As Exception
            Dim e = ToSqlErr(ex)
            If Store.Trace Then Console.Error.WriteLine("ERR: " & ex.Message.Replace(vbLf, " "))
            Msg(e.Num, e.Message, e.Cls)
            ' With XACT_ABORT on, an error ends the batch and rolls its transaction back.
            If XactAbort AndAlso Store.InTx(Me) Then EndTx(False)
            Done(3, 0, 0)
        End Try
        If rpc Then
            Bs(&H79) : W.Write(0) : W.Write(CByte(&HFE)) : W.Write(0US) : W.Write(0US) : W.Write(0L)
        Else
            Done(0, 0, 0)
        End If
        InProc = False
    End Sub

    Shared Function ToSqlErr(ex As Exception) As SqlErr
        If TypeOf ex Is SqlErr Then Return CType(ex, SqlErr)
        Dim m = ex.Message.Split({vbCr, vbLf}, StringSplitOptions.RemoveEmptyEntries).Last().Trim()
        Dim g = Function(p As String) Regex.Match(m, p).Groups(1).Value.Trim(""""c, "'"c)
        Dim last = Function(x As String) x.Substring(x.LastIndexOf("."c) + 1).Trim(""""c)
        If m.StartsWith("no such table:") Then Return New SqlErr(208, "Invalid object name '" & last(g("no such table: (.+)")) & "'.")
        If m.StartsWith("no such column:") Then Return New SqlErr(207, "Invalid column name '" & last(g("no such column: (.+)")) & "'.")
        If m.Contains("already exists") Then Return New SqlErr(2714, "There is already an object named '" & last(g("(?:table|view|index|trigger) (.+) already exists")) & "' in the database.")
        ' Every SQLite UNIQUE failure is reported as a PRIMARY KEY violation that lists the key
        ' columns but gives no constraint or table name. SQL Server names the constraint and the
        ' table, says UNIQUE KEY for unique constraints, and uses error 2601 for unique indexes.
        If m.StartsWith("UNIQUE constraint failed") Then Return New SqlErr(2627, "Violation of PRIMARY KEY constraint. Cannot insert duplicate key (" & g("failed: (.+)") & ").", 14)
        If m.StartsWith("NOT NULL constraint failed") Then Return New SqlErr(515, "Cannot insert the value NULL into column '" & last(g("failed: (.+)")) & "'; column does not allow nulls. INSERT fails.")
        If m.StartsWith("no such function:") Then Return New SqlErr(195, "'" & g("function: (.+)") & "' is not a recognized built-in function name.", 15)
        If m.StartsWith("duplicate column name:") Then Return New SqlErr(2705, "Column names in each table must be unique. Column name '" & g("name: (.+)") & "' is specified more than once.")
        If m.StartsWith("ambiguous column name:") Then Return New SqlErr(209, "Ambiguous column name '" & last(g("name: (.+)")) & "'.")
        If m.Contains("values for") OrElse m.Contains("values were supplied") Then Return New SqlErr(213, "Column name or number of supplied values does not match table definition.")
        If m.Contains("syntax error") Then Return New SqlErr(102, "Incorrect syntax near '" & g("near ""(.*)""") & "'.", 15)
        If m.Contains("locked") OrElse m.Contains("busy") Then Return New SqlErr(1222, "Lock request time out period exceeded.")
        Return New SqlErr(50000, m)
    End Function

    Function RwOf(f As TSqlFragment) As Rw
        Return New Rw(f, Me)
    End Function

    Function Cond(p As BooleanExpression) As Boolean
        Return Num(Store.Scalar2("SELECT CASE WHEN " & If(TypeOf p Is ExistsPredicate, "EXISTS ", "") & RwOf(p).Sq(p) & " THEN 1 ELSE 0 END", Params)) = 1
    End Function

    Sub Exec(st As TSqlStatement)
        If Store.Trace Then Console.Error.WriteLine("STMT: " & st.GetType().Name)
        Select Case True
            Case TypeOf st Is IfStatement
                Dim i = CType(st, IfStatement)
                If Cond(i.Predicate) Then Exec(i.ThenStatement) Else If i.ElseStatement IsNot Nothing Then Exec(i.ElseStatement)
                Return
            Case TypeOf st Is BeginEndBlockStatement
                For Each x In CType(st, BeginEndBlockStatement).StatementList.Statements
                    Exec(x)
                Next
                Return
            Case TypeOf st Is SelectStatement
                Dim s = CType(st, SelectStatement), r = RwOf(s)
                If s.Into IsNot Nothing Then SelectInto(s, r) : Return
                SendResult(Query(r.Sq(s), Hints(s, r)), SelectCmd)
                Return
            Case TypeOf st Is InsertStatement, TypeOf st Is UpdateStatement, TypeOf st Is DeleteStatement
                If FmtOnly Then Exit Select
                Dim n = Store.Run(RwOf(st).Sq(st), Params)
                ' Status 0x11 marks the row count as valid even after SET NOCOUNT ON, which this
                ' stub ignores. SQL Server leaves the count unmarked under NOCOUNT.
                Done(&H11, If(TypeOf st Is InsertStatement, InsertCmd, If(TypeOf st Is UpdateStatement, UpdateCmd, DeleteCmd)), n)
                Return
            Case TypeOf st Is UseStatement
                Dim f = Store.Find(CType(st, UseStatement).DatabaseName.Value)
                If f Is Nothing Then Throw New SqlErr(911, "Database '" & CType(st, UseStatement).DatabaseName.Value & "' does not exist. Make sure that the name is entered correctly.")
                If f <> Db Then EnvStr(1, f, Db) : Db = f
            Case TypeOf st Is CreateTableStatement : CreateTable(CType(st, CreateTableStatement))
            Case TypeOf st Is AlterTableAddTableElementStatement : AlterAdd(CType(st, AlterTableAddTableElementStatement))
            Case TypeOf st Is AlterTableAlterColumnStatement
                Dim a = CType(st, AlterTableAlterColumnStatement), r = RwOf(a), nm = a.ColumnIdentifier.Value
                Dim notnull = a.AlterTableAlterColumnOption = AlterTableAlterColumnOption.NoOptionDefined AndAlso Raw(r, a).ToLowerInvariant().EndsWith("notnull")
                Rebuild(r.QName(a.SchemaObjectName), Function(c) If(String.Equals(c(0), nm, StringComparison.OrdinalIgnoreCase), ColDef(nm, SqlType(r.Raw(a.DataType)), notnull, c(3), False), Nothing), Nothing)
            Case TypeOf st Is AlterTableDropTableElementStatement
                Dim a = CType(st, AlterTableDropTableElementStatement), qn = RwOf(a).QName(a.SchemaObjectName)
                ' Dropping a constraint is skipped without checking that the constraint exists.
                ' SQL Server removes the constraint, or fails when it is missing.
                For Each el In a.AlterTableDropTableElements.Where(Function(x) x.TableElementType <> TableElementType.Constraint)
                    Store.Run("ALTER TABLE " & qn & " DROP COLUMN " & Q(el.Name.Value))
                Next
                DateTriggers(qn)
            Case TypeOf st Is DropTableStatement, TypeOf st Is DropViewStatement
                Dim d = CType(st, DropObjectsStatement), r = RwOf(d), kind = If(TypeOf st Is DropTableStatement, "TABLE", "VIEW")
                For Each o In d.Objects
                    If Store.Scalar2("SELECT count(*) FROM " & r.QName(o).Split("."c)(0) & ".sqlite_master WHERE type = " & Rw.Lit(kind.ToLowerInvariant()) & " AND name = " & Rw.Lit(o.BaseIdentifier.Value) & " COLLATE NOCASE", Nothing).ToString() = "0" Then
                        If d.IsIfExists Then Continue For
                        Throw New SqlErr(3701, "Cannot drop the " & kind.ToLowerInvariant() & " '" & r.Raw(o) & "', because it does not exist or you do not have permission.", 11)
                    End If
                    Store.Run("DROP " & kind & " " & r.QName(o))
                Next
            Case TypeOf st Is ViewStatementBody
                Dim v = CType(st, ViewStatementBody), r = RwOf(v), qn = r.QName(v.SchemaObjectName)
                If TypeOf st IsNot CreateViewStatement Then Store.Run("DROP VIEW IF EXISTS " & qn)
                Store.Run("CREATE VIEW " & qn & If(v.Columns.Count > 0, "(" & String.Join(", ", v.Columns.Select(Function(c) Q(c.Value))) & ")", "") & " AS " & r.Sq(v.SelectStatement))
            Case TypeOf st Is TruncateTableStatement
                Dim qn = RwOf(st).QName(CType(st, TruncateTableStatement).TableName)
                Store.Run("DELETE FROM " & qn)
                Try
                    Store.Run("DELETE FROM " & qn.Split("."c)(0) & ".sqlite_sequence WHERE name = " & Rw.Lit(qn.Split("."c)(1).Trim(""""c)))
                Catch
                End Try
            Case TypeOf st Is CreateIndexStatement
                Dim c = CType(st, CreateIndexStatement), r = RwOf(c), qn = r.QName(c.OnName)
                ' Only the last part of each column name is kept. Sort direction, INCLUDE columns,
                ' a filter and index options are dropped, although SQL Server applies all of them.
                Store.Run("CREATE " & If(c.Unique, "UNIQUE ", "") & "INDEX " & qn.Split("."c)(0) & "." & Q(c.Name.Value) & " ON " & Q(c.OnName.BaseIdentifier.Value) & " (" & String.Join(", ", c.Columns.Select(Function(x) Q(x.Column.MultiPartIdentifier.Identifiers.Last().Value))) & ")")
            Case TypeOf st Is DropIndexStatement
                For Each c In CType(st, DropIndexStatement).DropIndexClauses
                    Dim ix = TryCast(c, BackwardsCompatibleDropIndexClause)
                    Dim nm = If(ix IsNot Nothing, ix.Index.ChildIdentifier?.Value, CType(c, DropIndexClause).Index.Value)
                    ' The index is dropped by its name in the current database, and the table
                    ' named in the statement is ignored. In SQL Server an index name belongs to
                    ' its table.
                    Store.Run("DROP INDEX IF EXISTS " & Q(Db.ToLowerInvariant()) & "." & Q(nm))
                Next
            Case TypeOf st Is CreateDatabaseStatement
                Dim nm = CType(st, CreateDatabaseStatement).DatabaseName.Value
                If Store.Find(nm) IsNot Nothing Then Throw New SqlErr(1801, "Database '" & nm & "' already exists. Choose a different database name.")
                Store.Create(nm)
            Case TypeOf st Is DropDatabaseStatement
                Dim d = CType(st, DropDatabaseStatement)
                For Each x In d.Databases
                    If Store.Find(x.Value) Is Nothing Then
                        If d.IsIfExists Then Continue For
                        Throw New SqlErr(3701, "Cannot drop the database '" & x.Value & "', because it does not exist or you do not have permission.", 11)
                    End If
                    If x.Value.ToLowerInvariant() = "master" OrElse Store.InTx(Me) Then Throw New SqlErr(3702, "Cannot drop database """ & x.Value & """ because it is currently in use.")
                    Store.Drop(x.Value)
                Next
            Case TypeOf st Is AlterDatabaseStatement
                Dim nm = CType(st, AlterDatabaseStatement).DatabaseName?.Value
                ' Only checks that the database exists and ignores the options. SQL Server applies
                ' the options.
                If nm IsNot Nothing AndAlso Store.Find(nm) Is Nothing Then Throw New SqlErr(5011, "User does not have permission to alter database '" & nm & "', the database does not exist, or the database is not in a state that allows access checks.", 14)
            Case TypeOf st Is BackupDatabaseStatement : Backup(CType(st, BackupDatabaseStatement))
            Case TypeOf st Is DbccStatement : Dbcc(Raw(RwOf(st), st)) : Return
            Case TypeOf st Is BeginTransactionStatement : BeginTx()
            Case TypeOf st Is CommitTransactionStatement : EndTx(True)
            Case TypeOf st Is RollbackTransactionStatement : EndTx(False)
            Case TypeOf st Is SetOnOffStatement, TypeOf st Is SetCommandStatement, TypeOf st Is SetTransactionIsolationLevelStatement, TypeOf st Is SetIdentityInsertStatement
                ' Of these SET statements, only FMTONLY and XACT_ABORT have any effect. NOCOUNT,
                ' the isolation level and IDENTITY_INSERT are accepted and ignored, unlike in SQL
                ' Server.
                Dim m = Regex.Match(Raw(RwOf(st), st), "fmtonly(on|off)", RegexOptions.IgnoreCase)
                If m.Success Then FmtOnly = m.Groups(1).Value.ToLowerInvariant() = "on"
                Dim x = Regex.Match(Raw(RwOf(st), st), "xact_abort\s*(on|off)", RegexOptions.IgnoreCase)
                If x.Success Then XactAbort = x.Groups(1).Value.ToLowerInvariant() = "on"
            Case Else
                If Not FmtOnly Then Store.Run(RwOf(st).Sq(st), Params)
        End Select
        Store.SchemaChanged()
        Done(1, 0, 0)
    End Sub

    Shared Function Raw(r As Rw, f As TSqlFragment) As String
        Return r.Raw(f)
    End Function

    ' ---- results ----
    Function Query(sql As String, Optional hints As List(Of String) = Nothing) As Result
        Dim res As New Result
        Using k = Store.Cmd(sql, Params), rd = k.ExecuteReader()
            For i = 0 To rd.FieldCount - 1
                res.Cols.Add(New Col With {.Name = If(rd.GetName(i) = "~", "", rd.GetName(i)), .Decl = rd.GetDataTypeName(i)})
            Next
            While rd.Read()
                Dim row(rd.FieldCount - 1) As Object
                rd.GetValues(row)
                res.Rows.Add(row)
            End While
        End Using
        For i = 0 To res.Cols.Count - 1
            Typed(res, i, If(hints IsNot Nothing AndAlso i < hints.Count, hints(i), Nothing))
        Next
        Return res
    End Function

    Shared Sub Typed(res As Result, i As Integer, hint As String)
        Dim c = res.Cols(i), vals = res.Rows.Select(Function(r) r(i)).Where(Function(v) Not Nul(v)).ToList()
        Dim t = TypeName(c.Decl), m = Regex.Match(If(c.Decl, ""), "\((\d+)(?:,(\d+))?\)")
        Select Case t
            Case "int", "smallint", "tinyint" : c.K = "I"c
            Case "bigint" : c.K = "L"c
            Case "bit" : c.K = "B"c
            Case "float", "real" : c.K = "F"c
            Case "decimal", "numeric" : c.K = "D"c : c.P = CByte(If(m.Success, CInt(m.Groups(1).Value), 18)) : c.Sc = CByte(If(m.Groups(2).Success, CInt(m.Groups(2).Value), 0))
            Case "money", "smallmoney" : c.K = "D"c : c.P = 19 : c.Sc = 4
            Case "datetime", "smalldatetime", "date", "datetime2", "time" : c.K = "T"c
            Case "image", "varbinary", "binary" : c.K = "X"c
            Case "" : c.K = If(vals.Count = 0, If(hint = "num", "D"c, If(hint = "date", "T"c, "S"c)), If(vals.All(Function(v) TypeOf v Is Long), "I"c, If(vals.All(Function(v) IsNum(v)), "D"c, If(vals.Any(AddressOf IsCanon) AndAlso vals.All(Function(v) IsCanon(v) OrElse (TypeOf v Is String AndAlso ToDate(v).HasValue)), "T"c, If(vals.All(Function(v) TypeOf v Is Byte()), "X"c, "S"c)))))
                ' Dates beside date text (a literal unioned with a datetime column) make a datetime column, as in SQL Server.
                ' Numbers that SQLite computed in floating point go out as decimals, without the float noise.
                If c.K = "D"c AndAlso vals.Any(Function(v) Math.Abs(Num(v)) > 1.0E+20) Then c.K = "F"c
                If c.K = "D"c Then c.P = 38 : c.Sc = CByte(vals.DefaultIfEmpty(0.0).Max(Function(v) (Math.Round(CDec(Num(v)), 6).ToString("0.######", Inv) & ".").Split("."c)(1).Length))
            Case Else : c.K = "S"c
        End Select
        If c.K = "I"c AndAlso vals.Any(Function(v) IsNum(v) AndAlso Math.Abs(Num(v)) > Integer.MaxValue) Then c.K = "L"c
        If c.K = "S"c Then c.Max = vals.Any(Function(v) If(Txt(v), "").Length > 4000)
        If c.K = "X"c Then c.Max = vals.Any(Function(v) TypeOf v Is Byte() AndAlso CType(v, Byte()).Length > 8000)
    End Sub

    Sub SendResult(res As Result, cmd As Integer)
        ColMeta(res.Cols)
        If Not FmtOnly Then
            For Each r In res.Rows
                RowTok(res.Cols, r)
            Next
        End If
        Done(&H11, cmd, If(FmtOnly, 0, res.Rows.Count))
    End Sub

    ' ---- tables ----
    ' T-SQL type -> declared SQLite type: the T-SQL name stays readable, the suffix gives SQLite the right affinity.
    Shared Function SqlType(t As String) As String
        Dim m = Regex.Match(t.ToLowerInvariant().Replace(" ", ""), "^(\w+)(\(.*\))?")
        Dim b = m.Groups(1).Value, a = m.Groups(2).Value
        If b = "decimal" OrElse b = "numeric" OrElse b.EndsWith("money") Then b &= "_real"
        If b.Contains("date") OrElse b = "time" Then b &= "_text"
        Return "sql_" & b & a
    End Function

    Shared Function ColDef(name As String, decl As String, notnull As Boolean, dflt As String, ident As Boolean) As String
        If ident Then Return Q(name) & " INTEGER PRIMARY KEY AUTOINCREMENT"
        Return Q(name) & " " & decl & If(Rw.KindOfDecl(decl) = "text", " COLLATE NOCASE", "") & If(notnull, " NOT NULL", "") & If(String.IsNullOrEmpty(dflt), "", " DEFAULT " & dflt)
    End Function

    Sub CreateTable(c As CreateTableStatement)
        Dim r = RwOf(c), qn = r.QName(c.SchemaObjectName), defs As New List(Of String)
        ' Columns without a data type, such as computed columns, are left out. Only primary key,
        ' unique, NOT NULL, default and identity survive. CHECK and FOREIGN KEY constraints are
        ' dropped, and the identity seed and increment are ignored, whereas SQL Server enforces
        ' and honors them.
        Dim cds = c.Definition.ColumnDefinitions.Where(Function(x) x.DataType IsNot Nothing).ToList()
        Dim ident = cds.Any(Function(x) x.IdentityOptions IsNot Nothing)
        For Each cd In cds
            Dim pk = cd.Constraints.OfType(Of UniqueConstraintDefinition)().Any(Function(x) x.IsPrimaryKey)
            Dim uq = cd.Constraints.OfType(Of UniqueConstraintDefinition)().Any(Function(x) Not x.IsPrimaryKey)
            Dim nn = pk OrElse cd.Constraints.OfType(Of NullableConstraintDefinition)().Any(Function(x) Not x.Nullable)
            Dim df = If(cd.DefaultConstraint Is Nothing, Nothing, "(" & r.Sq(cd.DefaultConstraint.Expression) & ")")
            defs.Add(ColDef(cd.ColumnIdentifier.Value, SqlType(r.Raw(cd.DataType)), nn, df, cd.IdentityOptions IsNot Nothing) & If(pk AndAlso Not ident, " PRIMARY KEY", If((pk OrElse uq) AndAlso cd.IdentityOptions Is Nothing, " UNIQUE", "")))
        Next
        For Each u In c.Definition.TableConstraints.OfType(Of UniqueConstraintDefinition)()
            defs.Add(If(u.IsPrimaryKey AndAlso Not ident, "PRIMARY KEY", "UNIQUE") & " (" & String.Join(", ", u.Columns.Select(Function(x) Q(x.Column.MultiPartIdentifier.Identifiers.Last().Value))) & ")")
        Next
        Store.Run("CREATE TABLE " & qn & " (" & String.Join(", ", defs) & ")")
        DateTriggers(qn)
    End Sub

    Sub AlterAdd(a As AlterTableAddTableElementStatement)
        Dim r = RwOf(a), qn = r.QName(a.SchemaObjectName)
        If Store.Cols(qn.Split("."c)(0).Trim(""""c), a.SchemaObjectName.BaseIdentifier.Value) Is Nothing Then Throw New SqlErr(4902, "Cannot find the object """ & r.Raw(a.SchemaObjectName) & """ because it does not exist or you do not have permissions.")
        For Each cd In a.Definition.ColumnDefinitions.Where(Function(x) x.DataType IsNot Nothing)
            Dim nn = cd.Constraints.OfType(Of NullableConstraintDefinition)().Any(Function(x) Not x.Nullable)
            Dim df = If(cd.DefaultConstraint Is Nothing, Nothing, "(" & r.Sq(cd.DefaultConstraint.Expression) & ")")
            Dim def = ColDef(cd.ColumnIdentifier.Value, SqlType(r.Raw(cd.DataType)), nn, df, cd.IdentityOptions IsNot Nothing)
            Try
                If cd.IdentityOptions IsNot Nothing Then Throw New SqlErr(0, "identity")
                Store.Run("ALTER TABLE " & qn & " ADD COLUMN " & def)
            Catch ex As Exception When TypeOf ex Is SqlErr OrElse ex.Message.Contains("non-constant default")
                Rebuild(qn, Function(x) Nothing, def)
            End Try
            Store.SchemaChanged()
        Next
        DateTriggers(qn)
    End Sub

    ' Remakes a table with changed column definitions (SQLite cannot alter a column or add an identity).
    Sub Rebuild(qn As String, change As Func(Of String(), String), add As String)
        Dim db = qn.Split("."c)(0).Trim(""""c), t = qn.Substring(qn.IndexOf("."c) + 1).Trim(""""c)
        Dim cl = Store.Cols(db, t)
        Dim defs = cl.Select(Function(c) If(change(c), ColDef(c(0), c(1), c(2) = "1", c(3), Rw.IsIdentity(c)))).ToList()
        Dim names = String.Join(", ", cl.Select(Function(c) Q(c(0))))
        If add IsNot Nothing Then
            defs.Add(add)
            If add.Contains("PRIMARY KEY") Then defs = defs.Select(Function(x) x.Replace(" PRIMARY KEY AUTOINCREMENT", "").Replace(" PRIMARY KEY", "")).ToList() : defs(defs.Count - 1) = add
        End If
        Dim tmp = Q(db) & "." & Q(t & "~new")
        Store.Run("PRAGMA legacy_alter_table=ON")
        Store.Run("CREATE TABLE " & tmp & " (" & String.Join(", ", defs) & ")")
        Store.Run("INSERT INTO " & tmp & " (" & names & ") SELECT " & names & " FROM " & qn)
        Store.Run("DROP TABLE " & qn)
        Store.Run("ALTER TABLE " & tmp & " RENAME TO " & Q(t))
        DateTriggers(qn)
    End Sub

    ' Date columns keep one sortable text form, whatever form the program writes.
    Sub DateTriggers(qn As String)
        Store.SchemaChanged()
        Dim db = qn.Split("."c)(0).Trim(""""c), t = qn.Substring(qn.IndexOf("."c) + 1).Trim(""""c)
        Dim dates = (If(Store.Cols(db, t), New List(Of String()))).Where(Function(c) Rw.KindOfDecl(c(1)) = "date").Select(Function(c) Q(c(0))).ToList()
        For Each k In {"~i", "~u"}
            Store.Run("DROP TRIGGER IF EXISTS " & Q(db) & "." & Q(t & k))
        Next
        If dates.Count = 0 Then Return
        Dim sets = String.Join(", ", dates.Select(Function(d) d & " = tsql_dt(" & d & ")"))
        Dim cond = String.Join(" OR ", dates.Select(Function(d) "NEW." & d & " NOT GLOB '" & DateGlob & "'"))
        Dim body = " WHEN " & cond & " BEGIN UPDATE " & Q(t) & " SET " & sets & " WHERE rowid = NEW.rowid; END"
        Store.Run("CREATE TRIGGER " & Q(db) & "." & Q(t & "~i") & " AFTER INSERT ON " & Q(t) & body)
        Store.Run("CREATE TRIGGER " & Q(db) & "." & Q(t & "~u") & " AFTER UPDATE OF " & String.Join(", ", dates) & " ON " & Q(t) & body)
    End Sub

    ' The kind (num, date, text) of each selected expression, for the columns whose values are all NULL.
    Shared Function Hints(s As SelectStatement, r As Rw) As List(Of String)
        Dim q = s.QueryExpression
        While TypeOf q Is BinaryQueryExpression
            q = CType(q, BinaryQueryExpression).FirstQueryExpression
        End While
        Dim els = TryCast(q, QuerySpecification)?.SelectElements
        Return If(els IsNot Nothing AndAlso els.All(Function(x) TypeOf x Is SelectScalarExpression), els.Select(Function(x) r.Ty(CType(x, SelectScalarExpression).Expression)).ToList(), Nothing)
    End Function

    Sub SelectInto(s As SelectStatement, r As Rw)
        Dim qn = r.QName(s.Into), res = Query(r.Sq(s), Hints(s, r))
        Dim defs = res.Cols.Select(Function(c) ColDef(c.Name, If(c.Decl <> "" AndAlso c.Decl <> "INTEGER", c.Decl, KindDecl(c)), False, Nothing, c.Name = r.Ident AndAlso r.Ident IsNot Nothing))
        Store.Run("CREATE TABLE " & qn & " (" & String.Join(", ", defs) & ")")
        Dim ins = "INSERT INTO " & qn & " VALUES (" & String.Join(", ", res.Cols.Select(Function(c, i) "@c" & i)) & ")"
        Using k = Store.Cmd(ins)
            For i = 0 To res.Cols.Count - 1
                k.Parameters.Add(New SqliteParameter("@c" & i))
            Next
            For Each row In res.Rows
                For i = 0 To row.Length - 1
                    k.Parameters(i).Value = row(i)
                Next
                k.ExecuteNonQuery()
            Next
        End Using
        DateTriggers(qn)
        Done(&H11, InsertCmd, res.Rows.Count)
    End Sub

    Shared Function KindDecl(c As Col) As String
        Select Case c.K
            Case "I"c : Return "sql_int"
            Case "L"c : Return "sql_bigint"
            Case "B"c : Return "sql_bit"
            Case "F"c : Return "sql_float"
            Case "D"c : Return "sql_decimal_real(" & c.P & "," & c.Sc & ")"
            Case "T"c : Return "sql_datetime_text"
            Case "X"c : Return "sql_varbinary(max)"
            Case Else : Return "sql_varchar(8000)"
        End Select
    End Function

    ' ---- maintenance ----
    Sub Backup(b As BackupDatabaseStatement)
        ' The name and the file come as text or as parameters (@db, @d0).
        Dim Value = Function(e As ScalarExpression) If(TypeOf e Is VariableReference, Txt(Params(CType(e, VariableReference).Name.ToLowerInvariant())), TryCast(e, StringLiteral)?.Value)
        Dim nm = If(b.DatabaseName.Identifier IsNot Nothing, b.DatabaseName.Identifier.Value, Value(b.DatabaseName.ValueExpression))
        Dim f = Store.Find(nm)
        If f Is Nothing Then Throw New SqlErr(911, "Database '" & nm & "' does not exist. Make sure that the name is entered correctly.")
        Dim dev = Value(b.Devices(0).PhysicalDevice)
        Dim target = If(dev Is Nothing, f & ".bak", dev).Replace("\"c, "/"c)
        Store.Attach(f)
        Try
            If File.Exists(target) Then File.Delete(target)
            Store.Run("VACUUM " & Q(f.ToLowerInvariant()) & " INTO @f", New Dictionary(Of String, Object) From {{"@f", target}})
        Catch ex As Exception
            ' Every failure is reported as operating system error 3, a missing path. SQL Server
            ' reports the real cause.
            Msg(3201, "Cannot open backup device '" & target & "'. Operating system error 3(The system cannot find the path specified.).", 16)
            Throw New SqlErr(3013, "BACKUP DATABASE is terminating abnormally.")
        End Try
        ' The page count comes from the file size, and the time is always 0.010 seconds, so the
        ' reported speed is computed from those two numbers. SQL Server reports measured values.
        Dim pages = Math.Max(1L, New FileInfo(target).Length \ 8192)
        Msg(4035, "Processed " & pages & " pages for database '" & f & "', file '" & f & "' on file 1.", 0)
        Msg(3014, "BACKUP DATABASE successfully processed " & pages & " pages in 0.010 seconds (" & (pages * 8 / 1024 / 0.01).ToString("0.000", Inv) & " MB/sec).", 0)
    End Sub

    Sub Dbcc(text As String)
        Dim m = Regex.Match(text, "^dbcc(\w+)(?:\((.*)\))?", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
        Dim cmd = m.Groups(1).Value.ToLowerInvariant()
        Dim args = m.Groups(2).Value.Split(","c).Select(Function(x) Regex.Replace(x.Trim(), "^N?'(.*)'$", "$1")).ToList()
        Dim res As New Result, names = Store.Names()
        If cmd = "sqlperf" Then
            res.Cols.AddRange({New Col With {.Name = "Database Name", .K = "S"c}, New Col With {.Name = "Log Size (MB)", .K = "F"c}, New Col With {.Name = "Log Space Used (%)", .K = "F"c}, New Col With {.Name = "Status", .K = "I"c}})
            ' Every database gets fixed log figures of 0.5 MB and 10 percent. SQL Server reports
            ' the real log size and use.
            For Each n In names
                res.Rows.Add({n, 0.5, 10.0, 0L})
            Next
        ElseIf cmd = "shrinkfile" OrElse cmd = "shrinkdatabase" Then
            Dim dbn = If(cmd = "shrinkdatabase" AndAlso args(0) <> "", Store.Find(args(0)), Db)
            If dbn Is Nothing Then Throw New SqlErr(911, "Database '" & args(0) & "' does not exist. Make sure that the name is entered correctly.")
            Store.Attach(dbn)
            If Not Store.InTx(Me) Then Store.Run("VACUUM " & Q(dbn.ToLowerInvariant()))
            Dim pages = Math.Max(1L, New FileInfo(Store.FileOf(dbn)).Length \ 8192), id = CLng(names.FindIndex(Function(n) n = dbn) + 1)
            For Each c In {"DbId", "FileId", "CurrentSize", "MinimumSize", "UsedPages", "EstimatedPages"}
                res.Cols.Add(New Col With {.Name = c, .K = "I"c})
            Next
            If cmd = "shrinkdatabase" OrElse Not args(0).ToLowerInvariant().EndsWith("_log") AndAlso args(0) <> "2" Then res.Rows.Add({id, 1L, pages, 128L, pages, pages})
            If cmd = "shrinkdatabase" OrElse args(0).ToLowerInvariant().EndsWith("_log") OrElse args(0) = "2" Then res.Rows.Add({id, 2L, 128L, 128L, 128L, 128L})
        End If
        If res.Cols.Count > 0 Then SendResult(res, SelectCmd)
        ' DBCC commands other than SQLPERF and the two shrink commands do nothing but print this
        ' message, whereas SQL Server carries them out.
        Msg(2528, "DBCC execution completed. If DBCC printed error messages, contact your system administrator.", 0)
        Done(1, 0, 0)
    End Sub
End Class
