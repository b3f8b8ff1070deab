' The forms the first commit lacked: the shared dialogs, the small masters, the operator rights, general SMS, year end
' and resChanger, driven from their menu items or the forms that call them.
Imports System.Data.SqlClient
Imports ALLABEX

<Collection("Program")>
Public Class MissingFormsTests
    ''' <summary>
    ''' The fixture's Connect(Db) gives the connection that Rows and Exec open against the program's
    ''' databases.
    ''' </summary>
    Private ReadOnly Program As ProgramFixture

    Public Sub New(ByVal Fixture As ProgramFixture)
        Program = Fixture
    End Sub

    ''' <summary>The rows Sql returns from Db, each as its values joined by ":", the rows joined by "|".</summary>
    Private Function Rows(ByVal Sql As String, Optional ByVal Db As String = "KPAYRMAIN") As String
        ' Both the connection and the reader are disposed when the Using ends. Each field goes
        ' through ToString, so a DBNull value shows as an empty piece. For example, rows (A, Y)
        ' and (B, N) come back as "A:Y|B:N".
        Using Con = Program.Connect(Db), R = New SqlCommand(Sql, Con).ExecuteReader()
            Dim All As New List(Of String)
            While R.Read()
                All.Add(String.Join(":", Enumerable.Range(0, R.FieldCount).Select(Function(I) R(I).ToString())))
            End While
            ' A query with no rows returns "". A count query returns its single value, such as
            ' "0".
            Return String.Join("|", All)
        End Using
    End Function

    ''' <summary>Runs Sql (statements) on the company's main database.</summary>
    Private Sub Exec(ByVal Sql As String)
        Using Con = Program.Connect("KPAYRMAIN")
            ' The whole Sql string is sent as one batch, so several statements separated by
            ' semicolons can be run in a single call.
            Call New SqlCommand(Sql, Con).ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>Clicks the grid's row that shows Text, as a user picks it.</summary>
    Private Shared Sub Pick(ByVal Grid As DataGridView, ByVal Text As String)
        ' First throws if no cell matches. Every column is searched, not only the name column. The
        ' `& ""` turns an empty cell's Nothing into "" so it can be compared.
        Dim Row = Grid.Rows.Cast(Of DataGridViewRow).First(Function(R) R.Cells.Cast(Of DataGridViewCell).Any(Function(C) C.Value & "" = Text))
        Grid.CurrentCell = Row.Cells(0)
        ' Setting CurrentCell does not raise CellClick. The protected OnCellClick is invoked
        ' through reflection with column 0 and the row's index, so the form's click handler loads
        ' that row into its boxes just as a mouse click would.
        GetType(DataGridView).GetMethod("OnCellClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(Grid, {New DataGridViewCellEventArgs(0, Row.Index)})
    End Sub

    ''' <summary>
    ''' Opens a master from its menu item, saves with nothing typed (refused: "... Empty"), adds Name A and Name B (Fill
    ''' types the other boxes), renames A to A2 and softly deletes B; the list then shows A2 and not B.
    ''' </summary>
    Private Sub AddEditDelete(ByVal Menu As Func(Of MenuItem), ByVal Shown As Func(Of Form), ByVal Name As String, Optional ByVal Fill As Action(Of Func(Of String, Control)) = Nothing)
        ' Clearing first means the count of two checked at the end covers only the messages shown
        ' by this run.
        Ui.Messages.Clear()
        Ui.Run(Sub()
                   Click(Menu())
                   ' Find searches nested containers. Its (0) throws when nothing matches, so
                   ' every master form used here needs controls named DataProduct, CmdAdd,
                   ' CmdSave, TxtName, CmdDelete and CmdExit.
                   Dim F = Shown(), C = Function(N As String) F.Controls.Find(N, True)(0)
                   Dim Grid = CType(C("DataProduct"), DataGridView)
                   ' A save with no name typed must give the first message, the one ending in
                   ' "Empty".
                   Click(C("CmdAdd")) : Click(C("CmdSave"))
                   For Each N In {Name & " A", Name & " B"}
                       Click(C("CmdAdd")) : TypeInto(C("TxtName"), N)
                       ' Fill runs after the name is typed, so it can read TxtName, as the bank
                       ' test does. Fill is not called again on the rename.
                       If Fill IsNot Nothing Then Fill(C)
                       Click(C("CmdSave"))
                   Next
                   ' Picking loads the row first, so this save edits that record instead of adding
                   ' one. The tables later show A2 still active.
                   Pick(Grid, Name & " A") : TypeInto(C("TxtName"), Name & " A2") : Click(C("CmdSave"))
                   ' The queued "Yes" answers the delete confirmation, which is the second
                   ' expected message.
                   Pick(Grid, Name & " B") : Ui.Answers.Enqueue("Yes") : Click(C("CmdDelete"))
                   ' Every cell of every row is gathered, so B must be gone from the grid, not
                   ' just moved to another column.
                   Dim Listed = Grid.Rows.Cast(Of DataGridViewRow).SelectMany(Function(R) R.Cells.Cast(Of DataGridViewCell)).Select(Function(X) X.Value & "").ToList()
                   Assert.Contains(Name & " A2", Listed)
                   Assert.DoesNotContain(Name & " B", Listed)
                   Click(C("CmdExit"))
               End Sub)
        ' Exactly two messages are expected, so the successful adds and the rename must show none.
        Assert.Equal(2, Ui.Messages.Count)
        Assert.EndsWith("Empty", Ui.Messages(0))
        Assert.StartsWith("Are You Sure Delete", Ui.Messages(1))
    End Sub

    <Fact>
    Public Sub BranchMasterAddsEditsAndSoftlyDeletes()
        Dim User = conset.UserName
        ' The user name is changed only for this run. Finally restores it even when an assertion
        ' inside fails, so later tests see the old value.
        conset.UserName = "DEMOUSER.X"
        Try
            AddEditDelete(Function() Forms.MainForm.MnuBranch, Function() Forms.frmBranch, "R7 BRANCH", Sub(C) C("TxtField2").Text = "r7co")
        Finally
            conset.UserName = User
        End Try
        ' "r7co" was typed in lower case but is stored as R7CO. The deleted B row stays in the
        ' table with Active N and De Y.
        Assert.Equal("R7 BRANCH A2:R7CO:Y:N|R7 BRANCH B:R7CO:N:Y", Rows("select Branch,CompCode,Active,De from Branch where Branch like 'R7 BRANCH%' order by Branch"))
    End Sub

    <Fact>
    Public Sub CashCounterMasterAddsEditsAndSoftlyDeletes()
        AddEditDelete(Function() Forms.MainForm.MnuCashCounter, Function() Forms.frmCashCounter, "R7 COUNTER",
                      Sub(C)
                          C("TxtField2").Text = "0007"
                          C("TxtField3").Text = "1"
                      End Sub)
        Assert.Equal("R7 COUNTER A2:0007:1:Y:N|R7 COUNTER B:0007:1:N:Y", Rows("select CashCounter,Node_Id,BranchCode,Active,De from CashCounter where CashCounter like 'R7 COUNTER%' order by CashCounter"))
    End Sub

    <Fact>
    Public Sub BankMasterAddsEditsAndSoftlyDeletes()
        ' For A this gives "7101" and for B "7102". The rename does not call Fill, so A2 keeps
        ' 7101.
        AddEditDelete(Function() Forms.MainForm.MnuBankMaster, Function() Forms.FrmBankMaster, "R7 BANK", Sub(C) C("TxtCode").Text = If(C("TxtName").Text.EndsWith("A"), "7101", "7102"))
        Assert.Equal("7101:R7 BANK A2:Y:N|7102:R7 BANK B:N:Y", Rows("select BankAcCode,BankName,Active,De from BankMaster where BankName like 'R7 BANK%' order by BankName"))
    End Sub

    <Fact>
    Public Sub AreaMasterAddsEditsAndSoftlyDeletes()
        AddEditDelete(Function() Forms.MainForm.MnuAreaMaster, Function() Forms.AreaMaster, "R7 AREA")
        Assert.Equal("R7 AREA A2:Y:N|R7 AREA B:N:Y", Rows("select AreaName,Active,De from AreaMaster where AreaName like 'R7 AREA%' order by AreaName"))
    End Sub

    <Fact>
    Public Sub DepartmentMasterAddsEditsAndSoftlyDeletes()
        AddEditDelete(Function() Forms.MainForm.MnuDepartment, Function() Forms.FrmDepartMent, "R7 DEPT")
        Assert.Equal("R7 DEPT A2:Y:N|R7 DEPT B:N:Y", Rows("select Department,Active,De from Department where Department like 'R7 DEPT%' order by Department"))
    End Sub

    <Fact>
    Public Sub DesignationMasterAddsEditsAndSoftlyDeletes()
        AddEditDelete(Function() Forms.MainForm.MnuDesignation, Function() Forms.FrmDesignation, "R7 POST")
        Assert.Equal("R7 POST A2:Y:N|R7 POST B:N:Y", Rows("select Designation,Active,De from Designation where Designation like 'R7 POST%' order by Designation"))
    End Sub

    <Fact>
    Public Sub ShiftMasterAddsEditsAndSoftlyDeletes()
        AddEditDelete(Function() Forms.MainForm.MnuShift, Function() Forms.FrmShift, "R7 SHIFT")
        Assert.Equal("R7 SHIFT A2:Y:N|R7 SHIFT B:N:Y", Rows("select ShiftName,Active,De from Shifts where ShiftName like 'R7 SHIFT%' order by ShiftName"))
    End Sub

    <Fact>
    Public Sub ParamControlAddsEditsAndSoftlyDeletes()
        AddEditDelete(Function() Forms.MainForm.MnuParamControl, Function() Forms.FrmParamControl, "R7 PARAM",
                      Sub(C)
                          ' The code is copied from the name only at add time. After the rename
                          ' the code stays "R7 PARAM A" while the text becomes A2. The typed 12.5
                          ' reads back as 12.50.
                          C("TxtCode").Text = C("TxtName").Text
                          C("TxtField2").Text = "12.5"
                      End Sub)
        Assert.Equal("R7 PARAM A:R7 PARAM A2:12.50:Y:N|R7 PARAM B:R7 PARAM B:12.50:N:Y", Rows("select ParamCode,ParamText,ParamLong,Active,De from ParamControl where ParamCode like 'R7 PARAM%' order by ParamCode"))
    End Sub

    <Fact>
    Public Sub SmallMastersRefuseADuplicateRenameAndSoftlyDelete()
        AddEditDelete(Function() Forms.MainForm.MnuRemarks, Function() Forms.frmarea, "R7 LATE")
        Ui.Messages.Clear()
        Ui.Run(Sub()
                   Click(Forms.MainForm.MnuRemarks)
                   ' The typed name differs from the saved "R7 LATE A2" only in case, yet the save
                   ' is refused with "REMARKS Already Exist", and the table still holds just the
                   ' two rows.
                   TypeInto(Forms.frmarea.TxtName, "r7 late a2")
                   Click(Forms.frmarea.CmdSave)
                   Forms.frmarea.Close()
               End Sub)
        Assert.Equal({"REMARKS Already Exist"}, Ui.Messages)
        Assert.Equal("R7 LATE A2:Y:N|R7 LATE B:N:Y", Rows("select Remarks,Active,De from Params where Remarks like 'R7 LATE%' order by Remarks"))
    End Sub

    <Fact>
    Public Sub MsgBoxAsksTheSalaryReportsDateAndAClosedPromptGivesNoDate()
        Dim Asked = ""
        Ui.Messages.Clear()
        Ui.Run(Sub()
                   Click(Forms.MainForm.MnuSalaryMaster)
                   Dim F = Forms.frmSalaryMaster
                   ' The first report's date prompt is closed without OK. That gives "Invalid
                   ' Date" and no report questions follow.
                   Ui.Dialogs.Enqueue(Sub(D) D.Close())
                   Click(F.cmdReport)
                   Ui.Dialogs.Enqueue(Sub(D)
                                          Dim M = CType(D, FrmMsgBox)
                                          ' This records the caption, the prompt, whether the text
                                          ' input is visible, and whether the date starts at
                                          ' today.
                                          Asked = M.Text & "|" & M.LblMessage.Text & "|" & M.TxtInput.Visible & "|" & (M.DtpFrDate.Value.Date = Today)
                                          M.DtpFrDate.Value = Today.AddDays(-1)
                                          M.CmdOk.PerformClick()
                                      End Sub)
                   ' The two "No" answers go to the two questions the report asks after the date,
                   ' "Retired Staff Only" and "Order by Designation Wise".
                   Ui.Answers.Enqueue("No") : Ui.Answers.Enqueue("No")
                   Click(F.cmdReport)
                   F.Close()
               End Sub)
        Assert.Equal("S.Solsatro|ENTER THE CALCULATION DATE|False|True", Asked)
        ' The chosen date comes back through conset.MsgReturn, formatted dd/MMM/yyyy.
        Assert.Equal(Today.AddDays(-1).ToString("dd/MMM/yyyy"), conset.MsgReturn)
        Assert.Equal({"Invalid Date", "Retired Staff Only", "Order by Designation Wise"}, Ui.Messages)
    End Sub

    <Fact>
    Public Sub YesNoBoxStartsOnTheCallersButtonAndReturnsTheAnswer()
        Dim Seen As New List(Of String)
        Ui.Run(Sub()
                   For Each Ask In {"1 CmdNo", "2 CmdYes"}
                       ' MsgReturn is preset to "No" each time, so the value read afterwards comes
                       ' from the button clicked. As the expected list shows, MsgFocus "1" starts
                       ' on CmdYes and "2" on CmdNo.
                       conset.MsgReturn = "No" : conset.MsgMessage = "Do You Want Print ?" : conset.MsgTitle = "S.Solsatro" : conset.MsgShow = "2" : conset.MsgFocus = Ask.Split(" "c)(0)
                       Ui.Dialogs.Enqueue(Sub(D)
                                              Seen.Add(D.Text & "|" & CType(D, FrmMsgBox1).LblMessage.Text & "|" & D.ActiveControl.Name)
                                              CType(D.Controls.Find(Ask.Split(" "c)(1), True)(0), Button).PerformClick()
                                          End Sub)
                       ' ShowDialog blocks, so the queued action is what answers the box and
                       ' closes it.
                       Forms.FrmMsgBox1.ShowDialog()
                       Seen.Add(conset.MsgReturn)
                   Next
               End Sub)
        Assert.Equal({"S.Solsatro|Do You Want Print ?|CmdYes", "No", "S.Solsatro|Do You Want Print ?|CmdNo", "Yes"}, Seen)
    End Sub

    <Fact>
    Public Sub TamilNameDialogOpensWithTheHeadsNameAndReturnsTheTypedOne()
        Dim Seen As New List(Of String)
        Ui.Run(Sub()
                   Click(Forms.MainForm.MnuHeadCreation)
                   Dim F = Forms.FrmAcMaster
                   ' The existing name is typed first so the dialog must open showing it.
                   TypeInto(F.TxtTamilName, "பழைய")
                   ' The Nothing pass clicks OK without typing, so the box returns the name it
                   ' opened with, which is still the one set by the first pass.
                   For Each Typed In {"புதிய", Nothing}
                       Ui.Dialogs.Enqueue(Sub(D)
                                              Dim T = CType(D, FrmTamil)
                                              Seen.Add(T.Text & "|" & T.LblMessage.Text & "|" & T.TxtTamilColourName.Text)
                                              If Typed IsNot Nothing Then T.TxtTamilColourName.Text = Typed
                                              T.CmdOk.PerformClick()
                                          End Sub)
                       Click(F.CmdTamil)
                       Seen.Add(F.TxtTamilName.Text)
                   Next
                   F.Close() : conset.VCustomerform = False          ' as the logout closes it
               End Sub)
        ' The second dialog opens with the name returned by the first, which shows the head's box
        ' was updated.
        Assert.Equal({"P.Raman|ENTER THE TAMIL NAME|பழைய", "புதிய", "P.Raman|ENTER THE TAMIL NAME|புதிய", "புதிய"}, Seen)
    End Sub

    <Fact>
    Public Sub SecurityMasterSavesAnOperatorsMenuRights()
        ' Operator 771 gets exactly two rights rows, which is why the grid must show two rows.
        Exec("insert into Operator (Oper_Code,OperName,OperPass,Active) values (771,'R7 RIGHTS','x','Y');" &
             "insert into SecurityMast (Oper_Code,ControlCode,Visible,Access,Active,MainMenuName,MenuName) values (771,'MnuShift','Y','Y','Y','MASTER','SHIFT'),(771,'MnuBankMaster','Y','N','Y','MASTER','BANK')")
        Ui.Messages.Clear()
        Ui.Run(Sub()
                   Click(Forms.MainForm.MnuSecurityMaster)
                   Dim F = Forms.FrmSecurity
                   ' Operators are listed as name, a backquote, then code.
                   F.CboOperator.SelectedItem = "R7 RIGHTS`771"
                   Assert.Equal(2, F.DataProduct.Rows.Count)
                   For Each Row As DataGridViewRow In F.DataProduct.Rows
                       ' MnuShift gets a lowercase "n" and an "x". MnuBankMaster's access gets a
                       ' lowercase "y".
                       If Row.Cells("ControlCode").Value = "MnuShift" Then Row.Cells("Visible").Value = "n" : Row.Cells("Access").Value = "x" Else Row.Cells("Access").Value = "y"
                   Next
                   Click(F.CmdSave)
                   Click(F.CmdExit)
               End Sub)
        Assert.Equal({"Saved"}, Ui.Messages)
        ' The saved rows show "y" and "n" upper-cased and "x" stored as N. Edi is Y on both rows.
        Assert.Equal("MnuBankMaster:Y:Y:Y|MnuShift:N:N:Y", Rows("select ControlCode,Visible,Access,Edi from SecurityMast where Oper_Code=771 order by ControlCode"))
    End Sub

    <Fact>
    Public Sub GeneralSmsQueuesTheMessageForTheTickedCustomersWithACellNumber()
        ' The third customer's cell number has only five digits.
        Exec("insert into Customer (CusCode,CusName,Cell,De) values (7701,'R7 SMS ANBU','9840077001','N'),(7702,'R7 SMS BALA','9840077002','N'),(7703,'R7 SMS CHITRA','98400','N')")
        Ui.Messages.Clear()
        Ui.Run(Sub()
                   Click(Forms.MainForm.MnuGeneralSms)
                   Dim F = Forms.FrmGeneralSms
                   TypeInto(F.TxtName, "r7 sms") : Click(F.CmdView)
                   Assert.Equal(3, F.DataProduct.Rows.Count)
                   ' Every listed row is ticked, including the customer with the short number.
                   Click(F.ChkAll)
                   ' The first send, with no message typed, is refused with "Message Empty".
                   Click(F.CmdSend)
                   TypeInto(F.TxtMessage, "R7 OFFICE CLOSED ON FRIDAY")
                   Click(F.CmdSend)
                   Click(F.CmdExit)
               End Sub)
        Assert.Equal({"Message Empty", "2 SMS Queued"}, Ui.Messages)
        ' Only 7701 and 7702 are queued, matching "2 SMS Queued". Each row has Send N and Node_Id
        ' 0001.
        Assert.Equal("7701:9840077001:N:0001|7702:9840077002:N:0001", Rows("select CusCode,Mobile,Send,Node_Id from SMSTable where Message='R7 OFFICE CLOSED ON FRIDAY' order by CusCode"))
    End Sub

    <Fact>
    Public Sub YearEndMakesTheNextYearsDatabasesOnceAndListsTheYear()
        ' Y is the year after conset.FrDate's year. Yy joins the last two digits of Y and of Y+1,
        ' so a Y ending in 26 gives "2627".
        Dim Y = Ui.Run(Function() Year(conset.FrDate)) + 1
        Dim Yy = Right(CStr(Y), 2) & Right(CStr(Y + 1), 2), Made = ""
        ' This counts the user tables, those with type 'U', in Db.
        Dim Tables = Function(Db As String) Rows("select count(*) from " & Db & ".dbo.sysobjects where type='U'")
        Ui.Messages.Clear()
        Ui.Run(Sub()
                   Click(Forms.MainForm.MnuYearEnd)
                   Dim F = Forms.frmYearEnd
                   Assert.Contains("(KPAYR" & Yy & ")", F.LblYear.Text)
                   ' Answering No creates nothing, which Made checks right after.
                   Ui.Answers.Enqueue("No") : Click(F.CmdYearEnd)
                   Made = Rows("select count(*) from sysdatabases where name like 'KPAYR%" & Yy & "'", "master")
                   Ui.Answers.Enqueue("Yes") : Click(F.CmdYearEnd)
                   ' A second Yes repeats the confirmation and the finish message. Afterwards
                   ' there are still exactly three databases and one year row.
                   Ui.Answers.Enqueue("Yes") : Click(F.CmdYearEnd)
                   Click(F.CmdExit)
               End Sub)
        Assert.Equal("0", Made)
        ' The first confirmation is the one answered No, so it has no finish message after it.
        Assert.Equal({"Are You Sure Create KPAYR" & Yy, "Are You Sure Create KPAYR" & Yy, "Year End Finished KPAYR" & Yy, "Are You Sure Create KPAYR" & Yy, "Year End Finished KPAYR" & Yy}, Ui.Messages)
        Assert.Equal("KPAYR" & Yy & "|KPAYRBK" & Yy & "|KPAYRRep" & Yy, Rows("select name from sysdatabases where name like 'KPAYR%" & Yy & "' order by name", "master"))
        For Each Db In {"KPAYR", "KPAYRBK"}
            ' Each new database must have as many user tables as the current year's database of
            ' the same kind.
            Assert.Equal(Tables(Db & Right(CStr(Y - 1), 2) & Right(CStr(Y), 2)), Tables(Db & Yy))
        Next
        ' The new year's OutStanding table starts empty.
        Assert.Equal("0", Rows("select count(*) from KPAYR" & Yy & ".dbo.OutStanding"))
        ' Exactly one year row runs from April 1 of Y to March 31 of Y+1, even after two year
        ' ends.
        Assert.Equal("1", Rows("select count(*) from sksunyear where FromDate='" & Y & "-04-01' and ToDate='" & Y + 1 & "-03-31'"))
    End Sub

    <Fact>
    Public Sub ResChangerReadsRowsThroughADODB()
        Dim Read As New List(Of String)
        Ui.Run(Sub()
                   ' Only the read below is asserted; the change of resolution is not checked.
                   resChanger.changeRes(800, 600)
                   ' The recordset is read forward until EOF, as the program reads it.
                   Dim RS = resChanger.SKDATAADODB("select ShiftCode,ShiftName from Shifts where ShiftCode in (1,2) order by ShiftCode", conset.ADOMainCon)
                   Do Until RS.EOF
                       Read.Add(RS.Fields("ShiftCode").Value & ":" & RS.Fields("ShiftName").Value)
                       RS.MoveNext()
                   Loop
                   RS.Close()
               End Sub)
        Assert.Equal({"1:SHIFT-1", "2:SHIFT-2"}, Read)
    End Sub
End Class
