' The OleDb, ADODB and Excel.Application stand-ins (stubs/) as the program calls them: FrmSalaryFile's sheet,
' FrmAttendance's device .mdb, the GIRIS cash-counter numbering of FrmAdd and the grids' Excel export.
Option Strict Off
Imports System.IO
Imports Mono.Data.Sqlite
Imports NPOI.HSSF.UserModel
Imports Xunit

''' <summary>
''' xUnit builds a new instance for each test and disposes it afterwards, so each test gets its own
''' empty folder.
''' </summary>
Public Class OleDbStandInTests
    Implements IDisposable
    ''' <summary>
    ''' The "N" format gives 32 hex digits with no dashes, so each folder name is unique.
    ''' </summary>
    Private ReadOnly Dir As String = Path.Combine(Path.GetTempPath(), "oledb" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        Directory.CreateDirectory(Dir)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The recursive delete removes every file a test made.
        Directory.Delete(Dir, True)
    End Sub

    ' The program's OleDb classes have the framework's full names, so the test reaches them through its assembly.
    Private Shared Function OleDb(ByVal Name As String, ParamArray Args() As Object) As Object
        ' The type is looked up by name in the assembly that holds ADODB.Connection, so the
        ' program's classes are used rather than the framework's. The late binding allowed by
        ' Option Strict Off lets calls like Fill compile on the returned Object.
        Return Activator.CreateInstance(GetType(ADODB.Connection).Assembly.GetType("System.Data.OleDb." & Name), Args)
    End Function

    ' The stand-in file of an .mdb, made as stubs/OleDb/README.md says; the program sees it by a Windows path.
    Private Function Mdb(ByVal Name As String, ByVal Sql As String) As String
        ' The file on disk uses the lowercased name. The returned path keeps the given case and
        ' uses backslashes: "ATTEND.MDB" is stored as attend.mdb but returned as ...\ATTEND.MDB.
        Using C As New SqliteConnection("Data Source=" & Path.Combine(Dir, Name.ToLower))
            C.Open()
            Using Cmd As New SqliteCommand(Sql, C)
                ' The whole script, with its several semicolon-separated statements, goes through
                ' this one ExecuteNonQuery.
                Cmd.ExecuteNonQuery()
            End Using
        End Using
        Return Path.Combine(Dir, Name).Replace("/", "\")
    End Function

    Private Function Xls() As String
        Dim Book As New HSSFWorkbook, Sheet = Book.CreateSheet("Sheet1")
        Dim Rows = {New Object() {"Code", "Name", "Net"}, New Object() {"E1", "Ravi", 12500.5}, New Object() {"E2", "Mala", 9800.0}}
        For R = 0 To 2
            Dim Row = Sheet.CreateRow(R)
            For C = 0 To 2
                ' Doubles become numeric cells, so Net reads back as a Double, not as text.
                If TypeOf Rows(R)(C) Is Double Then Row.CreateCell(C).SetCellValue(CDbl(Rows(R)(C))) Else Row.CreateCell(C).SetCellValue(CStr(Rows(R)(C)))
            Next
        Next
        Dim File = Path.Combine(Dir, "salary.xls")
        Using S = IO.File.Create(File)
            Book.Write(S)
        End Using
        Return File
    End Function

    <Fact>
    Public Sub SalarySheetReadsAsFrmSalaryFileReadsIt()
        Dim ConExcel = OleDb("OleDbConnection", "provider=Microsoft.Jet.OLEDB.4.0;data source=" & Xls() & ";Extended Properties=Excel 8.0")
        ' This builds "[Sheet1$]" the way FrmSalaryFile names the sheet.
        Dim dscmd = OleDb("OleDbDataAdapter", "select * from [" & Replace(Trim("Sheet1"), "]", "") & "$]", ConExcel)
        Dim ds As New DataSet()
        dscmd.Fill(ds)
        Dim dt As DataTable = ds.Tables(0)
        ' The sheet's first row becomes the column names, leaving two data rows.
        Assert.Equal({"Code", "Name", "Net"}, dt.Columns.Cast(Of DataColumn).Select(Function(C) C.ColumnName).ToArray())
        Assert.Equal(2, dt.Rows.Count)
        Assert.Equal("Mala", dt.Rows(1)("Name"))
        Assert.Equal(12500.5, dt.Rows(0)("Net"))
        ' Fill is run on a connection that was never opened, and the connection is closed again
        ' afterwards.
        Assert.Equal(ConnectionState.Closed, ConExcel.State)
    End Sub

    <Fact>
    Public Sub DeviceMdbReadsAsFrmAttendanceReadsIt()
        Dim File = Mdb("ATTEND.MDB", "CREATE TABLE MATTD (Mcode TEXT COLLATE NOCASE, MName TEXT, MDesg NUMERIC); CREATE TABLE Desg (DesCode NUMERIC, Design TEXT, Desflg TEXT);" &
                       "CREATE TABLE Attnd (Mcode TEXT COLLATE NOCASE, Adate DATETIME, Atime TEXT); INSERT INTO MATTD VALUES ('a1','Ravi',1),('a2','Mala',1),('a3','Kumar',2);" &
                       "INSERT INTO Desg VALUES (1,'CLERK','Y'),(2,'DRIVER','Y'); INSERT INTO Attnd VALUES ('a1','2026-04-01','09:01:00'),('a1','2026-04-30','09:05:00'),('a2','2026-05-01','09:00:00');")
        ' Mcode is NOCASE, so 'A1' matches 'a1'. The third member is left out. Both remaining
        ' members are CLERK, so the ordering falls to MName.
        Dim Con = OleDb("OleDbConnection"), Dt1 As New DataTable, strmcode = "'A1','a2'"
        Con.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & File & ";Jet OLEDB:Database Password=" & "x" & ";"
        Con.Open()
        Dim Ada1 = OleDb("OleDbDataAdapter", "Select [M].[Mcode],[M].[MName],[D].[Design] from [MATTD] as M inner join [Desg] as D on [D].[DesCode]=[M].[MDesg] " & IIf(Trim(strmcode) = "", "", " where m.mcode in(" & strmcode & ")") & " order by Design,MName", Con)
        Ada1.Fill(Dt1)
        Assert.Equal({"Mala", "Ravi"}, Dt1.Rows.Cast(Of DataRow).Select(Function(R) CStr(R("MName"))).ToArray())
        Dt1 = New DataTable
        Ada1 = OleDb("OleDbDataAdapter", "Select * from [Attnd] where Adate between cdate('" + Format(New Date(2026, 4, 1), "dd/MMM/yyyy") + "') and cdate('" + Format(New Date(2026, 4, 30), "dd/MMM/yyyy") + "') ", Con)
        Ada1.Fill(Dt1)
        ' Between includes both ends, so the first and last day of the month are kept and the next
        ' month's row is not.
        Assert.Equal(2, Dt1.Rows.Count)
        Assert.Equal(New Date(2026, 4, 30), Dt1.Rows(1)("Adate"))
        Con.Close()
    End Sub

    <Fact>
    Public Sub CashCounterNumberingOnTheCompanyMdbAsFrmAddDoesIt()
        Dim File = Mdb("GIRIS.MDB", "CREATE TABLE CashCounter (CashCounterCode TEXT COLLATE NOCASE, OutStandIssueNo NUMERIC, OutStandReceiptNo NUMERIC); INSERT INTO CashCounter VALUES ('C1',41,7),('C2',5,NULL);")
        Dim ADOMainCon As New ADODB.Connection
        ADOMainCon.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & File & ";Jet OLEDB:Database Password=" & "GIRIS" & "x;"
        ADOMainCon.Open()
        ' The first pass is rolled back and the second committed. Both must compute 42 from 41,
        ' which shows the rollback undid the first update.
        For Each Keep In {False, True}
            ADOMainCon.BeginTrans()
            Dim Cmd As New ADODB.Command
            Cmd.ActiveConnection = ADOMainCon
            Cmd.CommandText = "Select * from CashCounter where cashcountercode=?"
            ' Math.Max keeps the parameter size at least 1. The lowercase "c1" finds 'C1' through
            ' NOCASE.
            Cmd.Parameters.Append(Cmd.CreateParameter("CashCounterCode", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, Math.Max(1, Len("c1")), "c1"))
            Dim RSCA = Cmd.Execute(), NewRecIssNo As Long = 1
            ' A NULL issue number leaves NewRecIssNo at 1.
            If RSCA.BOF = False Then If RSCA.Fields("OutStandIssueNo").Value Is DBNull.Value = False Then NewRecIssNo = RSCA.Fields("OutStandIssueNo").Value + 1
            If Not RSCA.State Then RSCA.Close()
            Assert.Equal(42, NewRecIssNo)
            ADOMainCon.Execute("Update Cashcounter set OutStandIssueNo=" & NewRecIssNo & " where cashcountercode='C1'")
            If Keep Then ADOMainCon.CommitTrans() Else ADOMainCon.RollbackTrans()
        Next
        Dim Rs As New ADODB.Recordset
        Rs.Open("Select max(OutStandIssueNo) OutStandIssueNo,max(OutStandReceiptNo) OutStandReceiptNo from CashCounter ", ADOMainCon, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockBatchOptimistic)
        ' The max over both counters, 42 against 5, is 42 only if the committed update stayed.
        Assert.Equal(42, CInt(Rs("OutStandIssueNo").Value))
        ADOMainCon.Close()
    End Sub

    <Fact>
    Public Sub ExcelExportOpensTheSavedFile()
        Dim ExcelObj = CreateObject("Excel.Application")
        Dim Book = ExcelObj.Workbooks.Open(Xls())
        ' The opened book answers GetSheetAt, GetRow and GetCell. Row 1, cell 1 is the first data
        ' row's name.
        Assert.Equal("Ravi", Book.GetSheetAt(0).GetRow(1).GetCell(1).StringCellValue)
        ' Opening a file that does not exist raises COMException.
        Assert.Throws(Of Runtime.InteropServices.COMException)(Sub() ExcelObj.Workbooks.Open(Path.Combine(Dir, "none.xls")))
    End Sub
End Class
