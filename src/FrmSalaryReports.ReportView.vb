' Lets the user pick a date range and view one of three salary reports in a grid. Enter on the
' from-date moves to the to-date, and Enter on the to-date starts a report handler chosen by
' company code. CmdView_Click asks for the report type and stores it in the form-level StrPType.
' It then runs a parameterised query over MainStr, binds the result to MsfReport, sets the columns
' for that type and highlights each branch's total row.
Imports System.Data.SqlClient
Imports System
Imports System.Data
Partial Public Class FrmSalaryReports
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Enter moves focus to the to-date picker, so the keyboard path is from-date, to-date, then
    ''' report.
    ''' </summary>
    Private Sub DtpFrDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpFrDate.KeyDown
        If e.KeyCode = Keys.Enter Then DtpToDate.Focus()
    End Sub

    Private Sub DtpFrDate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DtpFrDate.ValueChanged

    End Sub

    ''' <summary>
    ''' The report type chosen here decides both the source table and the column layout further
    ''' down, so the query branches and the grid branches must stay matched.
    ''' </summary>
    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        Dim Answer As String
        ' Cancel, or closing the box, falls through to the summary report.
        Answer = MsgBox("PERFOMANCE   [YES]     ESI PF  [NO]     SUMMARY [CANCEL]", vbYesNoCancel + vbQuestion, "R.Anand")
        If Answer = vbYes Then
            StrPType = "PERFOMANCE"
        ElseIf Answer = vbNo Then
            StrPType = "ESIPF"
        Else
            StrPType = "SUMMARY"
        End If

        Dim cn As SqlConnection
        cn = New SqlConnection
        cn.ConnectionString = MainStr
        cn.Open()
        Try
        Dim qur As String
        ' Each query unions detail rows (Sno 0) with one summary row per branch (Rno 0, Name
        ' 'TOTAL', Sno 1). Ordering by Branch then Sno puts each branch's total after its staff.
        ' Rows with de = 'Y' are excluded, and ISNULL counts a NULL de as not excluded. Only rows
        ' whose FrDate and ToDate equal the picked dates exactly are returned.
        If StrPType = "PERFOMANCE" Then
            qur = "Select Rno,Branch,(Select top 1 Branch from Branch where branchcode=D.Branch) BranchName,(select top 1 OperName from Operator where Oper_Code=D.Oper_Code) Name,"
            qur = qur & "CusCode,Designation,BasicAmt Basic,OpeLeave Ope,CurLeave Curr,TotLeave Tot,AdjtP [Adjt+],AdjtM [Adjt-],BalLeave Bal,"
            qur = qur & "SalPerDay,LeaveAmt SalAmt,Nights,BataAmt,TotalP [Total+],TotalM [Total-],Oper_Code,0 Sno from staffperfomance d "
            qur = qur & "where ISNULL(de,'')<>'Y' and FrDate=@FrDate and ToDate=@ToDate "
            qur = qur & " union all Select 0 Rno,Branch,(Select top 1 Branch from Branch where branchcode=D.Branch) BranchName,'TOTAL' Name,"
            qur = qur & "Null CusCode,Null Designation,Null Basic,Null  Ope,Null  Curr,Null  Tot,Null  [Adjt+],Null  [Adjt-],Null  Bal,"
            qur = qur & "Null SalPerDay,sum(LeaveAmt) SalAmt,Null Nights,sum(BataAmt) BataAmt,sum(TotalP) [Total+],sum(TotalM) [Total-],Null Oper_Code,1 Sno from staffperfomance d "
            ' Only this report also sorts by Name within a branch. The TOTAL row still sorts last
            ' because its Sno is 1.
            qur = qur & "where ISNULL(de,'')<>'Y' and FrDate=@FrDate and ToDate=@ToDate group by Branch Order by Branch,Sno,Name"
        ElseIf StrPType = "ESIPF" Then
            qur = "Select Rno,Branch,(Select top 1 Branch from Branch where branchcode=D.Branch) BranchName,(select top 1 OperName from Operator where Oper_Code=D.Oper_Code) Name,"
            qur = qur & "CusCode,Designation,Basic Basic,BasicDA,HRA,Conveyance Convey,LeaveAmt [LeaveSal(-)],EMPLOYER_PF,"
            qur = qur & "EMPLOYER_ESI,EMPLOYEE_PF,EMPLOYERE_ESI,SALARY,DEDUCT,PAYMENT,PAID,Null Diff,BANK,CASH,CashBank,Oper_Code,DA,0 Sno from staffESIPF d "
            qur = qur & "where ISNULL(de,'')<>'Y' and FrDate=@FrDate and ToDate=@ToDate "
            qur = qur & " union all Select 0 Rno,Branch,(Select top 1 Branch from Branch where branchcode=D.Branch) BranchName,'TOTAL' Name,"
            qur = qur & "Null CusCode,Null Designation,sum(Basic) Basic,sum(BasicDA)  BasicDA,sum(HRA),sum(Conveyance)  Convey,sum(LeaveAmt)  [LeaveSal(-)],sum(EMPLOYER_PF),"
            qur = qur & "sum(EMPLOYER_ESI),sum(EMPLOYEE_PF),sum(EMPLOYERE_ESI),sum(SALARY),sum(DEDUCT),sum(PAYMENT),sum(PAID),Null Diff,sum(BANK),sum(CASH),Null CashBank,Null Oper_Code,Null DA,1 Sno from staffESIPF d "
            qur = qur & "where ISNULL(de,'')<>'Y' and FrDate=@FrDate and ToDate=@ToDate group by Branch Order by Branch,Sno"
        Else
            qur = "Select Rno,Branch,(Select top 1 Branch from Branch where branchcode=D.Branch) BranchName,(select top 1 OperName from Operator where Oper_Code=D.Oper_Code) Name,"
            qur = qur & "CusCode,Designation,Basic Basic,salary BasicDA,BataAmt Bata,TotalSalary [SALARY+BATA],Advance,Jewels,"
            qur = qur & "LeaveAmt,TotalDeduct,AdjtBank,Balance,Oper_Code,DA,0 Sno from staffsalary d "
            qur = qur & "where ISNULL(de,'')<>'Y' and FrDate=@FrDate and ToDate=@ToDate "
            qur = qur & " union all Select 0 Rno,Branch,(Select top 1 Branch from Branch where branchcode=D.Branch) BranchName,'TOTAL' Name,"
            qur = qur & "Null CusCode,Null Designation,sum(Basic) Basic,sum(salary) BasicDA,sum(BataAmt) Bata,sum(TotalSalary) [SALARY+BATA],sum(Advance),sum(Jewels),"
            qur = qur & "sum(LeaveAmt),sum(TotalDeduct),sum(AdjtBank),sum(Balance),Null Oper_Code,Null DA,1 Sno from staffsalary d "
            qur = qur & "where ISNULL(de,'')<>'Y' and FrDate=@FrDate and ToDate=@ToDate group by Branch Order by Branch,Sno"
        End If


        ' .Date drops the time of day from each picker, so only the calendar date takes part in
        ' the equality test.
        Dim da As New SqlDataAdapter(qur, cn)
        da.SelectCommand.Parameters.AddWithValue("@FrDate", DtpFrDate.Value.Date)
        da.SelectCommand.Parameters.AddWithValue("@ToDate", DtpToDate.Value.Date)
        Dim ds As New DataSet
        ' The table name gets the Node_Id suffix, and the same name is used to read the table back
        ' below.
        da.Fill(ds, "SKSALARYSReport" & Node_Id)
        With MsfReport
            .Visible = True
            ' Clearing DataSource first makes the grid rebuild its columns for the new report's
            ' shape.
            .DataSource = Nothing
            .DataSource = ds.Tables("SKSALARYSReport" & Node_Id)
            ' Grid column 0 is the fixed column, so grid index n is the nth column of the select
            ' list. Here 4 is Name, 20 is Oper_Code and 21 is Sno. Adding or reordering a select
            ' column shifts every index below.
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
                ' In the ESIPF layout, 20 is Diff and 23 to 26 are CashBank, Oper_Code, DA and
                ' Sno. Those columns are hidden.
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
                ' In the summary layout, 7 to 9 are Basic, BasicDA and Bata, and 17 to 19 are
                ' Oper_Code, DA and Sno. Those columns are hidden.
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

            Dim StyleRow As C1.Win.C1FlexGrid.CellStyle = Nothing
            StyleRow = .Styles.Add("Yellow")
            StyleRow.BackColor = Color.Yellow

            Dim i, j As Integer
            ' Row 0 is the header, so data starts at row 1. Sno is hidden, but it is still read by
            ' name to tell total rows from staff rows.
            For i = 1 To .Rows.Count - 1
                ' Appending "" and applying Val turns a null or empty Sno into 0, so such a row is
                ' treated as a staff row.
                If Val(.Item(i, "Sno") & "") = 1 Then
                    For j = 0 To .Cols.Count - 1
                        .SetCellStyle(i, j, StyleRow)
                    Next
                Else
                    ' The serial number is the grid row index, so total rows use up numbers. For
                    ' example, a branch with three staff shows 1, 2 and 3, its total sits on row
                    ' 4, and the next branch starts at 5.
                    .Item(i, 0) = i
                End If
            Next
            .Focus()
        End With
        Finally
            ' Disposing in Finally closes the connection even if filling or grid setup throws.
            cn.Dispose()
        End Try
    End Sub

    Private Sub DtpToDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpToDate.KeyDown
        ' compcode is trimmed and upper-cased before the comparison, so case and surrounding
        ' spaces don't change which handler runs. The four listed codes go to cmdReport_Click, and
        ' every other code goes to Button1_Click. Both are given SKClick as their event arguments.
        If e.KeyCode = Keys.Enter Then
            If UCase(Trim(compcode)) = "SRR34" Or UCase(Trim(compcode)) = "SRRM0" Or UCase(Trim(compcode)) = "SRRD2" Or UCase(Trim(compcode)) = "SRR50" Then
                cmdReport_Click(cmdReport, SKClick)
            Else
                Button1_Click(Button1, SKClick)
            End If
        Else
        End If
    End Sub

End Class
