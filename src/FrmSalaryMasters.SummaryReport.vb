' Builds the payroll summary grid: clicking the summary button queries one staff table for the
' chosen period, staff member and branch, and binds the result to MsfReport. Each query stacks the
' staff rows of every branch above a per-branch TOTAL row. After binding, a loop colours the total
' rows yellow and numbers the others. The period comes from the two date pickers, and the staff
' and branch filters come from the number after a backtick in each combo's text. Key presses on
' the Msf grid are swallowed.
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid

Partial Public Class FrmSalaryMasters
    Inherits System.Windows.Forms.Form
#Region "Payroll"
#End Region

    ''' <summary>
    ''' Shows MsfReport in place of the other two grids. The column layout below is chosen by
    ''' StrPType, and it must match the column order of the query built for that type.
    ''' </summary>
    Private Sub cmdSummary_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSummary.Click
        StrType = "SUMMARY"
        MsfReport.Visible = True : MsfReport1.Visible = False : Msf.Visible = False
        ' Because StrPType is set to SUMMARY just above, this handler takes the Else branch and
        ' reads staffsalary. The other two branches build the same detail-plus-total shape from
        ' staffperfomance and staffESIPF.
        StrPType = "SUMMARY"
        ' The Using block closes the connection when the handler ends, including when the query or
        ' the grid setup throws.
        Using Scn As New SqlConnection
        Scn.ConnectionString = MainStr : Scn.Open()
        Dim StrSqlSales As String
        If StrPType = "PERFOMANCE" Then
            StrSqlSales = "Select Rno,Branch,(Select top 1 Branch from Branch where branchcode=D.Branch) BranchName,(select top 1 OperName from Operator where Oper_Code=D.Oper_Code) Name," & _
            "CusCode,Designation,BasicAmt Basic,OpeLeave Ope,CurLeave Curr,TotLeave Tot,AdjtP [Adjt+],AdjtM [Adjt-],BalLeave Bal," & _
            "SalPerDay,LeaveAmt SalAmt,Nights,BataAmt,TotalP [Total+],TotalM [Total-],Oper_Code,0 Sno from staffperfomance d "
            ' Rows must match both dates exactly, as text in dd/MMM/yyyy form. Rows whose de flag
            ' is Y are left out.
            StrSqlSales = StrSqlSales & "where ISNULL(de,'')<>'Y' and FrDate='" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and ToDate='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            ' The id is whatever follows the first backtick. For "ABC`12", InStr gives 4, Mid
            ' starts at 5 and Val gives 12, which adds Oper_Code=12. With no backtick, InStr gives
            ' 0 and Mid returns the whole text, so Val of a name is 0 and no filter is added.
            If Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1)) > 0 Then StrSqlSales = StrSqlSales & " and isnull(Oper_Code,0)=" & Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1))
            If Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1)) > 0 Then StrSqlSales = StrSqlSales & " and isnull(D.Branch,0)=" & Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1))
            ' The second SELECT sums the money columns per branch. Its Sno is 1, which marks the
            ' TOTAL row for the colouring loop. It must repeat the same filters so that the totals
            ' cover exactly the detail rows.
            StrSqlSales = StrSqlSales & " union all Select 0 Rno,Branch,(Select top 1 Branch from Branch where branchcode=D.Branch) BranchName,'TOTAL' Name," & _
            "Null CusCode,Null Designation,Null Basic,Null  Ope,Null  Curr,Null  Tot,Null  [Adjt+],Null  [Adjt-],Null  Bal," & _
            "Null SalPerDay,sum(LeaveAmt) SalAmt,Null Nights,sum(BataAmt) BataAmt,sum(TotalP) [Total+],sum(TotalM) [Total-],Null Oper_Code,1 Sno from staffperfomance d "
            StrSqlSales = StrSqlSales & "where ISNULL(de,'')<>'Y' and FrDate='" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and ToDate='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            If Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1)) > 0 Then StrSqlSales = StrSqlSales & " and isnull(Oper_Code,0)=" & Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1))
            If Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1)) > 0 Then StrSqlSales = StrSqlSales & " and isnull(D.Branch,0)=" & Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1))
            ' Sorting by Branch and then Sno puts each branch's staff rows (Sno 0) before its
            ' TOTAL row (Sno 1).
            StrSqlSales = StrSqlSales & " group by Branch Order by Branch,Sno,Name"
        ElseIf StrPType = "ESIPF" Then
            StrSqlSales = "Select Rno,Branch,(Select top 1 Branch from Branch where branchcode=D.Branch) BranchName,(select top 1 OperName from Operator where Oper_Code=D.Oper_Code) Name," & _
            "CusCode,Designation,Basic Basic,BasicDA,HRA,Conveyance Convey,LeaveAmt [LeaveSal(-)],EMPLOYER_PF," & _
            "EMPLOYER_ESI,EMPLOYEE_PF,EMPLOYERE_ESI,SALARY,DEDUCT,PAYMENT,PAID,Null Diff,BANK,CASH,CashBank,Oper_Code,DA,0 Sno from staffESIPF d "
            StrSqlSales = StrSqlSales & "where ISNULL(de,'')<>'Y' and FrDate='" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and ToDate='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            If Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1)) > 0 Then StrSqlSales = StrSqlSales & " and isnull(Oper_Code,0)=" & Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1))
            If Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1)) > 0 Then StrSqlSales = StrSqlSales & " and isnull(D.Branch,0)=" & Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1))
            StrSqlSales = StrSqlSales & " union all Select 0 Rno,Branch,(Select top 1 Branch from Branch where branchcode=D.Branch) BranchName,'TOTAL' Name," & _
            "Null CusCode,Null Designation,sum(Basic) Basic,sum(BasicDA)  BasicDA,sum(HRA),sum(Conveyance)  Convey,sum(LeaveAmt)  [LeaveSal(-)],sum(EMPLOYER_PF)," & _
            "sum(EMPLOYER_ESI),sum(EMPLOYEE_PF),sum(EMPLOYERE_ESI),sum(SALARY),sum(DEDUCT),sum(PAYMENT),sum(PAID),Null Diff,sum(BANK),sum(CASH),Null CashBank,Null Oper_Code,Null DA,1 Sno from staffESIPF d "
            StrSqlSales = StrSqlSales & "where ISNULL(de,'')<>'Y' and FrDate='" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and ToDate='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            If Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1)) > 0 Then StrSqlSales = StrSqlSales & " and isnull(Oper_Code,0)=" & Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1))
            If Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1)) > 0 Then StrSqlSales = StrSqlSales & " and isnull(D.Branch,0)=" & Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1))
            ' This ordering has no Name key, so staff rows within a branch come in no fixed order.
            ' Only the total row is sure to come last in its branch.
            StrSqlSales = StrSqlSales & " group by Branch Order by Branch,Sno"
        Else
            StrSqlSales = "Select Rno,Branch,(Select top 1 Branch from Branch where branchcode=D.Branch) BranchName,(select top 1 OperName from Operator where Oper_Code=D.Oper_Code) Name," & _
            "CusCode,Designation,Basic Basic,salary BasicDA,BataAmt Bata,TotalSalary [SALARY+BATA],Advance,Jewels," & _
            "LeaveAmt,Sal_diff,TotalDeduct,AdjtBank,Balance,Oper_Code,DA,0 Sno from staffsalary d "
            StrSqlSales = StrSqlSales & "where ISNULL(de,'')<>'Y' and FrDate='" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and ToDate='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            If Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1)) > 0 Then StrSqlSales = StrSqlSales & " and isnull(Oper_Code,0)=" & Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1))
            If Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1)) > 0 Then StrSqlSales = StrSqlSales & " and isnull(D.Branch,0)=" & Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1))
            ' The column list matches the detail SELECT position by position. UNION ALL pairs
            ' columns by position, not by alias, so a reorder in one half must be copied to the
            ' other.
            StrSqlSales = StrSqlSales & " union all Select 0 Rno,Branch,(Select top 1 Branch from Branch where branchcode=D.Branch) BranchName,'TOTAL' Name," & _
            "Null CusCode,Null Designation,sum(Basic) Basic,sum(salary) BasicDA,sum(BataAmt) Bata,sum(TotalSalary) [SALARY+BATA],sum(Advance),sum(Jewels)," & _
            "sum(LeaveAmt),sum(Sal_diff),sum(TotalDeduct),sum(AdjtBank),sum(Balance),Null Oper_Code,Null DA,1 Sno from staffsalary d "
            StrSqlSales = StrSqlSales & "where ISNULL(de,'')<>'Y' and FrDate='" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and ToDate='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            If Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1)) > 0 Then StrSqlSales = StrSqlSales & " and isnull(Oper_Code,0)=" & Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1))
            If Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1)) > 0 Then StrSqlSales = StrSqlSales & " and isnull(D.Branch,0)=" & Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1))
            StrSqlSales = StrSqlSales & " group by Branch Order by Branch,Sno,Name "
        End If
        Dim ADSAL As New SqlDataAdapter(StrSqlSales, Scn)
        Dim DtSal As New DataSet
        ' The same table name is used here and when binding, so the two must stay in step.
        ADSAL.Fill(DtSal, "PELTETECReport" & Node_Id)
        With MsfReport
            .Visible = True
            ' Clearing DataSource first makes the grid drop the previous report's columns before
            ' the new table is bound.
            .DataSource = Nothing
            .DataSource = DtSal.Tables("PELTETECReport" & Node_Id)
            If StrPType = "PERFOMANCE" Then
                .Cols(0).Width = 50
                .Cols(1).Visible = False : .Cols(2).Visible = False : .Cols(3).Visible = False
                .Cols(4).Width = 250
                .Cols(5).Visible = False : .Cols(6).Visible = False : .Cols(7).Visible = False
                .Cols(8).Width = 50 : .Cols(9).Width = 50 : .Cols(10).Width = 50 : .Cols(11).Width = 50 : .Cols(12).Width = 50 : .Cols(13).Width = 50 : .Cols(14).Width = 75
                .Cols(15).Width = 90 : .Cols(16).Width = 50 : .Cols(17).Width = 75 : .Cols(18).Width = 90 : .Cols(19).Width = 90
                .Cols(20).Visible = False : .Cols(21).Visible = False
            ElseIf StrPType = "ESIPF" Then
                .Cols(0).Width = 50
                .Cols(1).Visible = False : .Cols(2).Visible = False : .Cols(3).Visible = False
                .Cols(4).Width = 250
                .Cols(5).Visible = False : .Cols(6).Visible = False : .Cols(7).Visible = False

                ' Counting query columns from 1, these hide Diff, CashBank, Oper_Code, DA and Sno.
                .Cols(20).Visible = False : .Cols(23).Visible = False : .Cols(24).Visible = False
                .Cols(25).Visible = False : .Cols(26).Visible = False
            Else
                .Cols(0).Width = 50
                ' Counting from 1 in the staffsalary query, columns 1–3 are Rno, Branch and
                ' BranchName, and 4 is Name. Columns 5–7 are CusCode, Designation and Basic.
                .Cols(1).Visible = False : .Cols(2).Visible = False : .Cols(3).Visible = False
                .Cols(4).Width = 250
                .Cols(5).Visible = False : .Cols(6).Visible = False : .Cols(7).Visible = False
                .Cols(10).Width = 100
                .Cols(11).Width = 85 : .Cols(11).Width = 85
                .Cols(12).Width = 85 : .Cols(13).Width = 85 : .Cols(14).Width = 100 : .Cols(15).Width = 100
                .Cols(16).Width = 100 : .Cols(17).Width = 100
                ' These hide Oper_Code, DA and Sno. Sno stays in the data because the loop below
                ' reads it by name.
                .Cols(18).Visible = False : .Cols(19).Visible = False : .Cols(20).Visible = False
            End If
            .Refresh()
            ' The style is added before the loop so that every total row shares one yellow style
            ' object.
            Dim CellStyleYES As CellStyle = Nothing : CellStyleYES = .Styles.Add("Yellow") : CellStyleYES.BackColor = Color.Yellow
            For I As Integer = 1 To .Rows.Count - 1
                ' Row 0 is the header, so data starts at row 1. An empty Sno cell becomes ""
                ' through & "", and Val turns it into 0, so it counts as a staff row.
                If Val(.Item(I, "Sno") & "") = 1 Then
                    For M As Integer = 0 To .Cols.Count - 1
                        .SetCellStyle(I, M, CellStyleYES)
                    Next
                Else
                    ' Numbering uses the grid row index, so total rows leave gaps. For example, a
                    ' branch with three staff rows uses 1–3, its total sits in row 4, and the next
                    ' branch starts at 5.
                    .Item(I, 0) = I
                End If
            Next
            .Focus()
        End With
        End Using
    End Sub

    ''' <summary>
    ''' Setting Handled stops every typed character from reaching the Msf grid, so its cells cannot
    ''' be edited from the keyboard.
    ''' </summary>
    Private Sub Msf_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Msf.KeyPress
        e.Handled = True
    End Sub

    Private Sub MsfReport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfReport.Click

    End Sub
End Class
