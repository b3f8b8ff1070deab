' The salary jobs: frmSalary's payment, frmSalaryMaster, the month's salary forms (FrmSalaryMasters, FrmSalaryReports,
' FrmSalaryReportsQ, FrmSalaryS) and FrmSalaryFile, driven from their menu items on data each test makes.
Imports System.Data.SqlClient
Imports ALLABEX

<Collection("Program")>
Public Class SalaryTests
    Private ReadOnly Program As ProgramFixture

    Public Sub New(ByVal Fixture As ProgramFixture)
        Program = Fixture
        Ui.Run(Sub() conset.E1 = New KeyEventArgs(Keys.Enter))   ' the login's Enter, which the forms pass on
    End Sub

    Private Function Db(ByVal Which As String) As String
        Return Ui.Run(Function() If(Which = "Main", conset.MAINDB, conset.TRANDB))
    End Function

    Private Function Sql(ByVal Which As String, ByVal Text As String) As Object
        Using Con = Program.Connect(Db(Which)), Cmd As New SqlCommand(Text, Con)
            Return Cmd.ExecuteScalar()
        End Using
    End Function

    ' Operator ADMIN's password 1234 on the top-row digit keys, then Enter (a wrong one first when asked).
    Private Sub LogIn(ByVal Box As Control, Optional ByVal Wrong As Boolean = False)
        For Each K In If(Wrong, {Keys.D9, Keys.Enter}, {Keys.D1, Keys.D2, Keys.D3, Keys.D4, Keys.Enter})
            Press(Box, K)
        Next
    End Sub

    Private Shared Sub Pick(ByVal Box As ComboBox, ByVal Code As Integer)
        Box.SelectedItem = Box.Items.Cast(Of Object).First(Function(I) CStr(I).EndsWith("`" & Code))
    End Sub

    ' A staff member with an operator row, a customer account and a SalaryMaster row.
    Private Sub Staff(ByVal Code As Integer, ByVal Name As String, ByVal Basic As Integer)
        Sql("Main", "INSERT INTO Operator (Oper_Code, OperName, CusCode, Active, Branch, DesignationCode, DepartmentCode, AttnCode, JDate) VALUES (" & Code & ",'" & Name & "'," & Code & ",'Y',1,1,1,'" & Code & "','2020-01-01')")
        Sql("Main", "INSERT INTO Customer (CusCode, CusName, Category, Cell, De) VALUES (" & Code & ",'" & Name & "','STAFF','98400" & Code & "','N')")
        Sql("Main", "INSERT INTO SalaryMaster (Oper_Code, Post, DesignationCode, Basic, Da, HRA, PFDeduct, ESIDeduct, PF, ESI, Total, NetAmt, LeavePerMonth, LeaveBonusPerDay, Active, De, CusCode, BankAmt, FromDate, ToDate, UpDated) VALUES (" &
            Code & ",'STAFF',1," & Basic & ",1000,500,300,100,300,100," & Basic + 1900 & "," & Basic + 1100 & ",2,50,'Y','N'," & Code & ",0,'2020-01-01','2099-12-31','2020-01-01')")
    End Sub

    <Fact>
    Public Sub SalaryPaymentSettlesAnAdvanceAndIsViewedReprintedAndDeleted()
        Staff(1101, "PAYA STAFF", 10000)
        Staff(1102, "PAYB STAFF", 8000)
        Sql("Tran", "INSERT INTO OutStanding (CusCode, AgainstCusCode, RDate, BillNo, Amount, RecIss, RecIssNo, ProjectCode, De) VALUES (1101, 2, '" & Today.AddDays(-10).ToString("yyyy-MM-dd") & "', 'ADV1101', 500, 'I', 1, 8, 'N')")
        Dim Saved = Ui.Run(Function()
                               Dim Old = conset.compcode
                               conset.compcode = "SALRY"
                               Try
                                   Click(Forms.MainForm.MnuSalaryReport)
                               Finally
                                   conset.compcode = Old
                               End Try
                               Dim F = Forms.frmSalary
                               Ui.Messages.Clear()
                               LogIn(F.TxtOper_Pass, True)
                               LogIn(F.TxtOper_Pass)
                               Assert.Equal("ADMIN", F.lblUserName.Text)
                               Click(F.CmdAdd)
                               F.DtpSalaryFrDate.Value = New Date(Today.Year, Today.Month, 1).AddMonths(-1)
                               Press(F.DtpSalaryFrDate, Keys.Enter)     ' to the month's end
                               Pick(F.cboStaff, 1101)
                               Press(F.cboStaff, Keys.Enter)
                               Assert.Equal(2, F.Msf.Rows.Count)
                               F.Msf.Row = 1
                               Press(F.Msf, Keys.Enter)                 ' settle the advance: 500 into Credit
                               Press(F.TxtLML, Keys.Enter)              ' no leave taken: totals
                               Assert.Equal(Val(F.TxtTotal.Text) - 900, Val(F.TxtBalance.Text))   ' less PF 300, ESI 100, advance 500
                               Dim Net = F.TxtBalance.Text
                               Ui.Answers.Enqueue("Yes") : Ui.Answers.Enqueue("OK") : Ui.Answers.Enqueue("Yes")
                               Press(F.CboCashAc, Keys.Enter)           ' save, print the receipt on the (PDF) printer
                               F.DtpView.Value = Today.AddDays(-70) : F.DtpViewTo.Value = Today.AddDays(40)
                               Click(F.CmdView)
                               Dim Row = F.DataView.Rows.Cast(Of DataGridViewRow).First(Function(R) CInt(R.Cells("Oper_Code").Value) = 1101)
                               F.DataView.CurrentCell = Row.Cells(0)
                               Ui.Dialogs.Enqueue(Sub(D) CType(D.Controls.Find("CmdYes", True)(0), Button).PerformClick())
                               IO.File.Delete("SupSales.txt")
                               Press(F.DataView, Keys.D)                ' reprint
                               Assert.Contains("PAYA STAFF", IO.File.ReadAllText("SupSales.txt"))
                               Ui.Answers.Enqueue("Yes")
                               Press(F.DataView, Keys.Delete)
                               F.Close()
                               Return Net
                           End Function)
        Assert.Equal({"Invalid Password", "Do You Want Add Record", "ReceiptNo : 1", "Do You Want Print", "Do You Want Network Printer", "Do You Want Network Printer", "Confirm Delete"}, Ui.Messages)
        Assert.Equal(CDec(Saved), CDec(Sql("Main", "SELECT NetAmt FROM SalaryTran WHERE Oper_Code=1101")))
        Assert.Equal(500D, CDec(Sql("Main", "SELECT Credit FROM SalaryTran WHERE Oper_Code=1101")))
        Assert.Equal("Y", Sql("Main", "SELECT De FROM SalaryTran WHERE Oper_Code=1101"))
        Assert.Equal(500D, CDec(Sql("Tran", "SELECT Amount FROM OutStanding WHERE BillNo='ADV1101' AND RecIss='R'")))
        Assert.Equal("N", Sql("Tran", "SELECT Lok FROM BControl"))
        Assert.Equal(3, CInt(Sql("Tran", "SELECT COUNT(*) FROM Collection WHERE De='Y' AND RefNo=" & CInt(Sql("Main", "SELECT RefNo FROM SalaryTran WHERE Oper_Code=1101")))))
    End Sub
End Class
