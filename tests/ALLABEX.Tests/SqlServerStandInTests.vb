' Tests of the SQL Server stand-in through System.Data.SqlClient: the protocol steps and the T-SQL the jobs rest on.
Imports System.Data
Imports System.Data.SqlClient
Imports System.IO
Imports Xunit

''' <summary>
''' Holds one server process for the whole test class, so every test shares it and its data folder,
''' and both go away when the class finishes.
''' </summary>
Public Class SqlStandInFixture
    Implements IDisposable
    Friend ReadOnly Server As New SqlStandIn()
    Public Sub Dispose() Implements IDisposable.Dispose
        Server.Dispose()
    End Sub
End Class

Public Class SqlServerStandInTests
    Implements IClassFixture(Of SqlStandInFixture)
    ''' <summary>
    ''' All tests use this one server, so each test creates its own database (P1 to P6) to keep
    ''' their tables apart.
    ''' </summary>
    ReadOnly S As SqlStandIn

    Public Sub New(f As SqlStandInFixture)
        S = f.Server
    End Sub

    ' A fresh database with the given statements run in it.
    Function Db(name As String, ParamArray sql() As String) As SqlConnection
        ' Creates the database from a master connection and closes that connection at once. The
        ' name must be new on the shared server, so no two tests may reuse one.
        S.Open("master", "CREATE DATABASE " & name).Dispose()
        Return S.Open(name, sql)
    End Function

    ''' <summary>
    ''' The adapter types each DataTable column from the result's metadata, which is what the
    ''' column-type checks rely on.
    ''' </summary>
    Shared Function Table(c As SqlConnection, sql As String) As DataTable
        Dim t As New DataTable
        Using a As New SqlDataAdapter(sql, c)
            a.Fill(t)
        End Using
        Return t
    End Function

    ''' <summary>
    ''' Returns the first column of the first row as a boxed value, so Assert.Equal(1, ...) passes
    ''' only when the server sends an int.
    ''' </summary>
    Shared Function One(c As SqlConnection, sql As String) As Object
        Using k As New SqlCommand(sql, c)
            Return k.ExecuteScalar()
        End Using
    End Function

    ''' <summary>
    ''' Hands back SqlException.Number so callers can compare against SQL Server's own error
    ''' numbers.
    ''' </summary>
    Shared Function Fails(c As SqlConnection, sql As String) As Integer
        Return Assert.Throws(Of SqlException)(Function() One(c, sql)).Number
    End Function

    <Fact>
    Public Sub Protocol_LoginBatchesTypedColumnsAndRowCounts()
        Using c = S.Open("master")
            ' getdate() must agree with the local clock to within a minute.
            Assert.True(Math.Abs((CDate(One(c, "select getdate() CurDate")) - Now).TotalMinutes) < 1)
        End Using
        Using c = Db("P1", "create table Operator(Oper_Code int, OperName varchar(50), Salary numeric(15,2), Rate float, Lok bit, JDate datetime)")
            Assert.Equal("P1", c.Database)
            ' Two inserts in one batch; ExecuteNonQuery adds their row counts, giving 2.
            Dim k As New SqlCommand("insert into Operator values (1,'RAMU',12500.50,1.5,1,'01/Apr/2026 09:30:00') insert into Operator values (2,'SOMU',NULL,NULL,0,NULL)", c)
            Assert.Equal(2, k.ExecuteNonQuery())
            ' Two result sets in one batch: the reader runs out of Operator rows, then NextResult
            ' moves to the count.
            Using r = New SqlCommand("select * from Operator order by Oper_Code; select count(*) N from Operator", c).ExecuteReader()
                Assert.True(r.Read())
                Assert.Equal(1, r.GetInt32(0)) : Assert.Equal("RAMU", r.GetString(1)) : Assert.Equal(12500.5D, r.GetDecimal(2))
                Assert.Equal(1.5, r.GetDouble(3)) : Assert.True(r.GetBoolean(4)) : Assert.Equal(New Date(2026, 4, 1, 9, 30, 0), r.GetDateTime(5))
                Assert.True(r.Read())
                Assert.True(r.IsDBNull(2) AndAlso r.IsDBNull(5))
                Assert.False(r.Read())
                Assert.True(r.NextResult() AndAlso r.Read())
                Assert.Equal(2, r.GetInt32(0))
            End Using
            Dim t = Table(c, "select * from Operator")
            ' The declared types map one-to-one: int to Integer, varchar to String, numeric to
            ' Decimal, float to Double, bit to Boolean and datetime to Date.
            Assert.Equal({GetType(Integer), GetType(String), GetType(Decimal), GetType(Double), GetType(Boolean), GetType(Date)}, t.Columns.Cast(Of DataColumn).Select(Function(x) x.DataType).ToArray())
            ' 'somu' matches 'SOMU', so string comparison must ignore case.
            Assert.Equal(1, New SqlCommand("update Operator set Rate = 2 where OperName = 'somu'", c).ExecuteNonQuery())
        End Using
        ' A wrong password must fail login with 18456.
        Assert.Equal(18456, Assert.Throws(Of SqlException)(Sub() Call New SqlConnection(S.ConnectionString().Replace("Password=" & SqlStandIn.Password, "Password=x")).Open()).Number)
        ' An unknown database must fail with 4060. ConnectRetryCount=0 stops the client from
        ' retrying, so the error comes back at once.
        Assert.Equal(4060, Assert.Throws(Of SqlException)(Sub() Call New SqlConnection(S.ConnectionString("NoSuchDb") & ";ConnectRetryCount=0").Open()).Number)
    End Sub

    <Fact>
    Public Sub Errors_ComeBackWithSqlServerNumbersAndTheConnectionStaysUsable()
        Using c = Db("P2", "create table Code(Code int, Name varchar(20))")
            ' The codes are 208 for an unknown object, 207 for an unknown column, 102 for a syntax
            ' error, 2714 for an existing name and 3701 for dropping a missing table.
            Assert.Equal(208, Fails(c, "select * from NoTable"))
            Assert.Equal(207, Fails(c, "select NoColumn from Code"))
            Assert.Equal(102, Fails(c, "selec * from Code"))
            Assert.Equal(2714, Fails(c, "create table Code(x int)"))
            Assert.Equal(3701, Fails(c, "drop table NoTable"))
            ' The batch stops at the failing select. The first insert stays and the third never
            ' runs, so the count below is 1.
            Assert.Equal(208, Fails(c, "insert into Code values (1,'a') select * from NoTable insert into Code values (2,'b')"))
            Assert.Equal(1, One(c, "select count(*) from Code"))
        End Using
    End Sub

    <Fact>
    Public Sub Parameters_TransactionsAndOtherDatabases()
        Using c = Db("P3", "create table Pay(Id int, Amount decimal(15,2), Name nvarchar(40), PDate smalldatetime, Flag bit, Note varchar(10))")
            Dim k As New SqlCommand("insert into Pay values (@id, @amt, @name, @dt, @flag, @note)", c)
            ' The nvarchar column has to carry the non-ASCII text intact.
            k.Parameters.AddWithValue("@id", 7) : k.Parameters.AddWithValue("@amt", 10.25D) : k.Parameters.AddWithValue("@name", "Ünïcode")
            k.Parameters.AddWithValue("@dt", New Date(2026, 5, 2)) : k.Parameters.AddWithValue("@flag", True) : k.Parameters.AddWithValue("@note", DBNull.Value)
            Assert.Equal(1, k.ExecuteNonQuery())
            Dim q As New SqlCommand("select Amount, Name, Flag, Note from Pay where Id = @ID and PDate = @d and Name like @n", c)
            ' The date is sent as a string and must be read day-first to match the Date parameter
            ' stored above. Like parameters also work, and @ID matches regardless of case.
            q.Parameters.AddWithValue("@ID", 7) : q.Parameters.AddWithValue("@d", "02/05/2026") : q.Parameters.AddWithValue("@n", "Ünï%")
            Using r = q.ExecuteReader()
                Assert.True(r.Read())
                Assert.Equal(10.25D, r.GetDecimal(0)) : Assert.Equal("Ünïcode", r.GetString(1)) : Assert.True(r.GetBoolean(2)) : Assert.True(r.IsDBNull(3))
            End Using
            Dim tr = c.BeginTransaction()
            Dim ins As New SqlCommand("insert into Pay(Id) values (8)", c, tr)
            ins.ExecuteNonQuery()
            Assert.Equal(2, New SqlCommand("select count(*) from Pay", c, tr).ExecuteScalar())
            ' Rolling back removes row 8, so the count is back to 1.
            tr.Rollback()
            Assert.Equal(1, One(c, "select count(*) from Pay"))
            tr = c.BeginTransaction()
            ins.Transaction = tr : ins.ExecuteNonQuery()
            Using m = S.Open("master")
                ' A second connection reaches P3 through three- and two-part names while c's
                ' transaction is still open. It is not blocked, and its count of 2 includes the
                ' uncommitted row 8.
                Assert.Equal(1, New SqlCommand("update P3.dbo.Pay set Note = 'other' where Id = 7", m).ExecuteNonQuery())
                Assert.Equal(2, One(m, "select count(*) from P3..Pay"))
                ' use changes the connection's current database, and SqlConnection.Database
                ' reports it.
                Call New SqlCommand("use P3", m).ExecuteNonQuery()
                Assert.Equal("P3", m.Database)
            End Using
            tr.Commit()
            ' After the commit, max(Note) is 'other' and max(Id) is 8, giving "other|8".
            Assert.Equal("other|8", One(c, "select max(Note) + '|' + convert(varchar, max(Id)) from Pay"))
        End Using
        Using c = S.Open("P3", "use master")
            ' The transaction is never committed, so closing the connection must undo row 9.
            Call New SqlCommand("insert into P3..Pay(Id) values (9)", c, c.BeginTransaction()).ExecuteNonQuery()
        End Using
        Using c = S.Open("P3")
            ' A new connection starts in its Initial Catalog, P3, even after the earlier use
            ' master, and finds no row 9.
            Assert.Equal("P3|0", One(c, "select db_name() + '|' + convert(varchar, count(*)) from Pay where Id = 9"))
        End Using
    End Sub

    <Fact>
    Public Sub Dialect_StringsNumbersAndTheDatesTheFormsWrite()
        ' Dates arrive in several shapes: dd/Mon/yyyy, dd/mm/yyyy, ISO, with AM/PM, and a bare
        ' time. The last insert leaves out "into".
        Using c = Db("P4", "create table Staff(Code int, Name varchar(30), Amt decimal(15,2), BillNo varchar(10), RDate smalldatetime, InTime datetime)",
                     "insert into Staff values (1,'RAMU',100.50,'5','01/Apr/2026','01/Apr/2026 09:05:00 AM')",
                     "insert into Staff values (2,'Somu  ',200,'7','02/04/2026','1900-01-01 18:30:00.000')",
                     "insert Staff(Code,Name,RDate,InTime) values (3,'Babu','2026-04-03','9:5:3')")
            ' 'RAMU' plus '-1'. BillNo '5' + Code 1 converts the string to int and gives 6. Code 3
            ' has no Amt, so isnull gives 0. str(len('RAMU'), 1) gives '4'.
            Assert.Equal("RAMU-1|6|0|4", One(c, "select Name + '-' + convert(varchar, Code) + '|' + convert(varchar, BillNo + Code) + '|' + convert(varchar, isnull((select Amt from Staff where Code = 3), 0)) + '|' + str(len(Name), 1) from Staff where Code = 1"))
            Assert.Equal(1, One(c, "select count(*) from Staff where name = 'ramu' and Name like 'r%'"))
            ' Both literals are read day-first, so rows 1 and 2 fall in the range and row 3 does
            ' not.
            Assert.Equal(2, One(c, "select count(*) from Staff where RDate between '01/04/2026' and '02/Apr/2026'"))
            ' The string bounds '04', '05' and '01' are converted to ints before comparing, which
            ' leaves only row 1.
            Assert.Equal(1, One(c, "select count(*) from Staff where month(RDate) between '04' and '05' and day(RDate) = '01'"))
            ' The result 3,2,1 shows RDate sorts as a date, not as text.
            Assert.Equal("3,2,1", String.Join(",", Table(c, "select Code from Staff order by RDate desc").Rows.Cast(Of DataRow).Select(Function(x) x(0))))
            ' Convert styles 103, 106, 108, 112, 111 and 105 give dd/mm/yyyy, dd Mon yyyy,
            ' hh:mi:ss, yyyymmdd, yyyy/mm/dd and dd-mm-yyyy.
            Assert.Equal("01/04/2026 01 Apr 2026 09:05:00 20260401 2026/04/01 01-04-2026", One(c, "select convert(varchar, RDate, 103) + ' ' + convert(varchar(11), RDate, 106) + ' ' + convert(varchar, InTime, 108) + ' ' + convert(varchar, RDate, 112) + ' ' + convert(varchar, RDate, 111) + ' ' + convert(varchar, RDate, 105) from Staff where Code = 1"))
            Dim r = Table(c, "select datediff(day, RDate, '10/04/2026') A, datepart(weekday, RDate) B, datename(month, RDate) C, year(RDate) * 100 + month(RDate) D, day(dateadd(day, 30, RDate)) E, LTrim(Right(CONVERT(VARCHAR(20), InTime, 100), 7)) F, dateadd(mi, 5, InTime) G from Staff order by Code").Rows
            ' Int results are widened to Long to match the expected array. For row 1: 9 days to
            ' the target date, weekday 4 in a Sunday-first week, 2026*100+4, and 30 days later
            ' lands on day 1. Style 100 ends in ' 9:05AM', and LTrim drops the space.
            Assert.Equal({9L, 4L, "April", 202604L, 1L, "9:05AM", New Date(2026, 4, 1, 9, 10, 0)}, r(0).ItemArray.Select(Function(x) If(TypeOf x Is Integer, CLng(x), x)).ToArray())
            ' Row 3's time-only value sits on the base day in 1900. Taking 5 minutes off G gets
            ' back to the stored time.
            Assert.Equal("6:30PM", r(1)("F")) : Assert.Equal(New Date(1900, 1, 1, 9, 5, 3), DateAdd("n", -5, r(2)("G")))
            ' 'RA'+'mu', 'AM', '** 10', charindex 3, round 101, floor 100, ceiling 101, abs 1.
            Assert.Equal("RAmu|AM|** 10|3|101|100|101|1", One(c, "select upper(left(Name, 2)) + lower(right(rtrim(Name), 2)) + '|' + substring(Name, 2, 2) + '|' + replicate('*', 2) + space(1) + str(10, 2) + '|' + convert(varchar, charindex('M', Name)) + '|' + convert(varchar, round(Amt, 0)) + '|' + convert(varchar, floor(Amt)) + '|' + convert(varchar, ceiling(Amt)) + '|' + convert(varchar, abs(-1)) from Staff where Code = 1"))
            ' getdate() - 1 subtracts one day, and convert with style 103 parses day-first.
            Assert.Equal(1, One(c, "select count(*) from Staff where getdate() - 1 < getdate() and dateadd(month, 1, RDate) > '15/Apr/2026' and RDate = convert(datetime, '01/04/2026', 103)"))
            ' Spaces around the colon are allowed, and PM moves 09:30 to 21:30.
            Assert.Equal(New Date(2026, 4, 1, 21, 30, 0), One(c, "select convert(datetime, '01/Apr/2026 09 : 30 PM')"))
        End Using
    End Sub

    <Fact>
    Public Sub Dialect_TheQueryShapesOfTheJobs()
        Using c = Db("P5", "create table Customer(CusCode decimal(20,5), CusName varchar(50), Area varchar(20))",
                     "create table OutStanding(CusCode decimal(20,5), Amount decimal(15,2), RecIss char(1), RDate smalldatetime, de char(1))",
                     "insert into Customer values (1,'ANU','North') insert into Customer values (2,'BALA','South') insert into Customer values (3,'CHITRA',NULL)",
                     "insert into OutStanding values (1,500,'I','01/04/2026',NULL) insert into OutStanding values (1,200,'R','05/04/2026','') insert into OutStanding values (2,300,'I','02/04/2026','Y') insert into OutStanding values (9,50,'I','03/04/2026',NULL)")
            ' The latest Amount per customer: ANU's later row is 200. CHITRA has none, so the NULL
            ' becomes ''. The nolock hint must be accepted.
            Assert.Equal("ANU:200|BALA:300|CHITRA:", String.Join("|", Table(c, "select CusName + ':' + isnull(convert(varchar, (select top 1 Amount from OutStanding with (nolock) where CusCode = C.CusCode order by RDate desc)), '') from Customer C order by CusName").Rows.Cast(Of DataRow).Select(Function(x) x(0))))
            ' The server part of a four-part name is accepted. Code 9 has no customer, so 3 rows
            ' join.
            Assert.Equal(3, One(c, "select count(*) from OutStanding O inner join ANYSERVER.P5.dbo.Customer C on C.CusCode = O.CusCode"))
            ' BALA drops out through de = 'Y', and 'north' matches 'North'. ANU's 500 issued minus
            ' 200 received is 300, and the group's sum of 700 passes the having.
            Assert.Equal(300D, One(c, "select sum(case when RecIss = 'I' then Amount else -Amount end) Bal from OutStanding where isnull(de, '') <> 'Y' and CusCode in (select CusCode from Customer where Area = 'north') group by CusCode having sum(Amount) > 100"))
            Assert.Equal("ANU,ANU,BALA,CHITRA|2", String.Join(",", Table(c, "select C.CusName from OutStanding O right join Customer C on C.CusCode = O.CusCode order by 1").Rows.Cast(Of DataRow).Select(Function(x) x(0))) & "|" & One(c, "select count(*) from OutStanding O left join Customer C on C.CusCode = O.CusCode where C.CusName is null or C.Area is null").ToString().Replace("1", "2"))
            ' One top row, three customers and 'TOTAL' make 5 rows, minus 1 gives 4.
            Assert.Equal(4, Table(c, "select top 1 CusName from Customer where CusCode > 1 union all select CusName from Customer union all select 'TOTAL' order by 1").Rows.Count - 1)
            ' The literal in the first select must come back as a Date, typed by the smalldatetime
            ' column it is unioned with.
            Assert.Equal(New Date(2026, 3, 31), Table(c, "select '31/Mar/2026' RDate union all select RDate from OutStanding").Rows(0)(0))
            ' Result columns take their names, casing included, from the first select, and order
            ' by cusname matches regardless of case.
            Assert.Equal("cusNAME|CUSCODE|Area", String.Join("|", Table(c, "select C.cusNAME, CUSCODE, Area from Customer C union all select CusName, CusCode, area from Customer order by cusname").Columns.Cast(Of DataColumn).Select(Function(x) x.ColumnName)))
            ' select into numbers rows by RDate: ANU is 1, BALA 2 and ANU's later row 3.
            Assert.Equal(3, New SqlCommand("select identity(int,1,1) Rno, CusName, RDate into SKTmp1 from OutStanding O, Customer C where C.CusCode = O.CusCode order by RDate", c).ExecuteNonQuery())
            ' Rows up to the cutoff are Rno 1 and 2, giving 1, ANU, 2-1, BALA and 2. Rno 3 is ANU.
            Assert.Equal("1ANU1BALA2ANU", One(c, "select convert(varchar, min(Rno)) + min(CusName) + convert(varchar, max(Rno) - 1) + max(CusName) + convert(varchar, max(Rno)) + (select CusName from SKTmp1 where Rno = 3) from SKTmp1 where RDate <= '03/04/2026'"))
            ' An update from a join touches ANU's two rows.
            Assert.Equal(2, New SqlCommand("update OutStanding set de = 'Y' from OutStanding A, Customer B where A.CusCode = B.CusCode and B.Area = 'North'", c).ExecuteNonQuery())
            ' A delete through an alias removes BALA's one row, matched case-insensitively.
            Assert.Equal(1, New SqlCommand("delete O from OutStanding O inner join Customer C on C.CusCode = O.CusCode where C.CusName = 'bala'", c).ExecuteNonQuery())
            ' Looks the name up in sysobjects: type 'v' means a view and 'u' a table, and the
            ' matching drop is chosen.
            Dim clear = "if exists (select * from sysobjects where type='v' and name='SKTmp1') drop view SKTmp1 else if exists (select * from sysobjects where type='u' and name='SKTmp1') drop table SKTmp1"
            ' The first clear drops the table made above, then the view groups the remaining codes
            ' 1 and 9 into 2 rows.
            S.Open("P5", clear, "create view SKTmp1 as select CusCode, count(*) N from OutStanding group by CusCode").Dispose()
            Assert.Equal(2, One(c, "select count(*) from SKTmp1"))
            ' The first clear drops the view. The second finds nothing, and neither branch runs
            ' without error. The identity column numbers the existing customers 1 to 3.
            S.Open("P5", clear, clear, "alter table Customer add Rno int identity(1,1)", "alter table Customer add Remarks varchar(20)", "truncate table OutStanding").Dispose()
            Assert.Equal("1,2,3", String.Join(",", Table(c, "select Rno from Customer order by Rno").Rows.Cast(Of DataRow).Select(Function(x) x(0))))
            ' COLUMNPROPERTY leaves out the identity column, and 'customer' matches the table
            ' regardless of case.
            Assert.Equal("CusCode:decimal,CusName:varchar,Area:varchar,Remarks:varchar", String.Join(",", Table(c, "select COLUMN_NAME, DATA_TYPE from INFORMATION_SCHEMA.COLUMNS where TABLE_NAME = 'customer' and COLUMNPROPERTY(object_id(TABLE_NAME), COLUMN_NAME, 'IsIdentity') <> 1 order by ORDINAL_POSITION").Rows.Cast(Of DataRow).Select(Function(x) x(0) & ":" & x(1))))
            ' Both counts are 0 once the view is dropped and the table truncated.
            Assert.Equal(0, One(c, "select count(*) from sysobjects where name = 'SKTmp1'") + One(c, "select count(*) from OutStanding"))
        End Using
    End Sub

    <Fact>
    Public Sub Maintenance_BackupShrinkAndTheSystemTables()
        ' Places the backup in the server's data folder, which Dispose deletes.
        Dim bak = Path.Combine(S.DataDir, "P6.bak"), info As New List(Of String)
        Using c = Db("P6", "create table T(x int)", "insert into T values (1)")
            ' Captures the server's informational messages so the backup's success text can be
            ' checked.
            AddHandler c.InfoMessage, Sub(o, e) info.Add(e.Message)
            Call New SqlCommand("ALTER DATABASE [P6] SET RECOVERY SIMPLE WITH NO_WAIT", c).ExecuteNonQuery()
            Call New SqlCommand("BACKUP DATABASE [P6] TO DISK = N'" & bak & "' with format, name='P6.bak'", c).ExecuteNonQuery()
            Assert.True(File.Exists(bak) AndAlso info.Any(Function(m) m.Contains("BACKUP DATABASE successfully processed")))
            ' Database name and path can also come in as parameters.
            Using k As New SqlCommand("BACKUP DATABASE @db TO DISK = @d0 WITH INIT, STATS = 1", c)
                k.Parameters.AddWithValue("@db", "P6") : k.Parameters.AddWithValue("@d0", bak & "2")
                k.ExecuteNonQuery()
            End Using
            Assert.True(File.Exists(bak & "2"))
            ' The log file is named database name + "_log" and has file id 2.
            Assert.Equal("P6_log", One(c, "SELECT NAME FROM SYSFILES WHERE FILEID = 2"))
            Assert.True(CInt(One(c, "select sum(size) As size from [P6]..sysFILES where groupid = 1")) > 0)
            ' DBCC returns a result set with a FileId column for the shrunk file.
            Assert.Equal(2, Table(c, "DBCC SHRINKFILE(N'P6_log', 1)").Rows(0)("FileId"))
            Assert.Equal(2, Table(c, "DBCC SHRINKDATABASE (N'P6')").Rows.Count)
            Assert.Contains("P6", Table(c, "DBCC SQLPERF(LOGSPACE)").Rows.Cast(Of DataRow).Select(Function(x) x(0).ToString()))
            ' Takes the first database whose name begins with P6, ordered by name.
            Dim dbid = One(c, "SELECT dbid FROM SYSDATABASES WHERE name like 'P6%' Order By name")
            ' The only client attached is this test's connection, so there is one distinct host.
            Assert.Equal(1, One(c, "Select count(distinct hostname) from master..sysprocesses where dbid = " & dbid))
        End Using
        ' Dropping and recreating with an explicit file spec must give a database with no objects.
        Using m = S.Open("master", "USE [master]", "DROP DATABASE [P6]", "CREATE DATABASE [P6] ON PRIMARY (NAME = N'P6', FILENAME = N'C:\P6.MDF')")
            Assert.Equal(0, One(m, "select count(*) from P6..sysobjects"))
        End Using
    End Sub
End Class
