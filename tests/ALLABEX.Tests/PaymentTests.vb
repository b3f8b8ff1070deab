' The payment and outstanding forms driven from their menu items: fine, add and incentive entries, driver bata
' payments, staff advances, and the advance, outstanding and deleted-records reports.
Imports System.Data.SqlClient
Imports ALLABEX

<Collection("Program")>
Public Class PaymentTests
    Private ReadOnly Program As ProgramFixture

    Public Sub New(ByVal Fixture As ProgramFixture)
        Program = Fixture
        Ui.Run(Sub() Forms.frmRENVARA.lblusercode.Text = "1")
    End Sub

    Private Function Sql(ByVal Db As String, ByVal Text As String) As Object
        Using Con = Program.Connect(Db)
            Return New SqlCommand(Text, Con).ExecuteScalar()
        End Using
    End Function

    ' Staff (Customer with its Operator) of this class's own codes, in Dept (made when new).
    Private Sub Staff(ByVal Dept As Integer, ByVal ParamArray People() As String)
        Sql(conset.MAINDB, "if not exists (select * from Department where DepartmentCode=" & Dept & ") insert into Department(DepartmentCode,Department,Active) values (" & Dept & ",'PAY DEPT " & Dept & "','Y')")
        For Each P In People
            Dim Code = Split(P, ":")(0), Name = Split(P, ":")(1)
            Sql(conset.MAINDB, "insert into Customer(CusCode,CusName,Category,Branch,De) values (" & Code & ",'" & Name & "','STAFF',1,'N');insert into Operator(Oper_Code,OperName,CusCode,Active,Retd,Branch,DepartmentCode,JDate,De) values (" & Code & ",'" & Name & "'," & Code & ",'Y','N',1," & Dept & ",'2026-04-01','N');insert into OperDepartment(Oper_Code,Branch,DepartmentCode,Active,JDate,De) values (" & Code & ",1," & Dept & ",'Y','2026-04-01','N')")
        Next
    End Sub

    Private Shared Function C(ByVal F As Form, ByVal Name As String) As Object
        Return F.Controls.Find(Name, True)(0)
    End Function

    Private Shared Sub Answer(ByVal ParamArray Buttons() As String)
        For Each B In Buttons
            Ui.Answers.Enqueue(B)
        Next
    End Sub

    ' Answers the next InputBox prompts with Texts.
    Private Shared Sub Reply(ByVal ParamArray Texts() As String)
        For Each T In Texts
            Ui.Dialogs.Enqueue(Sub(D)
                                   D.Controls.OfType(Of TextBox).First().Text = T
                                   D.Controls.OfType(Of Button).First(Function(B) B.Text = "OK").PerformClick()
                               End Sub)
        Next
    End Sub

    Private Shared Sub Pick(ByVal Box As ComboBox, ByVal Start As String)
        Box.Text = Box.Items.Cast(Of Object).Select(Function(I) I.ToString()).First(Function(S) S.StartsWith(Start))
    End Sub

    Private Shared Sub PickRow(ByVal Grid As DataGridView, ByVal Column As String, ByVal Value As String)
        Grid.CurrentCell = Grid.Rows.Cast(Of DataGridViewRow).First(Function(R) R.Cells(Column).Value & "" = Value).Cells(Column)
    End Sub

    ' Grid row whose column Col holds Text.
    Private Shared Function Row(ByVal Grid As Object, ByVal Col As Object, ByVal Text As String) As Integer
        Return Enumerable.Range(1, Grid.Rows.Count - 1).First(Function(R) Grid.Item(R, Col) & "" = Text)
    End Function

    ' P on a report grid: page setup and print dialogs answered OK, the preview closed; then F4 into a new .xls, and
    ' the Excel window closed. Returns the preview's document name and the file.
    Private Shared Function PrintAndExport(ByVal Grid As Control, Optional ByVal PrintKey As Keys = Keys.P) As String()
        Dim Doc = "", Xls = IO.Path.Combine(IO.Path.GetTempPath(), "pay" & Guid.NewGuid().ToString("N") & ".xls")
        For I = 1 To 2
            Ui.Dialogs.Enqueue(Sub(D) D.Controls.OfType(Of Button).First(Function(B) B.Text = "OK").PerformClick())
        Next
        Ui.Dialogs.Enqueue(Sub(D)
                               Doc = CType(D, PrintPreviewDialog).Document.DocumentName : D.Close()
                           End Sub)
        Press(Grid, PrintKey)
        Ui.Dialogs.Enqueue(Sub(D)
                               D.Controls.OfType(Of ComboBox).First(Function(K) K.Text = "").Text = Xls
                               D.Controls.OfType(Of Button).First(Function(B) B.Text = "Save").PerformClick()
                           End Sub)
        Press(Grid, Keys.F4)
        For Each W In Application.OpenForms.Cast(Of Form).Where(Function(X) X.Text = "Excel").ToList()
            W.Close()
        Next
        Return {Doc, If(IO.File.Exists(Xls), Xls, "")}
    End Function

    Private Shared Function Form(ByVal Kind As String) As Form
        Click(If(Kind = "FINE", Forms.MainForm.MnuFine, If(Kind = "ADD", Forms.MainForm.MnuAdd, Forms.MainForm.MnuIncentive)))
        Return If(Kind = "FINE", CType(Forms.FrmFine, Form), If(Kind = "ADD", CType(Forms.FrmAdd, Form), Forms.FrmIncentive))
    End Function

    ' A fine, add or incentive entry as the keys make it: date, party (its ledger), amount, remarks, save, print once.
    Private Shared Sub Post(ByVal F As Form, ByVal Party As String, ByVal Amount As String, ByVal Remarks As String)
        Click(C(F, "CmdAdd"))
        Press(C(F, "DtpTranDate"), Keys.Enter)
        Pick(C(F, "CmbParty"), Party)
        Press(C(F, "CmbParty"), Keys.Enter)
        TypeInto(C(F, "TxtAmount"), Amount) : Press(C(F, "TxtAmount"), Keys.Enter)
        TypeInto(C(F, "TxtRemarks"), Remarks)
        Answer("Yes", "", "Yes")
        Press(C(F, "TxtRemarks"), Keys.Enter)
    End Sub

    Private Shared ReadOnly Entries As New Dictionary(Of String, String()) From {
        {"FINE", {"FineTrans", "FINE TRANS", "I", "3"}}, {"ADD", {"FineTrans", "ADD TRANS", "R", "4"}}, {"INCENTIVE", {"StaffCommission", "INCENTIVE TRANS", "R", "4"}}}

    ' The kind's undeleted rows of CusCode: Fields of each, "|" between rows.
    Private Function Rows(ByVal Kind As String, ByVal CusCode As Integer, Optional ByVal Fields As String = "Amount,Remarks,RecIss", Optional ByVal Where As String = "isnull(De,'')<>'Y'") As String
        Dim E = Entries(Kind), L As New List(Of String)
        Using Con = Program.Connect(conset.TRANDB), R = New SqlCommand("select " & Fields & " from " & E(0) & " where EntryPoint='" & E(1) & "' and CusCode=" & CusCode & " and " & Where & " order by RecIssNo", Con).ExecuteReader()
            While R.Read
                L.Add(String.Join(",", Enumerable.Range(0, R.FieldCount).Select(Function(I) Trim(R(I).ToString()))))
            End While
        End Using
        Return String.Join("|", L)
    End Function

    <Theory, InlineData("FINE", 510), InlineData("ADD", 520), InlineData("INCENTIVE", 530)>
    Public Sub EntryShowsTheLedgerSavesAndPrintsTheReceipt(ByVal Kind As String, ByVal Code As Integer)
        Staff(1, Code & ":" & Kind & " ANAND", Code + 1 & ":" & Kind & " BALU")
        Dim E = Entries(Kind), Ledger = ""
        Ui.Messages.Clear()
        Ui.Run(Sub()
                   Dim F = Form(Kind)
                   Click(C(F, "CmdAdd")) : Press(C(F, "DtpTranDate"), Keys.Enter)
                   Pick(C(F, "CmbParty"), Kind & " ANAND") : Press(C(F, "CmbParty"), Keys.Enter)
                   Press(C(F, "TxtRemarks"), Keys.Enter)
                   Post(F, Kind & " ANAND", "150", "FIRST " & Kind)
                   Post(F, Kind & " BALU", "75", "SECOND " & Kind)
                   Pick(C(F, "CmbParty"), Kind & " ANAND") : Press(C(F, "CmbParty"), Keys.Enter)
                   Ledger = C(F, "Msf").Item(1, CInt(E(3))) & "/" & C(F, "TxtTotBal").Text
                   F.Close()
               End Sub)
        Assert.Equal("Invalid Amount", Ui.Messages(0))
        Assert.Contains("Do You Want Add Record", Ui.Messages)
        Assert.Equal("150.00,FIRST " & Kind & "," & E(2), Rows(Kind, Code))
        Assert.Equal("75.00,SECOND " & Kind & "," & E(2), Rows(Kind, Code + 1))
        Assert.Equal("150.00/" & If(E(2) = "I", "-", "") & "150.00", Ledger)
        Dim Slip = IO.File.ReadAllText("ISSPrint.txt")
        Assert.Contains(Kind & " BALU", Slip) : Assert.Contains("75.00", Slip) : Assert.Contains("SECOND " & Kind, Slip)
    End Sub
    <Theory, InlineData("FINE", 540, 94), InlineData("INCENTIVE", 550, 95)>
    Public Sub BulkEntryPostsOneAmountForEveryStaffOfTheDepartment(ByVal Kind As String, ByVal Code As Integer, ByVal Dept As Integer)
        Staff(Dept, Code & ":" & Kind & " CHANDRAN", Code + 1 & ":" & Kind & " DEVI")
        Ui.Messages.Clear()
        Ui.Run(Sub()
                   Dim F = Form(Kind)
                   Click(C(F, "CmdAdd"))
                   Press(C(F, "CboDepartment"), Keys.F1) : Pick(C(F, "CboDepartment"), "PAY DEPT " & Dept)
                   Answer("Yes") : Reply("")
                   Press(C(F, "CmbParty"), Keys.F3)
                   Answer("Yes") : Reply("40") : If Kind = "FINE" Then Reply("UNIFORM NOT WORN")
                   Press(C(F, "CmbParty"), Keys.F3)
                   F.Close()
               End Sub)
        Assert.Equal(If(Kind = "FINE", "Invalid Amount", "Invalid Incentive Amount"), Ui.Messages(1))
        Dim Remark = If(Kind = "FINE", "UNIFORM NOT WORN", "Bulk UpDate")
        Assert.Equal("40.00," & Remark & "," & Entries(Kind)(2), Rows(Kind, Code))
        Assert.Equal("40.00," & Remark & "," & Entries(Kind)(2), Rows(Kind, Code + 1))
    End Sub

    <Theory, InlineData("FINE", 560, "Reason Minimum 10 Letters"), InlineData("ADD", 570, "Reason Minimum 10 Letters"), InlineData("INCENTIVE", 580, "Invalid Reason")>
    Public Sub ListReprintsChangesAndSoftDeletesWithAReason(ByVal Kind As String, ByVal Code As Integer, ByVal NoReason As String)
        Staff(1, Code & ":" & Kind & " EASWARAN")
        Dim Name = Kind & " EASWARAN", Slip = "", Listed = -1
        Ui.Messages.Clear()
        Ui.Run(Sub()
                   Dim F = Form(Kind)
                   Post(F, Name, "90", "TO BE DELETED")
                   IO.File.Delete("ISSPrint.txt")
                   Click(C(F, "CmdView"))
                   Dim View As DataGridView = C(F, "DataView")
                   PickRow(View, "CusName", Name)
                   Ui.Dialogs.Enqueue(Sub(D) CType(D.Controls.Find("CmdYes", True)(0), Button).PerformClick())
                   Answer("Yes")
                   Press(View, Keys.D)
                   Slip = IO.File.ReadAllText("ISSPrint.txt")
                   If Kind = "INCENTIVE" Then Answer("Yes") : Reply("125") : Press(View, Keys.A) : PickRow(View, "CusName", Name)
                   Answer("Yes") : Reply("") : Press(View, Keys.Delete)
                   Answer("Yes") : Reply("WRONG PARTY CHOSEN") : Press(View, Keys.Delete)
                   Listed = View.Rows.Cast(Of DataGridViewRow).Count(Function(R) R.Cells("CusName").Value & "" = Name)
                   F.Close()
               End Sub)
        Assert.Contains(Name, Slip) : Assert.Contains("90.00", Slip)
        Assert.Contains(NoReason, Ui.Messages)
        Assert.Equal(0, Listed)
        Assert.Equal(If(Kind = "INCENTIVE", "125.00", "90.00") & ",WRONG PARTY CHOSEN,1", Rows(Kind, Code, "Amount,DelReason,DeStaff", "De='Y'"))
    End Sub

    <Theory, InlineData("FINE", 590, "FineTransREPORT"), InlineData("ADD", 600, "FineTransREPORT"), InlineData("INCENTIVE", 610, "StaffCommissionREPORT")>
    Public Sub LedgerReportPrintsExportsAndChangesBranchAndType(ByVal Kind As String, ByVal Code As Integer, ByVal Doc As String)
        Staff(1, Code & ":" & Kind & " GANESH")
        Dim Name = Kind & " GANESH", Shown = "", Out As String() = Nothing
        Ui.Messages.Clear()
        Ui.Run(Sub()
                   Dim F = Form(Kind)
                   Post(F, Name, "60", "LEDGER LINE")
                   Press(C(F, "CmbParty1"), Keys.F1) : Pick(C(F, "CmbParty1"), Name)
                   C(F, "ChkSummary").Checked = False
                   Click(C(F, "cmdSummary"))
                   Dim Grid = C(F, "MsfReport"), R = Row(Grid, "Remarks", "LEDGER LINE")
                   Shown = Grid.Item(1, "CusName") & "/" & Grid.Item(R, If(Kind = "FINE", "Payment", "Receipt")) & "/" & Grid.Item(Grid.Rows.Count - 1, "CusName")
                   Click(Grid)
                   Out = PrintAndExport(Grid)
                   conset.compcode = "ANNAI"
                   Try
                       C(F, "ChkSummary").Checked = True : Press(Grid, Keys.B)
                       C(F, "ChkSummary").Checked = False : Click(C(F, "cmdSummary"))
                       Grid.Row = Row(Grid, "Remarks", "LEDGER LINE") : Press(Grid, Keys.B)
                       Pick(C(F, "CboFind"), "HEAD OFFICE") : Answer("Yes") : Press(C(F, "CboFind"), Keys.Enter)
                       Grid.Row = Row(Grid, "Remarks", "LEDGER LINE") : Answer("Yes", "Yes") : Press(Grid, Keys.T)
                   Finally
                       conset.compcode = "KPAYR"
                   End Try
                   F.Close()
               End Sub)
        Assert.Equal(Name & "/60/GRAND TOTAL", Shown)
        Assert.Equal(Doc, Out(0)) : Assert.NotEqual("", Out(1))
        Assert.Equal({"Allow Branch Edit in With Out Summary Option", "Confirm Branch UpDate", "UpDate Success", "Confirm UpDate"}, Ui.Messages.Skip(Ui.Messages.Count - 6).Take(4))
        Assert.Equal("1,PB,Y,Type Change :", Rows(Kind, Code, "Branch,Flag,Edi,DelReason").Substring(0, 20))
    End Sub
End Class
