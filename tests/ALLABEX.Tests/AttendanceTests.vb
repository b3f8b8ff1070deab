' The attendance forms' jobs driven from their menu items: holidays, permissions, shifts, punches, the device import,
' the reports and the work schedules.
Imports System.Data.SqlClient
Imports ALLABEX

<Collection("Program")>
Public Class AttendanceTests
    Private ReadOnly Program As ProgramFixture

    Public Sub New(ByVal Fixture As ProgramFixture)
        Program = Fixture
    End Sub

    Private Shared Sub Login(ByVal Box As Control, Optional ByVal Digits As String = "1234")
        For Each D In Digits
            Press(Box, Keys.D0 + Val(D))
        Next
        Press(Box, Keys.Enter)
    End Sub

    Private Function Scalar(ByVal Sql As String) As Object
        Using Con = Program.Connect("KPAYRMAIN")
            Return New SqlCommand(Sql, Con).ExecuteScalar()
        End Using
    End Function

    ' Two staff of this class's own, in a department of their own.
    Private Sub Staff()
        If CInt(Scalar("select count(*) from Operator where Oper_Code in (901,902)")) > 0 Then Return
        Using Con = Program.Connect("KPAYRMAIN")
            Call New SqlCommand("insert into Operator (Oper_Code,OperName,OperPass,AttnCode,Active,Retd,Branch,DepartmentCode,DesignationCode,CusCode,Cell,JDate,De) values " &
                "(901,'ATTN ANAND','x901','901','Y','N',1,91,1,901,'9000000901','2026-04-01','N'),(902,'ATTN BALU','x902','902','Y','N',1,91,1,902,'9000000902','2026-04-01','N');" &
                "insert into OperDepartment (Oper_Code,Branch,DepartmentCode,DesignationCode,Active,JDate,De) values (901,1,91,1,'Y','2026-04-01','N'),(902,1,91,1,'Y','2026-04-01','N');" &
                "insert into Department (DepartmentCode,Department,Active) values (91,'ATTN DEPT','Y')", Con).ExecuteNonQuery()
        End Using
    End Sub

    ' Answers a print: the print dialog's OK when it opens one, and the preview, whose document name is kept.
    Private Shared Sub PrintInto(ByVal Names As List(Of String), Optional ByVal Dialog As Boolean = True)
        If Dialog Then Ui.Dialogs.Enqueue(Sub(D) D.Controls.OfType(Of Button).First(Function(B) B.Text = "OK").PerformClick())
        Ui.Dialogs.Enqueue(Sub(D)
                               Names.Add(CType(D, PrintPreviewDialog).Document.DocumentName) : D.Close()
                           End Sub)
    End Sub

    ' Answers the Excel export's save dialog with a new file; Sheet reads it back and closes the window Excel opened.
    Private Shared Function SaveAs() As String
        Dim Name = IO.Path.Combine(IO.Path.GetTempPath(), "attn" & Guid.NewGuid().ToString("N") & ".xls")
        Ui.Dialogs.Enqueue(Sub(D)
                               D.Controls.OfType(Of ComboBox).First(Function(C) C.Text = "").Text = Name
                               D.Controls.OfType(Of Button).First(Function(B) B.Text = "Save").PerformClick()
                           End Sub)
        Return Name
    End Function

    Private Shared Function Sheet(ByVal Name As String) As String
        For Each W In Application.OpenForms.Cast(Of Form).Where(Function(X) X.Text = "Excel").ToList()
            W.Close()
        Next
        Using S As New IO.FileStream(Name, IO.FileMode.Open)
            Dim Book As New NPOI.HSSF.UserModel.HSSFWorkbook(S), Fmt As New NPOI.SS.UserModel.DataFormatter
            Dim Sh = Book.GetSheetAt(0)
            Return Sh.SheetName & ":" & String.Join("|", Enumerable.Range(0, Sh.LastRowNum + 1).Select(Function(R) String.Join(",", Sh.GetRow(R).Cells.Select(Function(C) Fmt.FormatCellValue(C)))))
        End Using
    End Function

    Private Shared Sub Pick(ByVal Box As ComboBox, ByVal Name As String)
        Box.SelectedItem = Box.Items.Cast(Of Object).First(Function(I) CStr(I).StartsWith(Name))
    End Sub

    Private Function Tran(ByVal Sql As String) As Object
        Dim First = If(Today.Month > 3, Today.Year, Today.Year - 1)
        Using Con = Program.Connect("KPAYR" & Right(CStr(First), 2) & Right(CStr(First + 1), 2))
            Return New SqlCommand(Sql, Con).ExecuteScalar()
        End Using
    End Function

    ' Runs Work as a company whose settings take the branch under test (the company code decides it), then goes back.
    Private Shared Sub AsCompany(ByVal Code As String, ByVal Work As Action)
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
        Ui.Dialogs.Enqueue(Sub(D)
                               CType(D, FrmMsgBox).TxtInput.Text = Text : CType(D, FrmMsgBox).CmdOk.PerformClick()
                           End Sub)
    End Sub

    <Fact>
    Public Sub HolidaysSaveViewPrintExcelAndSoftDelete()
        Dim Printed As New List(Of String), Xls As String = Nothing
        Ui.Run(Sub()
                   Click(Forms.MainForm.MnuHolidays)
                   Dim F = Forms.FrmHolidays
                   Ui.Messages.Clear()
                   Login(F.TxtOper_Pass, "9999")
                   Assert.Equal({"Invalid Password"}, Ui.Messages)
                   Login(F.TxtOper_Pass)
                   Assert.True(F.PanelSavMast.Enabled)
                   For Each Day In {"PONGAL", "DIWALI", "DIWALI"}
                       Click(F.CmdAdd)
                       TypeInto(F.CboType, Day) : TypeInto(F.TxtDays, "1") : TypeInto(F.TxtRemarks, "FESTIVAL " & Day)
                       Ui.Answers.Enqueue("Yes")
                       Press(F.TxtRemarks, Keys.Enter)
                   Next
                   Assert.StartsWith("This Holiday Already DIWALI", Ui.Messages.Last())
                   F.DtpFrDate.Value = Today.AddDays(-1) : F.DtpToDate.Value = Today
                   TypeInto(F.CboType, "DIWALI")
                   Click(F.CmdView)
                   Assert.Equal("FESTIVAL DIWALI", F.DataGrid(1, 8))
                   TypeInto(F.CboType, "")
                   Click(F.CmdView)
                   Assert.Equal(3, F.DataGrid.Rows.Count)
                   Ui.Answers.Enqueue("Yes") : PrintInto(Printed)
                   Press(F.DataGrid, Keys.P)
                   Xls = SaveAs()
                   Press(F.DataGrid, Keys.F4)
                   F.DataGrid.Row = 1
                   Press(F.DataGrid, Keys.Delete)
                   Assert.Equal(2, F.DataGrid.Rows.Count)
                   F.Close()
               End Sub)
        Assert.StartsWith("-" & Today.ToString("dd/MM/yyyy"), Printed.Single())
        Assert.Matches("FESTIVAL PONGAL.*\|.*FESTIVAL DIWALI", Sheet(Xls))
        Assert.Equal(1, CInt(Scalar("select count(*) from HoliDays where De='Y' and Types in ('PONGAL','DIWALI')")))
        Assert.Equal(2, CInt(Scalar("select count(*) from HoliDays where Types in ('PONGAL','DIWALI') and Remarks like 'FESTIVAL%'")))
    End Sub

    <Fact>
    Public Sub PermissionSaveViewPrintExcelAndSoftDelete()
        Staff()
        Dim Printed As New List(Of String), Xls As String = Nothing
        Ui.Run(Sub()
                   Click(Forms.MainForm.MnuPermissionLeave)
                   Dim F = Forms.FrmStaffPermission
                   Login(F.TxtOper_Pass)
                   Ui.Messages.Clear()
                   For Each Who In {"", "ATTN ANAND`901", "ATTN BALU`902"}
                       Click(F.CmdAdd)
                       TypeInto(F.cboStaff, Who) : TypeInto(F.CboType, "PERMISSION") : TypeInto(F.TxtDays, "2") : TypeInto(F.TxtRemarks, "LEAVE " & Who)
                       Ui.Answers.Enqueue("Yes")
                       Press(F.TxtRemarks, Keys.Enter)
                   Next
                   Assert.Equal("Invalid Staff Name", Ui.Messages.First())
                   F.DtpFrDate.Value = Today.AddDays(-1) : F.DtpToDate.Value = Today
                   TypeInto(F.cboDepartment, "ATTN DEPT`91")
                   Click(F.CmdView)
                   Assert.Equal({"ATTN ANAND", "ATTN BALU"}, {F.DataGrid(1, 1), F.DataGrid(2, 1)})
                   Ui.Answers.Enqueue("Yes") : PrintInto(Printed)
                   Press(F.DataGrid, Keys.P)
                   Xls = SaveAs()
                   Press(F.DataGrid, Keys.F4)
                   F.DataGrid.Row = 2
                   Press(F.DataGrid, Keys.Delete)
                   Assert.Equal(2, F.DataGrid.Rows.Count)
                   F.Close()
               End Sub)
        Assert.StartsWith("PERMISSION-", Printed.Single())
        Assert.Matches("^PERMISSION:.*\|ATTN DEPT,ATTN ANAND,STAFF,.*\|ATTN DEPT,ATTN BALU", Sheet(Xls))
        Assert.Equal("902", Scalar("select Oper_Code from StaffAttnds where De='Y' and AttndType='PERMISSION'").ToString())
        Assert.Equal(2D, CDec(Scalar("select Nos from StaffAttnds where Oper_Code=901 and AttndType='PERMISSION' and Remarks='LEAVE ATTN ANAND`901'")))
    End Sub

    <Fact>
    Public Sub ShiftsSaveOneThenManyAfterThePasswordViewAndSoftDelete()
        Staff()
        Ui.Run(Sub()
                   Click(Forms.MainForm.MnuStaffShifts)
                   Dim F = Forms.FrmStaffShifts
                   Login(F.TxtOper_Pass)
                   Click(F.CmdAdd)
                   TypeInto(F.cboStaff, "ATTN ANAND`901") : TypeInto(F.CboShift, "SHIFT-2`2") : TypeInto(F.TxtRemarks, "DAY")
                   Ui.Answers.Enqueue("Yes")
                   Press(F.TxtRemarks, Keys.Enter)
                   F.DtpDate.Value = Today.AddDays(1)
                   TypeInto(F.cboStaff, "") : TypeInto(F.CboDepart, "ATTN DEPT`91") : TypeInto(F.CboShift, "SHIFT-3`3") : TypeInto(F.TxtRemarks, "NIGHT")
                   Click(F.CmdMulty)
                   Assert.Equal({"ATTN ANAND", "ATTN BALU"}, {F.MsfStaff(1, "StaffName"), F.MsfStaff(2, "StaffName")})
                   Assert.Equal("SHIFT-2", F.MsfStaff(1, "Shifts"))
                   Press(F.MsfStaff, Keys.A)
                   Ui.Messages.Clear()
                   Prompt("ABC")
                   Press(F.MsfStaff, Keys.F3)
                   Assert.Equal({"Invalid Password"}, Ui.Messages)
                   F.DtpDate.Value = Today
                   Prompt("mst") : Ui.Answers.Enqueue("Yes")
                   Press(F.MsfStaff, Keys.F3)
                   F.DtpFrDate.Value = Today : F.DtpToDate.Value = Today
                   TypeInto(F.cboDepartment, "ATTN DEPT`91")
                   Click(F.CmdView)
                   Assert.Equal(4, F.DataGrid.Rows.Count)
                   F.DataGrid.Row = 1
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
        Dim Pages = 0, Xls As String = Nothing
        Ui.Run(Sub()
                   Click(Forms.MainForm.MnuWorkHours)
                   Dim F = Forms.FrmWorkHours
                   Login(F.TxtOper_Pass)
                   Ui.Messages.Clear()
                   For Each Job In {"ATTN ANAND`901|9:00|11:20", "ATTN BALU`902|14:00|16:00", "ATTN ANAND`901|12:00|12:00"}
                       Dim P = Job.Split("|"c)
                       Click(F.CmdAdd)
                       TypeInto(F.cboStaff, P(0)) : TypeInto(F.CboCompany, "ATTN ACME")
                       Press(F.CboProject, Keys.F1) : Press(F.CboWorkType, Keys.F1) : TypeInto(F.CboWorkType, "DEVELOPMENT")
                       F.DtpFrDate.Value = Today.Add(TimeSpan.Parse(P(1))) : F.DtpToDate.Value = Today.Add(TimeSpan.Parse(P(2)))
                       Press(F.DtpToDate, Keys.Enter)
                       TypeInto(F.TxtRemarks, "BUILD " & P(1))
                       Ui.Answers.Enqueue("Yes")
                       Press(F.TxtRemarks, Keys.Enter)
                   Next
                   Ui.Answers.Clear()
                   Assert.Equal({"Do You Want Add Record", "SAVED ", "Do You Want Add Record", "SAVED ", "Invalid Time"}, Ui.Messages)
                   Click(F.CmdView)
                   Dim Rows = Enumerable.Range(1, F.Msf.Rows.Count - 1).Select(Function(R) F.Msf(R, "Remarks") & "=" & F.Msf(R, "Hrs")).ToList()
                   Assert.Equal({"BUILD 14:00=2.00", "BUILD 9:00=2.50", "CURRENT PERIOD=4.50"}, Rows.Take(3))
                   F.Msf.Row = 2 : Press(F.Msf, Keys.A)
                   F.Msf.Row = 1 : Press(F.Msf, Keys.Delete)
                   Ui.Dialogs.Enqueue(Sub(D) D.Controls.OfType(Of Button).First(Function(B) B.Text = "OK").PerformClick())
                   AddHandler F.Msf.PrintParameters.PrintDocument.PrintPage, Sub(S, E) Pages += 1
                   Press(F.Msf, Keys.P)
                   Xls = SaveAs()
                   Press(F.Msf, Keys.F4)
                   F.Close()
               End Sub)
        Assert.Equal(1, Pages)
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
                   Press(F.TxtEmail, Keys.Enter)
                   For Each Work In {"ATTN AUDIT", "ATTN STOCK"}
                       Click(F.CmdAdd)
                       TypeInto(F.CboWork, Work) : TypeInto(F.CboCategory, "ATTN CHECK") : TypeInto(F.CboPerson, "ATTN RAVI")
                       F.DtpTime.Value = Today.AddHours(9.5) : F.DtpRemainder.Value = Today.AddDays(3)
                       TypeInto(F.TxtSms, "9000000901") : TypeInto(F.TxtEmail, "Ravi@Example.com")
                       Ui.Answers.Enqueue("Yes")
                       Press(F.TxtEmail, Keys.Enter)
                       Ids.Add(IO.File.ReadAllLines("Print.txt")(1))
                   Next
                   Assert.Equal("Invalid Person", Ui.Messages(0))
                   Assert.StartsWith("WORK ID : ", Ui.Messages.Last())
                   F.DtpVDate.Value = Today : F.DtpVToDate.Value = Today
                   TypeInto(F.CboVPerson, "ATTN RAVI")
                   Press(F.CboVPerson, Keys.Enter)
                   Assert.Equal({"ATTN AUDIT", "ATTN STOCK"}, {F.MsfReport(1, "WorkName"), F.MsfReport(2, "WorkName")})
                   Assert.Equal("9:30AM", F.MsfReport(1, "Times"))
                   F.Close()
               End Sub)
        Using Con = Program.Connect("KPAYR" & Right(CStr(If(Today.Month > 3, Today.Year, Today.Year - 1)), 2) & Right(CStr(If(Today.Month > 3, Today.Year + 1, Today.Year)), 2))
            Dim Last = CInt(New SqlCommand("select WorkTranID from BControl", Con).ExecuteScalar())
            Assert.Equal({"RecIssNo    :" & (Last - 1), "RecIssNo    :" & Last}, Ids)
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
                   Ui.Messages.Clear()
                   For Each Work In {"ATTN FIX PUMP|ATTN ANAND", "ATTN PAINT GATE|ATTN BALU", "|"}
                       Click(F.CmdAdd)
                       Pick(F.CboDepartment, "ATTN DEPT") : Pick(F.cboPerson, Work.Split("|"c)(1))
                       TypeInto(F.TxtRemarks, Work.Split("|"c)(0)) : F.DtpDueDate.Value = Today.AddDays(2)
                       F.chkstatus.Checked = (Work = "|")
                       If Work <> "|" Then Ui.Answers.Enqueue("Yes")
                       Click(F.CmdSave)
                       Ids.Add(Ui.Messages.Last())
                   Next
                   Assert.Equal("Please Fill Finished Remarks", Ids(2))
                   F.chkstatus.Checked = False
                   Click(F.CmdView)
                   F.DataGrid.CurrentCell = F.DataGrid(1, 1)
                   Press(F.DataGrid, Keys.Enter)
                   Assert.Equal("ATTN PAINT GATE", F.TxtRemarks.Text)
                   Assert.StartsWith("ATTN BALU", F.cboPerson.Text)
                   TypeInto(F.TxtRemarks, "ATTN PAINT GATE BLUE")
                   Ui.Answers.Enqueue("Yes")
                   Click(F.CmdSave)
                   Click(F.CmdDueDate)
                   Assert.True(F.Panel2.Visible)
                   Assert.Equal({"ATTN FIX PUMP", "ATTN PAINT GATE BLUE"}, {F.DataGridTran("WorkDetail", 0).Value, F.DataGridTran("WorkDetail", 1).Value})
                   F.DataGridTran.CurrentCell = F.DataGridTran(0, 1)
                   Press(F.DataGridTran, Keys.Up)
                   Assert.Equal("ATTN FIX PUMP", F.DataGridDetails("Remarks", 0).Value)
                   Press(F.DataGridTran, Keys.E)
                   Assert.True(F.Panel3.Visible)
                   Ui.Messages.Clear()
                   Press(F.TxtRemarksE, Keys.Enter)
                   TypeInto(F.TxtRemarksE, "ATTN VENDOR CALLED")
                   Ui.Answers.Enqueue("Yes")
                   Press(F.TxtRemarksE, Keys.Enter)
                   Assert.Equal({"Please Fill Remarks", "Do You Want Update Your Details", "UpDate Sucess"}, Ui.Messages)
                   F.Close()
                   conset.DepartMentcode = 91
                   Click(Forms.MainForm.MnuWorkScheduleTransaction)
                   conset.DepartMentcode = 0
                   Assert.True(Forms.FrmWorkScheduleTran.Panel2.Visible)
                   Assert.Equal(2, Forms.FrmWorkScheduleTran.DataGridTran.Rows.Cast(Of DataGridViewRow).Count(Function(R) Not R.IsNewRow))
                   Forms.FrmWorkScheduleTran.Close()
               End Sub)
        Dim Id = Val(Mid(Ids(1), 10))
        Assert.Equal(Ids(0), "TranID : " & (Id - 1))
        Assert.Equal("Y|ATTN PAINT GATE", Tran("select De + '|' + WorkDetail from WorkTran where TranID=" & Id & " and Edi='N'"))
        Assert.Equal("ATTN PAINT GATE BLUE", Tran("select WorkDetail from WorkDetails where TranID=" & Id & " and isnull(De,'')<>'Y'"))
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
                               For Each Who In {"", "ATTN ANAND`901"}
                                   Click(F.CmdAdd)
                                   TypeInto(F.cboStaff, Who) : TypeInto(F.cboPost, "STAFF`1") : TypeInto(F.CboInOut, "IN") : TypeInto(F.CboShift, "SHIFT-1`1")
                                   F.DtpDate.Value = Today.AddHours(9.25) : TypeInto(F.TxtRemarks, "ON TIME")
                                   If Who <> "" Then Ui.Answers.Enqueue("Yes")
                                   Press(F.TxtRemarks, Keys.Enter)
                               Next
                               Click(F.cmdBulkAttnd)
                               Assert.True(F.FrameAttnd.Visible)
                               Press(F.CboStaffOn, Keys.F1) : TypeInto(F.CboStaffOn, "ATTN BALU`902")
                               F.DtpOnDate.Value = Today
                               F.DtpFInTime.Checked = True : F.DtpFInTime.Value = Today.AddHours(10) : F.DtpFOutTime.Checked = True : F.DtpFOutTime.Value = Today.AddHours(13)
                               F.DtpSInTime.Checked = False : F.DtpSOutTime.Checked = False
                               Press(F.TxtRemarksOn, Keys.Enter)
                               TypeInto(F.TxtRemarksOn, "CLIENT VISIT")
                               Ui.Answers.Enqueue("No") : Ui.Answers.Enqueue("Yes")
                               Press(F.TxtRemarksOn, Keys.Enter)
                               Assert.Equal({"Invalid Staff Name", "Do You Want Add Record", "Attendance SAVED ", "Invalid Remarks", "All Staff OnDuty UpDate", "Do You Want Add Record", "Attendance SAVED "}, Ui.Messages)
                               F.Close()
                           End Sub)
        Assert.Equal("I|" & Today.AddHours(9.25).ToString("yyyy-MM-dd HH:mm") & "|ON TIME", Scalar("select InOut + '|' + convert(varchar(16), ATime, 120) + '|' + Remarks from StaffAttnd where Oper_Code=901 and Remarks='ON TIME'"))
        Assert.Equal("I 10:00|O 13:00", Scalar("select min(InOut + ' ' + convert(varchar(5), ATime, 108)) + '|' + max(InOut + ' ' + convert(varchar(5), ATime, 108)) from StaffAttnd where Oper_Code=902 and Edi='O' and Remarks='CLIENT VISIT'"))
        Assert.Equal(3, CInt(Scalar("select count(*) from SMSTable where Send='N' and Message like 'Staff Attnd Manual - ATTN ANAND IN %ON TIME By ADMIN'")))
        Assert.Equal(6, CInt(Scalar("select count(*) from SMSTable where Message like 'Staff Attnd OnDuty - ATTN BALU %CLIENT VISIT By ADMIN'")))
    End Sub
    <Fact>
    Public Sub AttendanceEntryViewPrintExcelFlipAndDeleteWithAReason()
        Staff()
        Dim D = Format(Today, "dd/MMM/yyyy"), Printed As New List(Of String), Xls As String = Nothing
        Using Con = Program.Connect("KPAYRMAIN")
            Call New SqlCommand("insert into StaffAttnd (Oper_Code,DesignationCode,InOut,AInOut,Shifts,ADate,ATime,Remarks,AutoManual,De) values " &
                "(901,1,'I','I',1,'" & D & "','" & D & " 09:00 AM','ATTN V1','M','N'),(901,1,'I','I',1,'" & D & "','" & D & " 06:00 PM','ATTN V2','M','N')," &
                "(902,1,'I','I',1,'" & D & "','" & D & " 09:30 AM','ATTN V3','M','N')", Con).ExecuteNonQuery()
        End Using
        Ui.Run(Sub()
                   Click(Forms.MainForm.MnuAttendanceTransactions)
                   Dim F = Forms.FrmAttendanceTran
                   Login(F.TxtOper_Pass)
                   F.DtpFrDate.Value = Today : F.DtpToDate.Value = Today : TypeInto(F.cboDepartment, "ATTN DEPT`91")
                   Click(F.CmdView)
                   Dim Rows = Enumerable.Range(1, F.DataGrid.Rows.Count - 1).Where(Function(R) CStr(F.DataGrid(R, "Details")).Contains("ATTN V")).ToList()
                   Assert.Equal({"M   ATTN V1|9:00AM", "M   ATTN V2|6:00PM", "M   ATTN V3|9:30AM"}, Rows.Select(Function(R) F.DataGrid(R, "Details") & "|" & F.DataGrid(R, "Atn_Time")))
                   Ui.Messages.Clear()
                   F.DataGrid.Row = Rows(1)
                   Press(F.DataGrid, Keys.O)
                   Press(F.DataGrid, Keys.O)
                   Assert.Equal("O", F.DataGrid(Rows(1), "InOu"))
                   F.DataGrid.Row = Rows(2)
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
        Assert.Equal("O|O", Scalar("select InOut + '|' + AInOut from StaffAttnd where Remarks='ATTN V2'"))
        Assert.Equal("Y|ATTN WRONG ENTRY", Scalar("select De + '|' + DelReason from StaffAttnd where Remarks='ATTN V3'"))
    End Sub
End Class
