' Builds one of three staff payroll reports for a chosen date range and shows it in a grid. The
' view button asks which report to show and stores the choice in StrPType. It then picks a query
' that reads staff rows from one of three tables and appends a TOTAL row for each branch. The rows
' fill a DataSet that is bound to the MsfReport grid, and the same StrPType choice decides which
' grid columns are hidden or resized. Last, branch total rows are painted yellow and the other
' rows get a serial number.
Imports System.Data.SqlClient
Partial Public Class FrmSalaryS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Pressing Enter in the from-date picker moves focus to the to-date picker, so both dates can
    ''' be keyed in sequence.
    ''' </summary>
    Private Sub DtpFrDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpFrDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpToDate.Focus()
        End If
    End Sub

    Private Sub DtpFrDate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DtpFrDate.ValueChanged

    End Sub

    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        Dim Ires As String
        ' The OkCancel and AbortRetryIgnore values add up to the Yes/No/Cancel button set. Yes
        ' picks the performance report, No picks ESI/PF, and Cancel or closing the box falls
        ' through to the summary.
        Ires = MsgBox("PERFOMANCE   [YES]     ESI PF  [NO]     SUMMARY [CANCEL]", MsgBoxStyle.OkCancel + MsgBoxStyle.Question + MsgBoxStyle.AbortRetryIgnore, "R.Kannan")
        If Ires = vbYes Then
            StrPType = "PERFOMANCE"
        ElseIf Ires = vbNo Then
            StrPType = "ESIPF"
        Else
            StrPType = "SUMMARY"
        End If

        Dim RptSelCmd As String
        Dim TSqlCon As New SqlConnection
        TSqlCon.ConnectionString = MainStr
        TSqlCon.Open()
        Dim RptDapt As SqlDataAdapter
        Dim RptDSet As DataSet
        Dim iRow As Integer
        Dim iCol As Integer
        If StrPType = "PERFOMANCE" Then
            ' Each query unions per-employee rows, tagged Sno 0, with one total row per branch,
            ' tagged Sno 1 and Rno 0. Ordering by Branch and then Sno puts each branch's total
            ' right after its staff rows. Rows whose de flag is 'Y' are left out, and FrDate and
            ' ToDate must equal the picked dates exactly.
            RptSelCmd = "Select Rno,Branch,(Select top 1 Branch from Branch where branchcode=D.Branch) BranchName,(select top 1 OperName from Operator where Oper_Code=D.Oper_Code) Name,"
            RptSelCmd += "CusCode,Designation,BasicAmt Basic,OpeLeave Ope,CurLeave Curr,TotLeave Tot,AdjtP [Adjt+],AdjtM [Adjt-],BalLeave Bal,"
            RptSelCmd += "SalPerDay,LeaveAmt SalAmt,Nights,BataAmt,TotalP [Total+],TotalM [Total-],Oper_Code,0 Sno from staffperfomance d "
            RptSelCmd += "where ISNULL(de,'')<>'Y' and FrDate=@FrDate and ToDate=@ToDate "
            RptSelCmd += " union all Select 0 Rno,Branch,(Select top 1 Branch from Branch where branchcode=D.Branch) BranchName,'TOTAL' Name,"
            RptSelCmd += "Null CusCode,Null Designation,Null Basic,Null  Ope,Null  Curr,Null  Tot,Null  [Adjt+],Null  [Adjt-],Null  Bal,"
            RptSelCmd += "Null SalPerDay,sum(LeaveAmt) SalAmt,Null Nights,sum(BataAmt) BataAmt,sum(TotalP) [Total+],sum(TotalM) [Total-],Null Oper_Code,1 Sno from staffperfomance d "
            ' Only this report also sorts staff by name within a branch. The TOTAL row still comes
            ' last because Sno is compared before Name.
            RptSelCmd += "where ISNULL(de,'')<>'Y' and FrDate=@FrDate and ToDate=@ToDate group by Branch Order by Branch,Sno,Name"
        ElseIf StrPType = "ESIPF" Then
            RptSelCmd = "Select Rno,Branch,(Select top 1 Branch from Branch where branchcode=D.Branch) BranchName,(select top 1 OperName from Operator where Oper_Code=D.Oper_Code) Name,"
            RptSelCmd += "CusCode,Designation,Basic Basic,BasicDA,HRA,Conveyance Convey,LeaveAmt [LeaveSal(-)],EMPLOYER_PF,"
            RptSelCmd += "EMPLOYER_ESI,EMPLOYEE_PF,EMPLOYERE_ESI,SALARY,DEDUCT,PAYMENT,PAID,Null Diff,BANK,CASH,CashBank,Oper_Code,DA,0 Sno from staffESIPF d "
            RptSelCmd += "where ISNULL(de,'')<>'Y' and FrDate=@FrDate and ToDate=@ToDate "
            RptSelCmd += " union all Select 0 Rno,Branch,(Select top 1 Branch from Branch where branchcode=D.Branch) BranchName,'TOTAL' Name,"
            RptSelCmd += "Null CusCode,Null Designation,sum(Basic) Basic,sum(BasicDA)  BasicDA,sum(HRA),sum(Conveyance)  Convey,sum(LeaveAmt)  [LeaveSal(-)],sum(EMPLOYER_PF),"
            RptSelCmd += "sum(EMPLOYER_ESI),sum(EMPLOYEE_PF),sum(EMPLOYERE_ESI),sum(SALARY),sum(DEDUCT),sum(PAYMENT),sum(PAID),Null Diff,sum(BANK),sum(CASH),Null CashBank,Null Oper_Code,Null DA,1 Sno from staffESIPF d "
            RptSelCmd += "where ISNULL(de,'')<>'Y' and FrDate=@FrDate and ToDate=@ToDate group by Branch Order by Branch,Sno"

        Else
            RptSelCmd = "Select Rno,Branch,(Select top 1 Branch from Branch where branchcode=D.Branch) BranchName,(select top 1 OperName from Operator where Oper_Code=D.Oper_Code) Name,"
            RptSelCmd += "CusCode,Designation,Basic Basic,salary BasicDA,BataAmt Bata,TotalSalary [SALARY+BATA],Advance,Jewels,"
            RptSelCmd += "LeaveAmt,TotalDeduct,AdjtBank,Balance,Oper_Code,DA,0 Sno from staffsalary d "
            RptSelCmd += "where ISNULL(de,'')<>'Y' and FrDate=@FrDate and ToDate=@ToDate "
            RptSelCmd += " union all Select 0 Rno,Branch,(Select top 1 Branch from Branch where branchcode=D.Branch) BranchName,'TOTAL' Name,"
            RptSelCmd += "Null CusCode,Null Designation,sum(Basic) Basic,sum(salary) BasicDA,sum(BataAmt) Bata,sum(TotalSalary) [SALARY+BATA],sum(Advance),sum(Jewels),"
            RptSelCmd += "sum(LeaveAmt),sum(TotalDeduct),sum(AdjtBank),sum(Balance),Null Oper_Code,Null DA,1 Sno from staffsalary d "
            RptSelCmd += "where ISNULL(de,'')<>'Y' and FrDate=@FrDate and ToDate=@ToDate group by Branch Order by Branch,Sno"
        End If

        RptDapt = New SqlDataAdapter(RptSelCmd, TSqlCon)
        ' Passing date-only values keeps the pickers' time of day out of the exact FrDate and
        ' ToDate match.
        RptDapt.SelectCommand.Parameters.AddWithValue("@FrDate", DtpFrDate.Value.Date)
        RptDapt.SelectCommand.Parameters.AddWithValue("@ToDate", DtpToDate.Value.Date)
        RptDSet = New DataSet
        RptDapt.Fill(RptDSet, "SKSALARYSReport" & Node_Id)
        ' The connection is released right after Fill. The DataSet keeps its rows, so binding the
        ' grid below needs no open connection.
        TSqlCon.Dispose()
        With MsfReport
            .Visible = True
            ' Clearing the source first makes the grid drop the previous report's column layout
            ' before a table with a different column count is bound.
            .DataSource = Nothing
            .DataSource = RptDSet.Tables("SKSALARYSReport" & Node_Id)
            If StrPType = "PERFOMANCE" Then
                ' Column 0 holds the serial number written below, so grid column n shows the nth
                ' select-list column. Here 1 to 3 are Rno, Branch and BranchName, 4 is the name,
                ' and 20 and 21 are Oper_Code and Sno.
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
                ' The ESI/PF query has 26 select columns. Column 20 is the always-null Diff, and
                ' 23 to 26 are CashBank, Oper_Code, DA and Sno.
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
                ' In the summary layout, 8 and 9 are BasicDA and Bata, and 17 to 19 below are
                ' Oper_Code, DA and Sno.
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

            Dim YellowStyle As C1.Win.C1FlexGrid.CellStyle = Nothing
            YellowStyle = .Styles.Add("Yellow")
            YellowStyle.BackColor = System.Drawing.Color.Yellow
            ' Row 0 is the header, so data starts at row 1. Appending an empty string before Val
            ' turns a null Sno into 0, so only total rows match 1. Serial numbers reuse the grid
            ' row index, so they skip total rows. For example, two staff rows get 1 and 2, the
            ' branch total sits at row 3, and the next branch starts at 4.
            For iRow = 1 To .Rows.Count - 1
                If Val(.Item(iRow, "Sno") & "") = 1 Then
                    For iCol = 0 To .Cols.Count - 1
                        .SetCellStyle(iRow, iCol, YellowStyle)
                    Next
                Else
                    .Item(iRow, 0) = iRow
                End If
            Next
            .Focus()
        End With
    End Sub

    Private Sub DtpToDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpToDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            Exit Sub
        Else

        End If
    End Sub


End Class
