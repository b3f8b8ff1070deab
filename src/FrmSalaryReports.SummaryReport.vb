' Builds the summary salary report: a button click composes one SQL query, fills a DataSet over a
' short-lived connection, binds the result to the MsfReport grid and then formats that grid. The
' query returns each staff row for the chosen period followed by one TOTAL row per branch. A Sno
' column (0 for staff, 1 for totals) carries that distinction from the SQL into the grid, where it
' drives highlighting and row numbering. The code relies on form-level state: StrType, StrPType,
' MainStr, Node_Id, the two date pickers and the staff and branch combos. A separate key handler
' swallows every keystroke on the Msf grid.
Partial Public Class FrmSalaryReports
    Inherits System.Windows.Forms.Form

    Private Sub cmdSummary_Click(sender As System.Object, e As System.EventArgs) Handles cmdSummary.Click
        StrType = "SUMMARY"
        ' Leaves MsfReport as the only visible grid of the three, because the result is bound to
        ' that grid below.
        MsfReport.Visible = True
        MsfReport1.Visible = False
        Msf.Visible = False
        StrPType = "SUMMARY"
        ' The handler opens its own connection from MainStr, and the Finally block below disposes
        ' of it once the adapter has filled the DataSet.
        Dim ConNew As New SqlClient.SqlConnection
        ConNew.ConnectionString = MainStr
        ConNew.Open()
        Dim Cmd As String
        ' StrPType is assigned SUMMARY just above, so this handler always takes the final Else
        ' branch that reads staffsalary. The grid layout block further down follows the same test.
        If StrPType = "PERFOMANCE" Then
            Cmd = "Select Rno,Branch,(Select top 1 Branch from Branch where branchcode=D.Branch) BranchName,(select top 1 OperName from Operator where Oper_Code=D.Oper_Code) Name,"
            Cmd = Cmd + "CusCode,Designation,BasicAmt Basic,OpeLeave Ope,CurLeave Curr,TotLeave Tot,AdjtP [Adjt+],AdjtM [Adjt-],BalLeave Bal,"
            Cmd = Cmd + "SalPerDay,LeaveAmt SalAmt,Nights,BataAmt,TotalP [Total+],TotalM [Total-],Oper_Code,0 Sno from staffperfomance d "
            Cmd = Cmd + "where ISNULL(de,'')<>'Y' and FrDate='" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and ToDate='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            If Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1)) > 0 Then Cmd = Cmd + " and isnull(Oper_Code,0)=" & Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1))
            If Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1)) > 0 Then Cmd = Cmd + " and isnull(D.Branch,0)=" & Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1))
            Cmd = Cmd + " union all Select 0 Rno,Branch,(Select top 1 Branch from Branch where branchcode=D.Branch) BranchName,'TOTAL' Name,"
            Cmd = Cmd + "Null CusCode,Null Designation,Null Basic,Null  Ope,Null  Curr,Null  Tot,Null  [Adjt+],Null  [Adjt-],Null  Bal,"
            Cmd = Cmd + "Null SalPerDay,sum(LeaveAmt) SalAmt,Null Nights,sum(BataAmt) BataAmt,sum(TotalP) [Total+],sum(TotalM) [Total-],Null Oper_Code,1 Sno from staffperfomance d "
            Cmd = Cmd + "where ISNULL(de,'')<>'Y' and FrDate='" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and ToDate='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            If Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1)) > 0 Then Cmd = Cmd + " and isnull(Oper_Code,0)=" & Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1))
            If Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1)) > 0 Then Cmd = Cmd + " and isnull(D.Branch,0)=" & Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1))
            Cmd = Cmd + " group by Branch Order by Branch,Sno,Name"
        ElseIf StrPType = "ESIPF" Then
            Cmd = "Select Rno,Branch,(Select top 1 Branch from Branch where branchcode=D.Branch) BranchName,(select top 1 OperName from Operator where Oper_Code=D.Oper_Code) Name,"
            Cmd = Cmd + "CusCode,Designation,Basic Basic,BasicDA,HRA,Conveyance Convey,LeaveAmt [LeaveSal(-)],EMPLOYER_PF,"
            Cmd = Cmd + "EMPLOYER_ESI,EMPLOYEE_PF,EMPLOYERE_ESI,SALARY,DEDUCT,PAYMENT,PAID,Null Diff,BANK,CASH,CashBank,Oper_Code,DA,0 Sno from staffESIPF d "
            Cmd = Cmd + "where ISNULL(de,'')<>'Y' and FrDate='" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and ToDate='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            If Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1)) > 0 Then Cmd = Cmd + " and isnull(Oper_Code,0)=" & Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1))
            If Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1)) > 0 Then Cmd = Cmd + " and isnull(D.Branch,0)=" & Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1))
            Cmd = Cmd + " union all Select 0 Rno,Branch,(Select top 1 Branch from Branch where branchcode=D.Branch) BranchName,'TOTAL' Name,"
            Cmd = Cmd + "Null CusCode,Null Designation,sum(Basic) Basic,sum(BasicDA)  BasicDA,sum(HRA),sum(Conveyance)  Convey,sum(LeaveAmt)  [LeaveSal(-)],sum(EMPLOYER_PF),"
            Cmd = Cmd + "sum(EMPLOYER_ESI),sum(EMPLOYEE_PF),sum(EMPLOYERE_ESI),sum(SALARY),sum(DEDUCT),sum(PAYMENT),sum(PAID),Null Diff,sum(BANK),sum(CASH),Null CashBank,Null Oper_Code,Null DA,1 Sno from staffESIPF d "
            Cmd = Cmd + "where ISNULL(de,'')<>'Y' and FrDate='" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and ToDate='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            If Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1)) > 0 Then Cmd = Cmd + " and isnull(Oper_Code,0)=" & Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1))
            If Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1)) > 0 Then Cmd = Cmd + " and isnull(D.Branch,0)=" & Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1))
            Cmd = Cmd + " group by Branch Order by Branch,Sno"
        Else
            Cmd = "Select Rno,Branch,(Select top 1 Branch from Branch where branchcode=D.Branch) BranchName,(select top 1 OperName from Operator where Oper_Code=D.Oper_Code) Name,"
            Cmd = Cmd + "CusCode,Designation,Basic Basic,salary BasicDA,BataAmt Bata,TotalSalary [SALARY+BATA],Advance,Jewels,"
            Cmd = Cmd + "LeaveAmt,Sal_diff,TotalDeduct,AdjtBank,Balance,Oper_Code,DA,0 Sno from staffsalary d "
            ' FrDate and ToDate are matched as dd/MMM/yyyy text literals, so only rows saved for
            ' exactly this from/to pair come back. Rows whose de flag is Y are excluded, and a
            ' null flag counts as not Y.
            Cmd = Cmd + "where ISNULL(de,'')<>'Y' and FrDate='" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and ToDate='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            ' Each combo is read as the text after its first backtick, passed through Val. For
            ' "RAVI`12", InStr gives 5, Mid starts at 6 and Val yields 12, which adds
            ' Oper_Code=12. Text with no backtick makes InStr return 0, so Mid takes the whole
            ' text and Val of a leading name gives 0, leaving the filter off.
            If Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1)) > 0 Then Cmd = Cmd + " and isnull(Oper_Code,0)=" & Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1))
            If Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1)) > 0 Then Cmd = Cmd + " and isnull(D.Branch,0)=" & Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1))
            ' The second half of the UNION ALL groups the same rows by Branch into one TOTAL row
            ' per branch, with Rno 0, Sno 1 and nulls for unsummed columns. Both halves must keep
            ' the same column count and order for the union to be valid.
            Cmd = Cmd + " union all Select 0 Rno,Branch,(Select top 1 Branch from Branch where branchcode=D.Branch) BranchName,'TOTAL' Name,"
            Cmd = Cmd + "Null CusCode,Null Designation,sum(Basic) Basic,sum(salary) BasicDA,sum(BataAmt) Bata,sum(TotalSalary) [SALARY+BATA],sum(Advance),sum(Jewels),"
            Cmd = Cmd + "sum(LeaveAmt),sum(Sal_diff),sum(TotalDeduct),sum(AdjtBank),sum(Balance),Null Oper_Code,Null DA,1 Sno from staffsalary d "
            Cmd = Cmd + "where ISNULL(de,'')<>'Y' and FrDate='" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and ToDate='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "

            ' These filters repeat the first half's conditions, so each branch total sums exactly
            ' the staff rows listed above it.
            If Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1)) > 0 Then Cmd = Cmd + " and isnull(Oper_Code,0)=" & Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1))
            If Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1)) > 0 Then Cmd = Cmd + " and isnull(D.Branch,0)=" & Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1))
            ' Ordering by Branch and then Sno puts each branch's staff rows (Sno 0) first, sorted
            ' by Name, and its TOTAL row (Sno 1) last.
            Cmd = Cmd + " group by Branch Order by Branch,Sno,Name "
        End If
        Dim DaNew As New SqlClient.SqlDataAdapter(Cmd, ConNew)
        Dim DtNew As New DataSet
        Try
            ' The table name PELTETECReport plus Node_Id is the key used again when binding, so
            ' both places must build it identically.
            DaNew.Fill(DtNew, "PELTETECReport" + Node_Id)
        Finally
            ' Finally releases the connection even when Fill throws. The exception itself still
            ' propagates out of the handler, and no grid update happens.
            ConNew.Dispose()
        End Try
        With MsfReport
            .Visible = True
            ' Clearing DataSource before assigning the new table detaches the previous result
            ' first.
            .DataSource = Nothing
            .DataSource = DtNew.Tables("PELTETECReport" + Node_Id)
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
                ' Counting the select list from Cols(1), Cols(4) is Name (given the wide 250
                ' width) and Cols(20) is Sno. Hidden here are Rno, Branch, BranchName, CusCode,
                ' Designation, Basic, Oper_Code, DA and Sno, and column 0 receives the row numbers
                ' written below.
                .Cols(0).Width = 50
                .Cols(1).Visible = False
                .Cols(2).Visible = False
                .Cols(3).Visible = False
                .Cols(4).Width = 250
                .Cols(5).Visible = False
                .Cols(6).Visible = False
                .Cols(7).Visible = False
                .Cols(10).Width = 100
                .Cols(11).Width = 85
                .Cols(11).Width = 85
                .Cols(12).Width = 85
                .Cols(13).Width = 85
                .Cols(14).Width = 100
                .Cols(15).Width = 100
                .Cols(16).Width = 100
                .Cols(17).Width = 100
                .Cols(18).Visible = False
                .Cols(19).Visible = False
                .Cols(20).Visible = False
            End If
            .Refresh()
            Dim cs As C1.Win.C1FlexGrid.CellStyle = Nothing
            ' Adds a named style with a yellow background, which is applied below to every cell of
            ' each total row.
            cs = .Styles.Add("Yellow")
            cs.BackColor = Color.Yellow
            Dim ColIndex As Integer
            ' Starts at 1 so that header row 0 is skipped.
            For RowIndex As Integer = 1 To .Rows.Count - 1
                ' Appending "" turns the cell value into a string before Val, so an empty cell
                ' reads as 0 and the row is treated as a staff row.
                If Val(.Item(RowIndex, "Sno") & "") = 1 Then
                    For ColIndex = 0 To .Cols.Count - 1
                        .SetCellStyle(RowIndex, ColIndex, cs)
                    Next
                Else
                    ' Staff rows get their grid row position in column 0, so the numbering runs on
                    ' across total rows. With two staff in the first branch they show 1 and 2, row
                    ' 3 is the yellow total, and the next branch starts at 4.
                    .Item(RowIndex, 0) = RowIndex
                End If
            Next
            .Focus()
        End With
    End Sub

    ''' <summary>
    ''' Marks every key press on Msf as handled, so typed characters are not passed on to the grid's
    ''' own key processing.
    ''' </summary>
    Private Sub Msf_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Msf.KeyPress
        e.Handled = True
    End Sub

    Private Sub MsfReport_Click(sender As Object, e As System.EventArgs) Handles MsfReport.Click

    End Sub
End Class
