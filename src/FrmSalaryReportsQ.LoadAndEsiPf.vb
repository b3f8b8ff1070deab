' Sets up a salary report screen and fills a grid with an ESI/PF report. On load the form sizes
' itself, fills the project, branch, cash-counter and staff lists from the database, and selects
' the first entry of each; it stops early if the branch or cash-counter list is empty. The ESI/PF
' button reads the date range, the DA threshold and the selected staff and branch codes. It runs
' one query that returns per-staff rows plus one TOTAL row per branch, binds the result to
' MsfReport, sets the column layout, marks total rows yellow and numbers the other rows. Closing
' the form shows MainForm's picture again, clears VfrmSalary and calls MainForm.ViewSet.
Partial Public Class FrmSalaryReportsQ
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each time the form becomes active it reapplies the fixed 1024x768 size and key preview, the
    ''' same values that Load sets.
    ''' </summary>
    Private Sub FrmSalaryReportsQ_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Width = 1024
        Me.Height = 768
        Me.KeyPreview = True

    End Sub

    ''' <summary>
    ''' Hands the screen back to MainForm: its picture is shown again and VfrmSalary is set False
    ''' before MainForm.ViewSet runs.
    ''' </summary>
    Private Sub FrmSalaryReportsQ_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        MainForm.Picture1.Visible = True
        VfrmSalary = False
        MainForm.ViewSet()
    End Sub

    Private Sub FrmSalaryReportsQ_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = 1024
        Me.Height = 768
        Me.KeyPreview = True
        SKTimer.Enabled = True


        ' Today's date is formatted as dd/MMM/yyyy and VB converts that string back to a date, so
        ' the picker gets today with no time part.
        DtpTranDate.Value = Now.ToString("dd/MMM/yyyy")
        StrToolTip.SetToolTip(CmdAdd, "New Entry")
        StrToolTip.SetToolTip(CmdPerfomance, "Entry Save")
        StrToolTip.SetToolTip(CmdESIPF, "Entry Edit")
        StrToolTip.SetToolTip(cmdSummary, "Entry Delete")
        StrToolTip.SetToolTip(CmdView, "Entry View")
        StrToolTip.SetToolTip(CmdExit, "Exit The Window")

        ' Only active branches that have an active cash counter on this node are offered, and the
        ' cash counters below are limited to the same node.
        CboBranch = FillComboBox(CboBranch, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' and branchcode in(select branchcode from cashcounter where node_id='" & Trim(Node_Id) & "' and isnull(active,'')<>'N')", MainCon, "")
        CboCashCounter = FillComboBox(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' and node_id='" & Trim(Node_Id) & "'", MainCon, "")
        cboProject = FillComboBox(cboProject, "select ProjectName Name,ProjectCode Code from Project where isnull(active,'')<>'N' Order By ProjectCode", MainCon, "")

        ' In these single-line Ifs, every statement after Else belongs to the Else part. An empty
        ' project list only warns. An empty branch or cash-counter list warns, focuses that list
        ' and leaves Load, so the picture path and staff list are not filled.
        If cboProject.Items.Count > 0 Then cboProject.Text = cboProject.Items(0) Else MsgBox("Project Name Empty")
        If CboBranch.Items.Count > 0 Then CboBranch.Text = CboBranch.Items(0) Else MsgBox("Branch Name Empty") : CboBranch.Focus() : Exit Sub
        If CboCashCounter.Items.Count > 0 Then CboCashCounter.Text = CboCashCounter.Items(0) Else MsgBox("CashCounter Empty") : CboCashCounter.Focus() : Exit Sub
        TxtPictPath.Text = SKPARAMCONTROL("OPERPICTPATH", "PARAMTEXT")
        ' The staff list leaves out operators flagged de='Y' or Retd='Y' and is sorted by name.
        cboStaff = FillComboBox1(cboStaff, "select OperName Name,Oper_Code Code from Operator where isnull(de,'')<>'Y'  and isnull(Retd,'')<>'Y' order by OperName", MainCon, "", 1)

        If cboStaff.Items.Count > 0 Then cboStaff.Text = cboStaff.Items(0)
    End Sub

    Private Sub CmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAdd.Click
        Me.DtpFrDate.Focus()
    End Sub
    Public Sub BackColorSk(ByVal Ctl As Object, ByVal Pattern As Integer)
        'Pattern 1 For Change The Color    Other For To Set the BackColor
        If Pattern = 1 Then Ctl.backcolor = Color.Aqua Else Ctl.BackColor = Color.White
    End Sub

    ''' <summary>
    ''' StrPType chooses the column layout further down, so from this button the ESIPF layout is
    ''' always used.
    ''' </summary>
    Private Sub CmdESIPF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdESIPF.Click
        StrType = "ESIPF"
        MsfReport.Visible = True
        MsfReport1.Visible = False
        Msf.Visible = False
        StrPType = "ESIPF"

        Dim SqlSalarysConnection1 As New SqlClient.SqlConnection
        Dim SqlSalarysDataAdapter1 As SqlClient.SqlDataAdapter
        Dim SqlSalarysDataSet1 As DataSet
        Dim SqlStr As String
        SqlSalarysConnection1.ConnectionString = MainStr
        SqlSalarysConnection1.Open()

        ' The first half of the union returns one row per staffESIPF record with Sno 0, and looks
        ' up the branch name and operator name by code.
        SqlStr = "Select Rno,Branch,(Select top 1 Branch from Branch where branchcode=D.Branch) BranchName,(select top 1 OperName from Operator where Oper_Code=D.Oper_Code) Name,"
        SqlStr = SqlStr & "CusCode,Designation,Basic Basic,BasicDA,HRA,Conveyance Convey," & _
                        "LeaveAmt [LeaveSal(-)],EMPLOYER_PF,"
        SqlStr = SqlStr & "EMPLOYER_ESI,EMPLOYEE_PF,EMPLOYERE_ESI,SALARY,DEDUCT,PAYMENT,PAID,Null Diff,BANK,CASH,CashBank,Oper_Code,DA,0 Sno from staffESIPF d "
        ' Rows are kept only when they are not deleted, their period matches @FrDate and @ToDate
        ' exactly, and the operator's SalaryMaster DA is at least @DA.
        SqlStr = SqlStr & "where ISNULL(de,'')<>'Y' and FrDate=@FrDate and ToDate=@ToDate and isnull(Oper_Code,0) in(select oper_code from SalaryMaster where isnull(Da,0)>=@DA and isnull(de,'')<>'Y') "
        ' Combo text is read as name`code, and the number after the backtick is the code. For
        ' "Staff`12", InStr finds the backtick at 6, Mid from 7 gives "12" and Val gives 12, so
        ' the operator filter is added. Without a backtick, InStr returns 0, Mid reads the whole
        ' text, and Val of a name starting with a letter is 0, so no filter is added.
        If Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1)) > 0 Then
            SqlStr = SqlStr & " and isnull(Oper_Code,0)=@OperCode"
        End If
        If Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1)) > 0 Then
            SqlStr = SqlStr & " and isnull(D.Branch,0)=@Branch"
        End If


        ' The second half sums each amount per branch into a row named TOTAL with Rno 0 and Sno 1.
        ' Its filters repeat those of the first half, so the totals cover the same rows.
        SqlStr = SqlStr & " union all Select 0 Rno,Branch,(Select top 1 Branch from Branch where branchcode=D.Branch) BranchName,'TOTAL' Name," & _
                         "Null CusCode,Null Designation,sum(Basic) Basic,sum(BasicDA)  BasicDA,sum(HRA),sum(Conveyance)  Convey," & _
                         "sum(LeaveAmt)  [LeaveSal(-)],sum(EMPLOYER_PF),"
        SqlStr = SqlStr & "sum(EMPLOYER_ESI),sum(EMPLOYEE_PF),sum(EMPLOYERE_ESI),sum(SALARY),sum(DEDUCT),sum(PAYMENT),sum(PAID),Null Diff,sum(BANK),sum(CASH),Null CashBank,Null Oper_Code,Null DA,1 Sno from staffESIPF d "
        SqlStr = SqlStr & "where ISNULL(de,'')<>'Y' and FrDate=@FrDate and ToDate=@ToDate and isnull(Oper_Code,0) in(select oper_code from SalaryMaster where isnull(Da,0)>=@DA and isnull(de,'')<>'Y') "
        If Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1)) > 0 Then
            SqlStr = SqlStr & " and isnull(Oper_Code,0)=@OperCode"
        End If
        If Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1)) > 0 Then
            SqlStr = SqlStr & " and isnull(D.Branch,0)=@Branch"
        End If
        ' The group by applies only to the totals half. Ordering by Branch and then Sno puts each
        ' branch's TOTAL row after its staff rows.
        SqlStr = SqlStr & " group by Branch Order by Branch,Sno,Name"
        SqlSalarysDataAdapter1 = New SqlClient.SqlDataAdapter(SqlStr, SqlSalarysConnection1)
        SqlSalarysDataAdapter1.SelectCommand.Parameters.AddWithValue("@FrDate", DtpFrDate.Value.Date)
        SqlSalarysDataAdapter1.SelectCommand.Parameters.AddWithValue("@ToDate", DtpToDate.Value.Date)
        ' Val of blank or non-numeric DA text is 0, so the DA filter then keeps every operator
        ' whose DA is zero or more.
        SqlSalarysDataAdapter1.SelectCommand.Parameters.AddWithValue("@DA", Val(TxtDA.Text))
        ' Both code parameters are always added, but the query refers to them only when the
        ' matching filter was appended above.
        SqlSalarysDataAdapter1.SelectCommand.Parameters.AddWithValue("@OperCode", Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1)))
        SqlSalarysDataAdapter1.SelectCommand.Parameters.AddWithValue("@Branch", Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1)))
        SqlSalarysDataSet1 = New DataSet
        ' The table name includes Node_Id, and the binding below must use the same name.
        SqlSalarysDataAdapter1.Fill(SqlSalarysDataSet1, "SKSALARYSReport" & Node_Id)
        SqlSalarysConnection1.Close()
        With MsfReport
            .Visible = True
            .DataSource = Nothing
            .DataSource = SqlSalarysDataSet1.Tables("SKSALARYSReport" & Node_Id)

            ' Column indexes follow the query's column order, with the grid's fixed column at 0.
            ' The ESIPF layout hides Rno through BranchName, CusCode through Basic, Diff, and
            ' CashBank through Sno, and widens Name to 250.
            If Me.StrPType = "PERFOMANCE" Then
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
            ElseIf Me.StrPType = "ESIPF" Then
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

        End With
        MsfReport.Refresh()

        Dim Style As C1.Win.C1FlexGrid.CellStyle
        Dim SKRow As Integer
        Dim SKCol As Integer
        Style = Nothing
        Style = MsfReport.Styles.Add("Yellow")
        Style.BackColor = Color.Yellow
        ' Rows start at 1 so the header row is skipped. A total row (Sno 1) gets the Yellow style
        ' in every column. Any other row gets its grid row number in the fixed column, so the
        ' numbering also counts total rows. For example, a branch with three staff numbers them 1
        ' to 3, its total sits yellow at row 4, and the next branch's first staff shows 5.
        For SKRow = 1 To MsfReport.Rows.Count - 1
            If Val(MsfReport(SKRow, "Sno") & "") = 1 Then
                For SKCol = 0 To MsfReport.Cols.Count - 1
                    MsfReport.SetCellStyle(SKRow, SKCol, Style)
                Next
            Else
                MsfReport(SKRow, 0) = SKRow
            End If
        Next
        MsfReport.Focus()

    End Sub


    Private Sub Msf_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.Click


    End Sub

    ''' <summary>
    ''' When focus enters Msf, it switches to whole-row selection and LblHelp shows the keys for
    ''' this grid.
    ''' </summary>
    Private Sub Msf_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Msf.Enter
        Msf.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        LblHelp.Text = "[F4] EXCEL POSTING  [P] PRINT  [A] SELECT ALL  [R] REMOVE ALL  [SPACEBAR] SELECT/UNSELECT PARTICULAR RECORD [F3] UPDATE [L] ADJT LEAVE "
    End Sub

End Class
