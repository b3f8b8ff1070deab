' Part of the SQL Server stand-in: T-SQL dates, conversions and the functions SQLite lacks.
Imports System.Globalization
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Friend Module Tsql
    Public ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture
    Public ReadOnly Base As New Date(1900, 1, 1)
    ReadOnly CanonRx As New Regex("^\d{4}-\d\d-\d\d \d\d:\d\d:\d\d\.\d{3}$")
    ReadOnly TimeRx As New Regex("(\d{1,2}) *: *(\d{1,2})(?: *: *(\d{1,2})(?:[.:](\d{1,7}))?)?\s*([AP]M)?", RegexOptions.IgnoreCase)
    ReadOnly Months() As String = {"jan", "feb", "mar", "apr", "may", "jun", "jul", "aug", "sep", "oct", "nov", "dec"}

    ' Dates are kept as sortable text: yyyy-MM-dd HH:mm:ss.fff
    Function Fmt(d As Date) As String
        Return d.ToString("yyyy-MM-dd HH:mm:ss.fff", Inv)
    End Function

    Function IsCanon(v As Object) As Boolean
        Return TypeOf v Is String AndAlso CanonRx.IsMatch(CStr(v))
    End Function

    Function Nul(v As Object) As Boolean
        Return v Is Nothing OrElse TypeOf v Is DBNull
    End Function

    ' Reads a date as SQL Server does; day first unless the style says month first (1, 101, 110).
    Function ToDate(v As Object, Optional style As Integer = 0) As Date?
        If Nul(v) Then Return Nothing
        If TypeOf v Is Date Then Return CDate(v)
        If TypeOf v Is Long OrElse TypeOf v Is Double OrElse TypeOf v Is Integer OrElse TypeOf v Is Decimal Then Return Base.AddDays(CDbl(v))
        Dim s = CStr(v).Trim()
        If IsCanon(s) Then Return Date.ParseExact(s, "yyyy-MM-dd HH:mm:ss.fff", Inv)
        Dim t = TimeSpan.Zero, m = TimeRx.Match(s)
        If m.Success Then
            Dim h = CInt(m.Groups(1).Value), ap = m.Groups(5).Value.ToUpperInvariant()
            If ap = "PM" AndAlso h < 12 Then h += 12
            If ap = "AM" AndAlso h = 12 Then h = 0
            Dim ms = If(m.Groups(4).Success, CInt(Math.Round(Double.Parse("0." & m.Groups(4).Value, Inv) * 1000)), 0)
            If h > 23 OrElse CInt(m.Groups(2).Value) > 59 Then Return Nothing
            t = New TimeSpan(0, h, CInt(m.Groups(2).Value), If(m.Groups(3).Success, CInt(m.Groups(3).Value), 0), ms)
            s = (s.Substring(0, m.Index) & " " & s.Substring(m.Index + m.Length)).Trim().TrimEnd("T"c).Trim()
        End If
        If s = "" Then Return Base.Add(t)
        Dim y, mo, d As Integer
        Dim p = Regex.Split(s, "[-/., ]+").Where(Function(x) x <> "").ToArray()
        Try
            If p.Length = 1 AndAlso s.Length = 8 AndAlso IsNumeric(s) Then
                y = CInt(s.Substring(0, 4)) : mo = CInt(s.Substring(4, 2)) : d = CInt(s.Substring(6, 2))
            ElseIf p.Length <> 3 Then
                Return Nothing
            ElseIf Not IsNumeric(p(1)) Then
                mo = Mon(p(1)) : d = CInt(p(0)) : y = CInt(p(2))
            ElseIf Not IsNumeric(p(0)) Then
                mo = Mon(p(0)) : d = CInt(p(1)) : y = CInt(p(2))
            ElseIf p(0).Length = 4 Then
                y = CInt(p(0)) : mo = CInt(p(1)) : d = CInt(p(2))
            ElseIf style = 1 OrElse style = 101 OrElse style = 110 Then
                mo = CInt(p(0)) : d = CInt(p(1)) : y = CInt(p(2))
            Else
                ' Without a month-first style, numeric dates are read day first, so 03/04/2024 is
                ' 3 April. SQL Server with its default us_english setting reads month first and
                ' gives 4 March.
                d = CInt(p(0)) : mo = CInt(p(1)) : y = CInt(p(2))
            End If
            If y < 100 Then y += If(y < 50, 2000, 1900)
            If mo < 1 OrElse mo > 12 OrElse d < 1 OrElse d > Date.DaysInMonth(y, mo) Then Return Nothing
            Return New Date(y, mo, d).Add(t)
        Catch
            Return Nothing
        End Try
    End Function

    Function Mon(s As String) As Integer
        Return Array.IndexOf(Months, s.ToLowerInvariant().PadRight(3).Substring(0, 3)) + 1
    End Function

    ' CONVERT(varchar, date, style)
    Function DateText(d As Date, style As Integer) As String
        Dim f As String
        Select Case style
            Case 1 : f = "MM/dd/yy"
            Case 101 : f = "MM/dd/yyyy"
            Case 2 : f = "yy.MM.dd"
            Case 102 : f = "yyyy.MM.dd"
            Case 3 : f = "dd/MM/yy"
            Case 103 : f = "dd/MM/yyyy"
            Case 4 : f = "dd.MM.yy"
            Case 104 : f = "dd.MM.yyyy"
            Case 5 : f = "dd-MM-yy"
            Case 105 : f = "dd-MM-yyyy"
            Case 6 : f = "dd MMM yy"
            Case 106 : f = "dd MMM yyyy"
            Case 7 : f = "MMM dd, yy"
            Case 107 : f = "MMM dd, yyyy"
            Case 8, 108 : f = "HH:mm:ss"
            Case 10 : f = "MM-dd-yy"
            Case 110 : f = "MM-dd-yyyy"
            Case 11 : f = "yy/MM/dd"
            Case 111 : f = "yyyy/MM/dd"
            Case 12 : f = "yyMMdd"
            Case 112 : f = "yyyyMMdd"
            Case 13, 113 : f = "dd MMM yyyy HH:mm:ss:fff"
            Case 14, 114 : f = "HH:mm:ss:fff"
            Case 20, 120 : f = "yyyy-MM-dd HH:mm:ss"
            Case 21, 121 : f = "yyyy-MM-dd HH:mm:ss.fff"
            Case 126 : f = "yyyy-MM-ddTHH:mm:ss.fff"
            Case 9, 109 : Return MonDay(d) & " " & d.ToString("h:mm:ss:ffftt", Inv).PadLeft(14)
            Case Else : Return MonDay(d) & " " & d.ToString("h:mmtt", Inv).PadLeft(7)
        End Select
        Return d.ToString(f, Inv)
    End Function

    Function MonDay(d As Date) As String
        Return d.ToString("MMM", Inv) & " " & d.Day.ToString().PadLeft(2) & " " & d.Year
    End Function

    Function Num(v As Object) As Double
        If Nul(v) Then Return 0
        If TypeOf v Is String Then
            Dim r As Double
            Return If(Double.TryParse(CStr(v).Trim(), NumberStyles.Float, Inv, r), r, 0)
        End If
        If TypeOf v Is Boolean Then Return If(CBool(v), 1, 0)
        Return Convert.ToDouble(v, Inv)
    End Function

    Function IsNum(v As Object) As Boolean
        Return TypeOf v Is Long OrElse TypeOf v Is Double OrElse TypeOf v Is Integer OrElse TypeOf v Is Decimal
    End Function

    Function Txt(v As Object) As String
        If Nul(v) Then Return Nothing
        If TypeOf v Is Double Then Return CDbl(v).ToString("0.###############", Inv)
        If TypeOf v Is Byte() Then Return Text.Encoding.Unicode.GetString(CType(v, Byte()))
        Return Convert.ToString(v, Inv)
    End Function

    ' CONVERT / CAST to a T-SQL type given as text, e.g. "varchar(20)", "numeric(18,2)".
    Function ConvertTo(type As String, v As Object, style As Object) As Object
        If Nul(v) Then Return DBNull.Value
        Dim m = Regex.Match(type.ToLowerInvariant(), "^(\w+)\s*(?:\(\s*(\w+)\s*(?:,\s*(\d+))?\))?(?:\|(\d+))?")
        Dim nm = m.Groups(1).Value, st = If(Nul(style), 0, CInt(Num(style)))
        Select Case nm
            Case "datetime", "smalldatetime", "date", "datetime2", "time"
                Dim d = ToDate(v, st)
                ' Text that is not a date gives NULL here, as TRY_CONVERT would. CONVERT in SQL
                ' Server fails with a conversion error instead.
                If d Is Nothing Then Return DBNull.Value
                If nm = "date" Then d = d.Value.Date
                If nm = "time" Then d = Base.Add(d.Value.TimeOfDay)
                If nm = "smalldatetime" Then d = d.Value.Date.AddMinutes(Math.Round(d.Value.TimeOfDay.TotalMinutes))
                Return Fmt(d.Value)
            Case "int", "bigint", "smallint", "tinyint"
                If TypeOf v Is String AndAlso IsCanon(v) Then Return CLng(Math.Round((ToDate(v).Value - Base).TotalDays))
                ' Non-numeric text counts as 0 through Num, and decimal text is truncated. So
                ' CONVERT(int, 'abc') gives 0 and CONVERT(int, '2.7') gives 2, where SQL Server
                ' raises conversion errors for both.
                Return CLng(Math.Truncate(Num(v)))
            Case "bit" : Return If(TypeOf v Is String AndAlso CStr(v).Trim().ToLowerInvariant() = "true", 1L, If(Num(v) <> 0, 1L, 0L))
            Case "decimal", "numeric", "money", "smallmoney"
                Dim sc = If(m.Groups(3).Success, CInt(m.Groups(3).Value), If(nm.EndsWith("money"), 4, 0))
                Return Math.Round(Num(v), sc, MidpointRounding.AwayFromZero)
            Case "float", "real" : Return Num(v)
            Case Else
                Dim s As String
                If IsCanon(v) Then s = DateText(ToDate(v).Value, st) Else s = If(m.Groups(4).Success AndAlso IsNum(v), Num(v).ToString("F" & m.Groups(4).Value, Inv), Txt(v))
                Dim n = If(m.Groups(2).Success AndAlso m.Groups(2).Value <> "max", CInt(m.Groups(2).Value), 30)
                If nm.Contains("char") AndAlso s.Length > n Then s = s.Substring(0, n)
                If (nm = "char" OrElse nm = "nchar") Then s = s.PadRight(If(m.Groups(2).Success, n, 1))
                Return s
        End Select
    End Function

    Function Part(p As Object) As String
        Select Case CStr(p).ToLowerInvariant()
            Case "year", "yy", "yyyy" : Return "yy"
            Case "quarter", "qq", "q" : Return "qq"
            Case "month", "mm", "m" : Return "mm"
            Case "dayofyear", "dy", "y" : Return "dy"
            Case "day", "dd", "d" : Return "dd"
            Case "week", "wk", "ww" : Return "wk"
            Case "weekday", "dw", "w" : Return "dw"
            Case "hour", "hh" : Return "hh"
            Case "minute", "mi", "n" : Return "mi"
            Case "second", "ss", "s" : Return "ss"
            ' Any date part not listed falls to milliseconds, so microsecond, nanosecond or
            ' misspelled parts act as ms. SQL Server handles mcs and ns and rejects unknown parts.
            Case Else : Return "ms"
        End Select
    End Function

    Function DateAdd(p As Object, n As Object, v As Object) As Object
        Dim d = ToDate(v)
        If d Is Nothing OrElse Nul(n) Then Return DBNull.Value
        Dim k = CInt(Math.Truncate(Num(n))), x = d.Value
        Select Case Part(p)
            Case "yy" : x = x.AddYears(k)
            Case "qq" : x = x.AddMonths(3 * k)
            Case "mm" : x = x.AddMonths(k)
            Case "wk" : x = x.AddDays(7 * k)
            Case "hh" : x = x.AddHours(k)
            Case "mi" : x = x.AddMinutes(k)
            Case "ss" : x = x.AddSeconds(k)
            Case "ms" : x = x.AddMilliseconds(k)
            Case Else : x = x.AddDays(k)
        End Select
        Return Fmt(x)
    End Function

    Function DateDiff(p As Object, a As Object, b As Object) As Object
        Dim x = ToDate(a), y = ToDate(b)
        If x Is Nothing OrElse y Is Nothing Then Return DBNull.Value
        Dim d1 = x.Value, d2 = y.Value
        Select Case Part(p)
            Case "yy" : Return CLng(d2.Year - d1.Year)
            Case "qq" : Return CLng((d2.Year * 4 + (d2.Month - 1) \ 3) - (d1.Year * 4 + (d1.Month - 1) \ 3))
            Case "mm" : Return CLng((d2.Year * 12 + d2.Month) - (d1.Year * 12 + d1.Month))
            Case "wk" : Return CLng((d2.Date.AddDays(-d2.DayOfWeek) - d1.Date.AddDays(-d1.DayOfWeek)).TotalDays / 7)
            Case "hh" : Return CLng(Math.Floor((d2 - Base).TotalHours) - Math.Floor((d1 - Base).TotalHours))
            Case "mi" : Return CLng(Math.Floor((d2 - Base).TotalMinutes) - Math.Floor((d1 - Base).TotalMinutes))
            Case "ss" : Return CLng(Math.Floor((d2 - Base).TotalSeconds) - Math.Floor((d1 - Base).TotalSeconds))
            Case "ms" : Return CLng((d2 - d1).TotalMilliseconds)
            Case Else : Return CLng((d2.Date - d1.Date).TotalDays)
        End Select
    End Function

    Function DatePart(p As Object, v As Object) As Object
        Dim x = ToDate(v)
        If x Is Nothing Then Return DBNull.Value
        Dim d = x.Value
        Select Case Part(p)
            Case "yy" : Return CLng(d.Year)
            Case "qq" : Return CLng((d.Month - 1) \ 3 + 1)
            Case "mm" : Return CLng(d.Month)
            Case "dy" : Return CLng(d.DayOfYear)
            Case "wk" : Return CLng((d.DayOfYear + CInt(New Date(d.Year, 1, 1).DayOfWeek) - 1) \ 7 + 1)
            Case "dw" : Return CLng(d.DayOfWeek) + 1
            Case "hh" : Return CLng(d.Hour)
            Case "mi" : Return CLng(d.Minute)
            Case "ss" : Return CLng(d.Second)
            Case "ms" : Return CLng(d.Millisecond)
            Case Else : Return CLng(d.Day)
        End Select
    End Function

    Function DateName(p As Object, v As Object) As Object
        Dim x = ToDate(v)
        If x Is Nothing Then Return DBNull.Value
        Select Case Part(p)
            Case "mm" : Return x.Value.ToString("MMMM", Inv)
            Case "dw" : Return x.Value.ToString("dddd", Inv)
            Case Else : Return CStr(DatePart(p, v))
        End Select
    End Function

    ' T-SQL "+": text joins text, a date moves by days, numbers add.
    Function Plus(a As Object, b As Object, Optional sign As Integer = 1) As Object
        If Nul(a) OrElse Nul(b) Then Return DBNull.Value
        If IsCanon(a) AndAlso Not IsCanon(b) Then Return Fmt(ToDate(a).Value.AddDays(sign * Num(b)))
        If sign = 1 AndAlso IsCanon(b) AndAlso Not IsCanon(a) Then Return Fmt(ToDate(b).Value.AddDays(Num(a)))
        If sign = 1 AndAlso TypeOf a Is String AndAlso TypeOf b Is String Then Return CStr(a) & CStr(b)
        If TypeOf a Is Long AndAlso TypeOf b Is Long Then Return CLng(a) + sign * CLng(b)
        If sign = 1 AndAlso (TypeOf a Is String OrElse TypeOf b Is String) Then
            Dim s = If(TypeOf a Is String, CStr(a), CStr(b)), r As Double
            ' Text that is not a number is joined to the other value as text, so 'abc' + 1 gives
            ' 'abc1'. SQL Server tries to convert the text to a number and fails.
            If Not Double.TryParse(s.Trim(), NumberStyles.Float, Inv, r) Then Return Txt(a) & Txt(b)
        End If
        Dim x = Num(a) + sign * Num(b)
        Return If(x = Math.Floor(x) AndAlso Not (TypeOf a Is Double OrElse TypeOf b Is Double) AndAlso Math.Abs(x) < 9.0E+18, CObj(CLng(x)), CObj(x))
    End Function

    Function StrFn(a() As Object) As Object
        If Nul(a(0)) Then Return DBNull.Value
        Dim n = If(a.Length > 1, CInt(Num(a(1))), 10), dec = If(a.Length > 2, CInt(Num(a(2))), 0)
        Dim s = Math.Round(Num(a(0)), dec, MidpointRounding.AwayFromZero).ToString("F" & dec, Inv)
        Return If(s.Length > n, New String("*"c, n), s.PadLeft(n))
    End Function

    Function RoundFn(a() As Object) As Object
        If Nul(a(0)) Then Return DBNull.Value
        Dim n = If(a.Length > 1, CInt(Num(a(1))), 0), x = Num(a(0)), f = Math.Pow(10, n)
        Dim r = If(a.Length > 2 AndAlso Num(a(2)) <> 0, Math.Truncate(x * f) / f, Math.Round(x * f, MidpointRounding.AwayFromZero) / f)
        Return If(TypeOf a(0) Is Long, CObj(CLng(r)), CObj(r))
    End Function

    ' The T-SQL name of a column type as this stand-in declares it in SQLite (see Store.SqlType).
    Function TypeName(decl As Object) As String
        Dim s = If(Nul(decl), "", CStr(decl).ToLowerInvariant())
        If s = "integer" Then Return "int"
        s = Regex.Replace(s, "^sql_|_(real|text)(?=\(|$)", "")
        Dim i = s.IndexOf("("c)
        Return If(i < 0, s, s.Substring(0, i))
    End Function

    Function TypeArg(decl As Object, k As Integer) As Object
        Dim m = Regex.Match(If(Nul(decl), "", CStr(decl)), "\((\d+)(?:,(\d+))?\)")
        Return If(m.Groups(k).Success, CObj(CLng(m.Groups(k).Value)), DBNull.Value)
    End Function
End Module

Friend MustInherit Class Fn
    Inherits SqliteFunction
    Protected MustOverride Function F(a() As Object) As Object
    ''' <summary>
    ''' Any exception from a function becomes NULL. SQL Server raises an error instead.
    ''' </summary>
    Public Overrides Function Invoke(a() As Object) As Object
        Try
            Dim r = F(a)
            Return If(r Is Nothing, DBNull.Value, r)
        Catch
            Return DBNull.Value
        End Try
    End Function
    Shared Sub RegisterAll()
        For Each t In GetType(Fn).Assembly.GetTypes().Where(Function(x) x.IsSubclassOf(GetType(Fn)))
            SqliteFunction.RegisterFunction(t)
        Next
    End Sub
End Class

<SqliteFunction(Name:="getdate", Arguments:=0)> Class FGetDate : Inherits Fn
    Protected Overrides Function F(a() As Object) As Object
        Return Fmt(Now)
    End Function
End Class
<SqliteFunction(Name:="tsql_dt", Arguments:=1)> Class FDt : Inherits Fn
    Protected Overrides Function F(a() As Object) As Object
        Dim d = If(TypeOf a(0) Is String, ToDate(a(0)), Nothing)
        Return If(d Is Nothing, a(0), Fmt(d.Value))
    End Function
End Class
<SqliteFunction(Name:="tsql_convert", Arguments:=3)> Class FConvert : Inherits Fn
    Protected Overrides Function F(a() As Object) As Object
        Return ConvertTo(CStr(a(0)), a(1), a(2))
    End Function
End Class
<SqliteFunction(Name:="tsql_add", Arguments:=2)> Class FAdd : Inherits Fn
    Protected Overrides Function F(a() As Object) As Object
        Return Plus(a(0), a(1))
    End Function
End Class
<SqliteFunction(Name:="tsql_sub", Arguments:=2)> Class FSub : Inherits Fn
    Protected Overrides Function F(a() As Object) As Object
        Return Plus(a(0), a(1), -1)
    End Function
End Class
<SqliteFunction(Name:="dateadd", Arguments:=3)> Class FDateAdd : Inherits Fn
    Protected Overrides Function F(a() As Object) As Object
        Return DateAdd(a(0), a(1), a(2))
    End Function
End Class
<SqliteFunction(Name:="datediff", Arguments:=3)> Class FDateDiff : Inherits Fn
    Protected Overrides Function F(a() As Object) As Object
        Return DateDiff(a(0), a(1), a(2))
    End Function
End Class
<SqliteFunction(Name:="datepart", Arguments:=2)> Class FDatePart : Inherits Fn
    Protected Overrides Function F(a() As Object) As Object
        Return DatePart(a(0), a(1))
    End Function
End Class
<SqliteFunction(Name:="datename", Arguments:=2)> Class FDateName : Inherits Fn
    Protected Overrides Function F(a() As Object) As Object
        Return DateName(a(0), a(1))
    End Function
End Class
<SqliteFunction(Name:="year", Arguments:=1)> Class FYear : Inherits Fn
    Protected Overrides Function F(a() As Object) As Object
        Return DatePart("yy", a(0))
    End Function
End Class
<SqliteFunction(Name:="month", Arguments:=1)> Class FMonth : Inherits Fn
    Protected Overrides Function F(a() As Object) As Object
        Return DatePart("mm", a(0))
    End Function
End Class
<SqliteFunction(Name:="day", Arguments:=1)> Class FDay : Inherits Fn
    Protected Overrides Function F(a() As Object) As Object
        Return DatePart("dd", a(0))
    End Function
End Class
<SqliteFunction(Name:="len", Arguments:=1)> Class FLen : Inherits Fn
    Protected Overrides Function F(a() As Object) As Object
        Return If(Nul(a(0)), Nothing, CObj(CLng(Txt(a(0)).TrimEnd(" "c).Length)))
    End Function
End Class
<SqliteFunction(Name:="tsql_left", Arguments:=2)> Class FLeft : Inherits Fn
    Protected Overrides Function F(a() As Object) As Object
        If Nul(a(0)) Then Return Nothing
        ' A negative length is clamped to zero and gives an empty string. SQL Server's LEFT
        ' rejects a negative length with an error.
        Dim s = Txt(a(0)), n = Math.Max(0, CInt(Num(a(1))))
        Return s.Substring(0, Math.Min(n, s.Length))
    End Function
End Class
<SqliteFunction(Name:="tsql_right", Arguments:=2)> Class FRight : Inherits Fn
    Protected Overrides Function F(a() As Object) As Object
        If Nul(a(0)) Then Return Nothing
        ' The same clamping applies here, where SQL Server's RIGHT raises an error for a negative
        ' length.
        Dim s = Txt(a(0)), n = Math.Min(Math.Max(0, CInt(Num(a(1)))), s.Length)
        Return s.Substring(s.Length - n)
    End Function
End Class
<SqliteFunction(Name:="charindex", Arguments:=-1)> Class FCharIndex : Inherits Fn
    Protected Overrides Function F(a() As Object) As Object
        If Nul(a(0)) OrElse Nul(a(1)) Then Return Nothing
        Dim st = If(a.Length > 2, Math.Max(1, CInt(Num(a(2)))), 1), s = Txt(a(1))
        If st > s.Length Then Return 0L
        Return CLng(s.IndexOf(Txt(a(0)), st - 1, StringComparison.OrdinalIgnoreCase) + 1)
    End Function
End Class
<SqliteFunction(Name:="replicate", Arguments:=2)> Class FReplicate : Inherits Fn
    Protected Overrides Function F(a() As Object) As Object
        If Nul(a(0)) Then Return Nothing
        ' A negative count gives an empty string. REPLICATE in SQL Server returns NULL.
        Return String.Concat(Enumerable.Repeat(Txt(a(0)), Math.Max(0, CInt(Num(a(1))))))
    End Function
End Class
<SqliteFunction(Name:="space", Arguments:=1)> Class FSpace : Inherits Fn
    Protected Overrides Function F(a() As Object) As Object
        ' A negative count gives an empty string. SPACE in SQL Server returns NULL.
        Return New String(" "c, Math.Max(0, CInt(Num(a(0)))))
    End Function
End Class
<SqliteFunction(Name:="str", Arguments:=-1)> Class FStr : Inherits Fn
    Protected Overrides Function F(a() As Object) As Object
        Return StrFn(a)
    End Function
End Class
<SqliteFunction(Name:="round", Arguments:=-1)> Class FRound : Inherits Fn
    Protected Overrides Function F(a() As Object) As Object
        Return RoundFn(a)
    End Function
End Class
<SqliteFunction(Name:="tsql_type", Arguments:=1)> Class FType : Inherits Fn
    Protected Overrides Function F(a() As Object) As Object
        Return TypeName(a(0))
    End Function
End Class
<SqliteFunction(Name:="tsql_typearg", Arguments:=2)> Class FTypeArg : Inherits Fn
    Protected Overrides Function F(a() As Object) As Object
        Return TypeArg(a(0), CInt(Num(a(1))))
    End Function
End Class
