' The attendance forms' jobs driven from their menu items: holidays, permissions, shifts, punches, the device import,
' the reports and the work schedules.
Imports System.Drawing
Imports System.Data.SqlClient
Imports ALLABEX

''' <summary>
''' Tests of the "Program" collection are run one after another rather than in parallel. These tests
''' need that: they share one database, the Forms instances and the conset globals that AsCompany
''' and the linked-server tests change and restore.
''' </summary>
<Collection("Program")>
Public Class AttendanceTests
    ''' <summary>
    ''' Connect opens a connection to the named database, and Folder is the program's folder, under
    ''' which the device files, the .cap folder and the copied photo are found.
    ''' </summary>
    Private ReadOnly Program As ProgramFixture

    Public Sub New(ByVal Fixture As ProgramFixture)
        Program = Fixture
    End Sub

    ''' <summary>
    ''' Keys.D0 to Keys.D9 are consecutive key values, so Keys.D0 + Val(D) gives the key of each
    ''' digit: the character "7" becomes Keys.D7. The closing Enter makes the form check the
    ''' password. The default 1234 logs in as ADMIN, as the lblUserName asserts show.
    ''' </summary>
    Private Shared Sub Login(ByVal Box As Control, Optional ByVal Digits As String = "1234")
        For Each D In Digits
            Press(Box, Keys.D0 + Val(D))
        Next
        Press(Box, Keys.Enter)
    End Sub

    ''' <summary>
    ''' Each call opens its own KPAYRMAIN connection and joins the first column of every row with
    ''' "|", in the order the query returns them, so no rows give an empty string. The assertions
    ''' add order by so that the joined text is stable.
    ''' </summary>
    Private Function Rows(ByVal Sql As String) As String
        Using Con = Program.Connect("KPAYRMAIN"), R = New SqlCommand(Sql, Con).ExecuteReader()
            Dim All As New List(Of String)
            While R.Read()
                All.Add(CStr(R(0)))
            End While
            Return String.Join("|", All)
        End Using
    End Function

    ''' <summary>
    ''' Reads one value, and also runs setup statements (insert, update, create or drop index) whose
    ''' result is ignored. ExecuteScalar gives Nothing when the statement returns no rows.
    ''' </summary>
    Private Function Scalar(ByVal Sql As String) As Object
        Using Con = Program.Connect("KPAYRMAIN")
            Return New SqlCommand(Sql, Con).ExecuteScalar()
        End Using
    End Function

    ' Two staff of this class's own, in a department of their own.
    Private Sub Staff()
        ' All the tests share one database, so the rows are inserted only when neither 901 nor 902
        ' exists yet, and any test may call Staff again.
        If CInt(Scalar("select count(*) from Operator where Oper_Code in (901,902)")) > 0 Then Return
        Using Con = Program.Connect("KPAYRMAIN")
            ' Each operator gets an OperDepartment row in department 91 and a Customer row with
            ' the same code. The forms list these as name`code, which is why the tests type "ATTN
            ' DEPT`91" and the staff with their codes. The first in-time 09:00 is what the late
            ' reports below measure against.
            Call New SqlCommand("insert into Operator (Oper_Code,OperName,OperPass,AttnCode,Active,Retd,Branch,DepartmentCode,DesignationCode,CusCode,Cell,JDate,De,WeekOff,LunchHrs,FInTime,FOutTime,SInTime,SOutTime) values " &
                "(901,'ATTN ANAND','x901','901','Y','N',1,91,1,901,'9000000901','2024-04-01','N',1,1,'09:00','13:00','14:00','18:00')," &
                "(902,'ATTN BALU','x902','902','Y','N',1,91,1,902,'9000000902','2024-04-01','N',1,1,'09:00','13:00','14:00','18:00');" &
                "insert into OperDepartment (Oper_Code,Branch,DepartmentCode,DesignationCode,Active,JDate,De) values (901,1,91,1,'Y','2026-04-01','N'),(902,1,91,1,'Y','2026-04-01','N');" &
                "insert into Department (DepartmentCode,Department,Active) values (91,'ATTN DEPT','Y');" &
                "insert into Customer (CusCode,CusName,Category,Branch,De) values (901,'ATTN ANAND','STAFF',1,'N'),(902,'ATTN BALU','STAFF',1,'N')", Con).ExecuteNonQuery()
        End Using
    End Sub

    ' Answers a print: the print dialog's OK when it opens one, and the preview, whose document name is kept (with
    ' Print, its print button is pressed first).
    Private Shared Sub PrintInto(ByVal Names As List(Of String), Optional ByVal Dialog As Boolean = True, Optional ByVal Print As Boolean = False)
        ' Handlers are queued in the order the dialogs open: the print dialog's OK first, then the
        ' preview. With Dialog False only the preview is answered.
        If Dialog Then Ui.Dialogs.Enqueue(Sub(D) D.Controls.OfType(Of Button).First(Function(B) B.Text = "OK").PerformClick())
        Ui.Dialogs.Enqueue(Sub(D)
                               If Print Then
                                   Dim Bar = D.Controls.OfType(Of ToolBar).First()
                                   ' ToolBarButton has no method that clicks it, so the preview
                                   ' toolbar's protected OnButtonClick is invoked through
                                   ' reflection with the first button, the one that prints.
                                   GetType(ToolBar).GetMethod("OnButtonClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Bar, {New ToolBarButtonClickEventArgs(Bar.Buttons(0))})
                               End If
                               ' The document name is the report title that the tests assert on,
                               ' such as "PERMISSION-…". Closing the preview lets the form's print
                               ' call return.
                               Names.Add(CType(D, PrintPreviewDialog).Document.DocumentName) : D.Close()
                           End Sub)
    End Sub

    ' Answers the Excel export's save dialog with a new file; Sheet reads it back and closes the window Excel opened.
    Private Shared Function SaveAs(Optional ByVal Name As String = Nothing, Optional ByVal Button As String = "Save") As String
        ' A Guid in "N" format is 32 hex digits, so each call gets a new file in the temp folder
        ' that never clashes with an earlier run's.
        If Name Is Nothing Then Name = IO.Path.Combine(IO.Path.GetTempPath(), "attn" & Guid.NewGuid().ToString("N") & ".xls")
        Ui.Dialogs.Enqueue(Sub(D)
                               ' The file-name box is the one editable combo box. Button is "Save"
                               ' for the exports, while the imports and the photo pass "Open" to
                               ' answer an open dialog with an existing file.
                               D.Controls.OfType(Of ComboBox).First(Function(C) C.DropDownStyle = ComboBoxStyle.DropDown).Text = Name
                               D.Controls.OfType(Of Button).First(Function(B) B.Text = Button).PerformClick()
                           End Sub)
        ' The name is returned before any dialog opens, so the caller can read the file with Sheet
        ' once the export has run.
        Return Name
    End Function

    Private Shared Function Sheet(ByVal Name As String) As String
        ' ToList copies the matching forms first, because closing a form while enumerating
        ' Application.OpenForms would change that collection during the loop.
        For Each W In Application.OpenForms.Cast(Of Form).Where(Function(X) X.Text = "Excel").ToList()
            W.Close()
        Next
        Using S As New IO.FileStream(Name, IO.FileMode.Open)
            ' DataFormatter gives each cell as its displayed text, so a number 4.5 comes out as
            ' "4.5", which the regular expressions can match.
            Dim Book As New NPOI.HSSF.UserModel.HSSFWorkbook(S), Fmt As New NPOI.SS.UserModel.DataFormatter
            Dim Sh = Book.GetSheetAt(0)
            ' Only the first sheet is read, from row 0 to LastRowNum (the zero-based index of the
            ' last row). A sheet named PERMISSION with a header and two rows gives
            ' "PERMISSION:header|row1|row2", with the cells of a row joined by ",".
            Return Sh.SheetName & ":" & String.Join("|", Enumerable.Range(0, Sh.LastRowNum + 1).Select(Function(R) String.Join(",", Sh.GetRow(R).Cells.Select(Function(C) Fmt.FormatCellValue(C)))))
        End Using
    End Function

    Private Shared Sub Pick(ByVal Box As ComboBox, ByVal Name As String)
        ' Matches by prefix, so "ATTN DEPT" picks an item such as "ATTN DEPT`91". First throws
        ' when no item matches, so the test fails at the pick itself.
        Box.SelectedItem = Box.Items.Cast(Of Object).First(Function(I) CStr(I).StartsWith(Name))
    End Sub

    Private Function Tran(ByVal Sql As String) As Object
        ' The financial year starts in April: in months 4 to 12 it began this year, and in months
        ' 1 to 3 the year before. So in May of a year ending in 30 the database is KPAYR3031, and
        ' in March of that year it is KPAYR2930.
        Dim First = If(Today.Month > 3, Today.Year, Today.Year - 1)
        Using Con = Program.Connect("KPAYR" & Right(CStr(First), 2) & Right(CStr(First + 1), 2))
            Return New SqlCommand(Sql, Con).ExecuteScalar()
        End Using
    End Function

    ' The attendance device's .mdb (a SQLite file, stubs/OleDb/README.md): two staff, their designations and punches.
    Private Function Device(ByVal D1 As Date) As String
        ' D turns a day offset into a quoted yyyy-MM-dd literal, so D(1) in the SQL text is the
        ' day after D1.
        Dim Name = IO.Path.Combine(Program.Folder, "Attendance", "device.mdb"), D = Function(N As Integer) "'" & D1.AddDays(N).ToString("yyyy-MM-dd") & "'"
        ' Each call rebuilds the file from empty. File.Delete raises no error when the file is
        ' absent, though the Attendance folder must already exist.
        IO.File.Delete(Name)
        Using C As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & Name)
            C.Open()
            ' Staff 101 and 102 both have week-off 1. There are seven punches, ASLNO 1 to 7: on
            ' D1, 101 is in at 09:00 and out at 18:00 and 102 is in at 09:40 and out at 17:00; on
            ' D1+1, 101 is in at 09:05 and out at 18:10; and 101 has a lone in on D1+9.
            Call New Mono.Data.Sqlite.SqliteCommand("CREATE TABLE MATTD (Mcode TEXT COLLATE NOCASE, MName TEXT, MDept NUMERIC, MDesg NUMERIC, Empcd TEXT, MGRADE NUMERIC, MDIVI NUMERIC, shift_no NUMERIC, MATT_FLG TEXT, MATT_ANY TEXT, MATT_TIM NUMERIC," &
                " MWEEK_OFF NUMERIC, DOCNO NUMERIC, RESIGNED TEXT, EUNIT NUMERIC, ETYPE TEXT, EBANK TEXT, EPAYT NUMERIC, EPFIND TEXT, EPFNO NUMERIC, EESINO NUMERIC, EEPFPER NUMERIC, EBLGRP TEXT, ESEX TEXT, EMART TEXT," &
                " EUNION TEXT, EBIRTH DATETIME, EJOIN DATETIME, ECONFIRM DATETIME, ERESGDT DATETIME, EHRAPER NUMERIC, EHRACEL NUMERIC, EHRDPER NUMERIC, EESIFLG TEXT, F_NAME TEXT, EOTY_N TEXT, ESHFGY_N TEXT, MSECT NUMERIC," &
                " EADD1 TEXT, EEDUQFY TEXT, ECHIDMA NUMERIC, ECHIDFE NUMERIC, ESPLTRN TEXT, ECATE TEXT, EAGE NUMERIC, RetDate DATETIME, Eptax TEXT, Econv TEXT, Btype TEXT, Bper1 NUMERIC, Bper2 NUMERIC, add1 TEXT, add2 TEXT," &
                " Add3 TEXT, PAdd1 TEXT, PAdd2 TEXT, PAdd3 TEXT); CREATE TABLE Desg (DesCode NUMERIC, Design TEXT, Desflg TEXT); CREATE TABLE Dept (Mdept NUMERIC, DName TEXT, Dflag TEXT);" &
                " CREATE TABLE Attnd (Mcode TEXT COLLATE NOCASE, Adate DATETIME, ASLNO NUMERIC, Atime TEXT, AIFlg TEXT, AInOut TEXT, AFLAG TEXT, ART_TIME NUMERIC, ART_SHF NUMERIC, SHFLAG TEXT, ardr NUMERIC);" &
                " INSERT INTO MATTD (Mcode, MName, MDept, MDesg, MWEEK_OFF, EJOIN) VALUES ('101','ATTN RAVI',1,1,1,'2020-06-01'),('102','ATTN MALA',1,2,1,'2021-01-04');" &
                " INSERT INTO Desg VALUES (1,'CLERK','Y'),(2,'DRIVER','Y'); INSERT INTO Dept VALUES (1,'OFFICE','Y');" &
                " INSERT INTO Attnd (Mcode, Adate, ASLNO, Atime, AInOut) VALUES ('101'," & D(0) & ",1,'09:00','I'),('101'," & D(0) & ",2,'18:00','O'),('102'," & D(0) & ",3,'09:40','I'),('102'," & D(0) & ",4,'17:00','O')," &
                " ('101'," & D(1) & ",5,'09:05','I'),('101'," & D(1) & ",6,'18:10','O'),('101'," & D(9) & ",7,'09:00','I')", C).ExecuteNonQuery()
        End Using
        Using Con = Program.Connect("KPAYRMAIN")
            ' Points the ATTENDANCEMDB setting at the new file, by a path relative to the
            ' program's folder. The setting is left pointing there; the .cap tests set it back to
            ' Attendance\Attendance.mdb when they finish.
            Call New SqlCommand("update ParamControl set ParamText='Attendance\device.mdb' where ParamCode='ATTENDANCEMDB'", Con).ExecuteNonQuery()
        End Using
        Return Name
    End Function

    ' Runs Work as a company whose settings take the branch under test (the company code decides it), then goes back.
    Private Shared Sub AsCompany(ByVal Code As String, ByVal Work As Action)
        ' conset.compcode is global state that the forms read. It is put back in Finally, so a
        ' failing assertion inside Work cannot leave the next test running as the other company.
        Dim Was = conset.compcode
        conset.compcode = Code
        Try
            Ui.Run(Work)
        Finally
            conset.compcode = Was
        End Try
    End Sub

    ' The password prompt of FrmMsgBox, answered with Text and OK.
    Private Shared Sub Prompt(ByVal Text As String)
        ' The casts throw InvalidCastException if the next dialog is not a FrmMsgBox, which stops
        ' the test there.
        Ui.Dialogs.Enqueue(Sub(D)
                               CType(D, FrmMsgBox).TxtInput.Text = Text : CType(D, FrmMsgBox).CmdOk.PerformClick()
                           End Sub)
    End Sub

    <Fact>
    Public Sub HolidaysSaveViewPrintExcelAndSoftDelete()
        ' Since marks when the test starts, so Pdf.Printed only looks at output printed after it.
        Dim Printed As New List(Of String), Xls As String = Nothing, Since = Now
        ' Operator 903 is inserted only when missing, so this test and the others that use 903
        ' share one row in the shared database.
        If CInt(Scalar("select count(*) from Operator where Oper_Code=903")) = 0 Then Scalar("insert into Operator (Oper_Code,OperName,OperPass,Active) values (903,'ATTN CLERK',N'" & ChrW(243) & ChrW(242) & ChrW(241) & ChrW(240) & "','Y')")   ' no SK2 rights, password 9876
        Ui.Run(Sub()
                   Click(Forms.MainForm.MnuHolidays)
                   Dim F = Forms.FrmHolidays
                   ' Messages shown while the menu opened the form are dropped, so the asserts
                   ' below list only what the password box produces.
                   Ui.Messages.Clear()
                   Login(F.TxtOper_Pass, "9999")
                   ' A wrong password gives exactly one message and no login.
                   Assert.Equal({"Invalid Password"}, Ui.Messages)
                   Login(F.TxtOper_Pass, "9876")   ' operator 903, without the SK2 rights: on Enter, then on leaving the box
                   For Each D In "9876" : Press(F.TxtOper_Pass, Keys.D0 + Val(D)) : Next
                   Enter(F.CmdAdd)
                   Assert.Equal({"Invalid Password", "Access Denied", "Access Denied"}, Ui.Messages)
                   ' PanelSavMast stays disabled after both denials, so operator 903 cannot start
                   ' an entry.
                   Assert.False(F.PanelSavMast.Enabled)
                   Press(F.TxtOper_Pass, Keys.D9) : Press(F.TxtOper_Pass, Keys.Back)   ' a typo taken back with Backspace
                   Login(F.TxtOper_Pass)
                   ' ADMIN's password, typed after the typo was erased, enables the entry panel.
                   Assert.True(F.PanelSavMast.Enabled)
                   Enter(F.TxtOper_Pass)   ' the password again, the box left without Enter
                   For Each D In "1234" : Press(F.TxtOper_Pass, Keys.D0 + Val(D)) : Next
                   ' Typing the password with TypeInto and leaving for CmdAdd, with no Enter,
                   ' keeps the ADMIN login: the label still reads ADMIN afterwards.
                   TypeInto(F.TxtOper_Pass, "1234") : Enter(F.CmdAdd)
                   Assert.Equal("ADMIN", F.lblUserName.Text)
                   TypeInto(F.CboType, "PONGAL") : TypeInto(F.TxtDays, "1") : TypeInto(F.TxtRemarks, "FESTIVAL PONGAL")
                   ' Enter on the remarks before CmdAdd saves nothing and says so, so every save
                   ' needs Add first.
                   Press(F.TxtRemarks, Keys.Enter)
                   Assert.Equal("No Record Save", Ui.Messages.Last())
                   ' The second DIWALI is refused as a duplicate, with the message checked below.
                   ' Each round queues Yes for the save question before Enter.
                   For Each Day In {"PONGAL", "DIWALI", "DIWALI"}
                       Click(F.CmdAdd)
                       TypeInto(F.CboType, Day) : TypeInto(F.TxtDays, "1") : TypeInto(F.TxtRemarks, "FESTIVAL " & Day)
                       Ui.Answers.Enqueue("Yes")
                       Press(F.TxtRemarks, Keys.Enter)
                   Next
                   Assert.StartsWith("This Holiday Already DIWALI", Ui.Messages.Last())
                   ' The range from yesterday to today covers the holidays just saved. With the
                   ' type DIWALI, row 1, column 8 of the grid holds its remarks.
                   F.DtpFrDate.Value = Today.AddDays(-1) : F.DtpToDate.Value = Today
                   TypeInto(F.CboType, "DIWALI")
                   Click(F.CmdView)
                   Assert.Equal("FESTIVAL DIWALI", F.DataGrid(1, 8))
                   TypeInto(F.CboType, "")
                   Click(F.CmdView)
                   ' An empty type lists every holiday in the range: the header row plus PONGAL
                   ' and DIWALI, without the refused duplicate.
                   Assert.Equal(3, F.DataGrid.Rows.Count)
                   ' Yes answers the print question, and Print:=True also presses the preview's
                   ' print button, whose output Pdf.Printed checks after Ui.Run.
                   Ui.Answers.Enqueue("Yes") : PrintInto(Printed, Print:=True)
                   Press(F.DataGrid, Keys.P)
                   ' The save dialog's answer is queued before F4 opens it, as every Ui.Dialogs
                   ' handler must be.
                   Xls = SaveAs()
                   Press(F.DataGrid, Keys.F4)
                   F.DataGrid.Row = 1
                   ' Deleting row 1 takes one holiday off the grid but only marks it De='Y' in
                   ' HoliDays, as the counts at the end show.
                   Press(F.DataGrid, Keys.Delete)
                   Assert.Equal(2, F.DataGrid.Rows.Count)
                   F.Close()
               End Sub)
        ' With no type chosen, nothing stands before the dash in the document name, which then
        ' carries today's date; the permission report puts its type there.
        Assert.StartsWith("-" & Today.ToString("dd/MM/yyyy"), Printed.Single())
        Pdf.Printed(Since, "PONGAL +1\.00 FESTIVAL PONGAL\n.*DIWALI +1\.00 FESTIVAL DIWALI")
        Assert.Matches("FESTIVAL PONGAL.*\|.*FESTIVAL DIWALI", Sheet(Xls))
        ' Exactly one of the two holidays is marked deleted while both rows remain, and only two
        ' rows have FESTIVAL remarks, so the duplicate DIWALI was never written.
        Assert.Equal(1, CInt(Scalar("select count(*) from HoliDays where De='Y' and Types in ('PONGAL','DIWALI')")))
        Assert.Equal(2, CInt(Scalar("select count(*) from HoliDays where Types in ('PONGAL','DIWALI') and Remarks like 'FESTIVAL%'")))
    End Sub

    <Fact>
    Public Sub PermissionSaveViewPrintExcelAndSoftDelete()
        ' Staff gives the two staff that the staff box offers and department 91 that the view
        ' filters on.
        Staff()
        ' An operator without the SK2 rights, whose password is 9876.
        If CInt(Scalar("select count(*) from Operator where Oper_Code=903")) = 0 Then Scalar("insert into Operator (Oper_Code,OperName,OperPass,Active) values (903,'ATTN CLERK',N'" & ChrW(243) & ChrW(242) & ChrW(241) & ChrW(240) & "','Y')")
        Dim Printed As New List(Of String), Xls As String = Nothing
        Ui.Run(Sub()
                   Click(Forms.MainForm.MnuPermissionLeave)
                   Dim F = Forms.FrmStaffPermission
                   Ui.Messages.Clear()
                   ' A full stop followed by Enter is already a wrong password.
                   Press(F.TxtOper_Pass, Keys.OemPeriod) : Press(F.TxtOper_Pass, Keys.Enter)
                   Assert.Equal({"Invalid Password"}, Ui.Messages)
                   Login(F.TxtOper_Pass, "9876")
                   Enter(F.CmdAdd) : Click(F.CmdAdd)
                   ' After the Enter login is denied, moving to CmdAdd and clicking it add no
                   ' second denial, and the panel stays disabled.
                   Assert.Equal({"Invalid Password", "Access Denied"}, Ui.Messages)
                   Assert.False(F.PanelSavMast.Enabled)
                   For Each D In "9876" : Press(F.TxtOper_Pass, Keys.D0 + Val(D)) : Next   ' again, the box left without Enter
                   Enter(F.CmdAdd)
                   ' Typing the 903 password again without Enter and leaving the box is denied
                   ' once more.
                   Assert.Equal({"Invalid Password", "Access Denied", "Access Denied"}, Ui.Messages)
                   Assert.False(F.PanelSavMast.Enabled)
                   Press(F.TxtOper_Pass, Keys.D9) : Press(F.TxtOper_Pass, Keys.Back)
                   Login(F.TxtOper_Pass)
                   ' ADMIN's password, typed after a typo erased with Backspace, logs in.
                   Assert.Equal("ADMIN", F.lblUserName.Text)
                   Enter(F.TxtOper_Pass)
                   For Each D In "1234" : Press(F.TxtOper_Pass, Keys.D0 + Val(D)) : Next
                   TypeInto(F.TxtOper_Pass, "1234") : Enter(F.cboStaff)
                   Assert.Equal("ADMIN", F.lblUserName.Text)
                   Ui.Messages.Clear()
                   ' The empty staff is refused with "Invalid Staff Name", the first message after
                   ' the clear. Staff 901 and 902 then get two days of PERMISSION each, their
                   ' remarks carrying the text typed in the staff box.
                   For Each Who In {"", "ATTN ANAND`901", "ATTN BALU`902"}
                       Click(F.CmdAdd)
                       TypeInto(F.cboStaff, Who) : TypeInto(F.CboType, "PERMISSION") : TypeInto(F.TxtDays, "2") : TypeInto(F.TxtRemarks, "LEAVE " & Who)
                       Ui.Answers.Enqueue("Yes")
                       Press(F.TxtRemarks, Keys.Enter)
                   Next
                   Assert.Equal("Invalid Staff Name", Ui.Messages.First())
                   F.DtpFrDate.Value = Today.AddDays(-1) : F.DtpToDate.Value = Today
                   ' Filtering on department 91 leaves the two staff saved above in rows 1 and 2.
                   TypeInto(F.cboDepartment, "ATTN DEPT`91")
                   Click(F.CmdView)
                   Assert.Equal({"ATTN ANAND", "ATTN BALU"}, {F.DataGrid(1, 1), F.DataGrid(2, 1)})
                   ' Only the preview's document name is kept here; its print button is not
                   ' pressed.
                   Ui.Answers.Enqueue("Yes") : PrintInto(Printed)
                   Press(F.DataGrid, Keys.P)
                   Xls = SaveAs()
                   Press(F.DataGrid, Keys.F4)
                   ' Deleting row 2 (staff 902) leaves the header and one row. In the database
                   ' that row is only marked De='Y', as asserted at the end.
                   F.DataGrid.Row = 2
                   Press(F.DataGrid, Keys.Delete)
                   Assert.Equal(2, F.DataGrid.Rows.Count)
                   F.Close()
               End Sub)
        ' The permission report's document name begins with its type.
        Assert.StartsWith("PERMISSION-", Printed.Single())
        Assert.Matches("^PERMISSION:.*\|ATTN DEPT,ATTN ANAND,STAFF,.*\|ATTN DEPT,ATTN BALU", Sheet(Xls))
        Assert.Equal("902", Scalar("select Oper_Code from StaffAttnds where De='Y' and AttndType='PERMISSION'").ToString())
        ' Staff 901's row keeps its two days, with remarks ending in the code typed in the staff
        ' box.
        Assert.Equal(2D, CDec(Scalar("select Nos from StaffAttnds where Oper_Code=901 and AttndType='PERMISSION' and Remarks='LEAVE ATTN ANAND`901'")))
    End Sub

    <Fact>
    Public Sub ShiftsSaveOneThenManyAfterThePasswordViewAndSoftDelete()
        Staff()
        ' An operator without the SK2 rights, whose password is 9876.
        If CInt(Scalar("select count(*) from Operator where Oper_Code=903")) = 0 Then Scalar("insert into Operator (Oper_Code,OperName,OperPass,Active) values (903,'ATTN CLERK',N'" & ChrW(243) & ChrW(242) & ChrW(241) & ChrW(240) & "','Y')")
        Ui.Run(Sub()
                   Click(Forms.MainForm.MnuStaffShifts)
                   Dim F = Forms.FrmStaffShifts
                   Login(F.TxtOper_Pass)
                   ' Customer 901 has an address line only while it is picked here; the line is
                   ' set back to Null right after the list check.
                   Scalar("update Customer set Add1='MAIN ROAD' where CusCode=901")
                   TypeInto(F.cboStaff, "ATTN ANAND`901") : TypeInto(F.CboShift, "SHIFT-2`2") : TypeInto(F.TxtRemarks, "DAY")
                   ' LstAdd must still hold one item after Delete is pressed on it.
                   Press(F.LstAdd, Keys.Delete)
                   Assert.Equal(1, F.LstAdd.Items.Count)
                   Scalar("update Customer set Add1=Null where CusCode=901")
                   Press(F.TxtRemarks, Keys.Enter)   ' before Add
                   Assert.Equal("No Record Save", Ui.Messages.Last())
                   ' Operator 903 is denied on Enter, and again when the password is retyped and
                   ' the box is left; the panel stays disabled both times.
                   Login(F.TxtOper_Pass, "9876")
                   Enter(F.CmdAdd) : Click(F.CmdAdd)
                   Assert.Equal("Access Denied", Ui.Messages.Last()) : Assert.False(F.PanelSavMast.Enabled)
                   For Each D In "9876" : Press(F.TxtOper_Pass, Keys.D0 + Val(D)) : Next   ' again, the box left without Enter
                   Enter(F.CmdAdd)
                   Assert.Equal(2, Ui.Messages.Where(Function(M) M = "Access Denied").Count()) : Assert.False(F.PanelSavMast.Enabled)
                   Login(F.TxtOper_Pass)
                   ' As ADMIN, one SHIFT-2 day shift is saved for staff 901 on today's date.
                   Click(F.CmdAdd)
                   TypeInto(F.cboStaff, "ATTN ANAND`901") : TypeInto(F.CboShift, "SHIFT-2`2") : TypeInto(F.TxtRemarks, "DAY")
                   Ui.Answers.Enqueue("Yes")
                   Press(F.TxtRemarks, Keys.Enter)
                   ' The many-staff route: tomorrow's date, the department instead of one staff,
                   ' and SHIFT-3 NIGHT. CmdMulty lists the department's staff for it.
                   F.DtpDate.Value = Today.AddDays(1)
                   TypeInto(F.cboStaff, "") : TypeInto(F.CboDepart, "ATTN DEPT`91") : TypeInto(F.CboShift, "SHIFT-3`3") : TypeInto(F.TxtRemarks, "NIGHT")
                   Click(F.CmdMulty)
                   ' MsfStaff lists the staff by name. Row 1 shows 901 with SHIFT-2, the shift
                   ' saved a moment ago.
                   Assert.Equal({"ATTN ANAND", "ATTN BALU"}, {F.MsfStaff(1, "StaffName"), F.MsfStaff(2, "StaffName")})
                   Assert.Equal("SHIFT-2", F.MsfStaff(1, "Shifts"))
                   ' A marks the rows to post. The two NIGHT rows counted at the end show that the
                   ' F3 below posted both staff.
                   Press(F.MsfStaff, Keys.A)
                   Ui.Messages.Clear()
                   ' F3 asks for a password; ABC is refused and nothing is posted.
                   Prompt("ABC")
                   Press(F.MsfStaff, Keys.F3)
                   Assert.Equal({"Invalid Password"}, Ui.Messages)
                   ' The date goes back to today before the post, so the night shifts land on the
                   ' same day as the day shift and the view below finds all three.
                   F.DtpDate.Value = Today
                   ' Prompt answers the password with mst, and Yes answers the save question that
                   ' follows.
                   Prompt("mst") : Ui.Answers.Enqueue("Yes")
                   Press(F.MsfStaff, Keys.F3)
                   F.DtpFrDate.Value = Today : F.DtpToDate.Value = Today
                   TypeInto(F.cboDepartment, "ATTN DEPT`91")
                   Click(F.CmdView)
                   ' The header plus three shifts of today: 901's SHIFT-2 and the two SHIFT-3
                   ' rows.
                   Assert.Equal(4, F.DataGrid.Rows.Count)
                   F.DataGrid.Row = 1
                   ' Row 1 leaves the grid and is marked De='Y', so exactly one shift of the two
                   ' staff is marked deleted at the end.
                   Press(F.DataGrid, Keys.Delete)
                   Assert.Equal(3, F.DataGrid.Rows.Count)
                   F.Close()
               End Sub)
        Assert.Equal(2, CInt(Scalar("select count(*) from StaffShifts where Shifts=3 and Remarks='NIGHT' and Oper_Code in (901,902)")))
        Assert.Equal(1, CInt(Scalar("select count(*) from StaffShifts where De='Y' and Oper_Code in (901,902)")))
    End Sub
    <Fact>
    Public Sub WorkHoursSaveViewAdjustSoftDeletePrintAndExcel()
        Staff()
        ' An operator without the SK2 rights, whose password is 9876.
        If CInt(Scalar("select count(*) from Operator where Oper_Code=903")) = 0 Then Scalar("insert into Operator (Oper_Code,OperName,OperPass,Active) values (903,'ATTN CLERK',N'" & ChrW(243) & ChrW(242) & ChrW(241) & ChrW(240) & "','Y')")
        ' Pages counts the pages drawn by the grid's print document; Xls receives the export's
        ' file name.
        Dim Pages = 0, Xls As String = Nothing
        Ui.Run(Sub()
                   Click(Forms.MainForm.MnuWorkHours)
                   Dim F = Forms.FrmWorkHours
                   ' Operator 903 is refused on Enter, and again after retyping and leaving the
                   ' box; the panel stays disabled.
                   Login(F.TxtOper_Pass, "9876")
                   Enter(F.CmdAdd) : Click(F.CmdAdd)
                   Assert.Equal("Access Denied", Ui.Messages.LastOrDefault()) : Assert.False(F.PanelSavMast.Enabled)
                   For Each D In "9876" : Press(F.TxtOper_Pass, Keys.D0 + Val(D)) : Next   ' again, the box left without Enter
                   Enter(F.CmdAdd)
                   Assert.Equal(2, Ui.Messages.Where(Function(M) M = "Access Denied").Count()) : Assert.False(F.PanelSavMast.Enabled)
                   Press(F.TxtOper_Pass, Keys.D9) : Press(F.TxtOper_Pass, Keys.Back)
                   Login(F.TxtOper_Pass)
                   Assert.Equal("ADMIN", F.lblUserName.Text)
                   Enter(F.TxtOper_Pass)
                   For Each D In "1234" : Press(F.TxtOper_Pass, Keys.D0 + Val(D)) : Next
                   TypeInto(F.TxtOper_Pass, "1234") : Enter(F.cboStaff)
                   Assert.Equal("ADMIN", F.lblUserName.Text)
                   Ui.Messages.Clear()
                   ' Each job is staff|start|end: 901 from 9:00 to 11:20, 902 from 14:00 to 16:00,
                   ' and 901 from 12:00 to 12:00, whose zero length is refused with "Invalid
                   ' Time".
                   For Each Job In {"ATTN ANAND`901|9:00|11:20", "ATTN BALU`902|14:00|16:00", "ATTN ANAND`901|12:00|12:00"}
                       Dim P = Job.Split("|"c)
                       Click(F.CmdAdd)
                       TypeInto(F.cboStaff, P(0)) : TypeInto(F.CboCompany, "ATTN ACME")
                       Press(F.CboProject, Keys.F1) : Press(F.CboWorkType, Keys.F1) : TypeInto(F.CboWorkType, "DEVELOPMENT")
                       ' Start and end are today plus the job's times. Enter on the end picker
                       ' comes before the remarks are typed and saved.
                       F.DtpFrDate.Value = Today.Add(TimeSpan.Parse(P(1))) : F.DtpToDate.Value = Today.Add(TimeSpan.Parse(P(2)))
                       Press(F.DtpToDate, Keys.Enter)
                       TypeInto(F.TxtRemarks, "BUILD " & P(1))
                       Ui.Answers.Enqueue("Yes")
                       Press(F.TxtRemarks, Keys.Enter)
                   Next
                   ' The refused third job never asked its question, so its queued Yes is still
                   ' waiting. It is dropped here before it can answer a later dialog.
                   Ui.Answers.Clear()
                   Assert.Equal({"Do You Want Add Record", "SAVED ", "Do You Want Add Record", "SAVED ", "Invalid Time"}, Ui.Messages)
                   ' A row for 902, worth 1 hour from 10:00 to 11:00 under another company, is
                   ' written directly for today without the form.
                   Scalar("insert into WorkHours (Oper_Code,Adate,StartTime,EndTime,Hrs,CompanyName,Remarks,De) values (902,'" & Today.ToString("yyyy-MM-dd") & "','" & Today.ToString("yyyy-MM-dd") & " 10:00','" & Today.ToString("yyyy-MM-dd") & " 11:00',1,'ZEN WORKS','ZEN CALL','N')")
                   Click(F.CmdView)
                   Dim Rows = Enumerable.Range(1, F.Msf.Rows.Count - 1).Select(Function(R) F.Msf(R, "Remarks") & "=" & F.Msf(R, "Hrs")).ToList()
                   ' The two saved jobs count 2.50 and 2.00 hours and make a CURRENT PERIOD of
                   ' 4.50. The grand total 5.50 adds the 1 hour of the directly inserted row.
                   Assert.Equal({"BUILD 9:00=2.50", "BUILD 14:00=2.00", "CURRENT PERIOD=4.50"}, Rows.Take(3))
                   Assert.Equal("GRAND TOTAL=5.50", Rows.Last())
                   ' A on row 1 marks BUILD 9:00 as adjusted (Adjt='Y' at the end). The Delete on
                   ' row 1 that follows hits BUILD 14:00, which ends with De='Y', so by then the
                   ' adjusted row no longer stands first.
                   F.Msf.Row = 1 : Press(F.Msf, Keys.A)
                   F.Msf.Row = 1 : Press(F.Msf, Keys.Delete)
                   ' OK answers the print dialog that P opens. The PrintPage handler must count
                   ' exactly one page.
                   Ui.Dialogs.Enqueue(Sub(D) D.Controls.OfType(Of Button).First(Function(B) B.Text = "OK").PerformClick())
                   AddHandler F.Msf.PrintParameters.PrintDocument.PrintPage, Sub(S, E) Pages += 1
                   Press(F.Msf, Keys.P)
                   Xls = SaveAs()
                   Press(F.Msf, Keys.F4)
                   F.Close()
               End Sub)
        Assert.Equal(1, Pages)
        ' The sheet holds the CURRENT PERIOD line as its row 3, with 4.5 hours.
        Assert.Matches("^WORK HOURS REPORT:Sno,Remarks,.*\|3,CURRENT PERIOD,4.5,ATTN ACME,0\|", Sheet(Xls))
        Assert.Equal("Y", Scalar("select Adjt from WorkHours where Remarks='BUILD 9:00'"))
        Assert.Equal("Y", Scalar("select De from WorkHours where Remarks='BUILD 14:00'"))
    End Sub
    <Fact>
    Public Sub WorkScheduleSavesUnderTheBControlNumberAndViewsByPerson()
        Dim Ids As New List(Of String)
        Ui.Run(Sub()
                   Click(Forms.MainForm.MnuWorkSchedule)
                   Dim F = Forms.FrmWorkSchedule
                   Ui.Messages.Clear()
                   ' Enter on the empty form is refused with "Invalid Person", the first message
                   ' after the clear.
                   Press(F.TxtEmail, Keys.Enter)
                   For Each Work In {"ATTN AUDIT", "ATTN STOCK"}
                       Click(F.CmdAdd)
                       TypeInto(F.CboWork, Work) : TypeInto(F.CboCategory, "ATTN CHECK") : TypeInto(F.CboPerson, "ATTN RAVI")
                       ' 9.5 hours after midnight is 9:30, which the view shows as 9:30AM; the
                       ' reminder is set three days on.
                       F.DtpTime.Value = Today.AddHours(9.5) : F.DtpRemainder.Value = Today.AddDays(3)
                       TypeInto(F.TxtSms, "9000000901") : TypeInto(F.TxtEmail, "Ravi@Example.com")
                       Ui.Answers.Enqueue("Yes")
                       Press(F.TxtEmail, Keys.Enter)
                       ' Each save writes Print.txt in the current folder. Its second line carries
                       ' the record number, kept here to compare with BControl at the end.
                       Ids.Add(IO.File.ReadAllLines("Print.txt")(1))
                   Next
                   Assert.Equal("Invalid Person", Ui.Messages(0))
                   Assert.StartsWith("WORK ID : ", Ui.Messages.Last())
                   F.DtpVDate.Value = Today : F.DtpVToDate.Value = Today
                   TypeInto(F.CboVPerson, "ATTN RAVI")
                   Press(F.CboVPerson, Keys.Enter)
                   Assert.Equal({"ATTN AUDIT", "ATTN STOCK"}, {F.MsfReport(1, "WorkName"), F.MsfReport(2, "WorkName")})
                   Assert.Equal("9:30AM", F.MsfReport(1, "Times"))
                   ' sysprocesses lists every session on the server, so its count taken before two
                   ' more searches must be the same after them.
                   Dim Sessions = CInt(Scalar("select count(*) from master..sysprocesses"))
                   Press(F.CboVPerson, Keys.Enter) : Press(F.CboVPerson, Keys.Enter)
                   Assert.Equal(Sessions, CInt(Scalar("select count(*) from master..sysprocesses")))   ' each search gives its connection back
                   F.Close()
               End Sub)
        ' The same April-based financial-year database that Tran opens, with the second year
        ' computed directly.
        Using Con = Program.Connect("KPAYR" & Right(CStr(If(Today.Month > 3, Today.Year, Today.Year - 1)), 2) & Right(CStr(If(Today.Month > 3, Today.Year + 1, Today.Year)), 2))
            ' BControl.WorkTranID holds the last number issued, so the two saves got Last-1 and
            ' Last, in that order.
            Dim Last = CInt(New SqlCommand("select WorkTranID from BControl", Con).ExecuteScalar())
            Assert.Equal({"RecIssNo    :" & (Last - 1), "RecIssNo    :" & Last}, Ids)
            ' The e-mail address typed in mixed case is stored in lower case, with Lok N.
            Assert.Equal("ravi@example.com|N", New SqlCommand("select EmailIDS + '|' + Lok from WorkSchedule, BControl where RecIssNo=" & Last, Con).ExecuteScalar())
        End Using
    End Sub
    <Fact>
    Public Sub WorkScheduleTranSavesEditsAndFollowsUpPendingWork()
        Staff()
        Dim Ids As New List(Of String)
        Ui.Run(Sub()
                   Click(Forms.MainForm.MnuWorkScheduleTransaction)
                   Dim F = Forms.FrmWorkScheduleTran
                   ' View, then Enter on the grid, must leave the grid shown.
                   Click(F.CmdView)
                   Press(F.DataGrid, Keys.Enter)
                   Assert.True(F.DataGrid.Visible)
                   Ui.Messages.Clear()
                   ' Each entry is remarks|person. The last has both empty and the status box
                   ' ticked; it is refused for lack of finished remarks, and no Yes is queued for
                   ' it because no question is asked.
                   For Each Work In {"ATTN FIX PUMP|ATTN ANAND", "ATTN PAINT GATE|ATTN BALU", "|"}
                       Click(F.CmdAdd)
                       Pick(F.CboDepartment, "ATTN DEPT") : Pick(F.cboPerson, Work.Split("|"c)(1))
                       TypeInto(F.TxtRemarks, Work.Split("|"c)(0)) : F.DtpDueDate.Value = Today.AddDays(2)
                       F.chkstatus.Checked = (Work = "|")
                       If Work <> "|" Then Ui.Answers.Enqueue("Yes")
                       Click(F.CmdSave)
                       ' The last message of each save is kept: "TranID : n" for a saved work.
                       Ids.Add(Ui.Messages.Last())
                   Next
                   Assert.Equal("Please Fill Finished Remarks", Ids(2))
                   F.chkstatus.Checked = False
                   Click(F.CmdView)
                   F.DataGrid.CurrentCell = F.DataGrid(1, 1)
                   ' Enter on row 1 loads the second saved work back into the form for editing.
                   Press(F.DataGrid, Keys.Enter)
                   Assert.Equal("ATTN PAINT GATE", F.TxtRemarks.Text)
                   Assert.StartsWith("ATTN BALU", F.cboPerson.Text)
                   TypeInto(F.TxtRemarks, "ATTN PAINT GATE BLUE")
                   Ui.Answers.Enqueue("Yes")
                   ' Saving the edit marks the old WorkTran row De='Y', keeping its old detail,
                   ' and writes the new detail, as the Tran queries at the end check.
                   Click(F.CmdSave)
                   ' The due-date panel lists the two pending works in DataGridTran, in the order
                   ' they were saved.
                   Click(F.CmdDueDate)
                   Assert.True(F.Panel2.Visible)
                   Assert.Equal({"ATTN FIX PUMP", "ATTN PAINT GATE BLUE"}, {F.DataGridTran("WorkDetail", 0).Value, F.DataGridTran("WorkDetail", 1).Value})
                   F.DataGridTran.CurrentCell = F.DataGridTran(0, 1)
                   ' Moving up to row 0 fills DataGridDetails with the first work's remarks.
                   Press(F.DataGridTran, Keys.Up)
                   Assert.Equal("ATTN FIX PUMP", F.DataGridDetails("Remarks", 0).Value)
                   ' E opens the edit panel. Enter with empty remarks is refused; the remarks are
                   ' then typed and saved with Yes.
                   Press(F.DataGridTran, Keys.E)
                   Assert.True(F.Panel3.Visible)
                   Ui.Messages.Clear()
                   Press(F.TxtRemarksE, Keys.Enter)
                   TypeInto(F.TxtRemarksE, "ATTN VENDOR CALLED")
                   Ui.Answers.Enqueue("Yes")
                   Press(F.TxtRemarksE, Keys.Enter)
                   Assert.Equal({"Please Fill Remarks", "Do You Want Update Your Details", "UpDate Sucess"}, Ui.Messages)
                   F.Close()
                   ' With the login's department set to 91, the menu opens the form straight on
                   ' the due-date panel, listing the department's two pending works (the new-row
                   ' placeholder is not counted). The department is reset at once so that later
                   ' tests see 0.
                   conset.DepartMentcode = 91
                   Click(Forms.MainForm.MnuWorkScheduleTransaction)
                   conset.DepartMentcode = 0
                   Assert.True(Forms.FrmWorkScheduleTran.Panel2.Visible)
                   Assert.Equal(2, Forms.FrmWorkScheduleTran.DataGridTran.Rows.Cast(Of DataGridViewRow).Count(Function(R) Not R.IsNewRow))
                   Forms.FrmWorkScheduleTran.Close()
               End Sub)
        ' "TranID : " is nine characters, so Mid from 10 gives the number: "TranID : 57" gives 57.
        ' The first save must have taken the number just before it.
        Dim Id = Val(Mid(Ids(1), 10))
        Assert.Equal(Ids(0), "TranID : " & (Id - 1))
        Assert.Equal("Y|ATTN PAINT GATE", Tran("select De + '|' + WorkDetail from WorkTran where TranID=" & Id & " and Edi='N'"))
        Assert.Equal("ATTN PAINT GATE BLUE", Tran("select WorkDetail from WorkDetails where TranID=" & Id & " and isnull(De,'')<>'Y'"))
        ' The follow-up remarks sit on the newest WorkDetails row, the one with the highest Rno,
        ' under the first work.
        Assert.Equal("ATTN VENDOR CALLED", Tran("select Remarks from WorkDetails where TranID=" & (Id - 1) & " and WorkDetail='ATTN FIX PUMP' and Rno=(select max(Rno) from WorkDetails)"))
    End Sub
    <Fact>
    Public Sub AttendanceEntrySavesAPunchAndAnOnDutyEntryAndQueuesTheirSms()
        Staff()
        AsCompany("SRR09", Sub()
                               Click(Forms.MainForm.MnuAttendanceTransactions)
                               Dim F = Forms.FrmAttendanceTran
                               Login(F.TxtOper_Pass)
                               Ui.Messages.Clear()
                               ' An empty staff is refused with "Invalid Staff Name" and asks no
                               ' question, so Yes is queued only for 901.
                               For Each Who In {"", "ATTN ANAND`901"}
                                   Click(F.CmdAdd)
                                   TypeInto(F.cboStaff, Who) : TypeInto(F.cboPost, "STAFF`1") : TypeInto(F.CboInOut, "IN") : TypeInto(F.CboShift, "SHIFT-1`1")
                                   ' 9.25 hours after midnight is 09:15, the time checked in
                                   ' StaffAttnd at the end.
                                   F.DtpDate.Value = Today.AddHours(9.25) : TypeInto(F.TxtRemarks, "ON TIME")
                                   If Who <> "" Then Ui.Answers.Enqueue("Yes")
                                   Press(F.TxtRemarks, Keys.Enter)
                               Next
                               Click(F.cmdBulkAttnd)
                               Assert.True(F.FrameAttnd.Visible)
                               Press(F.CboStaffOn, Keys.F1) : TypeInto(F.CboStaffOn, "ATTN BALU`902")
                               F.DtpOnDate.Value = Today
                               ' Only the first session, 10:00 to 13:00, is ticked; both pickers
                               ' of the second session are left unchecked.
                               F.DtpFInTime.Checked = True : F.DtpFInTime.Value = Today.AddHours(10) : F.DtpFOutTime.Checked = True : F.DtpFOutTime.Value = Today.AddHours(13)
                               F.DtpSInTime.Checked = False : F.DtpSOutTime.Checked = False
                               ' Enter before any remarks are typed is refused with "Invalid
                               ' Remarks".
                               Press(F.TxtRemarksOn, Keys.Enter)
                               TypeInto(F.TxtRemarksOn, "CLIENT VISIT")
                               ' The answers follow the order of the messages: No to the question
                               ' about putting all staff on duty, so only 902 is saved, then Yes
                               ' to the save question.
                               Ui.Answers.Enqueue("No") : Ui.Answers.Enqueue("Yes")
                               Press(F.TxtRemarksOn, Keys.Enter)
                               Assert.Equal({"Invalid Staff Name", "Do You Want Add Record", "Attendance SAVED ", "Invalid Remarks", "All Staff OnDuty UpDate", "Do You Want Add Record", "Attendance SAVED "}, Ui.Messages)
                               F.Close()
                           End Sub)
        Assert.Equal("I|" & Today.AddHours(9.25).ToString("yyyy-MM-dd HH:mm") & "|ON TIME", Scalar("select InOut + '|' + convert(varchar(16), ATime, 120) + '|' + Remarks from StaffAttnd where Oper_Code=901 and Remarks='ON TIME'"))
        ' The min and max of the "InOut time" strings pick "I 10:00" and "O 13:00", since "I"
        ' sorts before "O". Edi='O' marks the on-duty rows.
        Assert.Equal("I 10:00|O 13:00", Scalar("select min(InOut + ' ' + convert(varchar(5), ATime, 108)) + '|' + max(InOut + ' ' + convert(varchar(5), ATime, 108)) from StaffAttnd where Oper_Code=902 and Edi='O' and Remarks='CLIENT VISIT'"))
        Assert.Equal(3, CInt(Scalar("select count(*) from SMSTable where Send='N' and Message like 'Staff Attnd Manual - ATTN ANAND IN %ON TIME By ADMIN'")))
        Assert.Equal(6, CInt(Scalar("select count(*) from SMSTable where Message like 'Staff Attnd OnDuty - ATTN BALU %CLIENT VISIT By ADMIN'")))
    End Sub
    <Fact>
    Public Sub AttendanceEntryViewPrintExcelFlipAndDeleteWithAReason()
        Staff()
        ' Inserted only when missing, as in the other tests that use operator 903.
        If CInt(Scalar("select count(*) from Operator where Oper_Code=903")) = 0 Then Scalar("insert into Operator (Oper_Code,OperName,OperPass,Active) values (903,'ATTN CLERK',N'" & ChrW(243) & ChrW(242) & ChrW(241) & ChrW(240) & "','Y')")   ' no SK2 rights, password 9876
        ' D is today in dd/MMM/yyyy form for the SQL literals, so each ATime reads as today at the
        ' given time.
        Dim D = Format(Today, "dd/MMM/yyyy"), Printed As New List(Of String), Xls As String = Nothing
        Using Con = Program.Connect("KPAYRMAIN")
            ' Three manual punches of today, all entered as in: 901 at 09:00 and at 18:00, and 902
            ' at 09:30.
            Call New SqlCommand("insert into StaffAttnd (Oper_Code,DesignationCode,InOut,AInOut,Shifts,ADate,ATime,Remarks,AutoManual,De) values " &
                "(901,1,'I','I',1,'" & D & "','" & D & " 09:00 AM','ATTN V1','M','N'),(901,1,'I','I',1,'" & D & "','" & D & " 06:00 PM','ATTN V2','M','N')," &
                "(902,1,'I','I',1,'" & D & "','" & D & " 09:30 AM','ATTN V3','M','N')", Con).ExecuteNonQuery()
        End Using
        Ui.Run(Sub()
                   Click(Forms.MainForm.MnuAttendanceTransactions)
                   Dim F = Forms.FrmAttendanceTran
                   Ui.Messages.Clear()
                   Press(F.TxtOper_Pass, Keys.OemPeriod) : Press(F.TxtOper_Pass, Keys.Enter)
                   Assert.Equal({"Invalid Password"}, Ui.Messages)
                   Login(F.TxtOper_Pass, "9876")   ' operator 903, without the SK2 rights: on Enter, then on leaving the box
                   For Each D In "9876" : Press(F.TxtOper_Pass, Keys.D0 + Val(D)) : Next
                   Enter(F.CmdAdd)
                   Assert.Equal({"Invalid Password", "Access Denied", "Access Denied"}, Ui.Messages)
                   Assert.False(F.PanelSavMast.Enabled)
                   Press(F.TxtOper_Pass, Keys.D9) : Press(F.TxtOper_Pass, Keys.Back)   ' a typo taken back with Backspace
                   Login(F.TxtOper_Pass)
                   Assert.True(F.PanelSavMast.Enabled)
                   Enter(F.TxtOper_Pass)   ' the password again, the box left without Enter
                   For Each D In "1234" : Press(F.TxtOper_Pass, Keys.D0 + Val(D)) : Next
                   TypeInto(F.TxtOper_Pass, "1234") : Enter(F.CmdAdd)
                   Assert.Equal("ADMIN", F.lblUserName.Text)
                   F.DtpFrDate.Value = Today : F.DtpToDate.Value = Today : TypeInto(F.cboDepartment, "ATTN DEPT`91")
                   Click(F.CmdView)
                   ' Only the rows of these three punches are kept, since the department's view of
                   ' today may hold other punches too.
                   Dim Rows = Enumerable.Range(1, F.DataGrid.Rows.Count - 1).Where(Function(R) CStr(F.DataGrid(R, "Details")).Contains("ATTN V")).ToList()
                   ' Details shows AutoManual M followed by the remarks, and the time column uses
                   ' the 9:00AM form.
                   Assert.Equal({"M   ATTN V1|9:00AM", "M   ATTN V2|6:00PM", "M   ATTN V3|9:30AM"}, Rows.Select(Function(R) F.DataGrid(R, "Details") & "|" & F.DataGrid(R, "Atn_Time")))
                   Ui.Messages.Clear()
                   F.DataGrid.Row = Rows(1)
                   ' The first O turns the 18:00 punch to out. The second finds it already out,
                   ' says "Already Out" and leaves it O.
                   Press(F.DataGrid, Keys.O)
                   Press(F.DataGrid, Keys.O)
                   Assert.Equal("O", F.DataGrid(Rows(1), "InOu"))
                   F.DataGrid.Row = Rows(2)
                   ' Closing the reason box without a reason refuses the delete with "Invalid
                   ' Reason". The second Delete gives a reason, which removes the row from the
                   ' grid and stores De='Y' with that DelReason.
                   Ui.Dialogs.Enqueue(Sub(B) B.Close())
                   Press(F.DataGrid, Keys.Delete)
                   Ui.Dialogs.Enqueue(Sub(B)
                                          B.Controls.OfType(Of TextBox).First().Text = "ATTN WRONG ENTRY"
                                          B.Controls.OfType(Of Button).First(Function(X) X.Text = "OK").PerformClick()
                                      End Sub)
                   Press(F.DataGrid, Keys.Delete)
                   Assert.Equal({"Already Out", "Invalid Reason"}, Ui.Messages)
                   Assert.DoesNotContain("M   ATTN V3", Enumerable.Range(1, F.DataGrid.Rows.Count - 1).Select(Function(R) CStr(F.DataGrid(R, "Details"))))
                   Ui.Answers.Enqueue("Yes") : PrintInto(Printed)
                   Press(F.DataGrid, Keys.P)
                   Xls = SaveAs()
                   Press(F.DataGrid, Keys.F4)
                   F.Close()
               End Sub)
        Assert.StartsWith("ATTENDANCE-", Printed.Single())
        Assert.Matches("^ATTENDANCE:Department,.*\|ATTN DEPT,ATTN ANAND,STAFF,.*,6:00PM,SHIFT-1,O,M   ATTN V2,", Sheet(Xls))
        ' Both the shown and the stored in/out columns were turned to O.
        Assert.Equal("O|O", Scalar("select InOut + '|' + AInOut from StaffAttnd where Remarks='ATTN V2'"))
        Assert.Equal("Y|ATTN WRONG ENTRY", Scalar("select De + '|' + DelReason from StaffAttnd where Remarks='ATTN V3'"))
    End Sub
    <Fact>
    Public Sub AttendanceEntryImportsTheDevicesCapFilesAndAnExcelSheet()
        Staff()
        ' D1 and D2 are ten and nine days back; each gets a .cap file named by its day in ddMMyyyy
        ' form.
        Dim Caps = IO.Path.Combine(Program.Folder, "Attendance", "Caps"), D1 = Today.AddDays(-10), D2 = Today.AddDays(-9)
        IO.Directory.CreateDirectory(Caps)
        ' Each line is a fixed 0001 prefix, the punch's date as MMddyyyy, then its time and the
        ' staff code. The blank third line must be skipped, and 901's second punch of the day is
        ' read as out.
        IO.File.WriteAllLines(IO.Path.Combine(Caps, D1.ToString("ddMMyyyy") & ".cap"), {"0001" & D1.ToString("MMddyyyy") & "090000000901", "0001" & D1.ToString("MMddyyyy") & "180000000901", "", "0001" & D1.ToString("MMddyyyy") & "093000000902"})
        ' Code 999 belongs to no staff, so only 902's punch is saved for D2.
        IO.File.WriteAllLines(IO.Path.Combine(Caps, D2.ToString("ddMMyyyy") & ".cap"), {"0001" & D2.ToString("MMddyyyy") & "084500000902", "0001" & D2.ToString("MMddyyyy") & "084500000999"})
        Dim Xls = IO.Path.Combine(Program.Folder, "Attendance", "punches.xls"), D3 = Today.AddDays(-8)
        ' The sheet for D3 has a header row and one row per staff. The cells marked D get D3 as a
        ' date in dd/mm/yyyy style; every other cell gets its text.
        Dim Book As New NPOI.HSSF.UserModel.HSSFWorkbook, Sh = Book.CreateSheet("Sheet1"), Day = Book.CreateCellStyle()
        Day.DataFormat = Book.CreateDataFormat().GetFormat("dd/mm/yyyy")
        ' The Times cell runs the punches together: "09:15:0017:45:00" is 901 in at 09:15 and out
        ' at 17:45, and "10:00:00" is a single in for 902.
        For Each Line In {"Sno|Code|Name|Dept|Desg|Shift|PDate|F|G|Times", "1|901|A|X|Y|S|D|F|G|09:15:0017:45:00", "2|902|B|X|Y|S|D|F|G|10:00:00"}
            Dim Row = Sh.CreateRow(Sh.PhysicalNumberOfRows)
            For Each Cell In Line.Split("|"c).Select(Function(V, I) New With {V, I})
                If Cell.V = "D" Then Row.CreateCell(Cell.I).SetCellValue(D3) : Row.GetCell(Cell.I).CellStyle = Day Else Row.CreateCell(Cell.I).SetCellValue(Cell.V)
            Next
        Next
        Using S As New IO.FileStream(Xls, IO.FileMode.Create)
            Book.Write(S)
        End Using
        Using Con = Program.Connect("KPAYRMAIN")
            ' The device setting points at the Caps folder for the .cap imports; Finally sets it
            ' back to Attendance\Attendance.mdb.
            Call New SqlCommand("update ParamControl set ParamText='Attendance\Caps' where ParamCode='ATTENDANCEMDB'", Con).ExecuteNonQuery()
        End Using
        Try
            ' The import runs twice over the same days. The exact rows asserted at the end show
            ' that the second round adds no copy of any punch.
            For Each Round In {1, 2}
                AsCompany("SRR09", Sub()
                                       Click(Forms.MainForm.MnuAttendanceTransactions)
                                       Dim F = Forms.FrmAttendanceTran
                                       Login(F.TxtOper_Pass)
                                       F.DtpFrDate.Value = D1 : F.DtpToDate.Value = D1.AddDays(2)
                                       Ui.Messages.Clear()
                                       Click(F.CmdImport)
                                       ' The range D1 to D1+2 has no file for its third day. That
                                       ' file is reported by name, and the save message follows.
                                       Assert.Equal({"Cap File Not Exist Attendance\Caps\" & D1.AddDays(2).ToString("ddMMyyyy") & ".cap", "Attendance SAVED "}, Ui.Messages)
                                       F.Close()
                                   End Sub)
            Next
            AsCompany("SRRD2", Sub()
                                   Click(Forms.MainForm.MnuAttendanceTransactions)
                                   Dim F = Forms.FrmAttendanceTran
                                   Login(F.TxtOper_Pass)
                                   F.chkexcel.Checked = True
                                   F.DtpFrDate.Value = D3 : F.DtpToDate.Value = D3
                                   ' No answers the form's question, and the open dialog is
                                   ' answered with the sheet's path; both are queued before Import
                                   ' needs them.
                                   Ui.Answers.Enqueue("No") : SaveAs(Xls, "Open")
                                   Click(F.CmdImport)
                                   F.Close()
                               End Sub)
        Finally
            Using Con = Program.Connect("KPAYRMAIN")
                Call New SqlCommand("update ParamControl set ParamText='Attendance\Attendance.mdb' where ParamCode='ATTENDANCEMDB'", Con).ExecuteNonQuery()
            End Using
        End Try
        ' ADate is compared as dd/MMM/yyyy text, and AutoManual A marks the imported punches.
        Assert.Equal("901 I 09:00|901 O 18:00|902 I 09:30", Rows("select convert(varchar, Oper_Code) + ' ' + InOut + ' ' + convert(varchar(5), ATime, 108) from StaffAttnd where AutoManual='A' and ADate='" & Format(D1, "dd/MMM/yyyy") & "' order by Oper_Code, ATime"))
        Assert.Equal("902 I 08:45", Rows("select convert(varchar, Oper_Code) + ' ' + InOut + ' ' + convert(varchar(5), ATime, 108) from StaffAttnd where AutoManual='A' and ADate='" & Format(D2, "dd/MMM/yyyy") & "' order by Oper_Code, ATime"))
        Assert.Equal("901 I 09:15|901 O 17:45|902 I 10:00", Rows("select convert(varchar, Oper_Code) + ' ' + InOut + ' ' + convert(varchar(5), ATime, 108) from StaffAttnd where AutoManual='A' and ADate='" & Format(D3, "dd/MMM/yyyy") & "' order by Oper_Code, ATime"))
    End Sub
    ' A punch that the server refuses (the same punch twice against a unique index) rolls back the whole import.
    <Fact>
    Public Sub AttendanceEntryImportThatFailsSavesNoPunches()
        Staff()
        ' The same line twice gives the same staff and time, which the unique index PunchOnce,
        ' created below, refuses.
        Dim Caps = IO.Path.Combine(Program.Folder, "Attendance", "Caps"), D1 = Today.AddDays(-16), Line = "0001" & D1.ToString("MMddyyyy") & "091500000901"
        IO.Directory.CreateDirectory(Caps)
        IO.File.WriteAllLines(IO.Path.Combine(Caps, D1.ToString("ddMMyyyy") & ".cap"), {Line, Line})
        Using Con = Program.Connect("KPAYRMAIN")
            Call New SqlCommand("update ParamControl set ParamText='Attendance\Caps' where ParamCode='ATTENDANCEMDB'; create unique index PunchOnce on StaffAttnd (Oper_Code, ATime)", Con).ExecuteNonQuery()
        End Using
        Try
            AsCompany("SRR09", Sub()
                                   Click(Forms.MainForm.MnuAttendanceTransactions)
                                   Dim F = Forms.FrmAttendanceTran
                                   Login(F.TxtOper_Pass)
                                   F.DtpFrDate.Value = D1 : F.DtpToDate.Value = D1
                                   Ui.Messages.Clear()
                                   Click(F.CmdImport)
                                   ' The server's error is the only message; no save message
                                   ' follows it.
                                   Assert.StartsWith("Violation of", Ui.Messages.Single())
                                   F.Close()
                               End Sub)
        Finally
            Using Con = Program.Connect("KPAYRMAIN")
                ' The index and the setting are undone in Finally, so later tests import normally.
                Call New SqlCommand("update ParamControl set ParamText='Attendance\Attendance.mdb' where ParamCode='ATTENDANCEMDB'; drop index StaffAttnd.PunchOnce", Con).ExecuteNonQuery()
            End Using
        End Try
        ' The first of the two punches was not kept either: the import is undone as a whole.
        Assert.Equal(0, Scalar("select count(*) from StaffAttnd where ADate='" & Format(D1, "dd/MMM/yyyy") & "'"))
    End Sub
    ' SRR34 with the Excel box cleared reads the day's .cap file, as the other device companies do.
    <Fact>
    Public Sub AttendanceEntryOfSrr34WithoutExcelImportsTheCapFile()
        Staff()
        Dim Caps = IO.Path.Combine(Program.Folder, "Attendance", "Caps"), D1 = Today.AddDays(-14)
        IO.Directory.CreateDirectory(Caps)
        ' 901 is in at 09:15 and out at 18:15 on D1.
        IO.File.WriteAllLines(IO.Path.Combine(Caps, D1.ToString("ddMMyyyy") & ".cap"), {"0001" & D1.ToString("MMddyyyy") & "091500000901", "0001" & D1.ToString("MMddyyyy") & "181500000901"})
        Using Con = Program.Connect("KPAYRMAIN")
            Call New SqlCommand("update ParamControl set ParamText='Attendance\Caps' where ParamCode='ATTENDANCEMDB'", Con).ExecuteNonQuery()
        End Using
        Try
            AsCompany("SRR34", Sub()
                                   Click(Forms.MainForm.MnuAttendanceTransactions)
                                   Dim F = Forms.FrmAttendanceTran
                                   Login(F.TxtOper_Pass)
                                   ' With the Excel box cleared, the .cap file is read and saved
                                   ' with no other message.
                                   F.chkexcel.Checked = False
                                   F.DtpFrDate.Value = D1 : F.DtpToDate.Value = D1
                                   Ui.Messages.Clear()
                                   Click(F.CmdImport)
                                   Assert.Equal({"Attendance SAVED "}, Ui.Messages)
                                   F.Close()
                               End Sub)
        Finally
            Using Con = Program.Connect("KPAYRMAIN")
                Call New SqlCommand("update ParamControl set ParamText='Attendance\Attendance.mdb' where ParamCode='ATTENDANCEMDB'", Con).ExecuteNonQuery()
            End Using
        End Try
        Assert.Equal("901 I 09:15|901 O 18:15", Rows("select convert(varchar, Oper_Code) + ' ' + InOut + ' ' + convert(varchar(5), ATime, 108) from StaffAttnd where AutoManual='A' and ADate='" & Format(D1, "dd/MMM/yyyy") & "' order by Oper_Code, ATime"))
    End Sub
    <Fact>
    Public Sub AttendanceEntryBulkGridSavesTheTimesKeyedForEachStaff()
        Staff()
        AsCompany("YERCD", Sub()
                               Click(Forms.MainForm.MnuAttendanceTransactions)
                               Dim F = Forms.FrmAttendanceTran
                               Login(F.TxtOper_Pass)
                               Click(F.CmdAdd)
                               ' The remarks typed before the bulk grid opens, ATTN BULK, are
                               ' carried by the punches it saves.
                               TypeInto(F.TxtRemarks, "ATTN BULK")
                               Click(F.cmdBulkAttnd)
                               Assert.Equal(1, F.MsfBulk.Row)
                               ' Each staff's grid row is found by the name in column 1; column 3
                               ' holds the in time and column 4 the out time.
                               Dim G = F.MsfBulk, At = {"ATTN ANAND", "ATTN BALU"}.Select(Function(Who) Enumerable.Range(1, G.Rows.Count - 1).First(Function(R) G(R, 1) = Who)).ToList()
                               For Each Row In At
                                   G.Row = Row : G.Col = 3
                                   ' Enter on each picker puts its time into the row; only 901
                                   ' also gets an out time.
                                   Enter(F.DtpInTime) : F.DtpInTime.Value = Today.AddHours(9) : Press(F.DtpInTime, Keys.Enter)
                                   If Row = At(0) Then F.DtpOutTime.Value = Today.AddHours(17.5) : Press(F.DtpOutTime, Keys.Enter)
                               Next
                               ' The grid shows times as "09:00 am", and 17.5 hours as "05:30 pm".
                               Assert.Equal({"09:00 am", "05:30 pm", "09:00 am"}, {G(At(0), 3), G(At(0), 4), G(At(1), 3)})
                               ' R clears 902's times, so Escape, answered with Yes, saves only
                               ' 901's in and out.
                               G.Row = At(1) : Press(G, Keys.R)
                               Assert.Equal({"", ""}, {G(At(1), 3), G(At(1), 4)})
                               Ui.Messages.Clear() : Ui.Answers.Enqueue("Yes")
                               Press(G, Keys.Escape)
                               Assert.Equal({"Do You Want Add Record", "Attendance SAVED "}, Ui.Messages)
                               F.Close()
                           End Sub)
        Assert.Equal("901 I 09:00|901 O 17:30", Rows("select convert(varchar, Oper_Code) + ' ' + InOut + ' ' + convert(varchar(5), ATime, 108) from StaffAttnd where Remarks='ATTN BULK' order by Oper_Code, ATime"))
    End Sub
    <Fact>
    Public Sub AttendanceEntryTakesThePhotoFromAFileOrTheCamera()
        ' A blank 40 by 30 JPEG is written to the temp folder for the open dialog to pick.
        Dim Jpg = IO.Path.Combine(IO.Path.GetTempPath(), "attn" & Guid.NewGuid().ToString("N") & ".jpg")
        Using B As New Bitmap(40, 30)
            B.Save(Jpg, Drawing.Imaging.ImageFormat.Jpeg)
        End Using
        Ui.Run(Sub()
                   Click(Forms.MainForm.MnuAttendanceTransactions)
                   Dim F = Forms.FrmAttendanceTran
                   ' The first file dialog is closed unanswered, and the photo box then still has
                   ' a 16 by 16 image.
                   Ui.Dialogs.Enqueue(Sub(D) D.Close())
                   Click(F.cmdFile)
                   Assert.Equal(New Size(16, 16), F.PhotoPicture.Image.Size)
                   ' On the second try the JPEG is opened: the photo box shows its 40 by 30 image,
                   ' and a copy named 0001.jpg appears in the program folder.
                   SaveAs(Jpg, "Open")
                   Click(F.cmdFile)
                   Assert.Equal(New Size(40, 30), F.PhotoPicture.Image.Size)
                   Assert.True(IO.File.Exists(IO.Path.Combine(Program.Folder, "0001.jpg")))
                   Click(F.cmdCamara)
                   Assert.True(F.PhotoPicture1.Visible)
                   ' The snap hides the live box and shows the captured frame, which the capture
                   ' stub saves at 320 by 240.
                   Click(F.cmdSnap)
                   Assert.True(F.PhotoPicture.Visible And Not F.PhotoPicture1.Visible)
                   Assert.Equal(New Size(320, 240), F.PhotoPicture.Image.Size)
                   F.Close()
               End Sub)
    End Sub
    ' A grid's shown rows, cells joined by "," and rows by "|".
    Private Shared Function Shown(ByVal G As C1.Win.C1FlexGrid.C1FlexGrid, Optional ByVal From As Integer = 0) As String
        ' Hidden columns are skipped, and From 1 drops the header row. So visible columns code,
        ' name and designation give rows such as "101,ATTN RAVI,CLERK"; an empty cell adds nothing
        ' between its commas.
        Return String.Join("|", Enumerable.Range(From, G.Rows.Count - From).Select(Function(R) String.Join(",", Enumerable.Range(0, G.Cols.Count).Where(Function(C) G.Cols(C).Visible).Select(Function(C) G(R, C)))))
    End Function

    <Fact>
    Public Sub AttendanceImportsTheDeviceAndRunsTheOldReports()
        ' DayOfWeek counts Sunday as 0, so this is the Sunday on or before the day 30 days back: a
        ' Wednesday goes back three more days.
        Dim D1 = Today.AddDays(-30 - Today.AddDays(-30).DayOfWeek)
        Device(D1)
        Dim Reports As New Dictionary(Of String, String)
        Ui.Run(Sub()
                   Click(Forms.MainForm.MnuAttendance)
                   Dim F = Forms.FrmAttendance
                   ' Sunday and Monday; both device staff show WeekOff and Present for the Sunday
                   ' in the week-off report below.
                   F.DtpFrDate.Value = D1 : F.DtpToDate.Value = D1.AddDays(1)
                   Ui.Messages.Clear()
                   ' The staff import reports 2 records and the punch import 6: the lone punch
                   ' nine days on lies outside the two chosen days.
                   Click(F.cmdMattdImport)
                   Click(F.cmdAttndImport)
                   F.ChkNewFormat.Checked = False
                   ' F1 loads the staff list; OK with nothing ticked is refused with "Invalid
                   ' Selection".
                   Press(F.cboStaff, Keys.F1)
                   Click(F.CmdOk)
                   Assert.Equal({"2 Records Transfered", "6 Records Transfered", "Invalid Selection"}, Ui.Messages)
                   F.cboStaff.Items(0).Checked = True
                   For Each Report In {"List", "InOut", "Work", "Absent", "WeekOff"}
                       ' One run per report, chosen by its radio button or the In/Out box. No
                       ' answers the question each run asks, and any answer left over is dropped.
                       F.ChkInOut.Checked = (Report = "InOut") : F.RadioWork.Checked = (Report = "Work") : F.RadioAbsent.Checked = (Report = "Absent") : F.RadioPresentofweekoff.Checked = (Report = "WeekOff")
                       Ui.Answers.Enqueue("No")
                       Click(F.CmdOk)
                       Ui.Answers.Clear()
                       Reports(Report) = Shown(F.C1FlexGrid1, 1)
                   Next
                   ' 101's in-punch of D1+1 (ASLNO 5) moves from 09:05 to 08:50; the Early assert
                   ' shows this leaves the work report unchanged.
                   Scalar("update Attnd set ATime='08:50' where ASLNO=5")
                   F.RadioWork.Checked = True : Ui.Answers.Enqueue("No")
                   Click(F.CmdOk)
                   Reports("Early") = Shown(F.C1FlexGrid1, 1)
                   F.Close()
               End Sub)
        Assert.Equal("101,ATTN RAVI,CLERK|102,ATTN MALA,DRIVER", Reports("List"))
        Dim Day = Function(N As Integer) D1.AddDays(N).ToString("dd/MM/yyyy")
        ' The In/Out report lists each day's punches per staff, with 102 before 101 on D1.
        Assert.Equal(Day(0) & ",102,ATTN MALA,09:40,17:00,09:40,17:00|" & Day(0) & ",101,ATTN RAVI,09:00,18:00,09:00,18:00|" & Day(1) & ",101,ATTN RAVI,09:05,18:10,09:05,18:10", Reports("InOut"))
        Assert.Equal("102,ATTN MALA,2,0.5,1,-0.5|101,ATTN RAVI,2,2.0,1,1", Reports("Work"))
        Assert.Equal(Reports("Work"), Reports("Early"))
        Assert.EndsWith("|102,ATTN MALA,DRIVER,A " & D1.AddDays(1).Day & ",,", Reports("Absent"))
        Assert.EndsWith("|102,ATTN MALA,DRIVER,WeekOff,Present,|101,ATTN RAVI,CLERK,WeekOff,Present,", Reports("WeekOff"))
        ' Six punches reached Attnd, and staff 101 keeps its device name in Mattd.
        Assert.Equal("6|ATTN RAVI", Scalar("select convert(varchar, count(*)) + '|' + (select MName from Mattd where MCode=101) from Attnd"))
    End Sub

    ' The staff import empties and refills Mattd in one transaction: an insert that fails (a second 102 against a unique
    ' index) leaves the old rows and shows the error in place of the count. The attendance import does the same for
    ' Desg, Dept and Attnd (a second designation 1).
    <Fact>
    Public Sub AttendanceStaffImportThatFailsKeepsTheOldStaff()
        ' A fresh device file gets a second staff 102 and a second designation 1, so each import
        ' meets a duplicate.
        Using C As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & Device(Today))
            C.Open()
            Call New Mono.Data.Sqlite.SqliteCommand("INSERT INTO MATTD (Mcode, MName) VALUES ('102','ATTN COPY'); INSERT INTO Desg VALUES (1,'COPY','Y')", C).ExecuteNonQuery()
        End Using
        ' Mattd and Desg each hold one known old row before the unique indexes are made on their
        ' codes.
        Scalar("delete from Mattd; insert into Mattd (MCode, MName) values (101, 'ATTN OLD'); create unique index MattdCode on Mattd (MCode);" &
               "delete from Desg; insert into Desg (DesCode, Design) values (1, 'OLD'); create unique index DesgCode on Desg (DesCode)")
        Try
            Ui.Run(Sub()
                       Click(Forms.MainForm.MnuAttendance)
                       Ui.Messages.Clear()
                       Click(Forms.FrmAttendance.cmdMattdImport)
                       Click(Forms.FrmAttendance.cmdAttndImport)
                       ' Each import shows the server's error in place of its count, and nothing
                       ' else is shown.
                       Assert.Equal(2, Ui.Messages.Where(Function(M) M.StartsWith("Violation of PRIMARY KEY constraint")).Count())
                       Assert.Equal(2, Ui.Messages.Count)
                       Forms.FrmAttendance.Close()
                   End Sub)
        Finally
            ' Dropped in Finally, so later imports can refill the tables.
            Scalar("drop index Mattd.MattdCode; drop index Desg.DesgCode")
        End Try
        ' The old rows survived both failed imports.
        Assert.Equal("101 ATTN OLD", Rows("select convert(varchar, MCode) + ' ' + MName from Mattd"))
        Assert.Equal("1 OLD", Rows("select convert(varchar, DesCode) + ' ' + Design from Desg"))
    End Sub
    ' Punches of this class's two staff in a past week (Sunday D0 is their week-off): Anand in on Sunday and late on Monday,
    ' Balu in all Monday and half of Tuesday; then the attendance form opened on that week for their department, all staff ticked.
    Private Function PunchedWeek() As Date
        Staff()
        ' D0 is the Sunday on or before the day 50 back. The punches are written once, found again
        ' later by their remarks.
        Dim D0 = Today.AddDays(-50 - Today.AddDays(-50).DayOfWeek), Punch As New List(Of String)
        If CInt(Scalar("select count(*) from StaffAttnd where Remarks='ATTN NEW'")) = 0 Then
            ' Each entry is staff|day offset|time|in or out. 901: Sunday 09:00 to 18:00; Monday
            ' 09:20 to 13:00 and 14:00 to 18:00. 902: Monday 09:00 to 13:00 and 14:00 to 18:00;
            ' Tuesday 09:00 to 18:00.
            For Each P In {"901|0|09:00|I", "901|0|18:00|O", "901|1|09:20|I", "901|1|13:00|O", "901|1|14:00|I", "901|1|18:00|O", "902|1|09:00|I", "902|1|13:00|O", "902|1|14:00|I", "902|1|18:00|O", "902|2|09:00|I", "902|2|18:00|O"}
                Dim X = P.Split("|"c), D = Format(D0.AddDays(Val(X(1))), "dd/MMM/yyyy")
                ' Each punch becomes one values tuple with designation 1, shift 1, AutoManual A
                ' and De N, its date written as dd/MMM/yyyy.
                Punch.Add("(" & X(0) & ",1,'" & X(3) & "','" & X(3) & "',1,'" & D & "','" & D & " " & X(2) & "','ATTN NEW','A','N')")
            Next
            Using Con = Program.Connect("KPAYRMAIN")
                Call New SqlCommand("insert into StaffAttnd (Oper_Code,DesignationCode,InOut,AInOut,Shifts,ADate,ATime,Remarks,AutoManual,De) values " & String.Join(",", Punch), Con).ExecuteNonQuery()
            End Using
        End If
        ' Opens the form through the menu, so every caller runs this inside Ui.Run or AsCompany.
        Click(Forms.MainForm.MnuAttendance)
        Dim F = Forms.FrmAttendance
        F.DtpFrDate.Value = D0 : F.DtpToDate.Value = D0.AddDays(2)
        F.ChkNewFormat.Checked = True
        ' F1 fills each list before the department is picked and the staff are ticked.
        Press(F.CboDepartment, Keys.F1) : Pick(F.CboDepartment, "ATTN DEPT")
        Press(F.cboStaff, Keys.F1)
        F.cboStaff.Items(0).Checked = True
        Return D0
    End Function

    ''' <summary>
    ''' Runs one report on the open form: the In/Out box is cleared, the report's radio button is
    ''' ticked, then OK.
    ''' </summary>
    Private Shared Sub Run(ByVal F As FrmAttendance, ByVal Report As RadioButton)
        F.ChkInOut.Checked = False
        Report.Checked = True
        Click(F.CmdOk)
    End Sub

    <Fact>
    Public Sub AttendanceNewReportsReadTheStaffPunches()
        Dim Reports As New Dictionary(Of String, String), D0 As Date
        Ui.Run(Sub()
                   D0 = PunchedWeek()
                   Dim F = Forms.FrmAttendance
                   Run(F, F.RadioWork) : Reports("Work") = Shown(F.C1FlexGrid1)
                   Run(F, F.RadioAbsent) : Reports("Absent") = Shown(F.C1FlexGrid1)
                   Run(F, F.RadioPresentofweekoff) : Reports("WeekOff") = Shown(F.C1FlexGrid1)
                   Run(F, F.RadioLate) : Reports("Late") = Shown(F.MsfAttnd)
                   F.Close()
               End Sub)
        Dim Day = Function(N As Integer) Format(D0.AddDays(N), "dd/MMM/yyyy")
        ' 901's work line has -7 where 902's has -5; only the ends of the lines are compared.
        Assert.EndsWith("|901,HEAD OFFICE,ATTN ANAND,STAFF,3,1,1,,0,-1,-7,,,-7,0|902,HEAD OFFICE,ATTN BALU,STAFF,3,1,1,,0,-1,-5,,,-5,0", Reports("Work"))
        Assert.Equal("MCode,Department,StaffName,Designation,Date,Absent,Half,WeekOff|901,ATTN DEPT,ATTN ANAND,STAFF," & Day(2) & ",ABSENT,,|902,ATTN DEPT,ATTN BALU,STAFF," & Day(2) & ",ABSENT,,|901,ATTN DEPT,ATTN ANAND,STAFF," & Day(0) & ",,,WEEK OFF|902,ATTN DEPT,ATTN BALU,STAFF," & Day(0) & ",,,WEEK OFF", Reports("Absent"))
        Assert.EndsWith("|901,ATTN ANAND,STAFF,WeekOff,Present,", Reports("WeekOff"))
        ' The -20 matches 901's Monday in-punch at 09:20 against the 09:00 first in-time given in
        ' Staff.
        Assert.Contains("|" & Day(1) & ",ATTN DEPT,901,ATTN ANAND,-20,,-59,120,", Reports("Late"))
    End Sub

    ' SRR09's work-days report takes half a day off a day whose first in-punch is after 10:40: Anand in at 10:50 on Wednesday.
    <Fact>
    Public Sub AttendanceWorkDaysOfSrr09TakeHalfADayForAnInPunchAfter1040()
        ' Each run adds four more punches of 901 on Wednesday (D0+3): in at 10:50, out at 13:00,
        ' in at 14:00, out at 18:00.
        Dim Grid = ""
        AsCompany("SRR09", Sub()
                               Dim D3 = PunchedWeek().AddDays(3), Day = Format(D3, "dd/MMM/yyyy"), F = Forms.FrmAttendance
                               Using Con = Program.Connect("KPAYRMAIN")
                                   Call New SqlCommand("insert into StaffAttnd (Oper_Code,DesignationCode,InOut,AInOut,Shifts,ADate,ATime,Remarks,AutoManual,De) values " &
                                       String.Join(",", {"10:50|I", "13:00|O", "14:00|I", "18:00|O"}.Select(Function(P) "(901,1,'" & P.Split("|"c)(1) & "','" & P.Split("|"c)(1) & "',1,'" & Day & "','" & Day & " " & P.Split("|"c)(0) & "','ATTN LATE','A','N')")), Con).ExecuteNonQuery()
                               End Using
                               F.DtpFrDate.Value = D3 : F.DtpToDate.Value = D3
                               Run(F, F.RadioWork)
                               Grid = Shown(F.C1FlexGrid1)
                               F.Close()
                           End Sub)
        ' One day with 0.5 in the column after it: the half day taken off for the in-punch after
        ' 10:40.
        Assert.Contains("|901,HEAD OFFICE,ATTN ANAND,STAFF,1,0.5,", Grid)
    End Sub

    ' KPAYR takes half a day off for each three absent days: Thursday to Saturday of PunchedWeek have no punches.
    <Fact>
    Public Sub AttendanceWorkDaysOfKpayrTakeHalfADayForThreeAbsentDays()
        Dim Grid = ""
        AsCompany("KPAYR", Sub()
                               Dim D4 = PunchedWeek().AddDays(4), F = Forms.FrmAttendance
                               ' Thursday to Saturday: three days with no punch for 901.
                               F.DtpFrDate.Value = D4 : F.DtpToDate.Value = D4.AddDays(2)
                               Run(F, F.RadioWork)
                               Grid = Shown(F.C1FlexGrid1)
                               F.Close()
                           End Sub)
        Assert.Contains("|901,HEAD OFFICE,ATTN ANAND,STAFF,3,,0,-0.5,", Grid)
    End Sub

    ' The time-clock program's database (etimetracklite1): its company, two staff and their punches on Monday of PunchedWeek.
    Private Sub TimeClock()
        ' T gives a quoted datetime literal for day N of the week at time H.
        Dim D0 = Today.AddDays(-50 - Today.AddDays(-50).DayOfWeek), T = Function(N As Integer, H As String) "'" & Format(D0.AddDays(N), "yyyy-MM-dd") & " " & H & "'"
        Using Con = Program.Connect("master")
            ' The database is created only once; later calls find it and leave its data as it is.
            If CInt(New SqlCommand("select count(*) from sysdatabases where name='etimetracklite1'", Con).ExecuteScalar()) = 0 Then
                Call New SqlCommand("create database etimetracklite1", Con).ExecuteNonQuery()
                ' ChangeDatabase moves the open connection to the new database, so the tables are
                ' created there.
                Con.ChangeDatabase("etimetracklite1")
                ' Under company 1, 901 has four Monday punches and 902 has two.
                Call New SqlCommand("create table Companies (CompanyId int, CompanySName varchar(50)) create table Employees (EmployeeCode int, EmployeeName varchar(50), Designation varchar(50), Gender varchar(10), CompanyId int)" &
                    " create table PunchTimeDetails (TktNo int, [Date] datetime) insert into Companies values (1,'CLOCK CO') insert into Employees values (901,'CLOCK ANAND','FITTER','Male',1),(902,'CLOCK BALU','WELDER','Male',1)" &
                    " insert into PunchTimeDetails values (901," & T(1, "09:20") & "),(901," & T(1, "13:00") & "),(901," & T(1, "14:00") & "),(901," & T(1, "18:00") & "),(902," & T(1, "09:00") & "),(902," & T(1, "18:00") & ")", Con).ExecuteNonQuery()
            End If
        End Using
    End Sub

    ' The new-format In/Out report reads the time-clock database through the linked server that the server setting names.
    <Fact>
    Public Sub AttendanceNewInOutReadsTheTimeClockThroughTheLinkedServer()
        Dim D0 = Today.AddDays(-50 - Today.AddDays(-50).DayOfWeek)
        TimeClock()
        ' conset.server names the linked server that the report reads through; it is restored in
        ' Finally.
        Dim Was = conset.server, Grid = ""
        conset.server = "TIMECLOCK"
        Try
            Ui.Run(Sub()
                       PunchedWeek()
                       Dim F = Forms.FrmAttendance
                       F.ChkInOut.Checked = True
                       Ui.Messages.Clear()
                       Click(F.CmdOk)
                       Grid = Shown(F.MsfAttnd, 1)
                       ' The report finishes with the message "Completed".
                       Assert.Equal("Completed", Ui.Messages.Last())
                       F.Close()
                   End Sub)
        Finally
            conset.server = Was
        End Try
        Dim Day = Format(D0.AddDays(1), "dd/MM/yyyy")
        ' One row per staff per day, then a Total row. 902's two punches fill the first and last
        ' time columns and leave the lunch pair empty.
        Assert.Equal(Day & ",CLOCK CO,901,CLOCK ANAND,FITTER,09:20,13:00,14:00,18:00,0|,CLOCK CO,901,CLOCK ANAND,FITTER,Total,,,,0|" & Day & ",CLOCK CO,902,CLOCK BALU,WELDER,09:00,,,18:00,0|,CLOCK CO,902,CLOCK BALU,WELDER,Total,,,,0", Grid)
    End Sub

    <Fact>
    Public Sub AttendanceGridKeysSelectAndSaveTheDetailsAndTheLatePay()
        Dim Printed As New List(Of String), Xls As String = Nothing, D0 As Date
        Ui.Run(Sub()
                   D0 = PunchedWeek()
                   Dim F = Forms.FrmAttendance, G = F.C1FlexGrid1
                   Run(F, F.RadioWork)
                   Ui.Messages.Clear()
                   ' F3 with nothing ticked says "No Records Selected".
                   Press(G, Keys.F3)
                   ' A then R leave nothing selected: the next F3 counts only the row ticked with
                   ' Space.
                   Press(G, Keys.A) : Press(G, Keys.R)
                   ' Column 14 holds the staff code; Space ticks 901's row.
                   G.Row = Enumerable.Range(1, G.Rows.Count - 1).First(Function(R) G(R, 14) & "" = "901")
                   Press(G, Keys.Space)
                   ' OK answers the count message, Yes the update question, and the prompt gets
                   ' the password. 1* is refused; *1 posts the details.
                   Ui.Answers.Enqueue("OK") : Ui.Answers.Enqueue("Yes") : Prompt("1*")
                   Press(G, Keys.F3)
                   Ui.Answers.Enqueue("OK") : Ui.Answers.Enqueue("Yes") : Prompt("*1")
                   Press(G, Keys.F3)
                   Assert.Equal({"No Records Selected", "1 Records Selected", "Do You Want Update", "Invalid  Password", "1 Records Selected", "Do You Want Update", "Insert Success"}, Ui.Messages)
                   ' OK answers the print dialog before the preview. Its document name,
                   ' ABSENTLIST, is asserted at the end.
                   Ui.Dialogs.Enqueue(Sub(D) D.Controls.OfType(Of Button).First(Function(B) B.Text = "OK").PerformClick())
                   PrintInto(Printed)
                   Press(G, Keys.P)
                   Xls = SaveAs()
                   Press(G, Keys.F4)
                   ' F1 shows 901's Monday punches in MsfAttnd, with a Total row last; Escape
                   ' closes each of these detail grids.
                   Press(G, Keys.F1)
                   Assert.Contains("|" & Format(D0.AddDays(1), "dd/MM/yyyy") & ",901,901,09:20 am,01:00 pm,02:00 pm,06:00 pm,1,", Shown(F.MsfAttnd))
                   Assert.Matches("\|,901,901,Total,[^|]*$", Shown(F.MsfAttnd))
                   Press(F.MsfAttnd, Keys.Escape)
                   ' F2 shows 902's Tuesday punches.
                   Press(G, Keys.F2)
                   Assert.Contains("|" & Format(D0.AddDays(2), "dd/MM/yyyy") & ",902,902,09:00 am,06:00 pm,", Shown(F.MsfAttnd))
                   Press(F.MsfAttnd, Keys.Escape)
                   ' F7 gives a late summary ending with zero late deductions and zero late days.
                   Press(G, Keys.F7)
                   Assert.EndsWith("LateLess 0,,LateDays 0", Shown(F.MsfAttnd))
                   Press(F.MsfAttnd, Keys.Escape)
                   Run(F, F.RadioLate)
                   Dim M = F.MsfAttnd
                   ' On 902's late row, C is pressed twice: first answered with Cancel, then with
                   ' OK and nothing typed. The wages posted for 902 read 80.
                   M.Row = Enumerable.Range(1, M.Rows.Count - 1).First(Function(R) M(R, 2) & "" = "902")
                   For Each Answer In {"Cancel", "OK"}
                       Dim Button = Answer
                       Ui.Dialogs.Enqueue(Sub(B) B.Controls.OfType(Of Button).First(Function(X) X.Text = Button).PerformClick())
                       Press(M, Keys.C)
                   Next
                   M.Row = Enumerable.Range(1, M.Rows.Count - 1).First(Function(R) M(R, 2) & "" = "901")
                   ' 150 is typed as 901's wages.
                   Ui.Dialogs.Enqueue(Sub(B)
                                          B.Controls.OfType(Of TextBox).First().Text = "150"
                                          B.Controls.OfType(Of Button).First(Function(X) X.Text = "OK").PerformClick()
                                      End Sub)
                   Press(M, Keys.C)
                   Ui.Messages.Clear()
                   ' F3 with the password UPD posts the late pay. 901's row keeps its -20 minutes,
                   ' and 902's keeps 0.
                   Ui.Answers.Enqueue("Yes") : Prompt("UPD")
                   Press(M, Keys.F3)
                   Assert.Equal({"Do You Want UpDate", "Update Success"}, Ui.Messages)
                   F.Close()
               End Sub)
        Assert.Equal("ABSENTLIST", Printed.Single())
        Assert.Contains("|901,HEAD OFFICE,ATTN ANAND,STAFF,3,1,1,0,-1,-7,,-7,901,1,Y,0|", Sheet(Xls))
        ' Exactly one live details row: 901 over 3 days, with 1 day present.
        Assert.Equal("901 3.00 1.00", Rows("select convert(varchar, Oper_Code) + ' ' + convert(varchar, Dayss) + ' ' + convert(varchar, Present) from StaffAttndDetailss where isnull(De,'')<>'Y' and Oper_Code in (901,902)"))
        Assert.Equal("901 150.00 -20.00|902 80.00 0.00", Rows("select convert(varchar, Oper_Code) + ' ' + convert(varchar, Wages) + ' ' + convert(varchar, AMLate) from StaffLatePay where isnull(De,'')<>'Y' and RDate='" & Format(D0.AddDays(1), "dd/MMM/yyyy") & "' order by Oper_Code"))
    End Sub

    ' The details' and the late pay's F3 postings each run in one transaction: when the second staff's insert fails (a
    ' unique index that its old row already fills), the marks and inserts are rolled back and the old rows stay live.
    <Fact>
    Public Sub AttendanceGridKeysPostingsThatFailKeepTheOldRows()
        Dim D0 = Today.AddDays(-50 - Today.AddDays(-50).DayOfWeek), Day = Function(N As Integer) "'" & Format(D0.AddDays(N), "dd/MMM/yyyy") & "'"
        Dim Clear = "delete from StaffAttndDetailss where Oper_Code in (901,902); delete from StaffLatePay where Oper_Code in (901,902)"
        ' 901's old details row carries AttnCode OLD while 902's carries 902, its own attendance
        ' code. The old late pay sits on Day(2) for 901 but on Day(1), the Monday posted, for 902.
        ' So in each posting 901's insert goes in first and 902's is the one the index refuses.
        Scalar(Clear & "; insert into StaffAttndDetailss (Oper_Code,AttnCode,FrDate,ToDate,Dayss) values (901,'OLD'," & Day(0) & "," & Day(2) & ",9),(902,'902'," & Day(0) & "," & Day(2) & ",9);" &
               "insert into StaffLatePay (Oper_Code,RDate,Wages) values (901," & Day(2) & ",9),(902," & Day(1) & ",9);" &
               "create unique index DetailsOnce on StaffAttndDetailss (Oper_Code, AttnCode); create unique index LateOnce on StaffLatePay (Oper_Code, RDate)")
        Try
            Ui.Run(Sub()
                       PunchedWeek()
                       Dim F = Forms.FrmAttendance, G = F.C1FlexGrid1
                       Run(F, F.RadioWork)
                       ' Both staff are ticked, giving "2 Records Selected".
                       For Each Code In {"901", "902"}
                           G.Row = Enumerable.Range(1, G.Rows.Count - 1).First(Function(R) G(R, 14) & "" = Code)
                           Press(G, Keys.Space)
                       Next
                       Ui.Messages.Clear()
                       Ui.Answers.Enqueue("OK") : Ui.Answers.Enqueue("Yes") : Prompt("*1")
                       Press(G, Keys.F3)
                       Run(F, F.RadioLate)
                       Ui.Answers.Enqueue("Yes") : Prompt("UPD")
                       Press(F.MsfAttnd, Keys.F3)
                       F.Close()
                   End Sub)
            Assert.Equal({"2 Records Selected", "Do You Want Update"}, Ui.Messages.Take(2))
            ' Each of the two postings reports its failure once.
            Assert.Equal(2, Ui.Messages.Where(Function(M) M = "Insert Failed Kindly ReTry").Count())
            ' Both old rows are still live (De empty) with their old 9 days, and no new row of 901
            ' remains.
            Assert.Equal("901 9.00 |902 9.00 ", Rows("select convert(varchar, Oper_Code) + ' ' + convert(varchar, Dayss) + ' ' + isnull(De,'') from StaffAttndDetailss where Oper_Code in (901,902) order by Oper_Code"))
            Assert.Equal("901 9.00 |902 9.00 ", Rows("select convert(varchar, Oper_Code) + ' ' + convert(varchar, Wages) + ' ' + isnull(De,'') from StaffLatePay where Oper_Code in (901,902) order by Oper_Code"))
        Finally
            ' The indexes and every row of the two staff are removed again, whether the test
            ' passed or failed.
            Scalar("drop index StaffAttndDetailss.DetailsOnce; drop index StaffLatePay.LateOnce; " & Clear)
        End Try
    End Sub

    <Fact>
    Public Sub AttendanceAllSheetJoinsTheLateAbsentAndWeekOffListsAndClears()
        Dim Printed As New List(Of String), Xls As String = Nothing, All As String = Nothing, D0 As Date
        Ui.Run(Sub()
                   D0 = PunchedWeek()
                   Dim F = Forms.FrmAttendance
                   ' CmdAll fills MsfWorking with the late list, then the ABSENT LIST and PRESENT
                   ' OF WEEK OFF sections, which the pattern at the end expects in that order.
                   Click(F.CmdAll)
                   All = Shown(F.MsfWorking)
                   Ui.Dialogs.Enqueue(Sub(D) D.Controls.OfType(Of Button).First(Function(B) B.Text = "OK").PerformClick())
                   PrintInto(Printed)
                   Press(F.MsfWorking, Keys.P)
                   Xls = SaveAs()
                   Press(F.MsfWorking, Keys.F4)
                   ' Escape hides the joined sheet; Button1 then clears it and answers "Clear
                   ' Success".
                   Press(F.MsfWorking, Keys.Escape)
                   Assert.False(F.MsfWorking.Visible)
                   Ui.Messages.Clear()
                   Click(F.Button1)
                   Assert.Equal({"Clear Success"}, Ui.Messages)
                   F.Close()
               End Sub)
        Dim Day = Function(N As Integer) Format(D0.AddDays(N), "dd/MMM/yyyy")
        ' The -20 is 901's Monday lateness against 09:00.
        Assert.Matches("\|" & Day(1) & ",901,ATTN ANAND,09:20 am,01:00 pm,02:00 pm,06:00 pm,-20,.*\|,ABSENT LIST,.*\|" & Day(2) & ",ATTN DEPT,ATTN ANAND,ABSENT,.*\|,PRESENT OF WEEK OFF,.*\|" & Day(0) & ",ATTN ANAND,ATTN ANAND,WeekOff,Present,", All)
        Assert.StartsWith("ALL:Date,Department,MCode,EmpNo,StaffName", Sheet(Xls))
        Assert.Equal("ALL", Printed.Single())
    End Sub

    ' Companies outside the new-format list get the old late list: it asks for the in time and reads the time clock's punches.
    <Fact>
    Public Sub AttendanceLateListOfOtherCompaniesReadsTheTimeClock()
        TimeClock()
        Dim Was = conset.server, Grid = "", D0 As Date
        conset.server = "TIMECLOCK"
        Try
            AsCompany("SRR06", Sub()
                                   D0 = PunchedWeek()
                                   Dim F = Forms.FrmAttendance
                                   ' The old late list asks for the in time, and 9.10 is typed. So
                                   ' 901's 09:20 punch shows -10, and the lunch from 13:00 to
                                   ' 14:00 shows 1.00; 902, in at 09:00, is not listed.
                                   Ui.Dialogs.Enqueue(Sub(D)
                                                          D.Controls.OfType(Of TextBox).First().Text = "9.10"
                                                          D.Controls.OfType(Of Button).First(Function(B) B.Text = "OK").PerformClick()
                                                      End Sub)
                                   Run(F, F.RadioLate)
                                   Grid = Shown(F.MsfAttnd)
                                   F.Close()
                               End Sub)
        Finally
            conset.server = Was
        End Try
        Assert.Equal("Date,Branch,MCode,StaffName,Desigination,InTime,LateTime,OutTime,InTime,LunchTime,OutTime|" & Format(D0.AddDays(1), "dd/MM/yyyy") & ",CLOCK CO,901,CLOCK ANAND,FITTER,09:20,-10,13:00,14:00,1.00,18:00", Grid)
    End Sub

    ' SRR50's punches come from the att_punches table of its own time database; only staff with an attendance code are taken.
    <Fact>
    Public Sub AttendanceEntryImportsSrr50PunchesFromItsTimeDatabase()
        Staff()
        ' D1 is twelve days back; T writes a quoted datetime on that day.
        Dim D1 = Today.AddDays(-12), T = Function(H As String) "'" & Format(D1, "yyyy-MM-dd") & " " & H & "'"
        Using Con = Program.Connect("master")
            ' The time database is created only once, with punches of 901, 902 and 999.
            If CInt(New SqlCommand("select count(*) from sysdatabases where name='SRR50Time'", Con).ExecuteScalar()) = 0 Then
                Call New SqlCommand("create database SRR50Time", Con).ExecuteNonQuery()
                Con.ChangeDatabase("SRR50Time")
                Call New SqlCommand("create table att_punches (Employee_Id int, punch_time datetime) insert into att_punches values (901," & T("09:10") & "),(901," & T("18:05") & "),(902," & T("09:25") & "),(999," & T("09:00") & ")", Con).ExecuteNonQuery()
            End If
        End Using
        AsCompany("SRR50", Sub()
                               Click(Forms.MainForm.MnuAttendanceTransactions)
                               Dim F = Forms.FrmAttendanceTran
                               Login(F.TxtOper_Pass)
                               F.DtpFrDate.Value = D1 : F.DtpToDate.Value = D1
                               Ui.Messages.Clear()
                               Click(F.CmdImport)
                               Assert.Equal({"Attendance SAVED "}, Ui.Messages)
                               F.Close()
                           End Sub)
        ' 999 has no staff row, so its punch is not saved; 901's second punch is read as out.
        Assert.Equal("901 I 09:10|901 O 18:05|902 I 09:25", Rows("select convert(varchar, Oper_Code) + ' ' + InOut + ' ' + convert(varchar(5), ATime, 108) from StaffAttnd where AutoManual='A' and ADate='" & Format(D1, "dd/MMM/yyyy") & "' order by Oper_Code, ATime"))
    End Sub
End Class
