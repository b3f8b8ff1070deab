' The payment and outstanding forms driven from their menu items: fine, add and incentive entries, driver bata
' payments, staff advances, and the advance, outstanding and deleted-records reports.
Imports System.Data.SqlClient
Imports ALLABEX

''' <summary>
''' Drives the payment forms end to end: each test seeds staff and transaction rows with direct SQL,
''' opens a form through its menu item inside Ui.Run, works it by clicks and key presses, then
''' checks the recorded messages, grid text, print files and database rows left behind. Prompts are
''' answered from shared queues that must be filled before the key press that raises them: Answer
''' queues button texts, and Reply, CancelExport and PrintAndExport queue actions run against the
''' next dialog form. Ui.Messages collects message texts and is cleared at the start of most tests,
''' so indexes and exact lists can be asserted. Each test uses its own customer codes, and
''' conset.compcode is changed only inside Try blocks whose Finally puts back "KPAYR". Results are
''' copied into locals inside the Ui.Run lambda and asserted after it returns.
''' </summary>
<Collection("Program")>
Public Class PaymentTests
    ''' <summary>
    ''' Fixture shared by the "Program" collection; this class only uses its Connect, which opens a
    ''' connection to the named database.
    ''' </summary>
    Private ReadOnly Program As ProgramFixture

    Public Sub New(ByVal Fixture As ProgramFixture)
        Program = Fixture
        ' Set before every test; the soft-delete test later expects DeStaff 1 on the deleted row,
        ' which matches this user code.
        Ui.Run(Sub() Forms.frmRENVARA.lblusercode.Text = "1")
    End Sub

    ''' <summary>
    ''' Opens a fresh connection per call and disposes it with the Using; returns the first column
    ''' of the first row, so it serves both for reads and for batches of inserts, updates and DDL
    ''' whose result is ignored.
    ''' </summary>
    Private Function Sql(ByVal Db As String, ByVal Text As String) As Object
        Using Con = Program.Connect(Db)
            Return New SqlCommand(Text, Con).ExecuteScalar()
        End Using
    End Function

    ' Staff (Customer with its Operator) of this class's own codes, in Dept (made when new).
    Private Sub Staff(ByVal Dept As Integer, ByVal ParamArray People() As String)
        ' The department is inserted only when absent, so many tests can share department 1
        ' without a key clash; its name "PAY DEPT n" is what the bulk test picks by prefix.
        Sql(conset.MAINDB, "if not exists (select * from Department where DepartmentCode=" & Dept & ") insert into Department(DepartmentCode,Department,Active) values (" & Dept & ",'PAY DEPT " & Dept & "','Y')")
        For Each P In People
            ' Each person is "code:name", e.g. "510:FINE ANAND" gives Code "510" and Name "FINE
            ' ANAND"; a name holding a colon would be cut at it.
            Dim Code = Split(P, ":")(0), Name = Split(P, ":")(1)
            ' The same number is used as CusCode, Oper_Code and OperDepartment's Oper_Code, which
            ' links the operator to its customer; all are branch 1, active, not deleted, in the
            ' given department.
            Sql(conset.MAINDB, "insert into Customer(CusCode,CusName,Category,Branch,De) values (" & Code & ",'" & Name & "','STAFF',1,'N');insert into Operator(Oper_Code,OperName,CusCode,Active,Retd,Branch,DepartmentCode,JDate,De) values (" & Code & ",'" & Name & "'," & Code & ",'Y','N',1," & Dept & ",'2026-04-01','N');insert into OperDepartment(Oper_Code,Branch,DepartmentCode,Active,JDate,De) values (" & Code & ",1," & Dept & ",'Y','2026-04-01','N')")
        Next
    End Sub

    ''' <summary>
    ''' Searches nested containers by name and returns the first hit as Object, so the tests can use
    ''' late-bound members such as Item, Checked or Row; indexing the empty result throws when no
    ''' control has that name.
    ''' </summary>
    Private Shared Function C(ByVal F As Form, ByVal Name As String) As Object
        Return F.Controls.Find(Name, True)(0)
    End Function

    ''' <summary>
    ''' Each text is queued in order, one per prompt the next key press raises; the queue is shared,
    ''' so unused answers would be left for a later prompt.
    ''' </summary>
    Private Shared Sub Answer(ByVal ParamArray Buttons() As String)
        For Each B In Buttons
            Ui.Answers.Enqueue(B)
        Next
    End Sub

    ' Answers the next InputBox prompts with Texts.
    Private Shared Sub Reply(ByVal ParamArray Texts() As String)
        For Each T In Texts
            ' One action per text, each consumed by the next dialog form: it fills that dialog's
            ' first TextBox and clicks its OK button.
            Ui.Dialogs.Enqueue(Sub(D)
                                   D.Controls.OfType(Of TextBox).First().Text = T
                                   D.Controls.OfType(Of Button).First(Function(B) B.Text = "OK").PerformClick()
                               End Sub)
        Next
    End Sub

    Private Shared Sub Pick(ByVal Box As ComboBox, ByVal Start As String)
        ' Selects the first item whose text starts with Start, so items like "OUT THANGAM`680" are
        ' picked by name alone; throws when nothing matches, and a shorter prefix picks whichever
        ' matching item comes first.
        Box.Text = Box.Items.Cast(Of Object).Select(Function(I) I.ToString()).First(Function(S) S.StartsWith(Start))
    End Sub

    Private Shared Sub PickRow(ByVal Grid As DataGridView, ByVal Column As String, ByVal Value As String)
        ' Compares each row's cell as text, with Nothing becoming "", and makes the matching row's
        ' cell current; throws when no row matches.
        Grid.CurrentCell = Grid.Rows.Cast(Of DataGridViewRow).First(Function(R) R.Cells(Column).Value & "" = Value).Cells(Column)
    End Sub

    ' Grid row whose column Col holds Text.
    Private Shared Function Row(ByVal Grid As Object, ByVal Col As Object, ByVal Text As String) As Integer
        ' Scans rows 1 to Rows.Count-1, leaving out row 0, and returns the first index whose cell
        ' text equals Text; Col may be a column name or an index, as with Row(F.Msf, 7, "SB660"),
        ' and the call throws when no row matches.
        Return Enumerable.Range(1, Grid.Rows.Count - 1).First(Function(R) Grid.Item(R, Col) & "" = Text)
    End Function

    ' P on a report grid: the page setup and print dialogs it opens answered OK, the preview closed; then F4 into a new
    ' .xls, and the Excel window closed. Returns the preview's document name and the file.
    Private Shared Function PrintAndExport(ByVal Grid As Control, Optional ByVal PrintKey As Keys = Keys.P) As String()
        ' A new Guid in the file name keeps each export's file apart, so the existence check below
        ' reflects this call only.
        Dim Doc = "", Xls = IO.Path.Combine(IO.Path.GetTempPath(), "pay" & Guid.NewGuid().ToString("N") & ".xls")
        ' Declared before it is assigned so the lambda can enqueue itself again.
        Dim Answer As Action(Of Form) = Nothing
        ' Page setup and print dialogs are clicked OK and the same handler is queued again for the
        ' next dialog; the chain ends at the print preview, whose document name is recorded before
        ' it is closed.
        Answer = Sub(D)
                     If TypeOf D Is PrintPreviewDialog Then
                         Doc = CType(D, PrintPreviewDialog).Document.DocumentName : D.Close()
                     Else
                         D.Controls.OfType(Of Button).First(Function(B) B.Text = "OK").PerformClick() : Ui.Dialogs.Enqueue(Answer)
                     End If
                 End Sub
        Ui.Dialogs.Enqueue(Answer)
        ' The handler is already queued, so the first dialog the P key opens finds it.
        Press(Grid, PrintKey)
        Ui.Dialogs.Enqueue(Sub(D)
                               ' The save dialog's file name box is taken as its first combo box
                               ' with empty text, and the temp path goes into it.
                               D.Controls.OfType(Of ComboBox).First(Function(K) K.Text = "").Text = Xls
                               D.Controls.OfType(Of Button).First(Function(B) B.Text = "Save").PerformClick()
                           End Sub)
        Press(Grid, Keys.F4)
        ' ToList copies the open forms first, because closing a form while enumerating
        ' Application.OpenForms would change the collection under the loop.
        For Each W In Application.OpenForms.Cast(Of Form).Where(Function(X) X.Text = "Excel").ToList()
            W.Close()
        Next
        ' The file part is "" when the export wrote nothing, which the tests reject with
        ' Assert.NotEqual.
        Return {Doc, If(IO.File.Exists(Xls), Xls, "")}
    End Function

    Private Shared Function Form(ByVal Kind As String) As Form
        ' "FINE" and "ADD" map to their own menu items and forms; any other kind falls through to
        ' the incentive one.
        Click(If(Kind = "FINE", Forms.MainForm.MnuFine, If(Kind = "ADD", Forms.MainForm.MnuAdd, Forms.MainForm.MnuIncentive)))
        Return If(Kind = "FINE", CType(Forms.FrmFine, Form), If(Kind = "ADD", CType(Forms.FrmAdd, Form), Forms.FrmIncentive))
    End Function

    ' A fine, add or incentive entry as the keys make it: date, party (its ledger), amount, remarks, save, print once.
    Private Shared Sub Post(ByVal F As Form, ByVal Party As String, ByVal Amount As String, ByVal Remarks As String)
        ' Each step's Enter moves the form on, so the order of date, party, amount and remarks is
        ' the order the form expects.
        Click(C(F, "CmdAdd"))
        Press(C(F, "DtpTranDate"), Keys.Enter)
        Pick(C(F, "CmbParty"), Party)
        Press(C(F, "CmbParty"), Keys.Enter)
        TypeInto(C(F, "TxtAmount"), Amount) : Press(C(F, "TxtAmount"), Keys.Enter)
        TypeInto(C(F, "TxtRemarks"), Remarks)
        ' The three answers are queued before the last Enter, which raises the prompts they answer
        ' in turn.
        Answer("Yes", "", "Yes")
        Press(C(F, "TxtRemarks"), Keys.Enter)
    End Sub

    ''' <summary>
    ''' Per kind: table, EntryPoint, the RecIss the saved row should carry, and the ledger grid
    ''' column holding the amount; e.g. FINE rows go to FineTrans as "FINE TRANS" with RecIss "I",
    ''' amount in column 3.
    ''' </summary>
    Private Shared ReadOnly Entries As New Dictionary(Of String, String()) From {
        {"FINE", {"FineTrans", "FINE TRANS", "I", "3"}}, {"ADD", {"FineTrans", "ADD TRANS", "R", "4"}}, {"INCENTIVE", {"StaffCommission", "INCENTIVE TRANS", "R", "4"}}}

    ' The kind's undeleted rows of CusCode: Fields of each, "|" between rows.
    Private Function Rows(ByVal Kind As String, ByVal CusCode As Integer, Optional ByVal Fields As String = "Amount,Remarks,RecIss", Optional ByVal Where As String = "isnull(De,'')<>'Y'") As String
        ' Kind selects table and EntryPoint; Fields and Where are pasted straight into the SQL, so
        ' callers can read deleted rows by passing "De='Y'".
        Dim E = Entries(Kind), L As New List(Of String)
        ' Rows come back ordered by RecIssNo, so several entries of one party compare in the order
        ' they were saved.
        Using Con = Program.Connect(conset.TRANDB), R = New SqlCommand("select " & Fields & " from " & E(0) & " where EntryPoint='" & E(1) & "' and CusCode=" & CusCode & " and " & Where & " order by RecIssNo", Con).ExecuteReader()
            While R.Read
                ' Each value is trimmed and joined with commas, e.g. "150.00,FIRST FINE,I"; rows
                ' are joined with "|" below, and no rows give "".
                L.Add(String.Join(",", Enumerable.Range(0, R.FieldCount).Select(Function(I) Trim(R(I).ToString()))))
            End While
        End Using
        Return String.Join("|", L)
    End Function

    ''' <summary>
    ''' Each kind gets its own pair of codes, Code and Code+1, so rows left by the other cases never
    ''' match its queries.
    ''' </summary>
    <Theory, InlineData("FINE", 510), InlineData("ADD", 520), InlineData("INCENTIVE", 530)>
    Public Sub EntryShowsTheLedgerSavesAndPrintsTheReceipt(ByVal Kind As String, ByVal Code As Integer)
        Staff(1, Code & ":" & Kind & " ANAND", Code + 1 & ":" & Kind & " BALU")
        Dim E = Entries(Kind), Ledger = ""
        ' Cleared so Ui.Messages(0) is the first message this test raises.
        Ui.Messages.Clear()
        ' All form work happens inside Ui.Run; results are copied into locals declared outside so
        ' the assertions run after it returns.
        Ui.Run(Sub()
                   Dim F = Form(Kind)
                   ' A first pass with a party but no amount: the Enter on remarks is expected to
                   ' raise "Invalid Amount" as the first message.
                   Click(C(F, "CmdAdd")) : Press(C(F, "DtpTranDate"), Keys.Enter)
                   Pick(C(F, "CmbParty"), Kind & " ANAND") : Press(C(F, "CmbParty"), Keys.Enter)
                   Press(C(F, "TxtRemarks"), Keys.Enter)
                   Post(F, Kind & " ANAND", "150", "FIRST " & Kind)
                   Post(F, Kind & " BALU", "75", "SECOND " & Kind)
                   ' Re-picking the first party after both posts reloads his ledger; row 1's
                   ' amount column is E(3), and the balance is negative for an issue kind, e.g.
                   ' "150.00/-150.00" for FINE.
                   Pick(C(F, "CmbParty"), Kind & " ANAND") : Press(C(F, "CmbParty"), Keys.Enter)
                   Ledger = C(F, "Msf").Item(1, CInt(E(3))) & "/" & C(F, "TxtTotBal").Text
                   F.Close()
               End Sub)
        Assert.Equal("Invalid Amount", Ui.Messages(0))
        Assert.Contains("Do You Want Add Record", Ui.Messages)
        Assert.Equal("150.00,FIRST " & Kind & "," & E(2), Rows(Kind, Code))
        Assert.Equal("75.00,SECOND " & Kind & "," & E(2), Rows(Kind, Code + 1))
        Assert.Equal("150.00/" & If(E(2) = "I", "-", "") & "150.00", Ledger)
        ' The slip read is the one left by the last Post, which is why it is checked for the
        ' second party's 75.00.
        Dim Slip = IO.File.ReadAllText("ISSPrint.txt")
        Assert.Contains(Kind & " BALU", Slip) : Assert.Contains("75.00", Slip) : Assert.Contains("SECOND " & Kind, Slip)
    End Sub
    ''' <summary>
    ''' Each kind uses its own department, 594 or 595, so the bulk post reaches only the two staff
    ''' made here.
    ''' </summary>
    <Theory, InlineData("FINE", 540, 594), InlineData("INCENTIVE", 550, 595)>
    Public Sub BulkEntryPostsOneAmountForEveryStaffOfTheDepartment(ByVal Kind As String, ByVal Code As Integer, ByVal Dept As Integer)
        Staff(Dept, Code & ":" & Kind & " CHANDRAN", Code + 1 & ":" & Kind & " DEVI")
        Ui.Messages.Clear()
        Ui.Run(Sub()
                   Dim F = Form(Kind)
                   Click(C(F, "CmdAdd"))
                   ' F1 fills the department list before Pick can find "PAY DEPT n" in it.
                   Press(C(F, "CboDepartment"), Keys.F1) : Pick(C(F, "CboDepartment"), "PAY DEPT " & Dept)
                   ' The first F3 is answered Yes and then an empty amount, which the form is
                   ' expected to reject as the second message.
                   Answer("Yes") : Reply("")
                   Press(C(F, "CmbParty"), Keys.F3)
                   ' Only the fine asks a second input, its remark; the incentive saves with the
                   ' remark "Bulk UpDate" instead.
                   Answer("Yes") : Reply("40") : If Kind = "FINE" Then Reply("UNIFORM NOT WORN")
                   Press(C(F, "CmbParty"), Keys.F3)
                   F.Close()
               End Sub)
        Assert.Equal(If(Kind = "FINE", "Invalid Amount", "Invalid Incentive Amount"), Ui.Messages(1))
        Dim Remark = If(Kind = "FINE", "UNIFORM NOT WORN", "Bulk UpDate")
        ' Both staff of the department carry the same 40.00 and remark.
        Assert.Equal("40.00," & Remark & "," & Entries(Kind)(2), Rows(Kind, Code))
        Assert.Equal("40.00," & Remark & "," & Entries(Kind)(2), Rows(Kind, Code + 1))
    End Sub

    ''' <summary>
    ''' The third value is the message expected for a deletion with no reason; the incentive form
    ''' words it differently.
    ''' </summary>
    <Theory, InlineData("FINE", 560, "Reason Minimum 10 Letters"), InlineData("ADD", 570, "Reason Minimum 10 Letters"), InlineData("INCENTIVE", 580, "Invalid Reason")>
    Public Sub ListReprintsChangesAndSoftDeletesWithAReason(ByVal Kind As String, ByVal Code As Integer, ByVal NoReason As String)
        Staff(1, Code & ":" & Kind & " EASWARAN")
        Dim Name = Kind & " EASWARAN", Slip = "", Listed = -1
        Ui.Messages.Clear()
        Ui.Run(Sub()
                   Dim F = Form(Kind)
                   Post(F, Name, "90", "TO BE DELETED")
                   ' The slip is deleted so the text read after the reprint can only come from the
                   ' D key.
                   IO.File.Delete("ISSPrint.txt")
                   Click(C(F, "CmdView"))
                   Dim View As DataGridView = C(F, "DataView")
                   PickRow(View, "CusName", Name)
                   ' D raises a dialog answered through its CmdYes button and a message answered
                   ' Yes; both are queued before the key.
                   Ui.Dialogs.Enqueue(Sub(D) CType(D.Controls.Find("CmdYes", True)(0), Button).PerformClick())
                   Answer("Yes")
                   Press(View, Keys.D)
                   Slip = IO.File.ReadAllText("ISSPrint.txt")
                   ' For the incentive only, A changes the amount to 125 after a Yes, and the row
                   ' is picked again before deleting.
                   If Kind = "INCENTIVE" Then Answer("Yes") : Reply("125") : Press(View, Keys.A) : PickRow(View, "CusName", Name)
                   ' The first Delete gets an empty reason and must be refused with NoReason; the
                   ' second gives "WRONG PARTY CHOSEN", long enough to pass.
                   Answer("Yes") : Reply("") : Press(View, Keys.Delete)
                   Answer("Yes") : Reply("WRONG PARTY CHOSEN") : Press(View, Keys.Delete)
                   ' A count of 0 shows the soft-deleted entry has left the list.
                   Listed = View.Rows.Cast(Of DataGridViewRow).Count(Function(R) R.Cells("CusName").Value & "" = Name)
                   F.Close()
               End Sub)
        Assert.Contains(Name, Slip) : Assert.Contains("90.00", Slip)
        Assert.Contains(NoReason, Ui.Messages)
        Assert.Equal(0, Listed)
        ' Reads only deleted rows (De='Y'); the amount is 125.00 for the incentive because of the
        ' earlier A change, and DeStaff is the user code 1.
        Assert.Equal(If(Kind = "INCENTIVE", "125.00", "90.00") & ",WRONG PARTY CHOSEN,1", Rows(Kind, Code, "Amount,DelReason,DeStaff", "De='Y'"))
    End Sub

    ''' <summary>
    ''' Doc is the document name the print preview should show for the kind's table.
    ''' </summary>
    <Theory, InlineData("FINE", 590, "FineTransREPORT"), InlineData("ADD", 600, "FineTransREPORT"), InlineData("INCENTIVE", 610, "StaffCommissionREPORT")>
    Public Sub LedgerReportPrintsExportsAndChangesBranchAndType(ByVal Kind As String, ByVal Code As Integer, ByVal Doc As String)
        Staff(1, Code & ":" & Kind & " GANESH")
        Dim Name = Kind & " GANESH", Shown = "", Out As String() = Nothing
        Ui.Messages.Clear()
        Ui.Run(Sub()
                   Dim F = Form(Kind)
                   Post(F, Name, "60", "LEDGER LINE")
                   ' F1 loads the party list before Pick; with ChkSummary off the report shows one
                   ' line per entry.
                   Press(C(F, "CmbParty1"), Keys.F1) : Pick(C(F, "CmbParty1"), Name)
                   C(F, "ChkSummary").Checked = False
                   Click(C(F, "cmdSummary"))
                   Dim Grid = C(F, "MsfReport"), R = Row(Grid, "Remarks", "LEDGER LINE")
                   ' Row 1 names the party, the entry's amount sits in Payment for the fine and in
                   ' Receipt otherwise, and the last row is "GRAND TOTAL".
                   Shown = Grid.Item(1, "CusName") & "/" & Grid.Item(R, If(Kind = "FINE", "Payment", "Receipt")) & "/" & Grid.Item(Grid.Rows.Count - 1, "CusName")
                   Click(Grid)
                   Out = PrintAndExport(Grid)
                   ' Branch and type edits below run with this company code; the Finally puts
                   ' "KPAYR" back even if a step throws, so later tests are not affected.
                   conset.compcode = "ANNAI"
                   Try
                       ' B with the summary view on is refused with "Allow Branch Edit in With Out
                       ' Summary Option".
                       C(F, "ChkSummary").Checked = True : Press(Grid, Keys.B)
                       C(F, "ChkSummary").Checked = False : Click(C(F, "cmdSummary"))
                       Grid.Row = Row(Grid, "Remarks", "LEDGER LINE") : Press(Grid, Keys.B)
                       ' B, a branch pick and Enter with one Yes give "Confirm Branch UpDate" then
                       ' "UpDate Success".
                       Pick(C(F, "CboFind"), "HEAD OFFICE") : Answer("Yes") : Press(C(F, "CboFind"), Keys.Enter)
                       Grid.Row = Row(Grid, "Remarks", "LEDGER LINE") : Press(Grid, Keys.B)
                       ' The same move with leading spaces before the branch name must still
                       ' succeed, giving the second pair of messages.
                       Pick(C(F, "CboFind"), "HEAD OFFICE") : C(F, "CboFind").Text = "  " & C(F, "CboFind").Text : Answer("Yes") : Press(C(F, "CboFind"), Keys.Enter)
                       ' T with two Yes answers changes the entry's type; the row then carries
                       ' Flag PB, Edi Y and a DelReason starting "Type Change :".
                       Grid.Row = Row(Grid, "Remarks", "LEDGER LINE") : Answer("Yes", "Yes") : Press(Grid, Keys.T)
                   Finally
                       conset.compcode = "KPAYR"
                   End Try
                   F.Close()
               End Sub)
        Assert.Equal(Name & "/60/GRAND TOTAL", Shown)
        Assert.Equal(Doc, Out(0)) : Assert.NotEqual("", Out(1))
        ' Counting back eight from the end and taking six checks the edit messages in order while
        ' leaving the last two unchecked.
        Assert.Equal({"Allow Branch Edit in With Out Summary Option", "Confirm Branch UpDate", "UpDate Success", "Confirm Branch UpDate", "UpDate Success", "Confirm UpDate"}, Ui.Messages.Skip(Ui.Messages.Count - 8).Take(6))
        ' "1,PB,Y,Type Change :" is exactly 20 characters, so anything after the colon is not
        ' compared.
        Assert.Equal("1,PB,Y,Type Change :", Rows(Kind, Code, "Branch,Flag,Edi,DelReason").Substring(0, 20))
    End Sub
    ' The incentive's branch move keeps the entry's collection record with its commission record: when the commission
    ' record cannot move (here a unique index that its new branch would break), the collection record stays too.
    <Fact>
    Public Sub IncentiveBranchMoveLeavesBothRecordsWhenTheCommissionCannotMove()
        ' Staff 615 is used only by this test.
        Staff(1, "615:MOVE HARI")
        Dim Branches = ""
        Ui.Messages.Clear()
        Ui.Run(Sub()
                   Dim F = Form("INCENTIVE")
                   Post(F, "MOVE HARI", "45", "MOVE LINE")
                   ' The live commission row moves to branch 2 and gets a copy in Collection; a
                   ' deleted row at branch 1 with the same Remark1 makes the unique index refuse
                   ' any update that brings the live row to branch 1.
                   Sql(conset.TRANDB, "update StaffCommission set Branch=2,Remark1='MOVE' where CusCode=615;" &
                       "insert into Collection(CusCode,RDate,RefNo,RecIssNo,YearControl,Node_Id,CashCounterCode,Branch,RecIss,De) select CusCode,RDate,RefNo,RecIssNo,YearControl,Node_Id,CashCounterCode,Branch,RecIss,De from StaffCommission where CusCode=615;" &
                       "insert into StaffCommission(CusCode,Branch,Remark1,De) values (615,1,'MOVE','Y');create unique index MoveClash on StaffCommission(Remark1,Branch)")
                   Press(C(F, "CmbParty1"), Keys.F1) : Pick(C(F, "CmbParty1"), "MOVE HARI")
                   C(F, "ChkSummary").Checked = False : Click(C(F, "cmdSummary"))
                   Dim Grid = C(F, "MsfReport")
                   conset.compcode = "ANNAI"
                   Try
                       Grid.Row = Row(Grid, "Remarks", "MOVE LINE") : Press(Grid, Keys.B)
                       ' The confirmation is answered Yes and a later prompt No; the move is then
                       ' expected to end with "Fail".
                       Pick(C(F, "CboFind"), "HEAD OFFICE") : Answer("Yes", "No") : Press(C(F, "CboFind"), Keys.Enter)
                   Finally
                       conset.compcode = "KPAYR"
                       ' The index is dropped in the Finally so later tests can write
                       ' StaffCommission rows that would otherwise clash.
                       Sql(conset.TRANDB, "drop index StaffCommission.MoveClash")
                   End Try
                   F.Close()
               End Sub)
        Assert.Equal("Fail", Ui.Messages.Last())
        ' Both records still at branch 2 shows that neither moved when the commission row could
        ' not.
        Assert.Equal("2/2", Sql(conset.TRANDB, "select convert(varchar, (select Branch from Collection where CusCode=615)) + '/' + convert(varchar, (select Branch from StaffCommission where CusCode=615 and isnull(De,'')<>'Y'))"))
    End Sub
    ' The generator reads the savings (chit) company's databases that the code names for SRRM0; they are made here.
    <Fact>
    Public Sub IncentiveGeneratorPostsTheSelectedStaffBehindThePassword()
        ' Department 596 holds only these two staff.
        Staff(596, "620:GEN ILANGO", "621:GEN JAYA")
        ' Yy is four characters of TRANDB's name from position 6; the year database made below is
        ' named with them.
        Dim Yy = Mid(conset.TRANDB, 6, 4), Day = "'" & Today.ToString("yyyy-MM-dd") & "'"
        Using Con = Program.Connect("master")
            ' Both databases are created on master before any table can be made in them.
            Call New SqlCommand("CREATE DATABASE SRRI0MAIN;CREATE DATABASE SRRI0" & Yy, Con).ExecuteNonQuery()
        End Using
        ' Agent 5 is AGENT KANNAN; operator 9 has short name GI and customer 70, which belongs to
        ' agent 5.
        Sql("SRRI0MAIN", "create table AgentMaster(AgentCode numeric(18,0),AgentName varchar(100));create table Operator(Oper_Code numeric(18,0),Oper_ShName varchar(50),CusCode numeric(18,0));create table Customer(CusCode numeric(18,0),AgentCode numeric(18,0));" &
            "insert into AgentMaster values (5,'AGENT KANNAN');insert into Operator values (9,'GI',70);insert into Customer values (70,5)")
        ' One savings row dated today for agent 5, amount 10000, not deleted.
        Sql("SRRI0" & Yy, "create table SavMaster(JDate datetime,Branch numeric(18,0),AgentCode numeric(18,0),Amount numeric(18,2),De varchar(10));insert into SavMaster values (" & Day & ",4,5,10000,'N')")
        ' Staff 620 gets the same short name GI as operator 9, and both staff have attendance
        ' today.
        Sql(conset.MAINDB, "update Operator set Oper_ShName='GI' where Oper_Code=620;insert into StaffAttnd(Oper_Code,ADate,De) values (620," & Day & ",'N'),(621," & Day & ",'N')")
        Dim Listed = "", Viewed = "", Out As String() = Nothing
        Ui.Messages.Clear()
        Ui.Run(Sub()
                   Click(Forms.MainForm.MnuIncentive)
                   Dim F = Forms.FrmIncentive
                   conset.compcode = "SRRM0"
                   Try
                       Click(F.CmdIncentive)
                       F.DtpFrDate.Value = Today.AddDays(-1) : F.DtpToDate.Value = Today
                       ' Without a SAVINGSCODE parameter the first Generate must stop with "Please
                       ' Set SAVINGSCODE in ParamControl".
                       Click(F.CmdGenerate)
                       Sql(conset.MAINDB, "insert into ParamControl(ParamCode,ParamLong) values ('SAVINGSCODE',8)")
                       ' With the parameter inserted the second Generate fills the grid.
                       Click(F.CmdGenerate)
                       Dim G = F.MsfIncentive
                       ' The CHIT row is expected to show "AGENT KANNAN [ GI ]" and GEN ILANGO's
                       ' commission 5000.
                       Listed = G.Item(Row(G, "Details", "CHIT"), "Name") & "/" & G.Item(Row(G, "Name", "GEN ILANGO [ GI ]"), "CommAmt")
                       For R = 1 To G.Rows.Count - 1
                           ' Space marks every row whose name matches "GEN *", so both staff are
                           ' selected.
                           If G.Item(R, "Name") & "" Like "GEN *" Then G.Row = R : Press(G, Keys.Space)
                       Next
                       ' Each pass queues a Yes and a password for the input dialog before F3; the
                       ' first password is refused with "Invalid  Password" and the second gives
                       ' "UpDate Success".
                       For Each Password In {"1234", "*1"}
                           Answer("Yes")
                           Ui.Dialogs.Enqueue(Sub(D)
                                                  CType(D, FrmMsgBox).TxtInput.Text = Password : CType(D, FrmMsgBox).CmdOk.PerformClick()
                                              End Sub)
                           Press(G, Keys.F3)
                       Next
                       ' Reloading the view checks that GEN JAYA's saved total reads back as 5000.
                       Click(F.cmdViewI)
                       Viewed = G.Item(Row(G, "Name", "GEN JAYA"), "TOTAL") & ""
                       Out = PrintAndExport(G)
                   Finally
                       conset.compcode = "KPAYR"
                   End Try
                   F.Close()
               End Sub)
        ' Compared as the whole list, so no extra message may appear anywhere in the run.
        Assert.Equal({"Please Set SAVINGSCODE in ParamControl", "Do You Want UpDate", "Invalid  Password", "Do You Want UpDate", "UpDate Success"}, Ui.Messages)
        Assert.Equal("AGENT KANNAN [ GI ]/5000", Listed)
        Assert.Equal("5000", Viewed)
        Assert.Equal("INCENTIVEREPORT", Out(0)) : Assert.NotEqual("", Out(1))
        ' Staff 621's saved commission row is a receipt of 5000.00 with remark "AUTO-GENERAL
        ' STAFF".
        Assert.Equal("5000.00,AUTO-GENERAL STAFF,R", Rows("INCENTIVE", 621))
    End Sub

    ' Drivers' bata bills (OutStanding, flag DRI, owed to the driver) as the travels billing leaves them, with the
    ' travels bill of the first; Code's bill TB<Code>a has 100 paid of 500, TB<Code>b 300 open.
    Private Sub Driver(ByVal Code As Integer, ByVal Name As String)
        ' Every bill row is flagged DRI against customer 7 and dated five days back.
        Staff(1, Code & ":" & Name)
        ' B holds the opening quote and "TB" plus the code; the SQL adds the suffix and closing
        ' quote, giving 'TB630a' and 'TB630b'.
        Dim D = "'" & Today.AddDays(-5).ToString("yyyy-MM-dd") & "'", B = "'TB" & Code
        ' TB<Code>a nets 500 - 100 = 400 open and TB<Code>b 300; the travels bill for TB<Code>a
        ' carries CHENNAI to MADURAI, 460 km.
        Sql(conset.TRANDB, "insert into OutStanding(CusCode,AgainstCusCode,RDate,BillDate,BillNo,Amount,RefNo,RecIssNo,YearControl,InvoiceNo,ProjectCode,Flag,RecIss,De) values " &
            "(" & Code & ",7," & D & "," & D & "," & B & "a',500,90,1,'1','T-1',9,'DRI','R','N'),(" & Code & ",7," & D & "," & D & "," & B & "a',100,91,2,'1','T-1',9,'DRI','I','N'),(" & Code & ",7," & D & "," & D & "," & B & "b',300,92,3,'1','T-2',9,'DRI','R','N');" &
            "insert into TravelsBill(BillNo,RDate,RefNo,RecIssNo,YearControl,CusCode,StartPlace,endPlace,KM,De) values (" & B & "a'," & D & ",90,1,'1'," & Code & ",'CHENNAI','MADURAI',460,'N')")
    End Sub

    ' Picks the driver, pays every open bill in cash and prints the receipt once.
    Private Shared Sub PayDriver(ByVal Name As String, ByVal Remarks As String, Optional ByVal Look As Action = Nothing)
        ' Look runs once the driver's bills are loaded and before any row is marked, so it sees
        ' the open bills.
        Dim F = Forms.FrmDriverPayment
        Click(F.CmdAdd)
        Pick(F.CmbParty, Name) : Press(F.CmbParty, Keys.Enter)
        If Look IsNot Nothing Then Look()
        ' Enter on each row from 1 to the last marks every open bill for payment.
        For R = 1 To F.Msf.Rows.Count - 1
            F.Msf.Row = R : Press(F.Msf, Keys.Enter)
        Next
        Press(F.Msf, Keys.Multiply) : Press(F.CboColl, Keys.Enter) : Press(F.TxtAmount, Keys.Enter)
        TypeInto(F.TxtRemarks, Remarks)
        ' Queued before the Enter on remarks that raises the prompts they answer.
        Answer("Yes", "", "Yes")
        Press(F.TxtRemarks, Keys.Enter)
    End Sub

    <Fact>
    Public Sub DriverPaymentPaysTheOpenBillsAndPrintsTheReceipt()
        Driver(630, "DRIVER KUMAR")
        ' Issue and Ref are read before the payment so the test can check each advances by exactly
        ' one.
        Dim Issue = Val(Sql(conset.MAINDB, "select OutStandIssueNo from CashCounter where CashCounterCode=1")), Ref = Val(Sql(conset.TRANDB, "select RefNo from BControl"))
        Dim Bills = "", Detail = "", Paid = ""
        Ui.Messages.Clear()
        Ui.Run(Sub()
                   Click(Forms.MainForm.MnuCarToken)
                   Dim F = Forms.FrmDriverPayment
                   ' Enter with no party chosen must give "Party Name Invalid" as the first
                   ' message.
                   Click(F.CmdAdd) : Press(F.CmbParty, Keys.Enter)
                   PayDriver("DRIVER KUMAR", "BATA SETTLED", Sub()
                                                               ' Column 7 holds the bill number and column 5 its
                                                               ' open amount, e.g. "TB630a=400.00".
                                                               Bills = String.Join(";", Enumerable.Range(1, F.Msf.Rows.Count - 1).Select(Function(R) F.Msf.Item(R, 7) & "=" & F.Msf.Item(R, 5)))
                                                               ' S on row 1 shows the bill's details: two lines,
                                                               ' the travels grid visible with CHENNAI in it, and
                                                               ' one data row below MSf1's fixed rows.
                                                               F.Msf.Row = 1 : Click(F.Msf) : Press(F.Msf, Keys.S)
                                                               Detail = F.LstDetails.Items.Count & "/" & F.C1FlexGrid2.Visible & "/" & Enumerable.Range(0, F.C1FlexGrid2.Rows.Count).Any(Function(R) F.C1FlexGrid2.Item(R, 0) & "" Like "*CHENNAI*") & "/" & (F.MSf1.Rows.Count - F.MSf1.Rows.Fixed)
                                                           End Sub)
                   ' Once every bill is paid the driver is expected to be gone from the party
                   ' list, so "False".
                   Paid = F.CmbParty.Items.Cast(Of Object).Any(Function(I) I.ToString().StartsWith("DRIVER KUMAR")).ToString()
                   F.Close()
               End Sub)
        Assert.Equal("Party Name Invalid", Ui.Messages(0))
        Assert.Equal("TB630a=400.00;TB630b=300.00", Bills)
        Assert.Equal("2/True/True/1", Detail)
        Assert.Equal("False", Paid)
        Using Con = Program.Connect(conset.TRANDB)
            ' Two issue rows, one per bill at 400 and 300, share the new issue and reference
            ' numbers.
            Assert.Equal(2, CInt(New SqlCommand("select count(*) from OutStanding where CusCode=630 and RecIss='I' and RecPay='P' and Flag='DRI' and EntryPoint='DriverBataPayment' and RecIssNo=" & Issue + 1 & " and RefNo=" & Ref + 1 & " and Amount in (400,300)", Con).ExecuteScalar()))
            ' The receipts in Collection sum to 700, the total of both bills.
            Assert.Equal(700, Val(New SqlCommand("select sum(Amount) from Collection where TCusCode=630 and CusCode=1 and RecIss='R'", Con).ExecuteScalar()))
        End Using
        ' The counter rises by one for the whole payment, not once per bill.
        Assert.Equal(Issue + 1, Val(Sql(conset.MAINDB, "select OutStandIssueNo from CashCounter where CashCounterCode=1")))
        Dim Slip = IO.File.ReadAllText("ISSPrint.txt")
        Assert.Contains("DRIVER BATA", Slip) : Assert.Contains("700.00", Slip) : Assert.Contains("BATA SETTLED", Slip)
    End Sub

    ' A sales bill among a driver's bills shows with the driver's scheme points and credit balance.
    <Fact>
    Public Sub DriverPaymentShowsASalesBillWithSchemeAndCreditBalance()
        ' Driver 660 gets the two travels bills plus a sales bill added below.
        Driver(660, "DRIVER MOHAN")
        Dim D = "'" & Today.AddDays(-5).ToString("yyyy-MM-dd") & "'"
        ' Adds bill SB660 of 250 with its sale, a credit collection of 250 and 75 scheme points
        ' for the driver.
        Sql(conset.TRANDB, "insert into OutStanding(CusCode,AgainstCusCode,RDate,BillDate,BillNo,Amount,RefNo,RecIssNo,YearControl,ProjectCode,Flag,RecIss,De) values (660,7," & D & "," & D & ",'SB660',250,95,5,'1',5,'DRI','R','N');" &
            "insert into Sales(BillNo,RDate,RefNo,RecIssNo,YearControl,Branch,TCusCode,Pieces,Rate,Total,returncash,De) values ('SB660'," & D & ",95,5,'1',1,660,1,250,250,20,'N');" &
            "insert into Collection(CusCode,TCusCode,RDate,RefNo,RecIssNo,YearControl,Branch,CashCounterCode,UpStaff,Amount,Flag,RecIss,De) values (1,660," & D & ",95,5,'1',1,1,1,250,'CR','I','N');" &
            "insert into CustomerPoints(CusCode,Amount,RecIss,De) values (660,75,'R','N')")
        Dim Shown = ""
        Ui.Run(Sub()
                   Click(Forms.MainForm.MnuCarToken)
                   Dim F = Forms.FrmDriverPayment, G = F.C1FlexGrid2
                   Click(F.CmdAdd) : Pick(F.CmbParty, "DRIVER MOHAN") : Press(F.CmbParty, Keys.Enter)
                   ' The sales bill's row is found by its number in column 7 and clicked to show
                   ' its details.
                   F.Msf.Row = Row(F.Msf, 7, "SB660") : Click(F.Msf)
                   ' Only the detail lines starting "Scheme" or "Credit" are kept, joined with
                   ' ";".
                   Shown = String.Join(";", Enumerable.Range(0, G.Rows.Count).Select(Function(R) G.Item(R, 1) & "").Where(Function(T) T Like "Scheme*" Or T Like "Credit*"))
                   F.Close()
               End Sub)
        Assert.Equal("Scheme : 75.00;Credit : 950.00", Shown)
    End Sub

    <Fact>
    Public Sub DriverPaymentListSearchAndSoftDeleteWithAReason()
        Driver(640, "DRIVER LAKSHMAN")
        Dim Found = -1, Listed = -1, Relisted = False
        Ui.Messages.Clear()
        Ui.Run(Sub()
                   Click(Forms.MainForm.MnuCarToken)
                   Dim F = Forms.FrmDriverPayment
                   ' Typing into the search box is expected to list the driver once in DataSearch.
                   F.TxtSearch.Text = "DRIVER LAK"
                   Found = F.DataSearch.Rows.Cast(Of DataGridViewRow).Count(Function(R) R.Cells("Name").Value & "" = "DRIVER LAKSHMAN")
                   PayDriver("DRIVER LAKSHMAN", "TO BE CANCELLED")
                   Click(F.CmdView)
                   PickRow(F.DataView, "CusName", "DRIVER LAKSHMAN")
                   ' "WRONG" is under ten letters and is refused; the second reason is accepted
                   ' and deletes the payment.
                   Answer("Yes") : Reply("WRONG") : Press(F.DataView, Keys.Delete)
                   Answer("Yes") : Reply("PAID TWICE BY MISTAKE") : Press(F.DataView, Keys.Delete)
                   Listed = F.DataView.Rows.Cast(Of DataGridViewRow).Count(Function(R) R.Cells("CusName").Value & "" = "DRIVER LAKSHMAN")
                   ' With the payment deleted its bills are open again, so F1 lists the driver again.
                   Press(F.CmbParty, Keys.F1)
                   ' True shows the deleted payment's bills count as open again.
                   Relisted = F.CmbParty.Items.Cast(Of Object).Any(Function(I) I.ToString().StartsWith("DRIVER LAKSHMAN"))
                   F.Close()
               End Sub)
        Assert.Equal(1, Found)
        Assert.Contains("Reason Minimum 10 Letters", Ui.Messages)
        Assert.Equal(0, Listed)
        Assert.True(Relisted)
        Using Con = Program.Connect(conset.TRANDB)
            ' Two deleted OutStanding rows carry the reason, and three Collection rows for the
            ' driver are deleted.
            Assert.Equal("2/3", New SqlCommand("select cast((select count(*) from OutStanding where CusCode=640 and De='Y' and DelReason='PAID TWICE BY MISTAKE') as varchar)+'/'+cast((select count(*) from Collection where TCusCode=640 and De='Y') as varchar)", Con).ExecuteScalar())
        End Using
    End Sub
    ' An advance (PAYMENT) or its recovery (RECEIPT, against Bill when given) in cash, due in 30 days, printed once.
    Private Shared Sub Advance(ByVal Party As String, ByVal Kind As String, ByVal Amount As String, ByVal Remarks As String, Optional ByVal Bill As String = "")
        ' Bill, when given, is typed into CboTranNo so the recovery is booked against it; the due
        ' date is set just before the final Enter that saves.
        Dim F = Forms.FrmOutStandingMulty
        Click(F.CmdAdd) : Press(F.DtpTranDate, Keys.Enter)
        Pick(F.CmbParty, Party) : Press(F.CmbParty, Keys.Enter)
        If Bill <> "" Then F.CboTranNo.Text = Bill : Press(F.CboTranNo, Keys.Enter)
        TypeInto(F.TxtAmount, Amount) : Press(F.TxtAmount, Keys.Enter)
        F.cboPayRec.Text = Kind : Press(F.cboPayRec, Keys.Enter)
        ' Enter on the salary check moves on; the saved recovery is then expected with the remark
        ' SALARY ADJT.
        Press(F.ChkSalary, Keys.Enter)
        TypeInto(F.TxtRemarks, Remarks) : Press(F.TxtRemarks, Keys.Enter)
        F.DtpDueDate.Value = Today.AddDays(30)
        Answer("Yes", "", "Yes")
        Press(F.DtpDueDate, Keys.Enter)
    End Sub

    Private Function Outstanding(ByVal CusCode As Integer, Optional ByVal Where As String = "isnull(De,'')<>'Y'") As String
        Dim L As New List(Of String)
        ' Rows ordered by RefNo give the advance before its recovery; style 103 formats the due
        ' date as dd/mm/yyyy, matching the expected Due.
        Using Con = Program.Connect(conset.TRANDB), R = New SqlCommand("select RecIss,Amount,BillNo,Remarks,convert(varchar,DueDate,103) from OutStanding where CusCode=" & CusCode & " and " & Where & " order by RefNo", Con).ExecuteReader()
            While R.Read
                L.Add(String.Join(",", Enumerable.Range(0, R.FieldCount).Select(Function(I) Trim(R(I).ToString()))))
            End While
        End Using
        Return String.Join("|", L)
    End Function

    <Fact>
    Public Sub AdvanceIsPaidRecoveredAgainstItsBillAndPrinted()
        Staff(1, "650:ADV MANI", "651:ADV NIRMALA")
        Dim Bills = "", Statement = "", Credit = ""
        Ui.Messages.Clear()
        Ui.Run(Sub()
                   Click(Forms.MainForm.MnuAdvance)
                   Dim F = Forms.FrmOutStandingMulty
                   ' Enter on the due date with no amount must give "Invalid Amount" first.
                   Click(F.CmdAdd) : Press(F.DtpTranDate, Keys.Enter) : Pick(F.CmbParty, "ADV MANI") : Press(F.CmbParty, Keys.Enter)
                   Press(F.DtpDueDate, Keys.Enter)
                   Advance("ADV MANI", "PAYMENT", "1000", "FESTIVAL ADVANCE")
                   Advance("ADV NIRMALA", "PAYMENT", "500", "MEDICAL ADVANCE")
                   Pick(F.CmbParty, "ADV MANI") : Press(F.CmbParty, Keys.Enter)
                   ' The bill list is expected to read "NONE" and then the bill the first advance
                   ' made, which is why Items(1) is used.
                   Bills = String.Join(";", F.CboTranNo.Items.Cast(Of Object))
                   Advance("ADV MANI", "RECEIPT", "300", "FIRST RECOVERY", F.CboTranNo.Items(1).ToString())
                   Pick(F.CmbParty, "ADV MANI") : Press(F.CmbParty, Keys.Enter)
                   ' P prints the statement to OutStandPrint.txt, expected to show 1000 - 300 =
                   ' 700.00.
                   Press(F.Msf, Keys.P)
                   Statement = IO.File.ReadAllText("OutStandPrint.txt")
                   ' Enter clears the bill's credit, the next Enter fills in what is still owed on it
                   F.TxtTotal.Text = "1000.00" : F.Msf.Row = 1 : Press(F.Msf, Keys.Enter) : Press(F.Msf, Keys.Enter)
                   ' Column 6 of row 1 holds what is still owed on the bill, 700.00.
                   Credit = F.Msf.Item(1, 6) & ""
                   F.Close()
               End Sub)
        Assert.Equal("Invalid Amount", Ui.Messages(0))
        Dim Bill = Split(Bills, ";")(1)
        Assert.Equal("NONE;" & Bill, Bills)
        Dim Due = Today.AddDays(30).ToString("dd/MM/yyyy")
        ' The recovery row keeps the advance's bill and due date but the remark SALARY ADJT, not
        ' the text typed.
        Assert.Equal("I,1000.00," & Bill & ",FESTIVAL ADVANCE," & Due & "|R,300.00," & Bill & ",SALARY ADJT," & Due, Outstanding(650))
        ' Only the first nine characters are compared, since the bill number differs from the
        ' first staff's.
        Assert.Equal("I,500.00,", Outstanding(651).Substring(0, 9))
        Assert.Contains("ADV MANI", Statement) : Assert.Contains("700.00", Statement)
        Assert.Equal("700.00", Credit)
        Dim Slip = IO.File.ReadAllText("ISSPrint.txt")
        Assert.Contains("ADV MANI", Slip) : Assert.Contains("300.00", Slip)
    End Sub

    <Fact>
    Public Sub AdvanceListReprintSoftDeleteAndLedgerReport()
        Staff(1, "660:ADV OVIYA", "661:ADV PRAKASH")
        Dim Slip = "", Shown = "", Out As String() = Nothing
        Ui.Messages.Clear()
        Ui.Run(Sub()
                   ' This menu item opens the same FrmOutStandingMulty as the advance menu.
                   Click(Forms.MainForm.MnuTravelsOutStandGeneral)
                   Dim F = Forms.FrmOutStandingMulty
                   Advance("ADV OVIYA", "PAYMENT", "250", "GIVEN IN ERROR")
                   Advance("ADV PRAKASH", "PAYMENT", "400", "SCHOOL FEES")
                   ' Deleted so the slip read after D comes from the reprint.
                   IO.File.Delete("ISSPrint.txt")
                   Click(F.CmdView)
                   PickRow(F.DataView, "CusName", "ADV OVIYA")
                   Ui.Dialogs.Enqueue(Sub(D) CType(D.Controls.Find("CmdYes", True)(0), Button).PerformClick())
                   Answer("Yes") : Press(F.DataView, Keys.D)
                   Slip = IO.File.ReadAllText("ISSPrint.txt")
                   ' "ERROR" is under ten letters and refused; the next reason is accepted.
                   Answer("Yes") : Reply("ERROR") : Press(F.DataView, Keys.Delete)
                   Answer("Yes") : Reply("GIVEN TO WRONG STAFF") : Press(F.DataView, Keys.Delete)
                   Press(F.CmbParty1, Keys.F1) : Pick(F.CmbParty1, "ADV PRAKASH")
                   F.ChkSummary.Checked = False : Click(F.cmdSummary)
                   Dim G = F.MsfReport, R = Row(G, "Remarks", "SCHOOL FEES")
                   ' Row 1 names the party, the entry's Payment is 400 and the last row's balance
                   ' 400.
                   Shown = G.Item(1, "CusName") & "/" & G.Item(R, "Payment") & "/" & G.Item(G.Rows.Count - 1, "Balance")
                   Out = PrintAndExport(G)
                   conset.compcode = "ANNAI"
                   Try
                       G.Row = R : Press(G, Keys.B)
                       Pick(F.CboFind, "HEAD OFFICE") : Answer("Yes") : Press(F.CboFind, Keys.Enter)
                       G.Row = Row(G, "Remarks", "SCHOOL FEES") : Press(G, Keys.B)
                       Pick(F.CboFind, "HEAD OFFICE") : F.CboFind.Text = "  " & F.CboFind.Text : Answer("Yes") : Press(F.CboFind, Keys.Enter)
                       ' T answered Yes then No is expected to leave Flag empty while Edi becomes
                       ' Y.
                       G.Row = Row(G, "Remarks", "SCHOOL FEES") : Answer("Yes", "No") : Press(G, Keys.T)
                   Finally
                       conset.compcode = "KPAYR"
                   End Try
                   F.Close()
               End Sub)
        Assert.Contains("ADV OVIYA", Slip) : Assert.Contains("250.00", Slip)
        Assert.Contains("Reason Minimum 10 Letters", Ui.Messages)
        Assert.Equal("I,250.00", Outstanding(660, "De='Y' and DelReason='GIVEN TO WRONG STAFF'").Substring(0, 8))
        Assert.Equal("ADV PRAKASH/400/400", Shown)
        Assert.Equal("OUTSTANDINGREPORT", Out(0)) : Assert.NotEqual("", Out(1))
        ' Counting back seven and taking five checks the branch and type messages in order.
        Assert.Equal({"Confirm Branch UpDate", "UpDate Success", "Confirm Branch UpDate", "UpDate Success", "Confirm UpDate"}, Ui.Messages.Skip(Ui.Messages.Count - 7).Take(5))
        Assert.Equal("Y,", Sql(conset.TRANDB, "select isnull(Edi,'')+','+isnull(Flag,'') from OutStanding where CusCode=661"))
    End Sub
    ' Staff advance rows as the advance form leaves them: Rows are "RecIss,Amount,days ago,Flag,Remarks".
    Private Sub Advances(ByVal CusCode As Integer, ByVal ParamArray Rows() As String)
        ' A row "I,1000,40,PB,JUNE ADVANCE" becomes an issue of 1000 dated 40 days back with Flag
        ' PB; every row gets BillNo "B" plus the code and DueDate today.
        For Each R In Rows
            Dim V = Split(R, ",")
            ' RefNo is CusCode*10 plus the row's index, e.g. 6700 and 6701; Array.IndexOf finds
            ' the first equal text, so two identical row strings would get the same RefNo.
            Sql(conset.TRANDB, "insert into OutStanding(CusCode,AgainstCusCode,RDate,BillDate,DueDate,BillNo,Amount,RefNo,RecIssNo,YearControl,Remarks,Node_Id,CashCounterCode,Branch,ProjectCode,RecPay,Flag,EntryPoint,RecIss,De) values (" &
                CusCode & ",2,'" & Today.AddDays(-CInt(V(2))).ToString("yyyy-MM-dd") & "','" & Today.AddDays(-CInt(V(2))).ToString("yyyy-MM-dd") & "','" & Today.ToString("yyyy-MM-dd") & "','B" & CusCode & "'," & V(1) & "," & CusCode * 10 + Array.IndexOf(Rows, R) & ",1,'1','" & V(4) & "','0001',1,1,20,'M','" & V(3) & "','ADVANCE','" & V(0) & "','N')")
        Next
    End Sub

    ' F4 with the save dialog cancelled: the grid's export refuses an empty file name.
    Private Shared Sub CancelExport(ByVal Grid As Control)
        ' Queued before F4 so the save dialog is cancelled; the form is expected to report
        ' "InValid File".
        Ui.Dialogs.Enqueue(Sub(D) D.Controls.OfType(Of Button).First(Function(B) B.Text = "Cancel").PerformClick())
        Press(Grid, Keys.F4)
    End Sub

    <Fact>
    Public Sub StaffAdvanceReportInDetailAndSummaryWithItsFilters()
        Staff(1, "670:ADV RAJA", "671:ADV SUDHA")
        ' The 1000 advance is 40 days back, before the yesterday-to-today window, so it shows as
        ' opening; the 200 recovery is inside it.
        Advances(670, "I,1000,40,PB,JUNE ADVANCE", "R,200,0,PB,JUNE RECOVERY")
        ' No flag on this row, so the PB view leaves it out.
        Advances(671, "I,300,0,,JEWEL ADVANCE")
        Dim Detail = "", PbOnly = "", Summary = "", Out As String() = Nothing
        Ui.Messages.Clear()
        Ui.Run(Sub()
                   Click(Forms.MainForm.MnuAdvanceReport)
                   Dim F = Forms.FrmStaffAdvanceReport, G = F.MsfReport
                   F.DtpView.Value = Today.AddDays(-1) : F.DtpViewTo.Value = Today
                   Press(F.CmbParty1, Keys.F1) : Pick(F.CmbParty1, "ADV RAJA")
                   F.ChkSummary.Checked = False : Click(F.cmdSummary)
                   ' Expected detail: the opening line, the recovery line, then TOTAL and GRAND
                   ' TOTAL with balance 1000 - 200 = 800.
                   Detail = String.Join(";", Enumerable.Range(1, G.Rows.Count - 1).Select(Function(R) G.Item(R, "CusName") & "," & G.Item(R, "Opening") & "," & G.Item(R, "Receipt") & "," & G.Item(R, "Balance") & "," & G.Item(R, "Remarks")))
                   ' With all parties, the PB view and summary on, ADV SUDHA's unflagged advance
                   ' must not appear.
                   F.CmbParty1.Text = "ALL" : F.RadioPBView.Checked = True : F.ChkSummary.Checked = True : Click(F.cmdSummary)
                   PbOnly = String.Join(";", Enumerable.Range(1, G.Rows.Count - 1).Select(Function(R) G.Item(R, "CusName") & "")).Contains("ADV SUDHA").ToString()
                   F.RadioAllView.Checked = True : Click(F.cmdSummary)
                   Dim Raja = Row(G, "CusName", "ADV RAJA")
                   ' Summary row: opening 1000, payment 0, receipt 200, balance 800, and ADV
                   ' SUDHA's balance 300.
                   Summary = G.Item(Raja, "Opening") & "," & G.Item(Raja, "Payment") & "," & G.Item(Raja, "Receipt") & "," & G.Item(Raja, "Balance") & "/" & G.Item(Row(G, "CusName", "ADV SUDHA"), "Balance")
                   Out = PrintAndExport(G)
                   CancelExport(G)
                   conset.compcode = "ANNAI"
                   Try
                       ' B in the summary view is refused with "Allow Branch Edit in With Out
                       ' Summary Option".
                       Press(G, Keys.B)
                       Pick(F.CmbParty1, "ADV SUDHA") : F.ChkSummary.Checked = False : Click(F.cmdSummary)
                       G.Row = Row(G, "Remarks", "JEWEL ADVANCE") : Press(G, Keys.B)
                       Pick(F.CboFind, "HEAD OFFICE") : Answer("Yes") : Press(F.CboFind, Keys.Enter)
                       ' T answered Yes twice is expected to set Flag PB and Edi Y on the advance.
                       G.Row = Row(G, "Remarks", "JEWEL ADVANCE") : Answer("Yes", "Yes") : Press(G, Keys.T)
                       G.Row = Row(G, "Remarks", "JEWEL ADVANCE") : Press(G, Keys.B)
                       Pick(F.CboFind, "HEAD OFFICE") : F.CboFind.Text = "  " & F.CboFind.Text : Answer("Yes") : Press(F.CboFind, Keys.Enter)
                   Finally
                       conset.compcode = "KPAYR"
                   End Try
                   F.Close()
               End Sub)
        Assert.Equal("ADV RAJA,1000,,,;,,200,,JUNE RECOVERY;TOTAL,1000,200,800,;GRAND TOTAL,1000,200,800,", Detail)
        Assert.Equal("False", PbOnly)
        Assert.Equal("1000,0,200,800/300", Summary)
        Assert.Equal("OUTSTANDINGREPORT", Out(0)) : Assert.NotEqual("", Out(1))
        ' "InValid File" comes first, so the print and first export raise no messages.
        Assert.Equal({"InValid File", "Allow Branch Edit in With Out Summary Option", "Confirm Branch UpDate", "UpDate Success", "Confirm UpDate"}, Ui.Messages.Take(5))
        Assert.Equal({"Confirm Branch UpDate", "UpDate Success"}, Ui.Messages.Skip(Ui.Messages.Count - 2))
        Assert.Equal("PB,Y", Sql(conset.TRANDB, "select Flag+','+Edi from OutStanding where CusCode=671"))
    End Sub

    <Fact>
    Public Sub OutstandingReportListsPartiesBillsStatementAndDrillsDown()
        Staff(1, "680:OUT THANGAM", "681:OUT UMA")
        ' Bill B680 is 800 less 300, so 500 open, and the 200 bill is renamed B680b below.
        Advances(680, "I,800,10,PB,FIRST BILL", "R,300,0,PB,PART PAID", "I,200,5,PB,SECOND BILL")
        ' Settled in full, and renamed B680 below so its bill number matches the other party's
        ' open bill.
        Advances(681, "I,100,3,PB,SETTLED BILL", "R,100,0,PB,SETTLED")
        Sql(conset.TRANDB, "update OutStanding set BillNo='B680b' where CusCode=680 and Remarks='SECOND BILL'; update OutStanding set BillNo='B680' where CusCode=681")
        Dim Parties = False, Bills = "", Trans = "", Statement = "", OneBill = "", Drill = "", AllOpen = ""
        Ui.Messages.Clear()
        Ui.Run(Sub()
                   Click(Forms.MainForm.MnuOutStandingReport)
                   Dim F = Forms.FrmOutStandingReport, G = F.Msf
                   ' F3 with no party chosen must give "Invalid Party" first.
                   Press(F.CmbParty, Keys.F3)
                   Press(F.CmbParty, Keys.F1)
                   ' Party items read "name`code".
                   Parties = F.CmbParty.Items.Cast(Of Object).Any(Function(I) I.ToString() = "OUT THANGAM`680")
                   Pick(F.CmbParty, "OUT THANGAM") : Press(F.CmbParty, Keys.Enter)
                   ' Both bills show as credit balances, B680 at -500.00 and B680b at -200.00.
                   Bills = String.Join(";", Enumerable.Range(1, G.Rows.Count - 1).Select(Function(R) G.Item(R, 7) & "=" & G.Item(R, 5)))
                   G.Row = 1 : Click(G)
                   ' Clicking row 1 totals 1000 debit, 300 credit, -700 balance.
                   Drill = F.TxtTotDr1.Text & "/" & F.TxtTotCr1.Text & "/" & F.TxtTotBal1.Text
                   F.DtpFrDate.Value = Today.AddDays(-7) : F.DtpToDate.Value = Today
                   ' The transaction view is limited to the last seven days; its "With Opening"
                   ' prompt is answered Yes.
                   F.ChkTransaction.Checked = True : Answer("Yes") : Press(F.CmbParty, Keys.Enter)
                   ' The 800 from ten days back is expected as a first row with no bill number,
                   ' before the two bills' debits and credits.
                   Trans = String.Join(";", Enumerable.Range(1, G.Rows.Count - 1).Select(Function(R) G.Item(R, 7) & "=" & G.Item(R, 3) & "/" & G.Item(R, 4)))
                   F.ChkTransaction.Checked = False : Press(F.CmbParty, Keys.F3)
                   ' Each bill gives a CREDIT line and a TOTAL line.
                   Statement = String.Join(";", Enumerable.Range(1, G.Rows.Count - 1).Select(Function(R) G.Item(R, 2) & "=" & G.Item(R, 5)))
                   ' Filtering by bill number leaves B680b and a total row with empty column 7.
                   F.TxtTranNo.Text = "B680b" : Press(F.CmbParty, Keys.F3)
                   OneBill = String.Join(";", Enumerable.Range(1, G.Rows.Count - 1).Select(Function(R) G.Item(R, 7) & "=" & G.Item(R, 5)))
                   ' every party's open bills: OUT UMA's settled B680 is not OUT THANGAM's open one
                   F.TxtTranNo.Text = "" : F.CmbParty.Text = "" : F.ChkSummary.Checked = False : Press(F.CmbParty, Keys.Enter)
                   ' Only rows naming an "OUT " party are kept; OUT UMA's settled B680 must not
                   ' appear.
                   Dim Open = Function() String.Join(";", Enumerable.Range(1, G.Rows.Count - 1).Where(Function(R) (G.Item(R, 2) & "").StartsWith("OUT ")).Select(Function(R) G.Item(R, 2) & "=" & G.Item(R, 7)))
                   AllOpen = Open()
                   ' Filtering by the STAFF category is expected to give the same list.
                   F.CboCategory.Text = "STAFF" : Press(F.CmbParty, Keys.Enter) : AllOpen &= "/" & Open()
                   F.Close()
               End Sub)
        Assert.Equal("Invalid Party", Ui.Messages(0))
        Assert.True(Parties)
        Assert.Equal("B680=-500.00;B680b=-200.00", Bills)
        Assert.Equal("1000.00/300.00/-700.00", Drill)
        Assert.Contains("With Opening", Ui.Messages)
        Assert.Equal("=800.00/;B680b=200.00/;B680=/300.00", Trans)
        Assert.Equal("CREDIT=-500.00;TOTAL=-500.00;CREDIT=-200.00;TOTAL=-200.00", Statement)
        Assert.Equal("B680b=-200.00;=-200.00", OneBill)
        Assert.Equal("OUT THANGAM=B680;OUT THANGAM=B680b/OUT THANGAM=B680;OUT THANGAM=B680b", AllOpen)
    End Sub

    <Fact>
    Public Sub CancelReportListsDeletedRecordsByDeletionOrTransactionDate()
        ' The fine is dated ten days back but deleted today; the incentive is dated and deleted
        ' today.
        Staff(1, "690:DEL UMA")
        Dim Old = "'" & Today.AddDays(-10).ToString("yyyy-MM-dd") & "'", Day = "'" & Today.ToString("yyyy-MM-dd") & "'"
        Sql(conset.TRANDB, "insert into FineTrans(CusCode,RDate,BillNo,Amount,RecIssNo,Branch,EntryPoint,RecIss,De,DeDated,DeTime,DeStaff,DelReason) values (690," & Old & ",'F690',55,1,1,'FINE TRANS','I','Y'," & Day & ",'10:15:00',1,'FINE RAISED BY MISTAKE');" &
            "insert into StaffCommission(CusCode,RDate,BillNo,Amount,RecIssNo,Branch,EntryPoint,RecIss,De,DeDated,DeTime,DeStaff,DelReason) values (690," & Day & ",'S690',80,2,1,'INCENTIVE TRANS','R','Y'," & Day & ",'11:30:00',1,'INCENTIVE TWICE')")
        Dim ByTran = "", ByDeletion = "", Out As String() = Nothing
        Ui.Messages.Clear()
        Ui.Run(Sub()
                   Click(Forms.MainForm.MnuDeletedReportS)
                   Dim F = Forms.FrmCancelReport, G = F.MsfReport
                   Dim Mine = Function() String.Join(";", Enumerable.Range(1, G.Rows.Count - 1).Where(Function(R) G.Item(R, "Names") & "" = "DEL UMA").Select(Function(R) G.Item(R, "EntryPoint") & "," & G.Item(R, "Amount") & "," & G.Item(R, "DelReason")))
                   ' By transaction date only the incentive falls in the default range; by
                   ' deletion date both appear.
                   F.ChkDeletedDate.Checked = False : Click(F.CmdView) : ByTran = Mine()
                   F.ChkDeletedDate.Checked = True : Click(F.CmdView) : ByDeletion = Mine()
                   ' This report prints on Ctrl+P rather than P.
                   Out = PrintAndExport(G, Keys.P Or Keys.Control)
                   CancelExport(G)
                   F.Close()
               End Sub)
        Assert.Equal("INCENTIVE TRANS,80,INCENTIVE TWICE", ByTran)
        Assert.Equal("FINE TRANS,55,FINE RAISED BY MISTAKE;INCENTIVE TRANS,80,INCENTIVE TWICE", ByDeletion)
        Assert.Equal("CANCELREPORT", Out(0)) : Assert.NotEqual("", Out(1))
        ' The cancelled export's message is expected to be the only one.
        Assert.Equal({"InValid File"}, Ui.Messages)
    End Sub
End Class
