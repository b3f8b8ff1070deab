' Sets up a salary report screen and builds one statutory deduction report from the staffESIPF
' table. On load, branch, cash counter, project and staff lists are filled for the current node,
' and the first entry of each is selected. The report click reads the date range, the DA threshold
' and the codes stored in the branch and staff lists. It queries employee rows plus one total row
' per branch, binds them to MsfReport, hides columns, highlights totals and numbers the other
' rows. Closing the form hands control back to MainForm.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Data.SqlClient
Imports System.Drawing.Graphics
Imports System.Drawing
Partial Public Class FrmSalaryReports
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set to 250, with TxtTop set to 50, during load only when the company code is SRRA2.
    ''' </summary>
    Public WithEvents TxtLeft As System.Windows.Forms.TextBox
    Public WithEvents Label15 As System.Windows.Forms.Label
    Public WithEvents Label16 As System.Windows.Forms.Label
    Public WithEvents TxtTop As System.Windows.Forms.TextBox
    Public WithEvents cmdReport As System.Windows.Forms.Button

    ''' <summary>
    ''' Runs on every activation, so the form returns to 1024 by 768 whenever it regains focus after
    ''' a resize.
    ''' </summary>
    Private Sub FrmSalaryReports_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Width = 1024
        Me.Height = 768
        Me.KeyPreview = True
    End Sub
    ''' <summary>
    ''' Shows MainForm's picture again and clears VfrmSalary before MainForm.ViewSet runs.
    ''' </summary>
    Private Sub FrmSalaryReports_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        MainForm.Picture1.Visible = True
        VfrmSalary = False
        MainForm.ViewSet()
    End Sub
    Private Sub FrmSalaryReports_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.Width = 1024
        Me.Height = 768
        Me.KeyPreview = True

        SKTimer.Enabled = True
        ' Under Option Strict Off the formatted text is converted back to a date, so the time part
        ' is dropped.
        DtpTranDate.Value = VB.Now.ToString("dd/MMM/yyyy")
        StrToolTip.SetToolTip(CmdAdd, "New Entry")
        StrToolTip.SetToolTip(CmdPerfomance, "Entry Save")
        StrToolTip.SetToolTip(CmdESIPF, "Entry Edit")
        StrToolTip.SetToolTip(cmdSummary, "Entry Delete")
        StrToolTip.SetToolTip(CmdView, "Entry View")
        StrToolTip.SetToolTip(CmdExit, "Exit The Window")

        If UCase(Trim(compcode)) = "SRRA2" Then
            TxtLeft.Text = "250"
            TxtTop.Text = "50"
        End If

        ' Only branches that have an active cash counter on this node are listed; Node_Id has its
        ' quotes doubled inside the SQL literal.
        CboBranch = FillComboBox(CboBranch, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' and branchcode in(select branchcode from cashcounter where node_id='" & Replace(Trim(Node_Id), "'", "''") & "' and isnull(active,'')<>'N')", MainCon, "")
        CboCashCounter = FillComboBox(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' and node_id='" & Replace(Trim(Node_Id), "'", "''") & "'", MainCon, "")
        cboProject = FillComboBox(cboProject, "select ProjectName Name,ProjectCode Code from Project where isnull(active,'')<>'N' Order By ProjectCode", MainCon, "")

        ' An empty project list only warns, but an empty branch or cash counter list exits the
        ' handler, so the picture path and staff list are never loaded.
        If cboProject.Items.Count > 0 Then
            cboProject.Text = cboProject.Items.Item(0)
        Else
            MsgBox("Project Name Empty")
        End If

        If CboBranch.Items.Count > 0 Then
            CboBranch.Text = CboBranch.Items.Item(0)
        Else
            MsgBox("Branch Name Empty")
            CboBranch.Focus()
            Exit Sub
        End If

        If CboCashCounter.Items.Count > 0 Then
            CboCashCounter.Text = CboCashCounter.Items.Item(0)
        Else
            MsgBox("CashCounter Empty")
            CboCashCounter.Focus()
            Exit Sub
        End If

        TxtPictPath.Text = SKPARAMCONTROL("OPERPICTPATH", "PARAMTEXT")
        ' Leaves out operators flagged in de or Retd, sorted by name.
        cboStaff = FillComboBox1(cboStaff, "select OperName Name,Oper_Code Code from Operator where isnull(de,'')<>'Y'  and isnull(Retd,'')<>'Y' order by OperName", MainCon, "", 1)
        If cboStaff.Items.Count > 0 Then
            cboStaff.Text = cboStaff.Items.Item(0)
        End If

    End Sub
    Private Sub CmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAdd.Click
        DtpFrDate.Focus()
    End Sub
    ''' <summary>
    ''' Ctl is late bound, so any object with a BackColor property works; Pattern 1 gives aqua and
    ''' any other value gives white.
    ''' </summary>
    Sub BackColorSk(ByVal Ctl As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Ctl.backcolor = System.Drawing.Color.Aqua
        Else
            Ctl.BackColor = System.Drawing.Color.White
        End If
    End Sub
    Private Sub CmdESIPF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdESIPF.Click
        Dim ConReport As SqlConnection
        Dim daReport As SqlDataAdapter
        Dim dsReport As DataSet
        Dim Sql As String


        ' StrPType is set to ESIPF here, so only the ESIPF branch of the column layout below runs
        ' in this handler.
        StrType = "ESIPF"
        MsfReport.Visible = True
        MsfReport1.Visible = False
        Msf.Visible = False

        StrPType = "ESIPF"

        ' The connection is opened on MainStr for this one fill and closed right after it.
        ConReport = New SqlConnection
        ConReport.ConnectionString = MainStr
        ConReport.Open()
        Sql = "Select Rno,Branch,(Select top 1 Branch from Branch where branchcode=D.Branch) BranchName,(select top 1 OperName from Operator where Oper_Code=D.Oper_Code) Name,"
        Sql = Sql & "CusCode,Designation,Basic Basic,BasicDA,HRA,Conveyance Convey,LeaveAmt [LeaveSal(-)],EMPLOYER_PF,"
        Sql = Sql & "EMPLOYER_ESI,EMPLOYEE_PF,EMPLOYERE_ESI,SALARY,DEDUCT,PAYMENT,PAID,Null Diff,BANK,CASH,CashBank,Oper_Code,DA,0 Sno from staffESIPF d "
        ' Dates must equal FrDate and ToDate exactly in dd/MMM/yyyy form; an empty TxtDA gives Val
        ' 0, which lets every DA of zero or more through.
        Sql = Sql & "where ISNULL(de,'')<>'Y' and FrDate='" & VB.Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and ToDate='" & VB.Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(Oper_Code,0) in(select oper_code from SalaryMaster where isnull(Da,0)>=" & Val(TxtDA.Text) & " and isnull(de,'')<>'Y') "
        ' The code is the text after the backtick, e.g. "MAIN`12" gives InStr 5, Mid from 6, Val
        ' 12; with no backtick InStr is 0, the whole name goes to Val, and a name starting with a
        ' letter yields 0, so no filter is added.
        If Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1)) > 0 Then
            Sql = Sql & " and isnull(Oper_Code,0)=" & Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1))
        End If
        If Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1)) > 0 Then
            Sql = Sql & " and isnull(D.Branch,0)=" & Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1))
        End If
        ' The totals half repeats every filter of the detail half, so each branch total sums
        ' exactly the rows shown above it; it is marked Rno 0, Name TOTAL and Sno 1.
        Sql = Sql & " union all Select 0 Rno,Branch,(Select top 1 Branch from Branch where branchcode=D.Branch) BranchName,'TOTAL' Name,"
        Sql = Sql & "Null CusCode,Null Designation,sum(Basic) Basic,sum(BasicDA)  BasicDA,sum(HRA),sum(Conveyance)  Convey,sum(LeaveAmt)  [LeaveSal(-)],sum(EMPLOYER_PF),"
        Sql = Sql & "sum(EMPLOYER_ESI),sum(EMPLOYEE_PF),sum(EMPLOYERE_ESI),sum(SALARY),sum(DEDUCT),sum(PAYMENT),sum(PAID),Null Diff,sum(BANK),sum(CASH),Null CashBank,Null Oper_Code,Null DA,1 Sno from staffESIPF d "
        Sql = Sql & "where ISNULL(de,'')<>'Y' and FrDate='" & VB.Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and ToDate='" & VB.Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(Oper_Code,0) in(select oper_code from SalaryMaster where isnull(Da,0)>=" & Val(TxtDA.Text) & " and isnull(de,'')<>'Y') "
        If Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1)) > 0 Then
            Sql = Sql & " and isnull(Oper_Code,0)=" & Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1))
        End If
        If Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1)) > 0 Then
            Sql = Sql & " and isnull(D.Branch,0)=" & Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1))
        End If
        ' Detail rows carry Sno 0, so sorting by Branch then Sno puts each branch total after that
        ' branch's employees.
        Sql = Sql & " group by Branch Order by Branch,Sno,Name"

        daReport = New SqlDataAdapter(Sql, ConReport)
        dsReport = New DataSet
        ' The table name includes Node_Id, and the same name is used to read it back below.
        daReport.Fill(dsReport, "SKSALARYSReport" & Node_Id)
        ConReport.Close()

        With MsfReport
            .Visible = True
            ' Clearing the DataSource first drops the previous binding before the new table is
            ' attached.
            .DataSource = Nothing
            .DataSource = dsReport.Tables("SKSALARYSReport" & Node_Id)
            If StrPType = "PERFOMANCE" Then
                .Cols(0).Width = 50
                .Cols(1).Visible = False
                .Cols(2).Visible = False
                .Cols(3).Visible = False
                .Cols(4).Width = 250
                .Cols(5).Visible = False
                .Cols(6).Visible = False
                .Cols(7).Visible = False
                .Cols(8).Width = 50
                .Cols(9).Width = 50
                .Cols(10).Width = 50
                .Cols(11).Width = 50
                .Cols(12).Width = 50
                .Cols(13).Width = 50
                .Cols(14).Width = 75
                .Cols(15).Width = 90
                .Cols(16).Width = 50
                .Cols(17).Width = 75
                .Cols(18).Width = 90
                .Cols(19).Width = 90
                .Cols(20).Visible = False
                .Cols(21).Visible = False
            ElseIf StrPType = "ESIPF" Then
                ' Column 0 holds the row numbers written below, so the query fields start at
                ' column 1; column 4 is Name, and 20 and 23 to 26 are Diff, CashBank, Oper_Code,
                ' DA and Sno.
                .Cols(0).Width = 50
                .Cols(1).Visible = False
                .Cols(2).Visible = False
                .Cols(3).Visible = False
                .Cols(4).Width = 250
                .Cols(5).Visible = False
                .Cols(6).Visible = False
                .Cols(7).Visible = False

                .Cols(20).Visible = False
                .Cols(23).Visible = False
                .Cols(24).Visible = False
                .Cols(25).Visible = False
                .Cols(26).Visible = False
            Else
                .Cols(0).Width = 50
                .Cols(1).Visible = False
                .Cols(2).Visible = False
                .Cols(3).Visible = False
                .Cols(4).Width = 250
                .Cols(5).Visible = False
                .Cols(6).Visible = False
                .Cols(7).Visible = False
                .Cols(8).Visible = False
                .Cols(9).Visible = False
                .Cols(10).Width = 100
                .Cols(11).Width = 85
                .Cols(11).Width = 85
                .Cols(12).Width = 85
                .Cols(13).Width = 100
                .Cols(14).Width = 100
                .Cols(15).Width = 100

                .Cols(17).Visible = False
                .Cols(18).Visible = False
                .Cols(19).Visible = False
            End If
            .Refresh()

            Dim Sty As C1.Win.C1FlexGrid.CellStyle
            Dim I As Integer
            Dim J As Integer
            Sty = Nothing
            Sty = .Styles.Add("Yellow")
            Sty.BackColor = Color.Yellow
            ' Row 0 is the header. Rows with Sno 1 are painted yellow across every column; other
            ' rows get their grid row index. With two employees per branch, rows 1 and 2 read 1
            ' and 2, row 3 is a total, and the next branch starts at 4.
            For I = 1 To .Rows.Count - 1
                If Val(.Item(I, "Sno") & "") = 1 Then
                    For J = 0 To .Cols.Count - 1
                        .SetCellStyle(I, J, Sty)
                    Next
                Else
                    .Item(I, 0) = I
                End If
            Next
            .Focus()
        End With
    End Sub
    Private Sub Msf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Msf.Click

    End Sub

End Class
