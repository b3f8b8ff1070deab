' Part of the SQL Server stand-in: turns one parsed T-SQL statement into SQLite's dialect.
' The statement's own tokens are kept; the visitor only registers replacements for the nodes that differ.
Imports System.Text
Imports Microsoft.SqlServer.TransactSql.ScriptDom

''' <summary>
''' Rewrites one parsed T-SQL statement into SQLite text. The constructor walks the tree once, and
''' each visit registers a deferred function that produces replacement text for a node's token span,
''' keyed by the span's first token. Span then re-emits the tokens, substituting the widest
''' replacement that starts at each position. Replacements build their text by calling Sq on child
''' nodes, so nested rewrites compose, and Active stops a replacement from reusing itself. Types
''' inferred by Ty decide whether + becomes concatenation, numeric addition or a date helper, and
''' they rely on the Tabs and Derived lists filled during the walk.
''' </summary>
Friend Class Rw
    Inherits TSqlFragmentVisitor
    Class Rep
        Public A, B, Seq As Integer, F As Func(Of String)
    End Class
    ReadOnly T As IList(Of TSqlParserToken)
    ReadOnly Reps As New Dictionary(Of Integer, List(Of Rep))
    ReadOnly S As Session
    ReadOnly InUnion As New HashSet(Of TSqlFragment)
    Dim seq As Integer
    ReadOnly Active As New List(Of Rep)
    Public ReadOnly Tabs As New List(Of NamedTableReference)
    ReadOnly Derived As New List(Of QueryDerivedTable)
    Public Ident As String

    Sub New(root As TSqlFragment, ses As Session)
        T = root.ScriptTokenStream : S = ses
        root.Accept(Me)
    End Sub

    Sub Add(a As Integer, b As Integer, f As Func(Of String))
        seq += 1
        If Not Reps.ContainsKey(a) Then Reps(a) = New List(Of Rep)
        Reps(a).Add(New Rep With {.A = a, .B = b, .Seq = seq, .F = f})
    End Sub
    Sub Add(x As TSqlFragment, f As Func(Of String))
        If x IsNot Nothing Then Add(x.FirstTokenIndex, x.LastTokenIndex, f)
    End Sub

    Function Sq(x As TSqlFragment) As String
        Return If(x Is Nothing, "", Span(x.FirstTokenIndex, x.LastTokenIndex))
    End Function

    Function Span(a As Integer, b As Integer) As String
        Dim sb As New StringBuilder
        Dim i = a
        While i <= b
            Dim best As Rep = Nothing, l As List(Of Rep) = Nothing
            If Reps.TryGetValue(i, l) Then
                For Each x In l
                    If x.B <= b AndAlso Not Active.Any(Function(z) z Is x OrElse (z.A = x.A AndAlso z.B = x.B AndAlso x.Seq < z.Seq)) AndAlso (best Is Nothing OrElse x.B > best.B OrElse (x.B = best.B AndAlso x.Seq < best.Seq)) Then best = x
                Next
            End If
            If best Is Nothing Then
                sb.Append(Tok(i)) : i += 1
            Else
                Active.Add(best)
                sb.Append(" ").Append(best.F()).Append(" ")
                Active.Remove(best)
                i = best.B + 1
            End If
        End While
        Return sb.ToString()
    End Function

    Shared ReadOnly SqliteWords As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {"isnull", "notnull", "limit", "glob", "regexp", "autoincrement", "returning", "nothing", "offset", "indexed", "abort", "virtual"}

    Function Tok(i As Integer) As String
        Dim k = T(i)
        Select Case k.TokenType
            Case TSqlTokenType.QuotedIdentifier : Return Q(k.Text.Substring(1, k.Text.Length - 2).Replace("]]", "]").Replace("""""", """"))
            Case TSqlTokenType.UnicodeStringLiteral : Return k.Text.Substring(1)
            Case TSqlTokenType.SingleLineComment, TSqlTokenType.MultilineComment : Return " "
            Case TSqlTokenType.Variable : Return k.Text.ToLowerInvariant()
            Case TSqlTokenType.Identifier
                Dim p = i - 1
                While p >= 0 AndAlso T(p).TokenType = TSqlTokenType.WhiteSpace : p -= 1 : End While
                ' Any collation name after COLLATE becomes NOCASE, so case-sensitive SQL Server
                ' collations compare case-insensitively here.
                If p >= 0 AndAlso T(p).TokenType = TSqlTokenType.Collate Then Return "NOCASE"
                If SqliteWords.Contains(k.Text) Then Return Q(k.Text)
        End Select
        Return k.Text
    End Function

    Function Raw(x As TSqlFragment) As String
        Dim sb As New StringBuilder
        For i = x.FirstTokenIndex To x.LastTokenIndex
            If T(i).TokenType <> TSqlTokenType.WhiteSpace Then sb.Append(T(i).Text)
        Next
        Return sb.ToString()
    End Function

    Shared Function Lit(s As String) As String
        Return "'" & s.Replace("'", "''") & "'"
    End Function

    ' ---- names ----
    Function DbOf(o As SchemaObjectName) As String
        Dim d = If(o.DatabaseIdentifier Is Nothing, S.Db, o.DatabaseIdentifier.Value)
        Dim f = Store.Find(d)
        If f Is Nothing Then Throw New SqlErr(208, "Invalid object name '" & Raw(o) & "'.")
        Store.Attach(f)
        Return f.ToLowerInvariant()
    End Function

    Function QName(o As SchemaObjectName) As String
        Dim n = o.BaseIdentifier.Value
        If n.StartsWith("#") Then Return "temp." & Q(n)
        Return Q(DbOf(o)) & "." & Q(n)
    End Function

    Shared Function AliasOf(n As NamedTableReference) As String
        Return If(n.Alias IsNot Nothing, n.Alias.Value, n.SchemaObject.BaseIdentifier.Value)
    End Function

    Function TableRef(n As NamedTableReference) As String
        Dim o = n.SchemaObject, nm = o.BaseIdentifier.Value.ToLowerInvariant()
        If o.SchemaIdentifier IsNot Nothing AndAlso o.SchemaIdentifier.Value.ToLowerInvariant() = "information_schema" Then nm = "is_" & nm
        Dim v = SysView(nm, o)
        If v IsNot Nothing Then Return "(" & v & ") AS " & Q(AliasOf(n))
        Return QName(o) & If(n.Alias IsNot Nothing, " AS " & Q(n.Alias.Value), "")
    End Function

    ' The system tables and views the program reads, made from what really exists.
    Function SysView(nm As String, o As SchemaObjectName) As String
        Dim db As String
        Select Case nm
            Case "sysobjects", "sysindexes", "sysfiles", "is_columns", "is_tables" : db = DbOf(o)
            Case "sysdatabases", "sysprocesses" : db = Nothing
            Case Else : Return Nothing
        End Select
        Dim m = If(db Is Nothing, "", Q(db) & ".sqlite_master"), names = Store.Names()
        Select Case nm
            Case "sysobjects"
                ' crdate is a fixed value and uid is always 1, unlike SQL Server, which records
                ' each object's creation time and owner.
                Return "SELECT name, rowid AS id, CASE type WHEN 'view' THEN 'V' ELSE 'U' END AS xtype, CASE type WHEN 'view' THEN 'V' ELSE 'U' END AS type, 1 AS uid, 0 AS parent_obj, '1900-01-01 00:00:00.000' AS crdate FROM " & m & " WHERE type IN ('table','view') AND name NOT LIKE 'sqlite%'"
            Case "sysindexes"
                ' rows is always 0 and indid always 2 here, where SQL Server reports real row
                ' counts and index ids.
                Return "SELECT rowid AS id, name, 2 AS indid, 0 AS rows, tbl_name FROM " & m & " WHERE type='index' AND name NOT LIKE 'sqlite%'"
            Case "is_tables"
                ' TABLE_SCHEMA is always 'dbo' here, whatever schema SQL Server would report.
                Return "SELECT " & Lit(Store.Find(db)) & " AS TABLE_CATALOG, 'dbo' AS TABLE_SCHEMA, name AS TABLE_NAME, CASE type WHEN 'view' THEN 'VIEW' ELSE 'BASE TABLE' END AS TABLE_TYPE FROM " & m & " WHERE type IN ('table','view') AND name NOT LIKE 'sqlite%'"
            Case "is_columns"
                Return "SELECT " & Lit(Store.Find(db)) & " AS TABLE_CATALOG, 'dbo' AS TABLE_SCHEMA, m.name AS TABLE_NAME, p.name AS COLUMN_NAME, p.cid + 1 AS ORDINAL_POSITION, p.dflt_value AS COLUMN_DEFAULT, CASE WHEN p.""notnull"" THEN 'NO' ELSE 'YES' END AS IS_NULLABLE, tsql_type(p.type) AS DATA_TYPE, CASE WHEN p.type LIKE '%char%' OR p.type LIKE '%text%' THEN tsql_typearg(p.type, 1) END AS CHARACTER_MAXIMUM_LENGTH, CASE WHEN p.type LIKE '%decimal%' OR p.type LIKE '%numeric%' THEN tsql_typearg(p.type, 1) END AS NUMERIC_PRECISION, CASE WHEN p.type LIKE '%decimal%' OR p.type LIKE '%numeric%' THEN tsql_typearg(p.type, 2) END AS NUMERIC_SCALE FROM " & m & " AS m, pragma_table_info(m.name, " & Lit(db) & ") AS p WHERE m.type IN ('table','view') AND m.name NOT LIKE 'sqlite%'"
            Case "sysfiles"
                Dim f = Store.FileOf(Store.Find(db)), pages = Math.Max(1L, New IO.FileInfo(f).Length \ 8192), n = Lit(Store.Find(db))
                Return "SELECT 1 AS fileid, 1 AS groupid, " & pages & " AS size, -1 AS maxsize, 128 AS growth, 2 AS status, 0 AS perf, " & n & " AS name, " & Lit(f) & " AS filename UNION ALL SELECT 2, 0, 128, 268435456, 10, 1048642, 0, " & Lit(Store.Find(db) & "_log") & ", " & Lit(f & "-journal")
            Case "sysdatabases"
                ' cmptlevel is fixed at 160 and sid is always NULL for every database.
                Return String.Join(" UNION ALL ", names.Select(Function(x, i) "SELECT " & Lit(x) & " AS name, " & (i + 1) & " AS dbid, NULL AS sid, 0 AS mode, 0 AS status, 0 AS status2, " & Lit(Fmt(IO.File.GetCreationTime(Store.FileOf(x)))) & " AS crdate, 160 AS cmptlevel, " & Lit(Store.FileOf(x)) & " AS filename, 0 AS version"))
            Case Else
                SyncLock Session.All
                    Return String.Join(" UNION ALL ", Session.All.Select(Function(x) "SELECT " & x.Spid & " AS spid, 0 AS kpid, 0 AS blocked, " & (names.FindIndex(Function(n) String.Equals(n, x.Db, StringComparison.OrdinalIgnoreCase)) + 1) & " AS dbid, 1 AS uid, " & Lit(If(x Is S, "runnable", "sleeping")) & " AS status, " & Lit(x.Host) & " AS hostname, " & Lit(x.App) & " AS program_name, 'sa' AS loginame, " & Lit(If(x Is S, "SELECT", "AWAITING COMMAND")) & " AS cmd, " & Lit(Fmt(x.LoginTime)) & " AS login_time, " & Lit(Fmt(x.LoginTime)) & " AS last_batch, " & If(Store.InTx(x), 1, 0) & " AS open_tran, 'TCP/IP' AS net_library"))
                End SyncLock
        End Select
    End Function

    ' ---- types of expressions, so that "+" and date comparisons act as in SQL Server ----
    Shared Function KindOfDecl(decl As String) As String
        Dim t = TypeName(decl)
        If t = "" Then Return Nothing
        If t.Contains("date") OrElse t = "time" Then Return "date"
        If t.Contains("char") OrElse t.Contains("text") OrElse t = "uniqueidentifier" Then Return "text"
        Return "num"
    End Function

    Function ColType(c As ColumnReferenceExpression) As String
        Dim k = KindOfDecl(ColDecl(c))
        If k IsNot Nothing Then Return k
        ' A column of a derived table has the type of its expression there.
        Dim ids = c.MultiPartIdentifier.Identifiers, col = ids.Last().Value, qual = If(ids.Count > 1, ids(ids.Count - 2).Value, Nothing)
        For Each d In Derived.Where(Function(x) qual Is Nothing OrElse String.Equals(x.Alias?.Value, qual, StringComparison.OrdinalIgnoreCase))
            Dim qs = TryCast(d.QueryExpression, QuerySpecification)
            Dim el = qs?.SelectElements.OfType(Of SelectScalarExpression)().FirstOrDefault(Function(x) String.Equals(If(x.ColumnName?.Value, TryCast(x.Expression, ColumnReferenceExpression)?.MultiPartIdentifier.Identifiers.Last().Value), col, StringComparison.OrdinalIgnoreCase))
            If el IsNot Nothing AndAlso el.Expression IsNot c Then Return Ty(el.Expression)
        Next
        Return Nothing
    End Function

    Public Overrides Sub Visit(d As QueryDerivedTable)
        Derived.Add(d)
    End Sub

    ' The text form of a decimal column keeps its scale, as in SQL Server: CONVERT(varchar, 5.00000).
    Function Conv(dt As DataTypeReference, e As ScalarExpression, style As ScalarExpression) As String
        Dim t = Raw(dt).ToLowerInvariant(), c = TryCast(e, ColumnReferenceExpression)
        If c IsNot Nothing AndAlso (t.Contains("char") OrElse t.Contains("text")) Then
            Dim d = If(ColDecl(c), "")
            If TypeName(d) = "decimal" OrElse TypeName(d) = "numeric" Then t &= "|" & Convert.ToString(TypeArg(d, 2))
            If TypeName(d).EndsWith("money") Then t &= "|2"
        End If
        Return "tsql_convert(" & Lit(t) & ", " & Sq(e) & ", " & If(style Is Nothing, "NULL", Sq(style)) & ")"
    End Function

    Function ColDecl(c As ColumnReferenceExpression) As String
        Dim ids = c.MultiPartIdentifier.Identifiers
        If ids.Count = 0 Then Return Nothing
        Dim col = ids(ids.Count - 1).Value, qual = If(ids.Count > 1, ids(ids.Count - 2).Value, Nothing)
        For Each n In Tabs
            If qual IsNot Nothing AndAlso Not String.Equals(qual, AliasOf(n), StringComparison.OrdinalIgnoreCase) AndAlso Not String.Equals(qual, n.SchemaObject.BaseIdentifier.Value, StringComparison.OrdinalIgnoreCase) Then Continue For
            Dim d = If(n.SchemaObject.DatabaseIdentifier Is Nothing, S.Db, n.SchemaObject.DatabaseIdentifier.Value)
            Dim cl = Store.Cols(d, n.SchemaObject.BaseIdentifier.Value)
            Dim hit = cl?.FirstOrDefault(Function(x) String.Equals(x(0), col, StringComparison.OrdinalIgnoreCase))
            If hit IsNot Nothing Then Return hit(1)
        Next
        Return Nothing
    End Function

    Function Ty(e As ScalarExpression) As String
        If e Is Nothing Then Return Nothing
        If TypeOf e Is StringLiteral OrElse TypeOf e Is LeftFunctionCall OrElse TypeOf e Is RightFunctionCall Then Return "text"
        If TypeOf e Is IntegerLiteral OrElse TypeOf e Is NumericLiteral OrElse TypeOf e Is RealLiteral OrElse TypeOf e Is MoneyLiteral OrElse TypeOf e Is UnaryExpression Then Return "num"
        If TypeOf e Is ColumnReferenceExpression Then Return ColType(CType(e, ColumnReferenceExpression))
        If TypeOf e Is ParenthesisExpression Then Return Ty(CType(e, ParenthesisExpression).Expression)
        If TypeOf e Is ConvertCall Then Return KindOfDecl(Raw(CType(e, ConvertCall).DataType))
        If TypeOf e Is CastCall Then Return KindOfDecl(Raw(CType(e, CastCall).DataType))
        If TypeOf e Is CoalesceExpression Then Return Ty(CType(e, CoalesceExpression).Expressions(0))
        If TypeOf e Is SearchedCaseExpression Then Return Ty(CType(e, SearchedCaseExpression).WhenClauses(0).ThenExpression)
        If TypeOf e Is SimpleCaseExpression Then Return Ty(CType(e, SimpleCaseExpression).WhenClauses(0).ThenExpression)
        If TypeOf e Is VariableReference Then
            Dim v As Object = Nothing
            If S.Params IsNot Nothing AndAlso S.Params.TryGetValue(CType(e, VariableReference).Name.ToLowerInvariant(), v) Then Return If(IsCanon(v), "date", If(TypeOf v Is String, "text", If(Nul(v), Nothing, "num")))
            Return Nothing
        End If
        If TypeOf e Is ScalarSubquery Then
            Dim q = TryCast(CType(e, ScalarSubquery).QueryExpression, QuerySpecification)
            Dim el = TryCast(q?.SelectElements.FirstOrDefault(), SelectScalarExpression)
            Return If(el Is Nothing, Nothing, Ty(el.Expression))
        End If
        If TypeOf e Is BinaryExpression Then
            Dim b = CType(e, BinaryExpression), ta = Ty(b.FirstExpression), tb = Ty(b.SecondExpression)
            If b.BinaryExpressionType = BinaryExpressionType.Add Then
                If ta = "date" OrElse tb = "date" Then Return "date"
                If ta = "text" AndAlso tb = "text" Then Return "text"
                If ta = "num" OrElse tb = "num" Then Return "num"
                Return Nothing
            End If
            Return If(b.BinaryExpressionType = BinaryExpressionType.Subtract AndAlso ta = "date", "date", "num")
        End If
        If TypeOf e Is FunctionCall Then
            Dim f = CType(e, FunctionCall)
            Select Case f.FunctionName.Value.ToLowerInvariant()
                Case "getdate", "dateadd", "getutcdate", "sysdatetime" : Return "date"
                Case "isnull", "max", "min", "coalesce" : Return If(f.Parameters.Count > 0, Ty(f.Parameters(0)), Nothing)
                Case "left", "right", "substring", "ltrim", "rtrim", "upper", "lower", "replace", "str", "replicate", "space", "datename", "char", "nchar", "db_name", "host_name", "app_name", "suser_sname", "user_name" : Return "text"
                Case Else : Return "num"
            End Select
        End If
        Return Nothing
    End Function

    ' A value compared with a date becomes a date: literals now, other values when the statement runs.
    Function DateWrap(e As ScalarExpression, text As String) As String
        If TypeOf e Is NullLiteral Then Return text
        If TypeOf e Is StringLiteral Then
            Dim d = ToDate(CType(e, StringLiteral).Value)
            Return If(d Is Nothing, text, Lit(Fmt(d.Value)))
        End If
        Return "tsql_dt(" & text & ")"
    End Function

    ' A value next to a date or a number takes that type, as SQL Server converts it ('' is 1900-01-01 or 0).
    Function AsType(t As String, e As ScalarExpression, text As String) As String
        If t = "date" Then Return DateWrap(e, text)
        Dim d As Decimal
        If t = "num" AndAlso TypeOf e Is StringLiteral AndAlso CType(e, StringLiteral).Value.Trim() = "" Then Return "0"
        If t = "num" AndAlso TypeOf e Is StringLiteral AndAlso Decimal.TryParse(CType(e, StringLiteral).Value, Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, d) Then Return d.ToString(Globalization.CultureInfo.InvariantCulture)
        Return text
    End Function

    Function Cmp(a As ScalarExpression, b As ScalarExpression, ByRef l As String, ByRef r As String) As String
        Dim ta = Ty(a), tb = Ty(b)
        l = Sq(a) : r = Sq(b)
        If ta <> tb AndAlso tb <> "date" Then r = AsType(ta, b, r)
        If ta <> tb AndAlso ta <> "date" Then l = AsType(tb, a, l)
        Return ta
    End Function

    ' ---- the visitor: registers what differs ----
    Public Overrides Sub Visit(n As NamedTableReference)
        Tabs.Add(n)
        Add(n, Function() TableRef(n))
    End Sub

    Public Overrides Sub Visit(n As BinaryQueryExpression)
        InUnion.Add(n.FirstQueryExpression) : InUnion.Add(n.SecondQueryExpression)
    End Sub

    Public Overrides Sub Visit(n As QueryParenthesisExpression)
        If InUnion.Contains(n) Then Add(n, Function() "SELECT * FROM " & Sq(n))
    End Sub

    Public Overrides Sub Visit(qs As QuerySpecification)
        Dim top = qs.TopRowFilter
        If top IsNot Nothing Then
            ' With TOP ... PERCENT the TOP clause is dropped and no LIMIT is added, so all rows
            ' come back, unlike SQL Server, which returns only that share of the rows.
            Add(top, Function() "")
            If Not top.Percent Then Add(qs, Function()
                                               Dim x = Sq(qs) & " LIMIT " & Sq(top.Expression)
                                               Return If(InUnion.Contains(qs), "SELECT * FROM (" & x & ")", x)
                                           End Function)
        End If
        For Each el In qs.SelectElements.OfType(Of SelectScalarExpression)()
            Dim e = el
            If TypeOf e.Expression Is IdentityFunctionCall AndAlso e.ColumnName IsNot Nothing Then Ident = e.ColumnName.Value
            If e.ColumnName IsNot Nothing Then
                Add(e, Function() Sq(e.Expression) & " AS " & Q(e.ColumnName.Value))
            ElseIf TypeOf e.Expression IsNot ColumnReferenceExpression Then
                Add(e, Function() Sq(e) & " AS ""~""")
            ElseIf CType(e.Expression, ColumnReferenceExpression).ColumnType = ColumnType.Regular Then
                Add(e, Function() Sq(e) & " AS " & Q(CType(e.Expression, ColumnReferenceExpression).MultiPartIdentifier.Identifiers.Last().Value))
            End If
        Next
    End Sub

    Public Overrides Sub Visit(s As SelectStatement)
        If s.Into Is Nothing Then Return
        Dim k = s.Into.FirstTokenIndex - 1
        While k > 0 AndAlso T(k).TokenType <> TSqlTokenType.Into : k -= 1 : End While
        ' SELECT ... INTO loses its INTO clause in the SQLite text.
        Add(k, s.Into.LastTokenIndex, Function() " ")
    End Sub

    Public Overrides Sub Visit(c As ColumnReferenceExpression)
        Dim ids = c.MultiPartIdentifier?.Identifiers
        If ids IsNot Nothing AndAlso ids.Count >= 3 Then Add(c, Function() Q(ids(ids.Count - 2).Value) & "." & Q(ids(ids.Count - 1).Value))
    End Sub

    Public Overrides Sub Visit(f As LeftFunctionCall)
        Add(f, Function() "tsql_left(" & String.Join(", ", f.Parameters.Select(Function(x) Sq(x))) & ")")
    End Sub
    Public Overrides Sub Visit(f As RightFunctionCall)
        Add(f, Function() "tsql_right(" & String.Join(", ", f.Parameters.Select(Function(x) Sq(x))) & ")")
    End Sub

    Public Overrides Sub Visit(f As FunctionCall)
        Dim nm = f.FunctionName.Value.ToLowerInvariant(), ps = f.Parameters
        Select Case nm
            Case "dateadd", "datediff", "datepart", "datename"
                If ps.Count > 0 Then Add(ps(0), Function() Lit(Raw(ps(0)).Trim(""""c, "["c, "]"c, "'"c)))
            Case "isnull"
                Add(f.FunctionName, Function() "ifnull")
                If ps.Count = 2 AndAlso TypeOf ps(1) Is StringLiteral Then Add(ps(1), Function() AsType(Ty(ps(0)), ps(1), Sq(ps(1))))
            Case "db_name" : Add(f, Function() Lit(S.Db))
            Case "host_name" : Add(f, Function() Lit(S.Host))
            Case "app_name" : Add(f, Function() Lit(S.App))
            ' Every session reports the login 'sa', whatever login SQL Server would report.
            Case "suser_sname", "user_name", "suser_name" : Add(f, Function() "'sa'")
            Case "object_id" : Add(f, Function() ObjectId(f))
            Case "columnproperty"
                ' Only the IsIdentity property is answered; any other property name yields 0 here,
                ' where SQL Server returns that property's value or NULL for an unknown one.
                If ps.Count = 3 Then Add(f, Function() "(SELECT count(*) FROM " & Q(S.Db.ToLowerInvariant()) & ".sqlite_master AS m, pragma_table_info(m.name, " & Lit(S.Db.ToLowerInvariant()) & ") AS p WHERE m.rowid = (" & Sq(ps(0)) & ") AND p.name = (" & Sq(ps(1)) & ") COLLATE NOCASE AND p.pk > 0 AND p.type = 'INTEGER' AND lower(" & Sq(ps(2)) & ") = 'isidentity')")
            Case Else
                Dim ren As String = Nothing
                Select Case nm
                    Case "substring" : ren = "substr"
                    ' SQLite's length counts characters for text, while DATALENGTH counts bytes,
                    ' so for nvarchar values the result is half of SQL Server's.
                    Case "datalength" : ren = "length"
                    Case "count_big" : ren = "count"
                    Case "getutcdate", "sysdatetime" : ren = "getdate"
                    Case "ascii", "unicode" : ren = "unicode"
                    Case "nchar" : ren = "char"
                End Select
                If ren IsNot Nothing Then Add(f.FunctionName, Function() ren)
        End Select
    End Sub

    Function ObjectId(f As FunctionCall) As String
        Dim p = f.Parameters(0), db = S.Db, nameSql As String
        If TypeOf p Is StringLiteral Then
            Dim parts = CType(p, StringLiteral).Value.Replace("[", "").Replace("]", "").Split("."c)
            If parts.Length >= 3 AndAlso parts(0) <> "" Then db = parts(0)
            nameSql = Lit(parts(parts.Length - 1))
        Else
            nameSql = Sq(p)
        End If
        Dim f2 = Store.Find(db)
        If f2 Is Nothing Then Return "NULL"
        Store.Attach(f2)
        ' Only tables and views are matched, whereas SQL Server's OBJECT_ID also finds procedures,
        ' functions and other schema-scoped objects.
        Return "(SELECT rowid FROM " & Q(f2.ToLowerInvariant()) & ".sqlite_master WHERE name = (" & nameSql & ") COLLATE NOCASE AND type IN ('table','view'))"
    End Function

    Public Overrides Sub Visit(c As ConvertCall)
        Add(c, Function() Conv(c.DataType, c.Parameter, c.Style))
    End Sub
    Public Overrides Sub Visit(c As TryConvertCall)
        Add(c, Function() Conv(c.DataType, c.Parameter, c.Style))
    End Sub
    Public Overrides Sub Visit(c As CastCall)
        Add(c, Function() Conv(c.DataType, c.Parameter, Nothing))
    End Sub
    Public Overrides Sub Visit(c As TryCastCall)
        Add(c, Function() Conv(c.DataType, c.Parameter, Nothing))
    End Sub
    Public Overrides Sub Visit(c As IdentityFunctionCall)
        ' IDENTITY() in a select list yields NULL here rather than generated numbers.
        Add(c, Function() "NULL")
    End Sub

    Public Overrides Sub Visit(g As GlobalVariableExpression)
        Add(g, Function()
                   Select Case g.Name.ToLowerInvariant()
                       Case "@@identity" : Return "last_insert_rowid()"
                       Case "@@rowcount" : Return "changes()"
                       Case "@@spid" : Return CStr(S.Spid)
                       ' @@TRANCOUNT is only ever 0 or 1, while SQL Server counts nested BEGIN
                       ' TRANSACTION levels.
                       Case "@@trancount" : Return If(Store.InTx(S), "1", "0")
                       ' @@VERSION and @@SERVERNAME are fixed strings, and every global variable
                       ' not listed reads as 0.
                       Case "@@version" : Return "'Microsoft SQL Server 2022 (SQLite stand-in)'"
                       Case "@@servername" : Return "'LOCALHOST'"
                       Case "@@datefirst" : Return "7"
                       Case Else : Return "0"
                   End Select
               End Function)
    End Sub

    Public Overrides Sub Visit(b As BinaryExpression)
        If b.BinaryExpressionType = BinaryExpressionType.Add Then
            Add(b, Function()
                       Dim ta = Ty(b.FirstExpression), tb = Ty(b.SecondExpression), l = Sq(b.FirstExpression), r = Sq(b.SecondExpression)
                       If ta = "text" AndAlso tb = "text" Then Return "(" & l & " || " & r & ")"
                       If (ta = "num" AndAlso tb = "num") OrElse (ta = "num" AndAlso tb = "text") OrElse (ta = "text" AndAlso tb = "num") Then Return "(" & l & " + " & r & ")"
                       Return "tsql_add(" & l & ", " & r & ")"
                   End Function)
        ElseIf b.BinaryExpressionType = BinaryExpressionType.Subtract Then
            Add(b, Function() If(Ty(b.FirstExpression) = "date", "tsql_sub(" & Sq(b.FirstExpression) & ", " & Sq(b.SecondExpression) & ")", "(" & Sq(b.FirstExpression) & " - " & Sq(b.SecondExpression) & ")"))
        End If
    End Sub

    Public Overrides Sub Visit(c As BooleanComparisonExpression)
        Add(c, Function()
                   Dim l As String = Nothing, r As String = Nothing, op As String
                   Cmp(c.FirstExpression, c.SecondExpression, l, r)
                   Select Case c.ComparisonType
                       Case BooleanComparisonType.Equals : op = "="
                       Case BooleanComparisonType.GreaterThan : op = ">"
                       Case BooleanComparisonType.LessThan : op = "<"
                       Case BooleanComparisonType.GreaterThanOrEqualTo, BooleanComparisonType.NotLessThan : op = ">="
                       Case BooleanComparisonType.LessThanOrEqualTo, BooleanComparisonType.NotGreaterThan : op = "<="
                       Case Else : op = "<>"
                   End Select
                   Return "(" & l & ") COLLATE NOCASE " & op & " " & r
               End Function)
    End Sub

    Public Overrides Sub Visit(t As BooleanTernaryExpression)
        Add(t, Function()
                   Dim l As String = Nothing, a As String = Nothing, b As String = Nothing
                   Dim ty1 = Cmp(t.FirstExpression, t.SecondExpression, l, a)
                   b = AsType(ty1, t.ThirdExpression, Sq(t.ThirdExpression))
                   Return "(" & l & ") COLLATE NOCASE " & If(t.TernaryExpressionType = BooleanTernaryExpressionType.NotBetween, "NOT ", "") & "BETWEEN " & a & " AND " & b
               End Function)
    End Sub

    Public Overrides Sub Visit(p As InPredicate)
        Add(p, Function()
                   Dim dt = Ty(p.Expression) = "date"
                   Dim lst = If(p.Subquery IsNot Nothing, Sq(p.Subquery), "(" & String.Join(", ", p.Values.Select(Function(v) If(dt, DateWrap(v, Sq(v)), Sq(v)))) & ")")
                   Return "(" & Sq(p.Expression) & ") COLLATE NOCASE " & If(p.NotDefined, "NOT ", "") & "IN " & lst
               End Function)
    End Sub

    ' ---- data changes ----
    Public Overrides Sub Visit(i As InsertSpecification)
        Add(i, Function()
                   Dim cols = ""
                   If i.Columns.Count > 0 Then
                       cols = "(" & String.Join(", ", i.Columns.Select(Function(c) Q(c.MultiPartIdentifier.Identifiers.Last().Value))) & ")"
                   ElseIf TypeOf i.Target Is NamedTableReference Then
                       Dim n = CType(i.Target, NamedTableReference)
                       Dim cl = Store.Cols(If(n.SchemaObject.DatabaseIdentifier Is Nothing, S.Db, n.SchemaObject.DatabaseIdentifier.Value), n.SchemaObject.BaseIdentifier.Value)
                       If cl IsNot Nothing AndAlso cl.Any(AddressOf IsIdentity) Then cols = "(" & String.Join(", ", cl.Where(Function(c) Not IsIdentity(c)).Select(Function(c) Q(c(0)))) & ")"
                   End If
                   Return "INSERT INTO " & Sq(i.Target) & " " & cols & " " & Sq(i.InsertSource)
               End Function)
    End Sub

    Shared Function IsIdentity(c As String()) As Boolean
        Return c(1) = "INTEGER" AndAlso c(4) <> "0"
    End Function

    Public Overrides Sub Visit(u As UpdateSpecification)
        For Each sc In u.SetClauses.OfType(Of AssignmentSetClause)()
            Dim c = sc.Column
            If c IsNot Nothing AndAlso c.MultiPartIdentifier.Count > 1 Then Add(c, Function() Q(c.MultiPartIdentifier.Identifiers.Last().Value))
        Next
        If u.FromClause Is Nothing Then Return
        Add(u, Function()
                   Dim leaves As New List(Of TableReference), conds As New List(Of String)
                   For Each tr In u.FromClause.TableReferences
                       Flatten(tr, leaves, conds)
                   Next
                   Dim tgt = FindTarget(u.Target, leaves.OfType(Of NamedTableReference)())
                   Dim sets = String.Join(", ", u.SetClauses.Select(Function(x) Sq(x)))
                   If u.WhereClause IsNot Nothing Then conds.Add(Sq(u.WhereClause.SearchCondition))
                   Dim head As String
                   If tgt Is Nothing Then head = Sq(u.Target) Else head = Sq(tgt) : leaves.Remove(tgt)
                   Return "UPDATE " & head & " SET " & sets & If(leaves.Count > 0, " FROM " & String.Join(", ", leaves.Select(Function(x) Sq(x))), "") & If(conds.Count > 0, " WHERE " & String.Join(" AND ", conds.Select(Function(x) "(" & x & ")")), "")
               End Function)
    End Sub

    Sub Flatten(tr As TableReference, leaves As List(Of TableReference), conds As List(Of String))
        Dim j = TryCast(tr, QualifiedJoin)
        If j IsNot Nothing AndAlso j.QualifiedJoinType <> QualifiedJoinType.FullOuter Then
            Flatten(j.FirstTableReference, leaves, conds) : Flatten(j.SecondTableReference, leaves, conds)
            conds.Add(Sq(j.SearchCondition))
        Else
            leaves.Add(tr)
        End If
    End Sub

    Function FindTarget(target As TableReference, cands As IEnumerable(Of NamedTableReference)) As NamedTableReference
        Dim n = TryCast(target, NamedTableReference)
        If n Is Nothing Then Return Nothing
        Dim nm = n.SchemaObject.BaseIdentifier.Value
        Return If(cands.FirstOrDefault(Function(x) x.Alias IsNot Nothing AndAlso String.Equals(x.Alias.Value, nm, StringComparison.OrdinalIgnoreCase)),
                  cands.FirstOrDefault(Function(x) String.Equals(x.SchemaObject.BaseIdentifier.Value, nm, StringComparison.OrdinalIgnoreCase)))
    End Function

    Public Overrides Sub Visit(d As DeleteSpecification)
        Add(d, Function()
                   Dim w = If(d.WhereClause Is Nothing, "", " " & Sq(d.WhereClause))
                   If d.FromClause Is Nothing Then Return "DELETE FROM " & Sq(d.Target) & w
                   Dim inFrom = Tabs.Where(Function(x) x.FirstTokenIndex >= d.FromClause.FirstTokenIndex AndAlso x.LastTokenIndex <= d.FromClause.LastTokenIndex)
                   Dim tgt = FindTarget(d.Target, inFrom), from = String.Join(", ", d.FromClause.TableReferences.Select(Function(x) Sq(x)))
                   If tgt Is Nothing Then tgt = CType(d.Target, NamedTableReference) : from = Sq(tgt) & ", " & from
                   Return "DELETE FROM " & QName(tgt.SchemaObject) & " WHERE rowid IN (SELECT " & Q(AliasOf(tgt)) & ".rowid FROM " & from & w & ")"
               End Function)
    End Sub
End Class
