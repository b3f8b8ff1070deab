' Tests of the SQL Server stand-in through System.Data.SqlClient: the protocol steps and the T-SQL the jobs rest on.
Imports System.Data
Imports System.Data.SqlClient
Imports System.IO
Imports Xunit

Public Class SqlStandInFixture
    Implements IDisposable
    Friend ReadOnly Server As New SqlStandIn()
    Public Sub Dispose() Implements IDisposable.Dispose
        Server.Dispose()
    End Sub
End Class

Public Class SqlServerStandInTests
    Implements IClassFixture(Of SqlStandInFixture)
    ReadOnly S As SqlStandIn

    Public Sub New(f As SqlStandInFixture)
        S = f.Server
    End Sub

    ' A fresh database with the given statements run in it.
    Function Db(name As String, ParamArray sql() As String) As SqlConnection
        S.Open("master", "CREATE DATABASE " & name).Dispose()
        Return S.Open(name, sql)
    End Function

    Shared Function Table(c As SqlConnection, sql As String) As DataTable
        Dim t As New DataTable
        Using a As New SqlDataAdapter(sql, c)
            a.Fill(t)
        End Using
        Return t
    End Function

    Shared Function One(c As SqlConnection, sql As String) As Object
        Using k As New SqlCommand(sql, c)
            Return k.ExecuteScalar()
        End Using
    End Function

    Shared Function Fails(c As SqlConnection, sql As String) As Integer
        Return Assert.Throws(Of SqlException)(Function() One(c, sql)).Number
    End Function

    <Fact>
    Public Sub Protocol_LoginBatchesTypedColumnsAndRowCounts()
        Using c = S.Open("master")
            Assert.True(Math.Abs((CDate(One(c, "select getdate() CurDate")) - Now).TotalMinutes) < 1)
        End Using
        Using c = Db("P1", "create table Operator(Oper_Code int, OperName varchar(50), Salary numeric(15,2), Rate float, Lok bit, JDate datetime)")
            Assert.Equal("P1", c.Database)
            Dim k As New SqlCommand("insert into Operator values (1,'RAMU',12500.50,1.5,1,'01/Apr/2026 09:30:00') insert into Operator values (2,'SOMU',NULL,NULL,0,NULL)", c)
            Assert.Equal(2, k.ExecuteNonQuery())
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
            Assert.Equal({GetType(Integer), GetType(String), GetType(Decimal), GetType(Double), GetType(Boolean), GetType(Date)}, t.Columns.Cast(Of DataColumn).Select(Function(x) x.DataType).ToArray())
            Assert.Equal(1, New SqlCommand("update Operator set Rate = 2 where OperName = 'somu'", c).ExecuteNonQuery())
        End Using
        Assert.Equal(18456, Assert.Throws(Of SqlException)(Sub() Call New SqlConnection(S.ConnectionString().Replace("Password=sa", "Password=x")).Open()).Number)
        Assert.Equal(4060, Assert.Throws(Of SqlException)(Sub() Call New SqlConnection(S.ConnectionString("NoSuchDb") & ";ConnectRetryCount=0").Open()).Number)
    End Sub

    <Fact>
    Public Sub Errors_ComeBackWithSqlServerNumbersAndTheConnectionStaysUsable()
        Using c = Db("P2", "create table Code(Code int, Name varchar(20))")
            Assert.Equal(208, Fails(c, "select * from NoTable"))
            Assert.Equal(207, Fails(c, "select NoColumn from Code"))
            Assert.Equal(102, Fails(c, "selec * from Code"))
            Assert.Equal(2714, Fails(c, "create table Code(x int)"))
            Assert.Equal(3701, Fails(c, "drop table NoTable"))
            Assert.Equal(208, Fails(c, "insert into Code values (1,'a') select * from NoTable insert into Code values (2,'b')"))
            Assert.Equal(1, One(c, "select count(*) from Code"))
        End Using
    End Sub

    <Fact>
    Public Sub Parameters_TransactionsAndOtherDatabases()
        Using c = Db("P3", "create table Pay(Id int, Amount decimal(15,2), Name nvarchar(40), PDate smalldatetime, Flag bit, Note varchar(10))")
            Dim k As New SqlCommand("insert into Pay values (@id, @amt, @name, @dt, @flag, @note)", c)
            k.Parameters.AddWithValue("@id", 7) : k.Parameters.AddWithValue("@amt", 10.25D) : k.Parameters.AddWithValue("@name", "Ünïcode")
            k.Parameters.AddWithValue("@dt", New Date(2026, 5, 2)) : k.Parameters.AddWithValue("@flag", True) : k.Parameters.AddWithValue("@note", DBNull.Value)
            Assert.Equal(1, k.ExecuteNonQuery())
            Dim q As New SqlCommand("select Amount, Name, Flag, Note from Pay where Id = @ID and PDate = @d and Name like @n", c)
            q.Parameters.AddWithValue("@ID", 7) : q.Parameters.AddWithValue("@d", "02/05/2026") : q.Parameters.AddWithValue("@n", "Ünï%")
            Using r = q.ExecuteReader()
                Assert.True(r.Read())
                Assert.Equal(10.25D, r.GetDecimal(0)) : Assert.Equal("Ünïcode", r.GetString(1)) : Assert.True(r.GetBoolean(2)) : Assert.True(r.IsDBNull(3))
            End Using
            Dim tr = c.BeginTransaction()
            Dim ins As New SqlCommand("insert into Pay(Id) values (8)", c, tr)
            ins.ExecuteNonQuery()
            Assert.Equal(2, New SqlCommand("select count(*) from Pay", c, tr).ExecuteScalar())
            tr.Rollback()
            Assert.Equal(1, One(c, "select count(*) from Pay"))
            tr = c.BeginTransaction()
            ins.Transaction = tr : ins.ExecuteNonQuery()
            Using m = S.Open("master")
                Assert.Equal(1, New SqlCommand("update P3.dbo.Pay set Note = 'other' where Id = 7", m).ExecuteNonQuery())
                Assert.Equal(2, One(m, "select count(*) from P3..Pay"))
                Call New SqlCommand("use P3", m).ExecuteNonQuery()
                Assert.Equal("P3", m.Database)
            End Using
            tr.Commit()
            Assert.Equal("other|8", One(c, "select max(Note) + '|' + convert(varchar, max(Id)) from Pay"))
        End Using
    End Sub
End Class
