' Windows form that prepares salary lookups and shows an ESI/PF salary report for a chosen date
' range. On load it fills the branch, cash counter, project and staff combo boxes from MainCon,
' limiting branches and counters to the current Node_Id, and reads parameter defaults into shared
' variables. The ESI/PF button builds one SQL text of per-staff rows plus a per-branch total row,
' fills a DataSet over its own connection, binds it to MsfReport, then hides columns and
' highlights the totals. Staff and branch filters come from the code after a backtick in each
' combo's text. Closing the form re-shows the main form's picture and clears VfrmSalaryS.
Partial Public Class FrmSalaryS
    Inherits System.Windows.Forms.Form

    Public WithEvents CmdConsultant As System.Windows.Forms.Button
    Public WithEvents CmdPFSummary As System.Windows.Forms.Button
    Public WithEvents cmdMaster As System.Windows.Forms.Button
    Public WithEvents cmdProTax As System.Windows.Forms.Button

    ''' <summary>
    ''' Size and key preview are set again on every activation, so the window returns to 1024x768
    ''' each time it regains focus.
    ''' </summary>
    Private Sub FrmSalaryS_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Width = 1024
        Me.Height = 768
        Me.KeyPreview = True
    End Sub

    ''' <summary>
    ''' Hands the screen back to the main form: its picture is shown again, the open-form flag
    ''' VfrmSalaryS is cleared, and ViewSet is called after both changes.
    ''' </summary>
    Private Sub FrmSalaryS_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        MainForm.Picture1.Visible = True
        VfrmSalaryS = False
        MainForm.ViewSet()
    End Sub

    Private Sub FrmSalaryS_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = 1024
        Me.Height = 768
        Me.KeyPreview = True
        ' Size and KeyPreview repeat the Activated handler, so the first display already has the
        ' right layout before any activation.
        SKTimer.Enabled = True
        ' A formatted date string is assigned to Value and converted back to a date, so the time
        ' part is dropped.
        DtpTranDate.Value = (Now.ToString("dd/MMM/yyyy"))
        StrToolTip.SetToolTip(CmdAdd, "New Entry")
        StrToolTip.SetToolTip(CmdPerfomance, "Entry Save")
        StrToolTip.SetToolTip(CmdESIPF, "Entry Edit")
        StrToolTip.SetToolTip(cmdSummary, "Entry Delete")
        StrToolTip.SetToolTip(CmdView, "Entry View")
        StrToolTip.SetToolTip(CmdExit, "Exit The Window")

        ' Only the branch that owns this node's active cash counter is listed.
        CboBranch = FillComboBox(CboBranch, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' and branchcode in(select branchcode from cashcounter where node_id='" & Trim(Node_Id) & "' and isnull(active,'')<>'N')", MainCon, "")
        ' Cash counters follow the same Node_Id and active-flag rule as branches, so both lists
        ' describe this node only.
        CboCashCounter = FillComboBox(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' and node_id='" & Trim(Node_Id) & "'", MainCon, "")
        cboProject = FillComboBox(cboProject, "select ProjectName Name,ProjectCode Code from Project where isnull(active,'')<>'N' Order By ProjectCode", MainCon, "")
        ' Each combo defaults to its first item; an empty list only shows a message and the load
        ' goes on, leaving that combo blank.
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
        ' Database parameters are read by name and column through SKPARAMCONTROL.
        TxtPictPath.Text = SKPARAMCONTROL("OPERPICTPATH", "PARAMTEXT")

        ' Val gives 0 for a missing or non-numeric parameter, so any value of zero or below falls
        ' back to the built-in default.
        BasicSalDefault = Val(SKPARAMCONTROL("BASICSALARYDEFAULT", "PARAMLONG"))
        If BasicSalDefault <= 0 Then
            BasicSalDefault = 6400
        End If
        ' Same rule as BasicSalDefault: a missing or non-positive parameter falls back to 15000.
        ESIAMTALLOWVALUE = Val(SKPARAMCONTROL("ESIAMTALLOWVALUE", "PARAMLONG"))
        If ESIAMTALLOWVALUE <= 0 Then
            ESIAMTALLOWVALUE = 15000
        End If
        ' Rows flagged de='Y' or Retd='Y' are left out of the staff list.
        cboStaff = FillComboBox1(cboStaff, "select OperName Name,Oper_Code Code from Operator where isnull(de,'')<>'Y'  and isnull(Retd,'')<>'Y' order by OperName", MainCon, "", 1)
        If cboStaff.Items.Count > 0 Then
            cboStaff.Text = cboStaff.Items(0)
        End If
    End Sub

    ''' <summary>
    ''' The New button only moves focus to the from-date picker.
    ''' </summary>
    Private Sub CmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAdd.Click
        DtpFrDate.Focus()
    End Sub

    ''' <summary>
    ''' Ctl is late-bound, so any object with a BackColor property works. Pattern 1 gives Aqua; any
    ''' other value gives White.
    ''' </summary>
    Public Sub BackColorSk(ByVal Ctl As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Ctl.backcolor = Color.Aqua
        Else
            Ctl.BackColor = Color.White
        End If
    End Sub

    ''' <summary>
    ''' StrType and StrPType are shared state set before the query runs. StrPType selects the column
    ''' layout further down, and only MsfReport stays visible.
    ''' </summary>
    Private Sub CmdESIPF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdESIPF.Click
        StrType = "ESIPF" : MsfReport.Visible = True : MsfReport1.Visible = False : Msf.Visible = False
        StrPType = "ESIPF"
        Dim AdvCon As SqlClient.SqlConnection
        AdvCon = New SqlClient.SqlConnection
        AdvCon.ConnectionString = MainStr
        AdvCon.Open()
        Dim AdpAdvance As SqlClient.SqlDataAdapter
        Dim DtsAdvance As DataSet
        Dim StrSql As String
        ' The first SELECT returns one row per staff member with Sno 0. Its branch, department,
        ' name and performance columns are looked up with TOP 1 subqueries, so a missing match
        ' gives NULL.
        StrSql = "Select Rno,Branch,(Select top 1 Branch from Branch where branchcode=D.Branch) BranchName,(select top 1 Department from Department where DepartmentCode=D.DepartmentCode) Department,(select top 1 OperName from Operator where Oper_Code=D.Oper_Code) Name,"
        StrSql = StrSql & "CusCode,Designation,(select top 1 NoP from StaffPerfomance where oper_code=D.Oper_Code and todate=D.ToDate and isnull(de,'')<>'Y') Working,Basic Basic,BasicDA,BasicO Basics,DAO DA,HRA,isnull(BasicO,0)+isnull(DAO,0)+isnull(HRA,0) NetAmount,ExSalAmt HolidayWages,Conveyance Convey,(select top 1 isnull(AdjtM,0) from Staffperfomance where oper_code=D.Oper_Code and todate=D.ToDate and isnull(de,'')<>'Y') Leave,LeaveAmt [LeaveSal(-)],EMPLOYER_PF,"
        StrSql = StrSql & "EMPLOYER_ESI,EMPLOYEE_PF,EMPLOYERE_ESI,SALARY,DEDUCT,AdjAdvance,(isnull(BataAmt,0)*-1)+isnull(LDeductAmt,0) Deduction,isnull(ProTax,0) ProfessionalTax,PAYMENT,PAID,Null Diff,BANK,CASH,CashBank,Oper_Code,DA,0 Sno from staffESIPF d "
        ' Dates go into the SQL as dd/MMM/yyyy text and must match FrDate and ToDate exactly. Only
        ' staff whose SalaryMaster DA is above TxtDA are listed, so an empty TxtDA gives Val 0 and
        ' means DA above zero.
        StrSql = StrSql & "where ISNULL(de,'')<>'Y' and FrDate='" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and ToDate='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' " & _
            "and isnull(Oper_Code,0) in(select oper_code from SalaryMaster where isnull(Da,0)>" & Val(TxtDA.Text) & " and isnull(de,'')<>'Y') "
        ' The code is the text after the backtick. For "Main Branch`3", Val("3") adds Branch=3.
        ' With no backtick InStr returns 0, Mid starts at 1, and Val of a plain name is 0, so no
        ' filter is added.
        If Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1)) > 0 Then StrSql = StrSql & " and isnull(Oper_Code,0)=" & Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1))
        If Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1)) > 0 Then StrSql = StrSql & " and isnull(D.Branch,0)=" & Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1))

        ' The second SELECT keeps the same column count and order as the first so UNION ALL lines
        ' up. It sums the amounts per branch, labels the row 'TOTAL' and sets Sno to 1.
        StrSql = StrSql & " union all " & _
        "Select 0 Rno,Branch,(Select top 1 Branch from Branch where branchcode=D.Branch) BranchName,Null Department,'TOTAL' Name,"
        StrSql = StrSql & "Null CusCode,Null Designation,Null Working,sum(Basic) Basic,sum(BasicDA)  BasicDA,sum(BasicO) Basics,sum(DAO) Das,sum(HRA),sum(isnull(BasicO,0)+isnull(DAO,0)+isnull(HRA,0)) NetAmount,sum(ExSalAmt) HolidayWages,sum(Conveyance)  Convey,Null Leave,sum(LeaveAmt)  [LeaveSal(-)],sum(EMPLOYER_PF),"
        StrSql = StrSql & "sum(EMPLOYER_ESI),sum(EMPLOYEE_PF),sum(EMPLOYERE_ESI),sum(SALARY),sum(DEDUCT),sum(AdjAdvance),sum((isnull(BataAmt,0)*-1)+isnull(LDeductAmt,0)) Deduction,sum(isnull(ProTax,0)) ProfessionalTax,sum(PAYMENT),sum(PAID),Null Diff,sum(BANK),sum(CASH),Null CashBank,Null Oper_Code,Null DA,1 Sno from staffESIPF d " & _
        "where ISNULL(de,'')<>'Y' and FrDate='" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and ToDate='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'  " & _
        "and isnull(Oper_Code,0) in(select oper_code from SalaryMaster where isnull(Da,0)>" & Val(TxtDA.Text) & " and isnull(de,'')<>'Y') "
        ' The staff and branch filters are repeated here so each branch total covers only the rows
        ' listed above it.
        If Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1)) > 0 Then StrSql = StrSql & " and isnull(Oper_Code,0)=" & Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1))
        If Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1)) > 0 Then StrSql = StrSql & " and isnull(D.Branch,0)=" & Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1))

        ' GROUP BY belongs to the totals SELECT only, while ORDER BY sorts the whole union.
        ' Sorting by Branch, then Sno, puts each branch's TOTAL row after its staff rows.
        StrSql = StrSql & " group by Branch Order by Branch,Sno,Name"

        AdpAdvance = New SqlClient.SqlDataAdapter(StrSql, AdvCon)
        DtsAdvance = New DataSet
        ' Finally disposes the connection even when Fill throws. The table name carries Node_Id
        ' and must match the name read back when binding.
        Try
            AdpAdvance.Fill(DtsAdvance, "SKSALARYSReport" & Node_Id)
        Finally
            AdvCon.Dispose()
        End Try
        AdvCon.Close()

        Dim MsfRpt As C1.Win.C1FlexGrid.C1FlexGrid
        ' Clearing DataSource first makes the grid drop its old columns before it binds to the new
        ' table.
        MsfRpt = MsfReport : MsfRpt.Visible = True : MsfRpt.DataSource = Nothing : MsfRpt.DataSource = DtsAdvance.Tables("SKSALARYSReport" & _
                                                                                                                            Node_Id)
        If StrPType = "PERFOMANCE" Then
            MsfRpt.Cols(0).Width = 50 : MsfRpt.Cols(1).Visible = False : MsfRpt.Cols(2).Visible = False : MsfRpt.Cols(3).Visible = False : MsfRpt.Cols(4).Width = 250 : MsfRpt.Cols(5).Visible = False
            MsfRpt.Cols(6).Visible = False : MsfRpt.Cols(7).Visible = False : MsfRpt.Cols(8).Width = 50 : MsfRpt.Cols(9).Width = 50
            MsfRpt.Cols(10).Visible = False : MsfRpt.Cols(11).Width = 50 : MsfRpt.Cols(12).Width = 50 : MsfRpt.Cols(13).Width = 50 : MsfRpt.Cols(14).Width = 50
            MsfRpt.Cols(15).Width = 50 : MsfRpt.Cols(16).Width = 75 : MsfRpt.Cols(17).Width = 90 : MsfRpt.Cols(18).Width = 50 : MsfRpt.Cols(19).Width = 75
            MsfRpt.Cols(20).Width = 90 : MsfRpt.Cols(21).Width = 90 : MsfRpt.Cols(22).Visible = False : MsfRpt.Cols(23).Visible = False
        ElseIf StrPType = "ESIPF" Then
            ' Column 0 is the grid's row-number column, so data columns sit one place after their
            ' SELECT position: 1 is Rno, 4 is Department and 5 is Name.
            MsfRpt.Cols(0).Width = 50 : MsfRpt.Cols(1).Visible = False : MsfRpt.Cols(2).Visible = False : MsfRpt.Cols(3).Visible = False : MsfRpt.Cols(4).Width = 200 : MsfRpt.Cols(5).Width = 250 : MsfRpt.Cols(6).Visible = False : MsfRpt.Cols(9).Visible = False
            MsfRpt.Cols(10).Visible = False : MsfRpt.Cols(16).Visible = False : MsfRpt.Cols(17).Visible = False : MsfRpt.Cols(18).Visible = False
            MsfRpt.Cols(19).Visible = False : MsfRpt.Cols(20).Visible = False : MsfRpt.Cols(23).Visible = False : MsfRpt.Cols(24).Visible = False
            MsfRpt.Cols(28).Visible = False : MsfRpt.Cols(29).Visible = False : MsfRpt.Cols(30).Visible = False : MsfRpt.Cols(32).Visible = False
            MsfRpt.Cols(33).Visible = False : MsfRpt.Cols(34).Visible = False : MsfRpt.Cols(35).Visible = False : MsfRpt.Cols(36).Visible = False
        Else
            MsfRpt.Cols(0).Width = 50 : MsfRpt.Cols(1).Visible = False : MsfRpt.Cols(2).Visible = False : MsfRpt.Cols(3).Visible = False : MsfRpt.Cols(4).Width = 250 : MsfRpt.Cols(5).Visible = False
            MsfRpt.Cols(6).Visible = False : MsfRpt.Cols(7).Visible = False : MsfRpt.Cols(8).Visible = False : MsfRpt.Cols(9).Visible = False
            MsfRpt.Cols(10).Visible = False : MsfRpt.Cols(11).Width = 50 : MsfRpt.Cols(12).Width = 100 : MsfRpt.Cols(13).Width = 85 : MsfRpt.Cols(14).Width = 85
            MsfRpt.Cols(15).Width = 100 : MsfRpt.Cols(16).Width = 100 : MsfRpt.Cols(17).Width = 100 : MsfRpt.Cols(19).Visible = False
            MsfRpt.Cols(20).Visible = False : MsfRpt.Cols(21).Visible = False
        End If

        MsfRpt.Refresh()

        Dim cs As C1.Win.C1FlexGrid.CellStyle = Nothing
        cs = MsfRpt.Styles.Add("Yellow")
        cs.BackColor = Color.Yellow
        Dim i, J As Integer
        ' Row i starts at 1 to skip the header. Total rows (Sno 1) are painted yellow across every
        ' column. Other rows get i as their number, so numbering counts totals too: staff in rows
        ' 1-2, a total in row 3, then the next staff row is numbered 4.
        For i = 1 To MsfRpt.Rows.Count - 1
            If Val(MsfRpt(i, "Sno") & "") = 1 Then
                For J = 0 To MsfRpt.Cols.Count - 1
                    MsfRpt.SetCellStyle(i, J, cs)
                Next J
            Else
                MsfRpt(i, 0) = i
            End If
        Next i
        MsfRpt.Focus()
    End Sub

    Private Sub Msf_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.Click
    End Sub

    ''' <summary>
    ''' Entering the grid switches it to whole-row selection and shows its key help in LblHelp.
    ''' </summary>
    Private Sub Msf_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.Enter
        Msf.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        LblHelp.Text = "[F4] EXCEL POSTING  [P] PRINT  [A] SELECT ALL  [R] REMOVE ALL  [SPACEBAR] SELECT/UNSELECT PARTICULAR RECORD [F3] UPDATE [L] ADJT LEAVE "
    End Sub

End Class
