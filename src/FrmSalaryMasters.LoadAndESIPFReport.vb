' The form's load handler fills the branch, cash counter, project and staff combo boxes from
' active rows, selects the first entry of each, and reads the picture path and two salary
' thresholds from parameters. The ESI/PF button builds a two-part query from the From/To dates,
' the DA box and the staff and branch combos. The query returns one row per employee plus a TOTAL
' row per branch. It binds the result to MsfReport and paints the totals yellow. Closing the form
' shows the main form's picture again and clears VfrmSalary.
Imports System.Data.SqlClient
Partial Public Class FrmSalaryMasters
    Inherits System.Windows.Forms.Form

    Private Sub FrmSalaryMasters_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        MainForm.Picture1.Visible = True
        VfrmSalary = False
        MainForm.ViewSet()
    End Sub

    Private Sub FrmSalaryMasters_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = 1024 : Me.Height = 768
        ' Form-level key handling sees keystrokes before the focused control does.
        Me.KeyPreview = True
        SKTimer.Enabled = True
        ' The formatted string carries only the date, so the picker gets today with no time of
        ' day.
        DtpTranDate.Value = Now.ToString("dd/MMM/yyyy")
        StrToolTip.SetToolTip(CmdAdd, "New Entry")
        StrToolTip.SetToolTip(CmdPerfomance, "Entry Save")
        StrToolTip.SetToolTip(CmdESIPF, "Entry Edit")
        StrToolTip.SetToolTip(cmdSummary, "Entry Delete")
        StrToolTip.SetToolTip(CmdView, "Entry View")
        StrToolTip.SetToolTip(CmdExit, "Exit The Window")
        ' Lists only active branches that have an active cash counter on this Node_Id.
        CboBranch = FillComboBox(CboBranch, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' and branchcode in(select branchcode from cashcounter where node_id='" & Trim(Node_Id) & "' and isnull(active,'')<>'N')", MainCon, "")
        CboCashCounter = FillComboBox(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' and node_id='" & Trim(Node_Id) & "'", MainCon, "")
        cboProject = FillComboBox(cboProject, "select ProjectName Name,ProjectCode Code from Project where isnull(active,'')<>'N' Order By ProjectCode", MainCon, "")
        ' If a list is empty, a message is shown and loading carries on with the next combo.
        If cboProject.Items.Count > 0 Then
            cboProject.Text = cboProject.Items(0)
        Else
            MsgBox("Project Name Empty")
        End If
        If CboBranch.Items.Count > 0 Then
            CboBranch.Text = CboBranch.Items(0)
        Else
            MsgBox("Branch Name Empty")
            CboBranch.Focus()
        End If
        If CboCashCounter.Items.Count > 0 Then
            CboCashCounter.Text = CboCashCounter.Items(0)
        Else
            MsgBox("CashCounter Empty")
            CboCashCounter.Focus()
        End If
        TxtPictPath.Text = SKPARAMCONTROL("OPERPICTPATH", "PARAMTEXT")
        ' Val turns unreadable text into 0. Any zero or negative result falls back to 6400.
        BasicSalDefault = Val(SKPARAMCONTROL("BASICSALARYDEFAULT", "PARAMLONG"))
        If BasicSalDefault <= 0 Then BasicSalDefault = 6400

        ' Same rule as the basic salary: anything not above zero becomes 15000.
        ESIAMTALLOWVALUE = Val(SKPARAMCONTROL("ESIAMTALLOWVALUE", "PARAMLONG"))
        If ESIAMTALLOWVALUE <= 0 Then ESIAMTALLOWVALUE = 15000
        ' Skips operators flagged de = 'Y' or Retd = 'Y', sorted by name.
        cboStaff = FillComboBox1(cboStaff, "select OperName Name,Oper_Code Code from Operator where isnull(de,'')<>'Y'  and isnull(Retd,'')<>'Y' order by OperName", MainCon, "", 1)
        If cboStaff.Items.Count > 0 Then cboStaff.Text = cboStaff.Items(0)
    End Sub

    ''' <summary>
    ''' Does nothing but move focus to the From date.
    ''' </summary>
    Private Sub CmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAdd.Click
        DtpFrDate.Focus()
    End Sub

    ''' <summary>
    ''' Ctl is late-bound, so any control with a BackColor works. Pattern 1 paints it aqua and any
    ''' other value paints it white.
    ''' </summary>
    Public Sub BackColorSk(ByVal Ctl As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Ctl.backcolor = Color.Aqua
        Else
            Ctl.BackColor = Color.White
        End If
    End Sub
    Private Sub CmdESIPF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdESIPF.Click
        Dim da As SqlDataAdapter
        Dim ds As DataSet
        Dim SqlStr As String
        Dim Mrow, Mcol As Integer
        Dim Pstyle As C1.Win.C1FlexGrid.CellStyle
        ' StrPType picks the column layout below. Because it is set to "ESIPF" here, only the
        ' ESIPF branch of that If runs in this method.
        StrType = "ESIPF"
        MsfReport.Visible = True
        MsfReport1.Visible = False
        Msf.Visible = False
        StrPType = "ESIPF"
        Dim Ccon As New SqlConnection
        Ccon.ConnectionString = MainStr : Ccon.Open()
        ' In the detail half every row gets Sno 0 and the TOTAL half gets Sno 1, so "Order by
        ' Branch,Sno,Name" puts each branch's total after its employees.
        SqlStr = "Select Rno,Branch,(Select top 1 Branch from Branch where branchcode=D.Branch) BranchName,(select top 1 OperName from Operator where Oper_Code=D.Oper_Code) Name,"
        SqlStr = SqlStr & "CusCode,Designation,Basic Basic,BasicDA,HRA,Conveyance Convey,LeaveAmt [LeaveSal(-)],EMPLOYER_PF,"
        SqlStr = SqlStr & "EMPLOYER_ESI,EMPLOYEE_PF,EMPLOYERE_ESI,SALARY,DEDUCT,PAYMENT,PAID,Null Diff,BANK,CASH,CashBank,Oper_Code,DA,0 Sno from staffESIPF d "
        ' Both dates are matched as dd/MMM/yyyy text. Only employees whose SalaryMaster DA is at
        ' least TxtDA are kept, and an empty TxtDA gives 0.
        SqlStr = SqlStr & "where ISNULL(de,'')<>'Y' and FrDate='" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and ToDate='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(Oper_Code,0) in(select oper_code from SalaryMaster where isnull(Da,0)>=" & Val(TxtDA.Text) & " and isnull(de,'')<>'Y') "
        ' The code is read after the backtick in the combo text, e.g. "ABC`12": InStr gives 4 and
        ' Mid from 5 gives "12". With no backtick InStr is 0, Mid starts at 1, Val of the name is
        ' 0, and no staff filter is added.
        If Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1)) > 0 Then
            SqlStr = SqlStr & " and isnull(Oper_Code,0)=" & Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1))
        End If
        If Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1)) > 0 Then
            SqlStr = SqlStr & " and isnull(D.Branch,0)=" & Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1))
        End If
        ' The totals half repeats every filter of the detail half so each branch's sums match its
        ' listed rows.
        SqlStr = SqlStr & " union all Select 0 Rno,Branch,(Select top 1 Branch from Branch where branchcode=D.Branch) BranchName,'TOTAL' Name,"
        SqlStr = SqlStr & "Null CusCode,Null Designation,sum(Basic) Basic,sum(BasicDA)  BasicDA,sum(HRA),sum(Conveyance)  Convey,sum(LeaveAmt)  [LeaveSal(-)],sum(EMPLOYER_PF),"
        SqlStr = SqlStr & "sum(EMPLOYER_ESI),sum(EMPLOYEE_PF),sum(EMPLOYERE_ESI),sum(SALARY),sum(DEDUCT),sum(PAYMENT),sum(PAID),Null Diff,sum(BANK),sum(CASH),Null CashBank,Null Oper_Code,Null DA,1 Sno from staffESIPF d "
        SqlStr = SqlStr & "where ISNULL(de,'')<>'Y' and FrDate='" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and ToDate='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' " & " and isnull(Oper_Code,0) in(select oper_code from SalaryMaster where isnull(Da,0)>=" & Val(TxtDA.Text) & " and isnull(de,'')<>'Y') "
        If Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1)) > 0 Then
            SqlStr = SqlStr & " and isnull(Oper_Code,0)=" & Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1))
        End If
        If Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1)) > 0 Then
            SqlStr = SqlStr & " and isnull(D.Branch,0)=" & Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1))
        End If
        ' Grouping by Branch alone gives one TOTAL row per branch. BranchName comes from a per-row
        ' subquery on that grouped Branch.
        SqlStr = SqlStr & " group by Branch Order by Branch,Sno,Name"
        da = New SqlDataAdapter(SqlStr, Ccon)
        ' Finally closes the connection even when Fill throws. The exception still leaves the
        ' method, so the grid is not rebound.
        Try
            ds = New DataSet() : da.Fill(ds, "SKSALARYSReport" & Node_Id)
        Finally
            Ccon.Dispose()
        End Try
        With MsfReport
            .Visible = True
            .DataSource = Nothing
            .DataSource = ds.Tables("SKSALARYSReport" & Node_Id)
            If StrPType = "PERFOMANCE" Then
                .Cols(0).Width = 50 : .Cols(1).Visible = False : .Cols(2).Visible = False : .Cols(3).Visible = False : .Cols(4).Width = 250
                .Cols(5).Visible = False : .Cols(6).Visible = False : .Cols(7).Visible = False : .Cols(8).Width = 50
                .Cols(9).Width = 50 : .Cols(10).Width = 50 : .Cols(11).Width = 50 : .Cols(12).Width = 50 : .Cols(13).Width = 50
                .Cols(14).Width = 75 : .Cols(15).Width = 90 : .Cols(16).Width = 50 : .Cols(17).Width = 75 : .Cols(18).Width = 90
                .Cols(19).Width = 90 : .Cols(20).Visible = False : .Cols(21).Visible = False
            ElseIf StrPType = "ESIPF" Then
                ' Column 0 is the grid's fixed column, so data columns start at 1. This hides Rno,
                ' Branch, BranchName, CusCode, Designation, Basic, Diff, CashBank, Oper_Code, DA
                ' and Sno, and widens Name.
                .Cols(0).Width = 50 : .Cols(1).Visible = False : .Cols(2).Visible = False : .Cols(3).Visible = False : .Cols(4).Width = 250
                .Cols(5).Visible = False : .Cols(6).Visible = False : .Cols(7).Visible = False
                .Cols(20).Visible = False
                .Cols(23).Visible = False : .Cols(24).Visible = False : .Cols(25).Visible = False : .Cols(26).Visible = False
            Else
                .Cols(0).Width = 50 : .Cols(1).Visible = False : .Cols(2).Visible = False : .Cols(3).Visible = False : .Cols(4).Width = 250
                .Cols(5).Visible = False : .Cols(6).Visible = False : .Cols(7).Visible = False : .Cols(8).Visible = False
                .Cols(9).Visible = False : .Cols(10).Width = 100 : .Cols(11).Width = 85 : .Cols(11).Width = 85 : .Cols(12).Width = 85 : .Cols(13).Width = 100
                .Cols(14).Width = 100 : .Cols(15).Width = 100 : .Cols(17).Visible = False : .Cols(18).Visible = False : .Cols(19).Visible = False

            End If
            .Refresh()
            Pstyle = Nothing
            Pstyle = .Styles.Add("Yellow")
            Pstyle.BackColor = Color.Yellow
            ' Row 0 is the header. TOTAL rows (Sno 1) are painted yellow across every column, and
            ' other rows get their grid row number in column 0. Totals also take a row number,
            ' e.g. three employees show 1 to 3, their total sits on row 4, and the next branch's
            ' first employee shows 5.
            For Mrow = 1 To .Rows.Count - 1
                If Val(.Item(Mrow, "Sno") & "") = 1 Then
                    For Mcol = 0 To .Cols.Count - 1
                        .SetCellStyle(Mrow, Mcol, Pstyle)
                    Next
                Else : .Item(Mrow, 0) = Mrow
                End If
            Next
            .Focus()
        End With
    End Sub
    Private Sub Msf_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.Click
    End Sub
    ''' <summary>
    ''' Entering Msf switches it to whole-row selection and shows the key help for that grid.
    ''' </summary>
    Private Sub Msf_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.Enter
        Msf.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        LblHelp.Text = "[F4] EXCEL POSTING  [P] PRINT  [A] SELECT ALL  [R] REMOVE ALL  [SPACEBAR] SELECT/UNSELECT PARTICULAR RECORD [F3] UPDATE [L] ADJT LEAVE "
    End Sub
End Class
