' The salary jobs: frmSalary's payment, frmSalaryMaster, the month's salary forms (FrmSalaryMasters, FrmSalaryReports,
' FrmSalaryReportsQ, FrmSalaryS) and FrmSalaryFile, driven from their menu items on data each test makes.
Imports System.Data.SqlClient
Imports ALLABEX

''' <summary>
''' Joining the "Program" collection gives the class the one ProgramFixture that the other form
''' tests share, and xUnit runs the tests of one collection one after another, never in parallel.
''' That matters here because every test changes conset's shared state and the one MainForm, and
''' leaves rows in the same databases.
''' </summary>
<Collection("Program")>
Public Class SalaryTests
    ''' <summary>
    ''' The shared fixture, kept for its Connect: every SQL statement of these tests goes through a
    ''' new connection to the databases that the fixture created at startup.
    ''' </summary>
    Private ReadOnly Program As ProgramFixture

    ''' <summary>
    ''' xUnit builds a new instance of the class for every test, so this constructor runs again
    ''' before each test and not only once.
    ''' </summary>
    Public Sub New(ByVal Fixture As ProgramFixture)
        Program = Fixture
        Ui.Run(Sub() conset.E1 = New KeyEventArgs(Keys.Enter))   ' the login's Enter, which the forms pass on
    End Sub

    ''' <summary>
    ''' Maps "Main" to conset.MAINDB and any other text to conset.TRANDB, so "Tran" and a misspelt
    ''' name both reach the transaction database. The names are read from conset on every call
    ''' rather than cached, so they are whatever conset.consett set when the fixture started the
    ''' program.
    ''' </summary>
    Private Function Db(ByVal Which As String) As String
        Return Ui.Run(Function() If(Which = "Main", conset.MAINDB, conset.TRANDB))
    End Function

    ''' <summary>
    ''' Runs one statement or a batch separated by ";" on a connection of its own, and gives
    ''' ExecuteScalar's result: the first column of the first row, or Nothing when the statement
    ''' returns no rows (as INSERT, UPDATE and CREATE INDEX do). The Using block closes the command
    ''' and the connection before the caller reads the value.
    ''' </summary>
    Private Function Sql(ByVal Which As String, ByVal Text As String) As Object
        Using Con = Program.Connect(Db(Which)), Cmd As New SqlCommand(Text, Con)
            Return Cmd.ExecuteScalar()
        End Using
    End Function

    ' Operator ADMIN's password 1234 on the top-row digit keys, then Enter (a wrong one first when asked).
    Private Sub LogIn(ByVal Box As Control, Optional ByVal Wrong As Boolean = False)
        ' A wrong try is the single key 9 followed by Enter. The right one is 1, 2, 3, 4 and
        ' Enter, each pressed on Box in the order of the array.
        For Each K In If(Wrong, {Keys.D9, Keys.Enter}, {Keys.D1, Keys.D2, Keys.D3, Keys.D4, Keys.Enter})
            Press(Box, K)
        Next
    End Sub

    ''' <summary>
    ''' Chooses the first item whose text ends in a backtick and the code, so 1101 matches an item
    ''' ending "`1101" but not one ending "`11101". When no item matches, First throws, and the test
    ''' fails at this point rather than later on a wrong staff member.
    ''' </summary>
    Private Shared Sub Pick(ByVal Box As ComboBox, ByVal Code As Integer)
        Box.SelectedItem = Box.Items.Cast(Of Object).First(Function(I) CStr(I).EndsWith("`" & Code))
    End Sub

    ' A staff member with an operator row, a customer account and a SalaryMaster row.
    Private Sub Staff(ByVal Code As Integer, ByVal Name As String, ByVal Basic As Integer, Optional ByVal Master As Boolean = True)
        ' The operator row uses Code as Oper_Code, as CusCode and, as text, as AttnCode. Later
        ' searches by Oper_Code in the grids, and the check that StaffSalary.AttnCode is "1601",
        ' depend on these three being equal.
        Sql("Main", "INSERT INTO Operator (Oper_Code, OperName, CusCode, Active, Branch, DesignationCode, DepartmentCode, AttnCode, JDate) VALUES (" & Code & ",'" & Name & "'," & Code & ",'Y',1,1,1,'" & Code & "','2020-01-01')")
        Sql("Main", "INSERT INTO OperDepartment (Oper_Code, Branch, DepartmentCode, DesignationCode, De) VALUES (" & Code & ",1,1,1,'N')")
        ' The cell number is "98400" followed by the code. For 1402 that gives 984001402, the
        ' value that the tests with a cancelled cell number box expect to find unchanged.
        Sql("Main", "INSERT INTO Customer (CusCode, CusName, Category, Cell, De) VALUES (" & Code & ",'" & Name & "','STAFF','98400" & Code & "','N')")
        ' The totals follow from the fixed allowances. Da 1000, HRA 500, PF 300 and ESI 100 add
        ' 1900 to Basic, and taking PFDeduct and ESIDeduct off twice leaves Basic + 1100. For
        ' Basic 10000 that gives Total 11900 and NetAmt 11100. With Master False (staff 1201)
        ' there is no salary row, and the form has to show an empty basic. The row runs from 2020
        ' to 2099, so any run date falls inside it.
        If Master Then Sql("Main", "INSERT INTO SalaryMaster (Oper_Code, Post, DesignationCode, Basic, Da, HRA, PFDeduct, ESIDeduct, PF, ESI, Total, NetAmt, LeavePerMonth, LeaveBonusPerDay, Active, De, CusCode, BankAmt, FromDate, ToDate, UpDated) VALUES (" &
            Code & ",'STAFF',1," & Basic & ",1000,500,300,100,300,100," & Basic + 1900 & "," & Basic + 1100 & ",2,50,'Y','N'," & Code & ",0,'2020-01-01','2099-12-31','2020-01-01')")
    End Sub

    ' Runs Work on the forms' thread under the company code Code (which decides the salary screens), then puts it back.
    Private Shared Function AsCompany(Of T)(ByVal Code As String, ByVal Work As Func(Of T)) As T
        ' Work runs inside the Try, so the Finally puts the old company code back even when an
        ' assert inside Work fails. Because conset is shared, the next test would otherwise run
        ' under the wrong company and open a different salary screen. The generic T lets a test
        ' carry a value out, such as the net shown or the cells read.
        Return Ui.Run(Function()
                          Dim Old = conset.compcode
                          conset.compcode = Code
                          Try
                              Return Work()
                          Finally
                              conset.compcode = Old
                          End Try
                      End Function)
    End Function

    ' Presses the dialog's OK (Print, Save, Yes) button, or closes it (a print preview).
    Private Shared Sub Ok(ByVal D As Form)
        ' Buttons searches the form's whole control tree, and the "&" of a mnemonic is removed
        ' before comparing, so "&Save" counts as Save. With no button of those names, as in a
        ' print preview, the dialog is closed instead, which the tests use both to accept a dialog
        ' and to cancel one.
        Dim B = Buttons(D).FirstOrDefault(Function(X) {"OK", "Ok", "Print", "Save", "Yes", "YES"}.Contains(X.Text.Replace("&", "")))
        If B Is Nothing Then D.Close() Else B.PerformClick()
    End Sub

    ''' <summary>
    ''' Gives the direct buttons of C first, then recurses into every child control, so a button
    ''' nested in a panel or group box is found too. OfType also accepts classes derived from
    ''' Button.
    ''' </summary>
    Private Shared Function Buttons(ByVal C As Control) As IEnumerable(Of Button)
        Return C.Controls.OfType(Of Button).Concat(C.Controls.Cast(Of Control).SelectMany(Function(X) Buttons(X)))
    End Function

    ' Types Text into the dialog's (InputBox's, file dialog's) text box, then presses OK or Save.
    Private Shared Function Answer(ByVal Text As String) As Action(Of Form)
        ' Returns a handler rather than acting at once, so a test can queue it before the key that
        ' opens the dialog. It takes the first TextBox or editable (DropDown style) ComboBox in
        ' tree order; a DropDownList combo is skipped because its text cannot be typed. When the
        ' dialog has neither, Box is Nothing and setting Text throws.
        Return Sub(D)
                   Dim Box As Control = All(D).FirstOrDefault(Function(X) TypeOf X Is TextBox OrElse (TypeOf X Is ComboBox AndAlso CType(X, ComboBox).DropDownStyle = ComboBoxStyle.DropDown))
                   Box.Text = Text
                   Ok(D)
               End Sub
    End Function

    ''' <summary>
    ''' Lists every control of the tree in pre-order, each parent before its own children. That
    ''' order decides which text box Answer fills first.
    ''' </summary>
    Private Shared Function All(ByVal C As Control) As IEnumerable(Of Control)
        Return C.Controls.Cast(Of Control).SelectMany(Function(X) {X}.Concat(All(X)))
    End Function

    <Fact>
    Public Sub SalaryPaymentSettlesAnAdvanceAndIsViewedReprintedAndDeleted()
        Staff(1101, "PAYA STAFF", 10000)
        Staff(1102, "PAYB STAFF", 8000)
        ' A 500 advance issued ('I') ten days ago under BillNo ADV1101. It is the one line the
        ' payment grid offers to settle, and after saving, a matching 500 receipt ('R') under the
        ' same bill number is expected.
        Sql("Tran", "INSERT INTO OutStanding (CusCode, AgainstCusCode, RDate, BillNo, Amount, RecIss, RecIssNo, ProjectCode, De) VALUES (1101, 2, '" & Today.AddDays(-10).ToString("yyyy-MM-dd") & "', 'ADV1101', 500, 'I', 1, 8, 'N')")
        Sql("Main", "INSERT INTO Operator (Oper_Code, OperName, OperPass, Active) VALUES (1109, 'PAYC CLERK', N'" & ChrW(239) & ChrW(240) & ChrW(241) & ChrW(242) & "', 'Y')")   ' no SK2 rights; password 5678
        ' Company code "SALRY" is used for the whole payment. The text of TxtBalance is carried
        ' out as the return value, so that it can be compared with the saved NetAmt after
        ' AsCompany has restored the company code.
        Dim Saved = AsCompany("SALRY", Function()
                               Click(Forms.MainForm.MnuSalaryReport)    ' a company code not listed: frmSalary
                               Dim F = Forms.frmSalary
                               ' Cleared before the first key, so the asserted list of messages
                               ' starts with this test's "Invalid Password" and not with anything
                               ' an earlier test left behind.
                               Ui.Messages.Clear()
                               ' This key sequence makes the first three asserted messages. The
                               ' wrong login gives "Invalid Password". The clerk's password
                               ' followed by Enter gives the first "Access Denied". The clerk's
                               ' password typed and then left by moving focus to CmdAdd gives the
                               ' second, and the save panel stays disabled both times.
                               LogIn(F.TxtOper_Pass, True)
                               Press(F.TxtOper_Pass, Keys.D9) : Press(F.TxtOper_Pass, Keys.Escape)   ' typed, then cleared with Escape
                               Press(F.TxtOper_Pass, Keys.D9) : Press(F.TxtOper_Pass, Keys.Back)     ' a typo taken back with Backspace
                               For Each K In {Keys.D5, Keys.D6, Keys.D7, Keys.D8, Keys.Enter} : Press(F.TxtOper_Pass, K) : Next   ' refused
                               Click(F.CmdAdd) : Assert.False(F.PanelSavMast.Enabled)
                               For Each K In {Keys.D5, Keys.D6, Keys.D7, Keys.D8} : Press(F.TxtOper_Pass, K) : Next
                               TypeInto(F.TxtOper_Pass, "5678") : Enter(F.CmdAdd) : Assert.False(F.PanelSavMast.Enabled)   ' left without Enter: refused
                               LogIn(F.TxtOper_Pass)
                               Assert.Equal("ADMIN", F.lblUserName.Text)
                               ' Logs in as ADMIN again, once by keys and once by typing and
                               ' leaving the box. The label still reads ADMIN and no further
                               ' message comes, which the asserted list confirms.
                               Enter(F.TxtOper_Pass)
                               For Each K In {Keys.D1, Keys.D2, Keys.D3, Keys.D4} : Press(F.TxtOper_Pass, K) : Next
                               TypeInto(F.TxtOper_Pass, "1234") : Enter(F.CmdAdd)          ' left without Enter
                               Assert.Equal("ADMIN", F.lblUserName.Text)
                               ' CmdAdd opens the entry. Setting the from date to the first of
                               ' last month and pressing Enter moves on, as the existing note
                               ' says, to that month's end.
                               Click(F.CmdAdd)
                               F.DtpSalaryFrDate.Value = Month1
                               Press(F.DtpSalaryFrDate, Keys.Enter)     ' to the month's end
                               Pick(F.cboStaff, 1101)
                               Press(F.cboStaff, Keys.Enter)
                               ' Two rows means the grid's heading row plus the single open
                               ' advance of staff 1101. The second staff member's advance-free
                               ' account adds nothing here.
                               Assert.Equal(2, F.Msf.Rows.Count)
                               F.Msf.Row = 1
                               Press(F.Msf, Keys.Enter)                 ' settle the advance: 500 into Credit
                               Press(F.TxtLML, Keys.Enter)              ' no leave taken: totals
                               Assert.Equal(Val(F.TxtTotal.Text) - 900, Val(F.TxtBalance.Text))   ' less PF 300, ESI 100, advance 500
                               Dim Net = F.TxtBalance.Text
                               ' Three replies are queued before the save and are used in the
                               ' order the save asks: Yes to "Do You Want Add Record", OK to the
                               ' receipt number, and Yes to "Do You Want Print".
                               Ui.Answers.Enqueue("Yes") : Ui.Answers.Enqueue("OK") : Ui.Answers.Enqueue("Yes")
                               Press(F.CboCashAc, Keys.Enter)           ' save, print the receipt on the (PDF) printer
                               ' The view range, from 70 days back to 40 ahead, covers both today
                               ' and Month1, so the payment just saved is listed whichever date it
                               ' was stored under.
                               F.DtpView.Value = Today.AddDays(-70) : F.DtpViewTo.Value = Today.AddDays(40)
                               Click(F.CmdView)
                               Dim Row = F.DataView.Rows.Cast(Of DataGridViewRow).First(Function(R) CInt(R.Cells("Oper_Code").Value) = 1101)
                               F.DataView.CurrentCell = Row.Cells(0)
                               ' The reprint asks its question on a form of its own, so the
                               ' handler that clicks CmdYes is queued before D is pressed.
                               Ui.Dialogs.Enqueue(Sub(D) CType(D.Controls.Find("CmdYes", True)(0), Button).PerformClick())
                               ' Deleted first so that the check below can only pass on text this
                               ' reprint wrote. File.Delete does not throw when the file is
                               ' missing.
                               IO.File.Delete("SupSales.txt")
                               Press(F.DataView, Keys.D)                ' reprint
                               Assert.Contains("PAYA STAFF", IO.File.ReadAllText("SupSales.txt"))
                               ' The Yes answers "Confirm Delete", the last message in the
                               ' asserted list. After it, the payment's rows are expected to be
                               ' marked De='Y'.
                               Ui.Answers.Enqueue("Yes")
                               Press(F.DataView, Keys.Delete)
                               F.Close()
                               Return Net
                           End Function)
        ' The expected receipt message is built from the RecIssNo stored in SalaryTran, so the
        ' assert holds whatever number the form handed out.
        Assert.Equal({"Invalid Password", "Access Denied", "Access Denied", "Do You Want Add Record", "ReceiptNo : " & CInt(Sql("Main", "SELECT RecIssNo FROM SalaryTran WHERE Oper_Code=1101")), "Do You Want Print", "Do You Want Network Printer", "Do You Want Network Printer", "Confirm Delete"}, Ui.Messages)
        Assert.Equal(CDec(Saved), CDec(Sql("Main", "SELECT NetAmt FROM SalaryTran WHERE Oper_Code=1101")))
        ' Credit holds the 500 advance settled through the grid. De is 'Y' because of the Delete
        ' key above, and BControl's Lok reads 'N' again after the save.
        Assert.Equal(500D, CDec(Sql("Main", "SELECT Credit FROM SalaryTran WHERE Oper_Code=1101")))
        Assert.Equal("Y", Sql("Main", "SELECT De FROM SalaryTran WHERE Oper_Code=1101"))
        Assert.Equal(500D, CDec(Sql("Tran", "SELECT Amount FROM OutStanding WHERE BillNo='ADV1101' AND RecIss='R'")))
        Assert.Equal("N", Sql("Tran", "SELECT Lok FROM BControl"))
        ' Three Collection rows are expected under the payment's RefNo, all marked deleted
        ' together with the SalaryTran row.
        Assert.Equal(3, CInt(Sql("Tran", "SELECT COUNT(*) FROM Collection WHERE De='Y' AND RefNo=" & CInt(Sql("Main", "SELECT RefNo FROM SalaryTran WHERE Oper_Code=1101")))))
    End Sub
    ' The Delete key marks a payment's SalaryTran, OutStanding, CollTran and Collection rows together: when the Collection
    ' row cannot be marked (here a unique index that its De='Y' would break), the other rows stay live too.
    <Fact>
    Public Sub SalaryPaymentDeleteLeavesEveryRowWhenTheCollectionCannotBeMarked()
        Staff(1111, "PAYD STAFF", 9000)
        Dim Day = "'" & Today.ToString("yyyy-MM-dd") & "'"
        ' The payment is written straight into the tables with RefNo 91111, so the test depends on
        ' nothing but the Delete key. De 'N' makes it a live row that the view lists.
        Sql("Main", "INSERT INTO SalaryTran (Oper_Code, CusCode, RefNo, RecIssNo, Branch, YearControl, RDate, FromDate, ToDate, CashCounterCode, Node_Id, NetAmt, De) VALUES (1111,1111,91111,1,1,'Y'," & Day & "," & Day & "," & Day & ",1,'N1',100,'N')")
        For Each T In {"OutStanding", "CollTran", "Collection"}
            Sql("Tran", "INSERT INTO " & T & " (CusCode, RefNo, RecIssNo, Branch, YearControl, RDate, CashCounterCode, Node_Id, De) VALUES (1111,91111,1,1,'Y'," & Day & ",1,'N1','N')")
        Next
        ' Tags the payment's Collection row with BckUp 'DELCLASH', adds a second row with the same
        ' tag already marked 'Y', and puts a unique index on (BckUp, De). Setting the payment's
        ' own row to De='Y' would then make a second ('DELCLASH','Y') pair, so that one update
        ' fails while the others succeed.
        Sql("Tran", "UPDATE Collection SET BckUp='DELCLASH' WHERE RefNo=91111; INSERT INTO Collection (CusCode, RefNo, BckUp, De) VALUES (1111,91112,'DELCLASH','Y'); CREATE UNIQUE INDEX DeleteClash ON Collection (BckUp, De)")
        Ui.Messages.Clear()
        AsCompany("SALRY", Function()
                               Click(Forms.MainForm.MnuSalaryReport)
                               Dim F = Forms.frmSalary
                               ' The Finally drops the index even when the form or an assert
                               ' throws. Otherwise it would stay in the shared transaction
                               ' database and block later tests that delete Collection rows.
                               Try
                                   F.DtpView.Value = Today.AddDays(-1) : F.DtpViewTo.Value = Today.AddDays(1)
                                   Click(F.CmdView)
                                   F.DataView.CurrentCell = F.DataView.Rows.Cast(Of DataGridViewRow).First(Function(R) CInt(R.Cells("Oper_Code").Value) = 1111).Cells(0)
                                   ' Yes confirms the delete. The No refuses to try the failed
                                   ' update again, so the form gives up and shows "Fail".
                                   Ui.Answers.Enqueue("Yes") : Ui.Answers.Enqueue("No")   ' confirm; no retry of the refused update
                                   Press(F.DataView, Keys.Delete)
                               Finally
                                   Sql("Tran", "DROP INDEX Collection.DeleteClash")
                               End Try
                               F.Close()
                               Return 0
                           End Function)
        Assert.Equal("Fail", Ui.Messages.Last())
        ' All three rows still reading 'N' shows that the SalaryTran, OutStanding and CollTran
        ' updates were undone along with the failed Collection one. If either row were missing,
        ' the string sum would be NULL and the assert would fail.
        Assert.Equal("N", Sql("Main", "SELECT De FROM SalaryTran WHERE Oper_Code=1111"))
        Assert.Equal("N/N", Sql("Tran", "SELECT (SELECT De FROM OutStanding WHERE RefNo=91111) + '/' + (SELECT De FROM CollTran WHERE RefNo=91111)"))
    End Sub

    <Fact>
    Public Sub SalaryMasterSavesANewRowRetiringTheOldAndSoftDeletesFromTheView()
        ' 1201 gets no salary row, so picking it after 1202 must empty the basic box. This is what
        ' checks that the form does not keep the previous staff member's figures.
        Staff(1201, "MASA STAFF", 0, False)
        Staff(1202, "MASB STAFF", 7000)
        Sql("Main", "INSERT INTO Operator (Oper_Code, OperName, OperPass, Active) VALUES (1209, 'MASD CLERK', N'" & ChrW(240) & ChrW(241) & ChrW(242) & ChrW(243) & "', 'Y')")   ' no SK2 rights; password 6789
        Ui.Run(Sub()
                   Click(Forms.MainForm.MnuSalaryMaster)
                   Dim F = Forms.frmSalaryMaster
                   Ui.Messages.Clear()
                   ' The same login steps as the payment form. They give the first three asserted
                   ' messages: "Invalid Password" and "Access Denied" twice.
                   LogIn(F.TxtOper_Pass, True)
                   Press(F.TxtOper_Pass, Keys.D9) : Press(F.TxtOper_Pass, Keys.Escape)   ' typed, then cleared with Escape
                   Press(F.TxtOper_Pass, Keys.D9) : Press(F.TxtOper_Pass, Keys.Back)     ' a typo taken back with Backspace
                   For Each K In {Keys.D6, Keys.D7, Keys.D8, Keys.D9, Keys.Enter} : Press(F.TxtOper_Pass, K) : Next   ' refused
                   Click(F.CmdAdd) : Assert.False(F.PanelSavMast.Enabled)
                   For Each K In {Keys.D6, Keys.D7, Keys.D8, Keys.D9} : Press(F.TxtOper_Pass, K) : Next
                   TypeInto(F.TxtOper_Pass, "6789") : Enter(F.CmdAdd) : Assert.False(F.PanelSavMast.Enabled)   ' left without Enter: refused
                   LogIn(F.TxtOper_Pass)
                   Assert.Equal("ADMIN", F.lblUserName.Text)
                   Enter(F.TxtOper_Pass)
                   For Each K In {Keys.D1, Keys.D2, Keys.D3, Keys.D4} : Press(F.TxtOper_Pass, K) : Next
                   TypeInto(F.TxtOper_Pass, "1234") : Enter(F.cboStaff)          ' left without Enter
                   Assert.Equal("ADMIN", F.lblUserName.Text)
                   Pick(F.cboStaff, 1202) : Pick(F.cboStaff, 1201)   ' one with a salary row, then one without
                   Assert.Equal("", F.TxtBasic.Text)
                   ' Each pass adds and saves one master, with Basic set to Code × 10. 1201 gets
                   ' 12010 and 1202 gets 12020, the value checked below. Each save adds a "Do You
                   ' Want Add Record" answered Yes and a "Salary Master SAVED ".
                   For Each Code In {1201, 1202}
                       Click(F.CmdAdd)
                       Pick(F.cboStaff, Code)
                       Press(F.cboStaff, Keys.Enter)
                       TypeInto(F.TxtBasic, CStr(Code * 10)) : TypeInto(F.TxtDA, "600") : TypeInto(F.TxtPF, "250") : TypeInto(F.TxtBank, "4000")
                       Press(F.TxtOthers, Keys.Enter)           ' total and net
                       F.CboFixed.Text = "NO"
                       Press(F.CboShift, Keys.F1)
                       ' Only 1201 is moved to shift 2. The StaffShifts count below expects 1202
                       ' on shift 1 and 1201 on shift 2.
                       If Code = 1201 Then Pick(F.CboShift, 2)
                       Ui.Answers.Enqueue("Yes")
                       Press(F.CmbParty, Keys.Enter)
                   Next
                   Click(F.CmdView)
                   Dim Row = F.DataGrid.Rows.Cast(Of DataGridViewRow).First(Function(R) CInt(R.Cells("Oper_Code").Value) = 1201)
                   F.DataGrid.CurrentCell = Row.Cells(0)
                   ' Deleting 1201's row in the view gives "Delete Sucees" and marks its only
                   ' master row De='Y'.
                   Press(F.DataGrid, Keys.Delete)
                   F.Close()
               End Sub)
        Assert.Equal({"Invalid Password", "Access Denied", "Access Denied", "Do You Want Add Record", "Salary Master SAVED ", "Do You Want Add Record", "Salary Master SAVED ", "Delete Sucees"}, Ui.Messages)
        ' Saving 1202 again keeps both rows. The new one is live (De 'N', basic 12020), and the
        ' old 7000 row is retired (De 'Y').
        Assert.Equal(12020D, CDec(Sql("Main", "SELECT Basic FROM SalaryMaster WHERE Oper_Code=1202 AND De='N'")))
        Assert.Equal(13170D, CDec(Sql("Main", "SELECT NetAmt FROM SalaryMaster WHERE Oper_Code=1202 AND De='N'")))   ' 12020+600+HRA 500+PF 300+ESI 100-250-100
        Assert.Equal(7000D, CDec(Sql("Main", "SELECT Basic FROM SalaryMaster WHERE Oper_Code=1202 AND De='Y'")))
        Assert.Equal("Y", Sql("Main", "SELECT De FROM SalaryMaster WHERE Oper_Code=1201"))
        ' AND binds tighter than OR, so this counts rows for 1201 or 1202 on shift 1, plus rows
        ' for 1201 on shift 2. The rows (1202, 1) and (1201, 2) give 2. A leftover shift-1 row for
        ' 1201 would make it 3.
        Assert.Equal(2, CInt(Sql("Main", "SELECT COUNT(*) FROM StaffShifts WHERE Oper_Code IN (1201, 1202) AND Shifts=1 OR Oper_Code=1201 AND Shifts=2")))
    End Sub

    <Fact>
    Public Sub SalaryMasterReportPrintsExportsChangesTheBankAmountAndShowsHistory()
        Staff(1203, "MASC STAFF", 9000)
        ' The export file is deleted beforehand, so the File.Exists check afterwards can only see
        ' what this run's F4 wrote.
        Dim Xls = IO.Path.Combine(IO.Path.GetTempPath(), "salrep1203.xls")
        IO.File.Delete(Xls)
        Ui.Run(Sub()
                   Click(Forms.MainForm.MnuSalaryMaster)
                   Dim F = Forms.frmSalaryMaster
                   Ui.Messages.Clear()
                   Pick(F.cboStaff, 1203)
                   Ui.Dialogs.Enqueue(AddressOf Ok)                 ' the calculation date: today
                   ' Both Noes answer the report's questions in the order the asserted list shows
                   ' them: "Retired Staff Only", then "Order by Designation Wise".
                   Ui.Answers.Enqueue("No") : Ui.Answers.Enqueue("No")
                   Click(F.cmdReport)
                   ' The range starts at 1 to skip the grid's heading row and ends at the last
                   ' data row. First throws if 1203 is not listed.
                   Dim R = Enumerable.Range(1, F.Msf.Rows.Count - 1).First(Function(I) Val(F.Msf.Item(I, "Oper_Code")) = 1203)
                   Assert.Equal("MASC STAFF", F.Msf.Item(R, "StaffName"))
                   F.Msf.Row = R
                   For I = 1 To 3 : Ui.Dialogs.Enqueue(AddressOf Ok) : Next   ' page setup, printer, preview
                   Press(F.Msf, Keys.P)
                   Ui.Dialogs.Enqueue(Answer(Xls))
                   Press(F.Msf, Keys.F4)
                   ' Closes the window titled "Excel" that the export leaves open. First throws if
                   ' no such window came up, so this also checks that the export opened it.
                   Application.OpenForms.Cast(Of Form).First(Function(X) X.Text = "Excel").Close()
                   ' Queued in the order F3 asks. The dialog gets the amount 7500, Yes answers
                   ' "Are You UpDate Bank Amount 7500", the date dialog is accepted, and No
                   ' answers "All Staff UpDate Bank Amount", so only 1203 changes and "Salary
                   ' Master SAVED " follows.
                   Ui.Dialogs.Enqueue(Answer("7500")) : Ui.Answers.Enqueue("Yes") : Ui.Dialogs.Enqueue(AddressOf Ok) : Ui.Answers.Enqueue("No")
                   Press(F.Msf, Keys.F3)                           ' this staff member's bank amount from today
                   ' The No answers the history view's "All Staff " question, so the view shows
                   ' 1203 alone. That gives three rows: the heading, the retired master and the
                   ' new one.
                   Ui.Answers.Enqueue("No")
                   Press(F.Msf, Keys.F1)
                   Assert.Equal(3, F.MsfSalView.Rows.Count)         ' the retired row and the new one
                   F.Close()
               End Sub)
        Assert.True(IO.File.Exists(Xls))
        IO.File.Delete(Xls)
        Assert.Equal({"Retired Staff Only", "Order by Designation Wise", "Are You UpDate Bank Amount 7500", "All Staff UpDate Bank Amount", "Salary Master SAVED ", "All Staff "}, Ui.Messages)
        ' The new live row carries the bank amount 7500 and keeps the basic 9000 that the retired
        ' row had.
        Assert.Equal(7500D, CDec(Sql("Main", "SELECT BankAmt FROM SalaryMaster WHERE Oper_Code=1203 AND De='N'")))
        Assert.Equal(9000D, CDec(Sql("Main", "SELECT Basic FROM SalaryMaster WHERE Oper_Code=1203 AND De='N'")))
    End Sub

    ''' <summary>
    ''' Evaluated once, when the class is first used: the first day of last month. On 15 March it is
    ''' 1 February, and in January AddMonths(-1) gives 1 December of the year before. Every month
    ''' range below is this date up to Month1.AddMonths(1).AddDays(-1), the month's last day.
    ''' </summary>
    Private Shared ReadOnly Month1 As Date = New Date(Today.Year, Today.Month, 1).AddMonths(-1)

    ' Last month's attendance (24 present, 4 off, 2 days' leave), a late-pay cut, an advance of the month before, this
    ' month's salary adjustment and a fine for a staff member.
    Private Sub Month(ByVal Code As Integer)
        Dim D = Function(X As Date) "'" & X.ToString("yyyy-MM-dd") & "'"
        ' Attendance for the whole of last month: 24 present, 4 weekly offs, Extra -2. The 28 days
        ' and the leave cut of 500 a day × -2 show up in the report rows expected later.
        Sql("Main", "INSERT INTO StaffAttndDetailss (Oper_Code, FrDate, ToDate, Present, W_Off, Extra, De) VALUES (" & Code & "," & D(Month1) & "," & D(Month1.AddMonths(1).AddDays(-1)) & ",24,4,-2,'N')")
        ' The late-pay wage of 100 falls on the 4th of the month (Month1 plus 3 days).
        Sql("Main", "INSERT INTO StaffLatePay (Oper_Code, RDate, Wages, De) VALUES (" & Code & "," & D(Month1.AddDays(3)) & ",100,'N')")
        ' The advance of 1000 is dated five days before Month1, which puts it in the month before
        ' the one being paid.
        Sql("Tran", "INSERT INTO OutStanding (CusCode, RDate, BillNo, Amount, RecIss, De) VALUES (" & Code & "," & D(Month1.AddDays(-5)) & ",'A" & Code & "',1000,'I','N')")
        ' The 400 'R' receipt marked SALARY ADJT falls inside the month, on day 28. It comes back
        ' as the 400 adjustment and advance return in the grids and as "Cash Adjt : 400".
        Sql("Tran", "INSERT INTO OutStanding (CusCode, RDate, BillNo, Amount, RecIss, Remarks, De) VALUES (" & Code & "," & D(Month1.AddDays(27)) & ",'A" & Code & "',400,'R','SALARY ADJT','N')")
        ' The fine of 200 on the 10th of the month is the 200 (or -200) that the expected rows
        ' show once.
        Sql("Tran", "INSERT INTO FineTrans (CusCode, RDate, Amount, RecIss, De) VALUES (" & Code & "," & D(Month1.AddDays(9)) & ",200,'I','N')")
    End Sub

    ' Last month's salary as posted (F3) for a staff member: StaffSalary, StaffPerfomance and StaffESIPF rows.
    Private Sub Posted(ByVal Code As Integer, ByVal Net As Integer)
        ' Both dates are given as one SQL fragment, to be spliced in where FrDate and ToDate are
        ' listed.
        Dim Period = "'" & Month1.ToString("yyyy-MM-dd") & "','" & Month1.AddMonths(1).AddDays(-1).ToString("yyyy-MM-dd") & "'"
        ' De is left out, so it stays NULL, and the posting checks count NULL as live. Basic,
        ' Salary and TotalSalary are Net + 500, with a LeaveAmt of -500, while AdjtBank and
        ' Balance hold Net. Posted(1401, 12000) therefore stores 12500 and 12000, and the SMS
        ' later reads "NET.PAY: 12000".
        Sql("Main", "INSERT INTO StaffSalary (Oper_Code, FrDate, ToDate, Branch, Designation, Basic, Salary, TotalSalary, AdjtBank, Balance, DepartmentCode, DA, LeaveAmt) VALUES (" & Code & "," & Period & ",1,'STAFF'," & Net + 500 & "," & Net + 500 & "," & Net + 500 & "," & Net & "," & Net & ",1,0,-500)")
        ' BataAmt -100 and Cash Net give the performance figures. The BETTA 100.00 line and the
        ' 12000 net pay expected in the printed slip come from this row.
        Sql("Main", "INSERT INTO StaffPerfomance (Oper_Code, FrDate, ToDate, Branch, Designation, BasicAmt, AdjtP, AdjtM, SalPerDay, LeaveAmt, BataAmt, OpeLeave, CurLeave, Cash, Bank, TotalM) VALUES (" & Code & "," & Period & ",1,'STAFF'," & Net + 500 & ",0,1,500,0,-100,29,-1,0," & Net & ",500)")
        ' The ESI/PF row has Bank 0 and Cash equal to Net.
        Sql("Main", "INSERT INTO StaffESIPF (Oper_Code, FrDate, ToDate, Branch, Designation, Basic, EMPLOYEE_PF, EMPLOYERE_ESI, Salary, Payment, Paid, Bank, Cash, CusCode) VALUES (" & Code & "," & Period & ",1,'STAFF'," & Net + 500 & ",0,0," & Net + 500 & "," & Net & "," & Net & "," & Net & ",0," & Code & ")")
    End Sub

    <Fact>
    Public Sub SalaryReportsGeneratesTheMonthAndPostsTheMarkedRows()
        Staff(1301, "REPA STAFF", 15000) : Month(1301)
        Staff(1302, "REPB STAFF", 9000)
        ' A bank amount of 10000 against a net of 12900 leaves 2900 to be paid in cash, the
        ' Balance checked at the end.
        Sql("Main", "UPDATE SalaryMaster SET BankAmt=10000 WHERE Oper_Code=1301")
        Dim Xls = IO.Path.Combine(IO.Path.GetTempPath(), "month1301.xls")
        IO.File.Delete(Xls)
        Dim Cells = Ui.Run(Function()
                               Click(Forms.MainForm.MnuSalaryReport)
                               Dim F = Forms.FrmSalaryReports
                               Ui.Messages.Clear()
                               TypeInto(F.cboStaff, "")
                               F.DtpFrDate.Value = Month1 : F.DtpToDate.Value = Month1.AddMonths(1).AddDays(-1)
                               Click(F.Button1)
                               ' Column 16 holds Oper_Code in this form's grid. The ten columns 6
                               ' to 15 are joined into the text compared with the expected row
                               ' below.
                               Dim R = Enumerable.Range(1, F.Msf.Rows.Count - 1).First(Function(I) Val(F.Msf.Item(I, 16)) = 1301)
                               Dim Row = String.Join(",", Enumerable.Range(6, 10).Select(Function(C) F.Msf.Item(R, C) & ""))
                               ' Moving to row 1 before the search proves that the lowercase
                               ' "repa" is found by moving down to the staff member's row R.
                               F.Msf.Row = 1
                               TypeInto(F.TxtName, "repa")
                               Press(F.TxtName, Keys.Enter)             ' find by name
                               Assert.Equal(R, F.Msf.Row)
                               Press(F.Msf, Keys.Space)
                               ' Each F3 takes its own OK to "1 Records Selected" and Yes to "Do
                               ' You Want UpDate". The first is given "*2", which gives "Invalid
                               ' Password" and posts nothing. The second is given "*1", which
                               ' posts one record.
                               Ui.Answers.Enqueue("OK") : Ui.Answers.Enqueue("Yes") : Ui.Dialogs.Enqueue(Answer("*2"))
                               Press(F.Msf, Keys.F3)                   ' a wrong password first
                               Ui.Answers.Enqueue("OK") : Ui.Answers.Enqueue("Yes") : Ui.Dialogs.Enqueue(Answer("*1"))
                               Press(F.Msf, Keys.F3)
                               Press(F.Msf, Keys.F1)                   ' this month's salary adjustments
                               ' Three dialogs are accepted for the print: page setup, printer and
                               ' preview, as at the master report.
                               For I = 1 To 3 : Ui.Dialogs.Enqueue(AddressOf Ok) : Next
                               Press(F.Msf, Keys.P)
                               Ui.Dialogs.Enqueue(Answer(Xls))
                               Press(F.Msf, Keys.F4)
                               Application.OpenForms.Cast(Of Form).First(Function(X) X.Text = "Excel").Close()
                               F.Close()
                               Return Row
                           End Function)
        ' N.Days, Salary, Beta, GrossPay, Leave.Ded (500 a day x -2), Fine, P/F, Incentive, Adv.Ret, NetPay
        Assert.Equal("28,15000,-100,14900,-1000,200,300,,400,12900", Cells)
        Assert.Equal({"1 Records Selected", "Do You Want UpDate", "Invalid  Password", "1 Records Selected", "Do You Want UpDate", "UpDate Records Count =1", "Cash Adjt : 400" & vbCrLf & " Bank Adjt : 0"}, Ui.Messages)
        Assert.True(IO.File.Exists(Xls)) : IO.File.Delete(Xls)
        ' Exactly one live StaffSalary row shows that the refused first F3 wrote nothing. 1302 was
        ' never marked, so it has no row at all.
        Assert.Equal(1, CInt(Sql("Main", "SELECT COUNT(*) FROM StaffSalary WHERE Oper_Code=1301 AND De IS NULL")))
        Assert.Equal(2900D, CDec(Sql("Main", "SELECT Balance FROM StaffSalary WHERE Oper_Code=1301 AND De IS NULL")))   ' the cash part of 12900, 10000 by bank
        Assert.Equal(0, CInt(Sql("Main", "SELECT COUNT(*) FROM StaffSalary WHERE Oper_Code=1302")))
    End Sub

    ' F3 posts the marked rows in one transaction. Staff A and B have a posted month, and B's StaffSalary insert fails on a
    ' unique index over (Oper_Code, Column) that its earlier posting already fills. Under company Company, Menu opens
    ' Form, whose grid column CodeColumn holds Oper_Code; Answers are the posting's questions before its "*1". The first
    ' row's posting and the second's marked and written records are rolled back, so each keeps its old records live and
    ' nothing new is written. Gives the messages shown.
    Private Function PostingThatFails(ByVal A As Integer, ByVal B As Integer, ByVal Company As String, ByVal Column As String, ByVal Menu As Func(Of MenuItem), ByVal Form As Func(Of Object), ByVal CodeColumn As Integer, ByVal ParamArray Answers As String()) As List(Of String)
        ' Each staff member has one posting already from Posted, so each table starts with two
        ' live rows for the pair. The asserts at the end expect the same two rows and nothing
        ' else.
        Staff(A, "FAIL" & A & " STAFF", 12000) : Posted(A, 12000)
        Staff(B, "FAIL" & B & " STAFF", 8000) : Posted(B, 8000)
        ' B's existing row gets its own code in Column, for example AttnCode '1312', and the
        ' unique index covers (Oper_Code, Column). Reposting B writes the same pair again and
        ' fails. A's old row keeps NULL there, so A's new row does not clash, and any trace of A
        ' left afterwards would mean its insert was not rolled back.
        Sql("Main", "UPDATE StaffSalary SET " & Column & "='" & B & "' WHERE Oper_Code=" & B & "; CREATE UNIQUE INDEX PostOnce ON StaffSalary (Oper_Code, " & Column & ")")
        Try
            AsCompany(Company, Function()
                                   Click(Menu())
                                   Dim F As Form = Form()
                                   ' FindName searches every nesting level. The result is typed
                                   ' Object, so late binding lets the same code set Value or Text
                                   ' on either form's controls.
                                   Dim C = Function(Name As String) As Object
                                               Return F.Controls.Find(Name, True).First()
                                           End Function
                                   Ui.Messages.Clear()
                                   TypeInto(C("cboStaff"), "")
                                   ' Only FrmSalaryS also has its TxtDA emptied before generating;
                                   ' the other forms use the code as it stands.
                                   If TypeOf F Is FrmSalaryS Then TypeInto(C("TxtDA"), "")
                                   C("DtpFrDate").Value = Month1 : C("DtpToDate").Value = Month1.AddMonths(1).AddDays(-1)
                                   Click(C("Button1"))
                                   Dim Msf As C1.Win.C1FlexGrid.C1FlexGrid = C("Msf")
                                   For Each Code In {A, B}
                                       ' Each staff member's row is found by CodeColumn, whose
                                       ' position differs between the forms (16, 15 or 19), and is
                                       ' marked with Space.
                                       Msf.Row = Enumerable.Range(1, Msf.Rows.Count - 1).First(Function(I) Val(Msf.Item(I, CodeColumn)) = Code)
                                       Press(Msf, Keys.Space)
                                   Next
                                   ' The replies are queued first and the "*1" handler last, which
                                   ' matches the order in which F3 asks before it posts.
                                   For Each Reply In Answers : Ui.Answers.Enqueue(Reply) : Next
                                   Ui.Dialogs.Enqueue(Answer("*1"))
                                   Press(Msf, Keys.F3)
                                   F.Close()
                                   Return 0
                               End Function)
        Finally
            Sql("Main", "DROP INDEX StaffSalary.PostOnce")
        End Try
        Assert.Equal("Insert Failed Kindly ReTry", Ui.Messages.Last())
        ' Two rows per table in all, and both live, means the failed posting neither added a row
        ' nor marked an old one deleted, for A as much as for B.
        For Each Table In {"StaffSalary", "StaffPerfomance", "StaffESIPF"}
            Assert.Equal(2, CInt(Sql("Main", "SELECT COUNT(*) FROM " & Table & " WHERE Oper_Code IN (" & A & ", " & B & ") AND De IS NULL")))
            Assert.Equal(2, CInt(Sql("Main", "SELECT COUNT(*) FROM " & Table & " WHERE Oper_Code IN (" & A & ", " & B & ")")))
        Next
        ' The messages are returned as a copy, so the caller can check the questions that came
        ' before the failure.
        Return Ui.Messages.ToList()
    End Function

    <Fact>
    Public Sub SalaryReportsPostingThatFailsKeepsTheOldRecords()
        ' The code column is 16 here, as in the generate test. OK and Yes answer "2 Records
        ' Selected" and "Do You Want UpDate".
        Dim Messages = PostingThatFails(1311, 1312, "KPAYR", "AttnCode", Function() Forms.MainForm.MnuSalaryReport, Function() Forms.FrmSalaryReports, 16, "OK", "Yes")
        Assert.Equal({"2 Records Selected", "Do You Want UpDate"}, Messages.Take(2))
    End Sub

    <Fact>
    Public Sub SalarySlipsTakeAMobileNumberSendThePaySmsAndPrint()
        Staff(1401, "SLIPA STAFF", 12000) : Posted(1401, 12000)
        Staff(1402, "SLIPB STAFF", 8000) : Posted(1402, 8000)
        Dim Since As Date
        Using Gateway As New SmsGateway
            ' The default proxy is swapped so that the form's web requests go to the gateway,
            ' which records them. It is put back after the form work, before the asserts read the
            ' recorded requests.
            Dim Proxy = Net.WebRequest.DefaultWebProxy
            Net.WebRequest.DefaultWebProxy = New Net.WebProxy(Gateway.ProxyUrl)
            AsCompany("SRR34", Function()
                       Click(Forms.MainForm.MnuSalaryReport)
                       Dim F = Forms.FrmSalaryReports
                       Ui.Messages.Clear()
                       ' TxtDA "1" is set before the slips are listed, as in the view test, which
                       ' sets it the same way for the same forms.
                       TypeInto(F.cboStaff, "") : TypeInto(F.TxtDA, "1")
                       F.DtpFrDate.Value = Month1 : F.DtpToDate.Value = Month1.AddMonths(1).AddDays(-1)
                       ' The No answers "Ascending By Department Wise", the first asserted
                       ' message.
                       Ui.Answers.Enqueue("No")
                       Click(F.CmdSalarySlip)
                       ' The range stops one row short of the grid's last row, so that row is
                       ' never matched.
                       F.MsfReport.Row = Enumerable.Range(1, F.MsfReport.Rows.Count - 2).First(Function(I) Val(F.MsfReport.Item(I, "Oper_Code")) = 1402)
                       ' The cell number box for 1402 is cancelled. That adds no message, and the
                       ' customer's cell number 984001402 is expected unchanged.
                       Ui.Dialogs.Enqueue(Sub(D) Buttons(D).First(Function(X) X.Text.Replace("&", "") = "Cancel").PerformClick())
                       Press(F.MsfReport, Keys.M)                          ' the cell number box cancelled
                       F.MsfReport.Row = Enumerable.Range(1, F.MsfReport.Rows.Count - 2).First(Function(I) Val(F.MsfReport.Item(I, "Oper_Code")) = 1401)
                       Press(F.MsfReport, Keys.Space)
                       ' The number typed for 1401 gives "Cell No UpDate Success" and is stored in
                       ' Operator.Cell. The SMS sent with S is expected to go to that number.
                       Ui.Dialogs.Enqueue(Answer("9876501401"))
                       Press(F.MsfReport, Keys.M)
                       Press(F.MsfReport, Keys.S)
                       ' Since is taken just before printing. Printed looks only at PDFs written
                       ' from one second before it, so slips from earlier runs are not matched.
                       Since = Now
                       ' Replies in the order the print asks: Yes to "Salary Slip Print", OK to
                       ' "[1] Records Selected", No to "Cover Print", and the print dialog
                       ' accepted.
                       Ui.Answers.Enqueue("Yes") : Ui.Answers.Enqueue("OK") : Ui.Answers.Enqueue("No") : Ui.Dialogs.Enqueue(AddressOf Ok)
                       Press(F.MsfReport, Keys.P)
                       F.Close()
                       Return 0
                   End Function)
            Net.WebRequest.DefaultWebProxy = Proxy
            Assert.Equal("9876501401", Sql("Main", "SELECT Cell FROM Operator WHERE Oper_Code=1401"))
            Assert.Equal("984001402", Sql("Main", "SELECT Cell FROM Customer WHERE CusCode=1402"))   ' kept by the cancelled box
            ' Exactly one request means S sent a message only for the one marked staff member.
            Assert.Equal(1, Gateway.Requests.Count)
            Assert.Contains("mobile=9876501401", Gateway.Requests(0))
            Assert.Contains("NET.PAY: 12000", Uri.UnescapeDataString(Gateway.Requests(0)))
            Assert.Contains(" (" & Month1.AddMonths(1).AddDays(-1).ToString("MMM/yyyy") & ") MONTHLY SALARY", Uri.UnescapeDataString(Gateway.Requests(0)))   ' the month set off from the days
        End Using
        Assert.Equal({"Ascending By Department Wise", "Cell No UpDate Success", "Salary Slip Print", "[1] Records Selected", "Cover Print"}, Ui.Messages)
        ' Printed checks the PDF folder about every 200 ms for up to 150 rounds. (?s) lets "."
        ' cross line ends, so the pattern checks that the slip's parts come in this order: the
        ' heading, the name, the net 12000.00, the amount in words, and the BETTA and balance
        ' lines.
        Printed(Since, "(?s)Salary Slip for .*Employee +SLIPA STAFF.*Net Pay\W+12000\.00.*Rupees Twelve Thousand Only.*BETTA\W+100\.00 OPENING.*BALANCE")
    End Sub

    ' FrmSalaryReports (KPAYR) and its copy FrmSalaryReportsQ (SRR74), each on its own two staff.
    <Theory>
    <InlineData("KPAYR", 1501)>
    <InlineData("SRR74", 1701)>
    Public Sub SalaryReportsViewsBankListReportAndBetaListWithAWagesChange(ByVal Company As String, ByVal Code As Integer)
        ' The prefix keeps the two runs apart. Both runs, and the other tests, leave rows in the
        ' same database, so every list below is narrowed to names that start with this run's
        ' prefix.
        Dim P = If(Company = "KPAYR", "K", "Q")                          ' the staff names' prefix
        Staff(Code, P & "VIEWA STAFF", 11000) : Posted(Code, 11000)
        Staff(Code + 1, P & "VIEWB STAFF", 7000) : Posted(Code + 1, 7000)
        ' A wage of 60 on the 5th of the month. The C key later changes it to 75, and the day-wise
        ' abstract is expected to show the 75 in column 5.
        Sql("Main", "INSERT INTO StaffLatePay (Oper_Code, AttnCode, RDate, Branch, Department, Designation, DepartmentCode, Wages, ActWages, De) VALUES (" & Code & ",'" & Code & "','" & Month1.AddDays(4).ToString("yyyy-MM-dd") & "',1,'GENERAL','STAFF',1,60,60,'N')")
        Dim Xls = IO.Path.Combine(IO.Path.GetTempPath(), "bank" & Code & ".xls")
        IO.File.Delete(Xls)
        Dim Shown = AsCompany(Company, Function()
                               Click(Forms.MainForm.MnuSalaryReport)
                               Dim F As Form = If(Company = "KPAYR", CType(Forms.FrmSalaryReports, Form), Forms.FrmSalaryReportsQ)
                               Dim C = Function(Name As String) As Object
                                           Return F.Controls.Find(Name, True)(0)             ' the forms' controls by name
                                       End Function
                               TypeInto(C("cboStaff"), "") : TypeInto(C("TxtDA"), "1")
                               C("DtpFrDate").Value = Month1 : C("DtpToDate").Value = Month1.AddMonths(1).AddDays(-1)
                               ' Joins column Col of every row after the heading, keeping only
                               ' this run's names and the TOTAL row. Both names and TOTAL give the
                               ' string Both that the expected list repeats.
                               Dim Names = Function(G As C1.Win.C1FlexGrid.C1FlexGrid, Col As Object) String.Join(",", Enumerable.Range(1, G.Rows.Count - 1).Select(Function(I) G.Item(I, Col) & "").Where(Function(N) N.StartsWith(P & "VIEW") OrElse N = "TOTAL"))
                               Dim Seen As New List(Of String)
                               ' The one view question is answered Yes, No and Cancel in turn,
                               ' which gives the performance, ESI-PF and summary lists.
                               For Each Choice In {"Yes", "No", "Cancel"}                 ' performance, ESI-PF, summary
                                   Ui.Answers.Enqueue(Choice) : Click(C("CmdView")) : Seen.Add(Names(C("MsfReport"), "Name"))
                               Next
                               For Each B In {C("CmdESIPF"), C("CmdPerfomance"), C("cmdSummary")}
                                   Click(B) : Seen.Add(Names(C("MsfReport"), "Name"))
                               Next
                               For I = 1 To 3 : Ui.Dialogs.Enqueue(AddressOf Ok) : Next
                               Press(C("MsfReport"), Keys.P)
                               Click(C("cmdBank"))
                               Dim Bank As C1.Win.C1FlexGrid.C1FlexGrid = C("MsfReport1")
                               ' The bank list pairs each of this run's names with its amount as a
                               ' number, so 11000 and 7000 are expected.
                               Seen.Add(String.Join(",", Enumerable.Range(1, Bank.Rows.Count - 1).Where(Function(I) (Bank.Item(I, 3) & "").StartsWith(P & "VIEW")).Select(Function(I) Bank.Item(I, 3) & "=" & Val(Bank.Item(I, 4)))))
                               ' Picks the account in column 2 from each row whose column 1 is
                               ' "743". The expected account differs between the two companies.
                               Seen.Add(String.Join(",", Enumerable.Range(1, Bank.Rows.Count - 1).Where(Function(I) Bank.Item(I, 1) & "" = "743").Select(Function(I) Bank.Item(I, 2) & "")))   ' branch 1's debit line: its account
                               Ui.Dialogs.Enqueue(Answer(Xls))
                               Press(C("MsfReport1"), Keys.F4)
                               Application.OpenForms.Cast(Of Form).First(Function(X) X.Text = "Excel").Close()
                               ' In a single-line If, every statement after Then depends on the
                               ' test, so the cmdReport list is added only for KPAYR. The expected
                               ' list adds Both only in that case.
                               If Company = "KPAYR" Then Click(C("cmdReport")) : Seen.Add(Names(C("Msf"), 3))
                               Ui.Answers.Enqueue("No")
                               Click(C("cmdBataList"))
                               Dim Bata As C1.Win.C1FlexGrid.C1FlexGrid = C("MsfBata")
                               Bata.Row = Enumerable.Range(1, Bata.Rows.Count - 1).First(Function(I) Bata.Item(I, "StaffName") & "" = P & "VIEWA STAFF")
                               ' The dialog takes the new wage 75, and the Yes confirms the change
                               ' that is then found in StaffLatePay.
                               Ui.Dialogs.Enqueue(Answer("75")) : Ui.Answers.Enqueue("Yes")
                               Press(Bata, Keys.C)
                               Ui.Answers.Enqueue("Yes")
                               Click(C("cmdBataList"))
                               Dim Abs As C1.Win.C1FlexGrid.C1FlexGrid = C("MsfBetaAbstruct")
                               Dim Abstract = Enumerable.Range(0, Abs.Rows.Count).SelectMany(Function(R) Enumerable.Range(0, Abs.Cols.Count).Select(Function(K) Abs.Item(R, K) & "")).ToList()
                               Seen.Add(CStr(Abstract.Contains(P & "VIEWA STAFF") AndAlso Abstract.Contains("75")))   ' the day-wise abstract
                               ' Running the abstract on to the 10th of the next month makes days
                               ' 1 to 10 appear twice. Only one column may then hold the 75, and
                               ' it has to be the 5th of the first month.
                               C("DtpToDate").Value = Month1.AddMonths(1).AddDays(9)     ' into the next month: days 1 to 10 show twice
                               Ui.Answers.Enqueue("Yes")
                               Click(C("cmdBataList"))
                               Dim Own = Enumerable.Range(0, Abs.Rows.Count).First(Function(R) Abs.Item(R, 0) & "" = P & "VIEWA STAFF")
                               ' Columns 1 to Cols.Count - 3 are searched, which leaves out the
                               ' name column and the last two columns.
                               Seen.Add(String.Join(",", Enumerable.Range(1, Abs.Cols.Count - 3).Where(Function(K) Abs.Item(Own, K) & "" = "75")))   ' the 5th of the first month only
                               Ui.Dialogs.Enqueue(AddressOf Ok)
                               Click(C("cmdPrintSettings"))
                               Seen.Add(CStr(C("comboPaperSize").Items.Count > 1))
                               F.Close()
                               Return Seen
                           End Function)
        Assert.True(IO.File.Exists(Xls)) : IO.File.Delete(Xls)
        Dim Both = P & "VIEWA STAFF," & P & "VIEWB STAFF,TOTAL"
        ' Six copies of Both: three from the view choices and three from the ESI-PF, performance
        ' and summary buttons. The bank pair, the account, the optional cmdReport list, the
        ' abstract check, the day 5 and the paper sizes follow in the order they were added.
        Dim Expected As New List(Of String)(Enumerable.Repeat(Both, 6))
        Expected.Add(P & "VIEWA STAFF=11000," & P & "VIEWB STAFF=7000")
        Expected.Add(If(Company = "KPAYR", "000000000000001", "743600000000001"))
        If Company = "KPAYR" Then Expected.Add(Both)
        Expected.AddRange({"True", "5", "True"})
        Assert.Equal(Expected, Shown)
        Assert.Equal(75D, CDec(Sql("Main", "SELECT Wages FROM StaffLatePay WHERE Oper_Code=" & Code)))
    End Sub

    <Fact>
    Public Sub SalaryReportsQGeneratesPostsAndPrintsTheSlipsOfTheMarkedRows()
        Staff(1601, "Q74A STAFF", 15000) : Month(1601)
        Staff(1602, "Q74B STAFF", 9000)
        Dim Since As Date, Names() As String = Nothing
        Dim Cells = AsCompany("SRR74", Function()
                               Click(Forms.MainForm.MnuSalaryReport)
                               Dim F = Forms.FrmSalaryReportsQ
                               Ui.Messages.Clear()
                               TypeInto(F.cboStaff, "")
                               F.DtpFrDate.Value = Month1 : F.DtpToDate.Value = Month1.AddMonths(1).AddDays(-1)
                               Click(F.Button1)
                               ' In the Q form's grid, Oper_Code is column 15. The nine cells 6 to
                               ' 14 make the row compared with the expected text below.
                               F.Msf.Row = Enumerable.Range(1, F.Msf.Rows.Count - 1).First(Function(I) Val(F.Msf.Item(I, 15)) = 1601)
                               Dim Row = String.Join(",", Enumerable.Range(6, 9).Select(Function(C) F.Msf.Item(F.Msf.Row, C) & ""))
                               ' The printed columns (23-39) label and total each department and the whole sheet: NET PAY here.
                               Dim G = F.Msf, Last = G.Rows.Count - 1, R0 = G.Row
                               ' Sums NET PAY (column 38) over rows A to B - 1 that carry a staff
                               ' code in column 15, so heading and total rows count for nothing.
                               ' With SH 3, R0 4 and ST 6, for example, rows 3 to 5 are added.
                               Dim Net = Function(A As Integer, B As Integer) Enumerable.Range(A, B - A).Where(Function(I) Val(G.Item(I, 15)) <> 0).Sum(Function(I) Val(G.Item(I, 38)))
                               ' SH is the last "SH" row from 1 up to R0, the heading of R0's
                               ' department. ST is the first "ST" row from R0 on, its total. The
                               ' asserts check their labels and that the department total and the
                               ' grand total equal the staff rows' sums.
                               Dim SH = Enumerable.Range(1, R0).Last(Function(I) G.Item(I, 20) & "" = "SH"), ST = Enumerable.Range(R0, Last - R0).First(Function(I) G.Item(I, 20) & "" = "ST")
                               Assert.Equal({G.Item(SH, 3) & "", "TOTAL", "GRAND TOTAL"}, {G.Item(SH, 24) & "", UCase(G.Item(ST, 24) & ""), G.Item(Last, 24) & ""})
                               Assert.Equal(Net(SH, ST), Val(G.Item(ST, 38)))
                               Assert.Equal(Net(1, Last), Val(G.Item(Last, 38)))
                               Press(F.Msf, Keys.Space)
                               F.Msf.Row = Enumerable.Range(1, F.Msf.Rows.Count - 1).First(Function(I) Val(F.Msf.Item(I, 15)) = 1602)
                               Press(F.Msf, Keys.Space)
                               ' OK answers "2 Records Selected" and Yes answers "Do You Want
                               ' UpDate". The "*1" posts both marked rows, which gives "UpDate
                               ' Records Count =2".
                               Ui.Answers.Enqueue("OK") : Ui.Answers.Enqueue("Yes") : Ui.Dialogs.Enqueue(Answer("*1"))
                               Press(F.Msf, Keys.F3)
                               Click(F.CmdSalarySlip)
                               Dim Listed = Enumerable.Range(1, F.MsfReport.Rows.Count - 1).ToList()
                               ' A marks every listed row "Y" and R puts every row back to "N", so
                               ' the two rows ticked next are the only ones marked.
                               Press(F.MsfReport, Keys.A)
                               Assert.All(Listed, Sub(I) Assert.Equal("Y", F.MsfReport.Item(I, "Sele") & ""))
                               Press(F.MsfReport, Keys.R)
                               Assert.All(Listed, Sub(I) Assert.Equal("N", F.MsfReport.Item(I, "Sele") & ""))
                               ' The first and the last staff listed, ticked with Space, are counted and printed.
                               Names = {F.MsfReport.Item(1, "StaffName") & "", F.MsfReport.Item(Listed.Last, "StaffName") & ""}
                               ' Only the first and the last listed rows are ticked, giving "[2]
                               ' Records Selected" and both names in the printed PDF.
                               For Each R In {1, Listed.Last}
                                   F.MsfReport.Row = R : Press(F.MsfReport, Keys.Space)
                               Next
                               Since = Now
                               Ui.Answers.Enqueue("Yes") : Ui.Answers.Enqueue("OK") : Ui.Answers.Enqueue("No") : Ui.Dialogs.Enqueue(AddressOf Ok)
                               Press(F.MsfReport, Keys.P)
                               F.Close()
                               Return Row
                           End Function)
        Assert.Equal("28,15000,-100,14000,-1000,200,300,400,12100", Cells)   ' gross = 28 days x 500
        Assert.Equal({"2 Records Selected", "Do You Want UpDate", "UpDate Records Count =2", "Salary Slip Print", "[2] Records Selected", "Cover Print"}, Ui.Messages)
        Assert.Equal("1601", Sql("Main", "SELECT AttnCode FROM StaffSalary WHERE Oper_Code=1601 AND De IS NULL"))
        ' Each lookahead searches the whole text on its own, so the two staff names may appear in
        ' either order. Regex.Escape keeps any special characters in the names literal.
        Printed(Since, "(?s)(?=.*STAFF NAME +: " & System.Text.RegularExpressions.Regex.Escape(Names(0)) & ")(?=.*STAFF NAME +: " & System.Text.RegularExpressions.Regex.Escape(Names(1)) & ")")
    End Sub

    <Fact>
    Public Sub SalaryReportsQPostingThatFailsKeepsTheOldRecords()
        Dim Messages = PostingThatFails(1621, 1622, "SRR74", "AttnCode", Function() Forms.MainForm.MnuSalaryReport, Function() Forms.FrmSalaryReportsQ, 15, "OK", "Yes")
        Assert.Equal({"2 Records Selected", "Do You Want UpDate"}, Messages.Take(2))
    End Sub

    <Fact>
    Public Sub SalaryReportsQKeepsTheCellNumberWhenItsBoxIsCancelled()
        Staff(1611, "Q74C STAFF", 9000) : Posted(1611, 9000)
        AsCompany("SRR74", Function()
                               Click(Forms.MainForm.MnuSalaryReport)
                               Dim F = Forms.FrmSalaryReportsQ
                               ' Set after the Q form has opened under SRR74, so the cell number
                               ' box comes up on this form. AsCompany's Finally restores the
                               ' original company code as well.
                               conset.compcode = "SRR34"                  ' the company whose slips take cell numbers
                               TypeInto(F.cboStaff, "")
                               F.DtpFrDate.Value = Month1 : F.DtpToDate.Value = Month1.AddMonths(1).AddDays(-1)
                               Click(F.CmdSalarySlip)
                               ' Unlike the slip search with SMS, this range runs to the last row.
                               F.MsfReport.Row = Enumerable.Range(1, F.MsfReport.Rows.Count - 1).First(Function(I) Val(F.MsfReport.Item(I, "Oper_Code")) = 1611)
                               Ui.Dialogs.Enqueue(Sub(D) Buttons(D).First(Function(X) X.Text.Replace("&", "") = "Cancel").PerformClick())
                               Press(F.MsfReport, Keys.M)
                               F.Close()
                               Return 0
                           End Function)
        ' The cancelled box leaves the customer's cell number as Staff stored it: "98400" followed
        ' by 1611.
        Assert.Equal("984001611", Sql("Main", "SELECT Cell FROM Customer WHERE CusCode=1611"))
    End Sub

    <Fact>
    Public Sub SalaryMastersGeneratesPostsViewsAndPrintsSlips()
        Staff(1801, "MSTA STAFF", 15000) : Month(1801)
        Staff(1802, "MSTB STAFF", 9000)
        Dim Ps = IO.Path.Combine(IO.Path.GetTempPath(), "slip1801.ps")
        Dim Seen = AsCompany("ANNAI", Function()
                              Click(Forms.MainForm.MnuSalaryReport)
                              Dim F = Forms.FrmSalaryMasters
                              Ui.Messages.Clear()
                              TypeInto(F.cboStaff, "")
                              F.DtpFrDate.Value = Month1 : F.DtpToDate.Value = Month1.AddMonths(1).AddDays(-1)
                              Click(F.Button1)
                              Dim Shown As New List(Of String)
                              ' In FrmSalaryMasters, column 19 holds Oper_Code, column 3 the name
                              ' and column 6 the salary, which gives "MSTA STAFF=15000".
                              Dim R = Enumerable.Range(1, F.Msf.Rows.Count - 1).First(Function(I) Val(F.Msf.Item(I, 19)) = 1801)
                              Shown.Add(F.Msf.Item(R, 3) & "=" & F.Msf.Item(R, 6))
                              F.Msf.Row = R
                              ' L twice, each time with 0 days of leave. Columns 55 and 72 must
                              ' still show the adjustment 400 and the fine -200 once, not doubled
                              ' by the second pass.
                              For Each K In {Keys.L, Keys.L}              ' recalculated twice, no leave adjusted
                                  Ui.Dialogs.Enqueue(Answer("0")) : Press(F.Msf, K)
                              Next
                              Shown.Add(F.Msf.Item(R, 55) & "," & F.Msf.Item(R, 72))   ' the salary adjustment and the fine, once
                              F.Msf.Row = R
                              ' The search starts at R itself, so the form reports "No Record
                              ' Found Are You Find First". The Yes starts over from the top, and
                              ' the row found is R again.
                              TypeInto(F.TxtName, "msta")
                              Ui.Answers.Enqueue("Yes")
                              Press(F.TxtName, Keys.Enter)                 ' not below: found again from the top
                              Shown.Add(CStr(F.Msf.Row = R))
                              Press(F.Msf, Keys.Space)
                              ' This form asks only "Do You Want UpDate" before the password, with
                              ' no count of selected records. Yes and "*1" post the one marked
                              ' row.
                              Ui.Answers.Enqueue("Yes") : Ui.Dialogs.Enqueue(Answer("*1"))
                              Press(F.Msf, Keys.F3)
                              For Each B In {F.CmdESIPF, F.CmdPerfomance, F.cmdSummary}
                                  Click(B)
                                  Shown.Add(String.Join(",", Enumerable.Range(1, F.MsfReport.Rows.Count - 1).Select(Function(I) F.MsfReport.Item(I, "Name") & "").Where(Function(N) N.StartsWith("MST"))))
                              Next
                              ' The Yes picks the performance list on the view's three-way
                              ' question, the last asserted message.
                              Ui.Answers.Enqueue("Yes")
                              Click(F.CmdView)
                              Click(F.cmdBank)
                              Click(F.CmdSalarySlip)
                              Shown.Add(String.Join(",", Enumerable.Range(1, F.MsfReport.Rows.Count - 1).Select(Function(I) F.MsfReport.Item(I, "StaffName") & "").Where(Function(N) N.StartsWith("MST"))))
                              ' Printing to a file makes the slips land in Ps as PostScript rather
                              ' than on a printer. The file is deleted first, so its existence
                              ' afterwards tells whether this P printed.
                              F.SKPrint.PrinterSettings.PrintToFile = True : F.SKPrint.PrinterSettings.PrintFileName = Ps
                              IO.File.Delete(Ps)
                              ' Closing the print dialog counts as cancelling it. No file is
                              ' written, which is the "False" in the expected list; the second P,
                              ' accepted with Ok, writes it.
                              Ui.Dialogs.Enqueue(Sub(D) D.Close())
                              Press(F.MsfReport, Keys.P)                   ' the print dialog cancelled: nothing printed
                              Shown.Add(CStr(IO.File.Exists(Ps)))
                              Ui.Dialogs.Enqueue(AddressOf Ok)
                              Press(F.MsfReport, Keys.P)
                              F.Close()
                              Return Shown
                          End Function)
        Assert.Equal({"MSTA STAFF=15000", "400,-200", "True", "MSTA STAFF", "MSTA STAFF", "MSTA STAFF", "MSTA STAFF", "False"}, Seen)
        Assert.Equal({"No Record Found Are You Find First", "Do You Want UpDate", "UpDate Records Count =1", "PERFOMANCE   [YES]     ESI PF  [NO]     SUMMARY [CANCEL]"}, Ui.Messages)
        ' 1802 was never marked, so the posting wrote no StaffSalary row for it.
        Assert.Equal(0, CInt(Sql("Main", "SELECT COUNT(*) FROM StaffSalary WHERE Oper_Code=1802")))
        Assert.StartsWith("%!PS", IO.File.ReadAllText(Ps))
        IO.File.Delete(Ps)
    End Sub

    <Fact>
    Public Sub SalaryMastersPostingThatFailsKeepsTheOldRecords()
        PostingThatFails(1821, 1822, "ANNAI", "CusCode", Function() Forms.MainForm.MnuSalaryReport, Function() Forms.FrmSalaryMasters, 19, "Yes")
    End Sub

    <Fact>
    Public Sub SalaryMastersPrintsTwoMarkedSlipsOnOnePage()
        ' All three are posted, but only two get marked. The count of pages shows that both marked
        ' slips share one page and that the unmarked third one is not printed.
        Staff(1811, "PAGEA STAFF", 9000) : Posted(1811, 9000)
        Staff(1812, "PAGEB STAFF", 9000) : Posted(1812, 9000)
        Staff(1813, "PAGEC STAFF", 9000) : Posted(1813, 9000)
        Dim Ps = IO.Path.Combine(IO.Path.GetTempPath(), "slip1811.ps")
        IO.File.Delete(Ps)
        AsCompany("ANNAI", Function()
                               Click(Forms.MainForm.MnuSalaryReport)
                               Dim F = Forms.FrmSalaryMasters
                               TypeInto(F.cboStaff, "")
                               F.DtpFrDate.Value = Month1 : F.DtpToDate.Value = Month1.AddMonths(1).AddDays(-1)
                               Click(F.CmdSalarySlip)
                               For Each Name In {"PAGEA STAFF", "PAGEB STAFF"}   ' the unmarked PAGEC row follows the last marked one
                                   F.MsfReport.Row = Enumerable.Range(1, F.MsfReport.Rows.Count - 1).First(Function(I) F.MsfReport.Item(I, "StaffName") & "" = Name)
                                   Press(F.MsfReport, Keys.Space)
                               Next
                               F.SKPrint.PrinterSettings.PrintToFile = True : F.SKPrint.PrinterSettings.PrintFileName = Ps
                               Ui.Dialogs.Enqueue(AddressOf Ok)
                               Press(F.MsfReport, Keys.P)
                               F.Close()
                               Return 0
                           End Function)
        ' With Multiline, "^" matches at each line start, so this counts the "%%Page:" lines, one
        ' for each page printed.
        Assert.Equal(1, System.Text.RegularExpressions.Regex.Matches(IO.File.ReadAllText(Ps), "^%%Page:", System.Text.RegularExpressions.RegexOptions.Multiline).Count)
        IO.File.Delete(Ps)
    End Sub

    <Fact>
    Public Sub SalarySGeneratesPostsAndGivesItsStatutoryReportsAndSlips()
        Staff(1901, "STATA STAFF", 15000) : Month(1901)
        ' Dayss 30 makes the 24 present plus 4 off leave 2 days of leave, as the existing note
        ' says.
        Sql("Main", "UPDATE StaffAttndDetailss SET Dayss=30, ExDw=0, ExNW=0 WHERE Oper_Code=1901")   ' 24 present + 4 off of 30 days: 2 days' leave
        Staff(1902, "STATB STAFF", 9000)
        Staff(1903, "BANKC STAFF", 9000)   ' paid last month by bank in branch 2
        ' A bank payment of 700 in branch 2 for last month gives the bank letter a second branch
        ' total, so with every branch chosen there is more than one TOTAL row.
        Sql("Main", "INSERT INTO StaffESIPF (Oper_Code, FrDate, ToDate, Branch, Bank, CusCode) VALUES (1903,'" & Month1.ToString("yyyy-MM-dd") & "','" & Month1.AddMonths(1).AddDays(-1).ToString("yyyy-MM-dd") & "',2,700,1903)")
        Dim Ps = IO.Path.Combine(IO.Path.GetTempPath(), "slip1901.ps"), Xls = IO.Path.Combine(IO.Path.GetTempPath(), "protax1901.xls")
        IO.File.Delete(Xls)
        Dim Seen = AsCompany("SRR34", Function()
                              Click(Forms.MainForm.MnuSalarys)
                              Dim F = Forms.FrmSalaryS
                              Ui.Messages.Clear()
                              TypeInto(F.cboStaff, "") : TypeInto(F.TxtDA, "")
                              F.DtpFrDate.Value = Month1 : F.DtpToDate.Value = Month1.AddMonths(1).AddDays(-1)
                              Click(F.Button1)
                              Dim Shown As New List(Of String)
                              Dim R = Enumerable.Range(1, F.Msf.Rows.Count - 1).First(Function(I) Val(F.Msf.Item(I, 19)) = 1901)
                              Shown.Add(F.Msf.Item(R, 3) & "=" & F.Msf.Item(R, 6))
                              F.Msf.Row = R
                              ' The dialog gets the leave already in column 9, so recalculating
                              ' with L must change nothing, including the adjustment and the fine
                              ' read next.
                              Ui.Dialogs.Enqueue(Answer(F.Msf.Item(R, 9) & "")) : Press(F.Msf, Keys.L)   ' recalculated again, the same leave
                              Shown.Add(F.Msf.Item(R, 55) & "," & F.Msf.Item(R, 72))   ' the salary adjustment and the fine, once
                              TypeInto(F.TxtName, "stata")
                              Ui.Answers.Enqueue("Yes")
                              Press(F.TxtName, Keys.Enter)
                              Shown.Add(CStr(F.Msf.Row = R))
                              Press(F.Msf, Keys.Space)
                              Ui.Answers.Enqueue("Yes") : Ui.Dialogs.Enqueue(Answer("*1"))
                              Press(F.Msf, Keys.F3)
                              ' Read after posting, this is the payment that the slip's
                              ' AfterTotalDeductions is compared against further down.
                              Dim Pay = Val(F.Msf.Item(R, 37))                 ' PAYMENT: the basic less leave, PF and ESI
                              Dim Names = Function(Col As String) String.Join(",", Enumerable.Range(1, F.MsfReport.Rows.Count - 1).Select(Function(I) F.MsfReport.Item(I, Col) & "").Where(Function(N) N.StartsWith("STAT")))
                              For Each B In {F.CmdESIPF, F.CmdPerfomance, F.cmdSummary}
                                  Click(B) : Shown.Add(Names("Name"))
                              Next
                              Ui.Answers.Enqueue("Yes")
                              Click(F.CmdView) : Shown.Add(Names("Name"))
                              Ui.Dialogs.Enqueue(Answer("445566")) : Ui.Dialogs.Enqueue(AddressOf Ok)   ' cheque number and date
                              ' Index -1 leaves no branch chosen, so the bank letter covers every
                              ' branch. The old index is put back once the letter has been read.
                              Dim Branch = F.CboBranch.SelectedIndex : F.CboBranch.SelectedIndex = -1   ' every branch
                              Click(F.cmdBank)
                              Shown.Add(CStr(Enumerable.Range(0, F.MsfReport1.Rows.Count).Any(Function(I) (F.MsfReport1.Item(I, 1) & "").Contains("Cheque bearing No. 445566"))))
                              Dim Totals = Enumerable.Range(0, F.MsfReport1.Rows.Count).Where(Function(I) F.MsfReport1.Item(I, 4) & "" = "TOTAL").Select(Function(I) Val(F.MsfReport1.Item(I, 5) & "")).ToList()
                              ' The letter's sentence "for Rs." must give the sum of all branches'
                              ' TOTAL rows formatted with two decimals, for example 700 + 15000 as
                              ' "15700.00".
                              Shown.Add(CStr(Totals.Count > 1 AndAlso Enumerable.Range(0, F.MsfReport1.Rows.Count).Any(Function(I) F.MsfReport1.Item(I, 1) & "" = "for Rs. " & Format(Totals.Sum(), "0.00"))))   ' the letter's amount: all branches' totals
                              F.CboBranch.SelectedIndex = Branch
                              For Each B In {F.CmdPFSummary, F.cmdMaster, F.CmdConsultant}
                                  Click(B) : Shown.Add(CStr(F.MsfReport.Rows.Count > 1))
                              Next
                              Click(F.cmdProTax)
                              Shown.Add(CStr(F.MsfReport1.Rows.Count > 1))
                              Shown.Add(F.MsfReport1.Item(2, 3) & "")   ' the first staff row's designation, from Designation
                              Ui.Dialogs.Enqueue(Answer(Xls))
                              Press(F.MsfReport1, Keys.F4)
                              Application.OpenForms.Cast(Of Form).First(Function(X) X.Text = "Excel").Close()
                              Click(F.CmdSalarySlip)
                              Shown.Add(Names("StaffName"))
                              Dim S = Enumerable.Range(1, F.MsfReport.Rows.Count - 1).First(Function(I) F.MsfReport.Item(I, "StaffName") & "" = "STATA STAFF")
                              ' The slip's AfterTotalDeductions minus the posted payment must
                              ' equal its Balance, which is expected as "-600=-600.00".
                              Shown.Add(Val(F.MsfReport.Item(S, "AfterTotalDeductions")) - Pay & "=" & F.MsfReport.Item(S, "Balance"))
                              F.SKPrint.PrinterSettings.PrintToFile = True : F.SKPrint.PrinterSettings.PrintFileName = Ps
                              Ui.Dialogs.Enqueue(AddressOf Ok)
                              Press(F.MsfReport, Keys.P)
                              F.Close()
                              Return Shown
                          End Function)
        Assert.Equal({"STATA STAFF=15000", "400,-200", "True", "STATA STAFF", "STATA STAFF", "STATA STAFF", "STATA STAFF", "True", "True", "True", "True", "True", "True", "STAFF", "STATA STAFF", "-600=-600.00"}, Seen)   ' the slip: the pay less the fine 200 and jewel 400; the bank takes the pay
        Assert.Equal({"No Record Found Are You Find First", "Do You Want UpDate", "UpDate Records Count =1", "PERFOMANCE   [YES]     ESI PF  [NO]     SUMMARY [CANCEL]"}, Ui.Messages)
        Assert.StartsWith("%!PS", IO.File.ReadAllText(Ps))
        Assert.True(IO.File.Exists(Xls)) : IO.File.Delete(Xls)
        IO.File.Delete(Ps)
    End Sub

    <Fact>
    Public Sub SalarySPostingThatFailsKeepsTheOldRecords()
        PostingThatFails(1921, 1922, "SRR74", "CusCode", Function() Forms.MainForm.MnuSalarys, Function() Forms.FrmSalaryS, 19, "Yes")
    End Sub

    <Fact>
    Public Sub SalarySRecalculatedTwiceTakesTheFineAndTheBankAdjustmentOnce()
        Staff(1911, "STATD STAFF", 15000) : Month(1911)
        ' CashPayment 'Y' marks the staff member as paid in cash. The extra BREC receipt of 300 on
        ' the 21st is a second adjustment, beside Month's 400.
        Sql("Main", "UPDATE SalaryMaster SET CashPayment='Y' WHERE Oper_Code=1911")   ' paid in cash
        Sql("Tran", "INSERT INTO OutStanding (CusCode, RDate, BillNo, Amount, RecIss, Remarks, BType, De) VALUES (1911,'" & Month1.AddDays(20).ToString("yyyy-MM-dd") & "','B1911',300,'R','SALARY ADJT','BREC','N')")
        Dim Seen = AsCompany("SRR74", Function()
                              Click(Forms.MainForm.MnuSalarys)
                              Dim F = Forms.FrmSalaryS
                              TypeInto(F.cboStaff, "") : TypeInto(F.TxtDA, "")
                              F.DtpFrDate.Value = Month1 : F.DtpToDate.Value = Month1.AddMonths(1).AddDays(-1)
                              Click(F.Button1)
                              F.Msf.Row = Enumerable.Range(1, F.Msf.Rows.Count - 1).First(Function(I) Val(F.Msf.Item(I, 19)) = 1911)
                              ' L again with the leave already shown. The fine (-200), the bank
                              ' adjustment (-300), the jewel column (700) and the deductions (900)
                              ' must each appear once, as the expected string shows.
                              Ui.Dialogs.Enqueue(Answer(F.Msf.Item(F.Msf.Row, 9) & "")) : Press(F.Msf, Keys.L)   ' again, the same leave
                              Dim Cells = F.Msf.Item(F.Msf.Row, 16) & "," & F.Msf.Item(F.Msf.Row, 40) & "," & F.Msf.Item(F.Msf.Row, 55) & "," & F.Msf.Item(F.Msf.Row, 58)   ' the fines, the bank adjustment, the jewel column and the total deductions
                              F.Close()
                              Return Cells
                          End Function)
        Assert.Equal("-200,-300,700,900", Seen)   ' the jewel column holds the two adjustments 400 and 300 once; deductions 700 + leave 200
    End Sub

    ' A salary sheet as FrmSalaryFile reads it: a heading row, then per staff member the attendance code, name, pay
    ' columns, join date, relation, post and the mark column (19).
    Private Shared Function Sheet(ByVal File As String, ByVal ParamArray Rows()() As Object) As String
        ' NPOI's HSSFWorkbook writes the old binary .xls format, and the sheet is named "Sheet1",
        ' the name typed into TxtSheetName.
        Dim Book As New NPOI.HSSF.UserModel.HSSFWorkbook, Page = Book.CreateSheet("Sheet1")
        Dim Head = Page.CreateRow(0)
        ' The twenty headings fill columns 0 to 19, the last being the mark column. Split runs
        ' again for each column and gives the same array every time.
        For C = 0 To 19
            Head.CreateCell(C).SetCellValue(Split("Code,Name,BasicDA,HRA,Convey,Extra,C6,C7,PF,ESI,C10,C11,Total,C13,C14,C15,JDate,FName,Post,Mark", ",")(C))
        Next
        ' Data rows start at row 1, below the headings. A string becomes a text cell and anything
        ' else a numeric one through CDbl, so the codes 2001 and 1500 are numbers while
        ' "01/01/2020" stays text.
        For R = 0 To Rows.Length - 1
            Dim Row = Page.CreateRow(R + 1)
            For C = 0 To Rows(R).Length - 1
                If TypeOf Rows(R)(C) Is String Then Row.CreateCell(C).SetCellValue(CStr(Rows(R)(C))) Else Row.CreateCell(C).SetCellValue(CDbl(Rows(R)(C)))
            Next
        Next
        ' File.Create replaces any file of the same name, so an old sheet cannot survive into this
        ' run.
        Using S = IO.File.Create(File)
            Book.Write(S)
        End Using
        Return File
    End Function

    <Fact>
    Public Sub SalaryFileLoadsTheSheetPrintsMarkedSlipsAndImportsBasicAndDA()
        Staff(2001, "FILEA STAFF", 5000)
        Staff(2002, "FILEB STAFF", 6000)
        ' The third row's code, 2099, has no staff member. The import is expected to pass over it,
        ' since only 2001 and 2002 are checked afterwards.
        Dim Xls = Sheet(IO.Path.Combine(IO.Path.GetTempPath(), "salary2001.xls"),
                        New Object() {2001, "FILEA STAFF", 1500, 12000, 0, 0, 0, 0, 300, 100, 0, 0, 13500, 0, 0, 0, "01/01/2020", "RAMAN", "STAFF", ""},
                        New Object() {2002, "FILEB STAFF", 900, 8000, 0, 0, 0, 0, 200, 50, 0, 0, 8900, 0, 0, 0, "01/01/2021", "KUMAR", "STAFF", ""},
                        New Object() {2099, "FILEX NOBODY", 700, 5000, 0, 0, 0, 0, 100, 20, 0, 0, 5700, 0, 0, 0, "01/01/2022", "RAJAN", "STAFF", ""})   ' no such staff
        Dim Ps = IO.Path.Combine(IO.Path.GetTempPath(), "slip2002.ps")
        Ui.Run(Sub()
                   Click(Forms.MainForm.MnuSalaryFile)
                   Dim F = Forms.FrmSalaryFile
                   Ui.Messages.Clear()
                   ' With no file name yet, the view gives "Invalid File Name", the first asserted
                   ' message.
                   Click(F.CmdView)                                 ' no file yet
                   TypeInto(F.TxtFileName, Xls) : TypeInto(F.TxtSheetName, "Sheet1") : TypeInto(F.TxtSalaryPeriod, "APRIL 2026")
                   Ui.Dialogs.Enqueue(AddressOf Ok)
                   Press(F.TxtSalaryPeriod, Keys.Enter)             ' load the sheet and the print settings
                   Assert.True(F.comboPaperSize.Items.Count > 1)
                   ' All three rows are marked through their column 1 cell, which includes the row
                   ' without a staff member. At two slips a page, the printout is expected to have
                   ' two pages.
                   For R = 0 To 2                                   ' mark all three: two slips a page
                       F.DataGrid.CurrentCell = F.DataGrid.Item(1, R)
                       Press(F.DataGrid, Keys.Space)
                   Next
                   F.SKPrint.PrinterSettings.PrintToFile = True : F.SKPrint.PrinterSettings.PrintFileName = Ps
                   ' One "1" answers each of the print's two prompts.
                   Ui.Dialogs.Enqueue(Answer("1")) : Ui.Dialogs.Enqueue(Answer("1"))
                   Click(F.cmdPrint)
                   ' Button1 copies the sheet's figures into the salary master, giving "UpDate
                   ' Over". For 2002, the fourth column (8000) lands in Basic and the third (900)
                   ' in Da.
                   Click(F.Button1)                                 ' basic and DA into the salary master
                   F.Close() : conset.VFrmSalaryFile = False           ' the form has no close box: logout closes it so
               End Sub)
        Assert.Equal({"Invalid File Name", "UpDate Over"}, Ui.Messages)
        Assert.StartsWith("%!PS", IO.File.ReadAllText(Ps))
        Assert.Contains("%%Pages: 2", IO.File.ReadAllText(Ps))          ' three slips, the first row's too
        IO.File.Delete(Ps) : IO.File.Delete(Xls)
        ' The live row for 2002 now has Basic 8000 and Da 900, and its old 6000 row is retired
        ' with De 'Y'. 2001 likewise takes 12000 from its sheet row.
        Assert.Equal(8000D, CDec(Sql("Main", "SELECT Basic FROM SalaryMaster WHERE Oper_Code=2002 AND De='N'")))
        Assert.Equal(900D, CDec(Sql("Main", "SELECT Da FROM SalaryMaster WHERE Oper_Code=2002 AND De='N'")))
        Assert.Equal(6000D, CDec(Sql("Main", "SELECT Basic FROM SalaryMaster WHERE Oper_Code=2002 AND De='Y'")))
        Assert.Equal(12000D, CDec(Sql("Main", "SELECT Basic FROM SalaryMaster WHERE Oper_Code=2001 AND De='N'")))
    End Sub
End Class
