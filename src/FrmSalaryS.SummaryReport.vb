' Builds a salary summary report for the chosen date range and shows it in the MsfReport grid,
' optionally narrowed to one staff member and one branch. The click handler writes a SQL union of
' per-staff rows and per-branch total rows, then fills a DataSet over a connection made from
' MainStr. It binds the result table to the grid, sizes or hides columns by index, and highlights
' the total rows. It writes the form-level StrType and StrPType, and Node_Id becomes part of the
' result table name. Key presses on the Msf grid are swallowed.
Imports System.Data.SqlClient
Partial Public Class FrmSalaryS
    Inherits System.Windows.Forms.Form

    Private Sub cmdSummary_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSummary.Click

        StrType = "SUMMARY"
        MsfReport.Visible = True
        MsfReport1.Visible = False
        Msf.Visible = False

        ' StrPType picks both the query built below and the column layout applied after binding,
        ' so the two If chains must stay in step; with SUMMARY the Else branches are the ones
        ' used.
        StrPType = "SUMMARY"


        ' The connection stays open while the query runs and the grid is formatted, and is closed
        ' by End Using.
        Using BCon As New SqlConnection
        BCon.ConnectionString = MainStr
        BCon.Open()

        Dim DaSummary As SqlDataAdapter
        Dim DsSummary As DataSet
        Dim TrmStr As String

        ' Each branch builds the same shape: detail rows with Sno 0, then union all one total row
        ' per branch with Rno 0, Name TOTAL and Sno 1. Both halves share the same date,
        ' deleted-flag and filter conditions, so the totals cover exactly the detail rows shown.
        If StrPType = "PERFOMANCE" Then

            TrmStr = "Select Rno,Branch,(Select top 1 Branch from Branch where branchcode=D.Branch) BranchName,(select top 1 OperName from Operator where Oper_Code=D.Oper_Code) Name,"
            TrmStr = TrmStr & "CusCode,Designation,BasicAmt Basic,OpeLeave Ope,CurLeave Curr,TotLeave Tot,AdjtP [Adjt+],AdjtM [Adjt-],BalLeave Bal,"
            TrmStr = TrmStr & "SalPerDay,LeaveAmt SalAmt,Nights,BataAmt,TotalP [Total+],TotalM [Total-],Oper_Code,0 Sno from staffperfomance d "
            ' Only rows whose FrDate and ToDate equal the picker dates exactly are taken, and rows
            ' with de = 'Y' are left out; ISNULL keeps rows where de is null.
            TrmStr = TrmStr & "where ISNULL(de,'')<>'Y' and FrDate='" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and ToDate='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "

            ' The staff id is read after the first backtick in the combo text, so text ending in
            ' `12 gives 12. Without a backtick InStr returns 0, so the whole text goes to Val, and
            ' a result of 0 or less adds no filter.
            If Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1)) > 0 Then TrmStr = TrmStr & " and isnull(Oper_Code,0)=" & Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1))
            If Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1)) > 0 Then TrmStr = TrmStr & " and isnull(D.Branch,0)=" & Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1))

            ' Union all matches columns by position, so both halves must keep the same column
            ' count and order, and the grid layout below depends on those positions too.
            TrmStr = TrmStr & " union all Select 0 Rno,Branch,(Select top 1 Branch from Branch where branchcode=D.Branch) BranchName,'TOTAL' Name,"
            TrmStr = TrmStr & "Null CusCode,Null Designation,Null Basic,Null  Ope,Null  Curr,Null  Tot,Null  [Adjt+],Null  [Adjt-],Null  Bal,"
            TrmStr = TrmStr & "Null SalPerDay,sum(LeaveAmt) SalAmt,Null Nights,sum(BataAmt) BataAmt,sum(TotalP) [Total+],sum(TotalM) [Total-],Null Oper_Code,1 Sno from staffperfomance d "
            TrmStr = TrmStr & "where ISNULL(de,'')<>'Y' and FrDate='" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and ToDate='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            If Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1)) > 0 Then TrmStr = TrmStr & " and isnull(Oper_Code,0)=" & Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1))
            If Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1)) > 0 Then TrmStr = TrmStr & " and isnull(D.Branch,0)=" & Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1))
            ' Ordering by Branch then Sno puts each branch's total row after its detail rows; Name
            ' then orders staff within the branch.
            TrmStr = TrmStr & " group by Branch Order by Branch,Sno,Name"


        ElseIf StrPType = "ESIPF" Then

            ' Same pattern over staffESIPF; Diff is null in both halves, and the total row sums
            ' each amount column.
            TrmStr = "Select Rno,Branch,(Select top 1 Branch from Branch where branchcode=D.Branch) BranchName,(select top 1 OperName from Operator where Oper_Code=D.Oper_Code) Name,"
            TrmStr = TrmStr & "CusCode,Designation,Basic Basic,BasicDA,HRA,Conveyance Convey,LeaveAmt [LeaveSal(-)],EMPLOYER_PF,"
            TrmStr = TrmStr & "EMPLOYER_ESI,EMPLOYEE_PF,EMPLOYERE_ESI,SALARY,DEDUCT,PAYMENT,PAID,Null Diff,BANK,CASH,CashBank,Oper_Code,DA,0 Sno from staffESIPF d "
            TrmStr = TrmStr & "where ISNULL(de,'')<>'Y' and FrDate='" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and ToDate='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "

            If Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1)) > 0 Then TrmStr = TrmStr & " and isnull(Oper_Code,0)=" & Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1))
            If Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1)) > 0 Then TrmStr = TrmStr & " and isnull(D.Branch,0)=" & Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1))

            TrmStr = TrmStr & " union all Select 0 Rno,Branch,(Select top 1 Branch from Branch where branchcode=D.Branch) BranchName,'TOTAL' Name,"
            TrmStr = TrmStr & "Null CusCode,Null Designation,sum(Basic) Basic,sum(BasicDA)  BasicDA,sum(HRA),sum(Conveyance)  Convey,sum(LeaveAmt)  [LeaveSal(-)],sum(EMPLOYER_PF),"
            TrmStr = TrmStr & "sum(EMPLOYER_ESI),sum(EMPLOYEE_PF),sum(EMPLOYERE_ESI),sum(SALARY),sum(DEDUCT),sum(PAYMENT),sum(PAID),Null Diff,sum(BANK),sum(CASH),Null CashBank,Null Oper_Code,Null DA,1 Sno from staffESIPF d "
            TrmStr = TrmStr & "where ISNULL(de,'')<>'Y' and FrDate='" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and ToDate='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            If Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1)) > 0 Then TrmStr = TrmStr & " and isnull(Oper_Code,0)=" & Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1))
            If Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1)) > 0 Then TrmStr = TrmStr & " and isnull(D.Branch,0)=" & Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1))
            ' With no Name in this ORDER BY, detail rows within a branch come in no set order.
            TrmStr = TrmStr & " group by Branch Order by Branch,Sno"

        Else

            ' The branch used for SUMMARY reads staffsalary, showing salary as BasicDA and
            ' TotalSalary as SALARY+BATA.
            TrmStr = "Select Rno,Branch,(Select top 1 Branch from Branch where branchcode=D.Branch) BranchName,(select top 1 OperName from Operator where Oper_Code=D.Oper_Code) Name,"
            TrmStr = TrmStr & "CusCode,Designation,Basic Basic,salary BasicDA,BataAmt Bata,TotalSalary [SALARY+BATA],Advance,Jewels,"
            TrmStr = TrmStr & "LeaveAmt,Sal_diff,TotalDeduct,AdjtBank,Balance,Oper_Code,DA,0 Sno from staffsalary d "
            TrmStr = TrmStr & "where ISNULL(de,'')<>'Y' and FrDate='" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and ToDate='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "

            If Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1)) > 0 Then TrmStr = TrmStr & " and isnull(Oper_Code,0)=" & Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1))
            If Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1)) > 0 Then TrmStr = TrmStr & " and isnull(D.Branch,0)=" & Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1))

            TrmStr = TrmStr & " union all Select 0 Rno,Branch,(Select top 1 Branch from Branch where branchcode=D.Branch) BranchName,'TOTAL' Name,"
            TrmStr = TrmStr & "Null CusCode,Null Designation,sum(Basic) Basic,sum(salary) BasicDA,sum(BataAmt) Bata,sum(TotalSalary) [SALARY+BATA],sum(Advance),sum(Jewels),"
            TrmStr = TrmStr & "sum(LeaveAmt),sum(Sal_diff),sum(TotalDeduct),sum(AdjtBank),sum(Balance),Null Oper_Code,Null DA,1 Sno from staffsalary d "
            TrmStr = TrmStr & "where ISNULL(de,'')<>'Y' and FrDate='" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and ToDate='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            If Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1)) > 0 Then TrmStr = TrmStr & " and isnull(Oper_Code,0)=" & Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1))
            If Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1)) > 0 Then TrmStr = TrmStr & " and isnull(D.Branch,0)=" & Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1))
            TrmStr = TrmStr & " group by Branch Order by Branch,Sno,Name "
        End If

        DaSummary = New SqlDataAdapter(TrmStr, BCon)
        DsSummary = New DataSet
        ' The table name includes Node_Id and must match the name used when binding below.
        DaSummary.Fill(DsSummary, "PELTETECReport" & Node_Id)

        With MsfReport
            .Visible = True
            .DataSource = Nothing
            .DataSource = DsSummary.Tables("PELTETECReport" & Node_Id)
            ' Column n here is the nth selected column, and column 0 holds the row number written
            ' below. In this layout 4 is Name, 20 is Oper_Code and 21 is Sno.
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
                ' For the summary layout, 10 is SALARY+BATA and 11 to 17 are the deduction and
                ' balance amounts. Columns 18 to 20 are Oper_Code, DA and Sno, which stay in the
                ' data but are hidden.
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
            Dim CellStyle As C1.Win.C1FlexGrid.CellStyle = Nothing
            ' Styles.Add registers a named style on the grid that SetCellStyle applies to total
            ' rows below.
            CellStyle = .Styles.Add("Yellow")
            CellStyle.BackColor = Color.Yellow

            Dim R As Integer
            Dim C As Integer
            ' Row 0 is the header, so data starts at row 1. Total rows are painted yellow across
            ' every column, and other rows get their grid row index in column 0, which counts
            ' total rows too. For example, two staff in the first branch get 1 and 2, that
            ' branch's total sits on row 3, and the next branch starts at 4.
            For R = 1 To .Rows.Count - 1
                ' Appending "" turns a null Sno into an empty string, so Val returns 0 and the row
                ' is treated as a detail row.
                If Val(.Item(R, "Sno") & "") = 1 Then

                    For C = 0 To .Cols.Count - 1
                        .SetCellStyle(R, C, CellStyle)
                    Next
                Else
                    .Item(R, 0) = R
                End If
            Next
            .Focus()
        End With
        End Using

    End Sub

    ''' <summary>
    ''' Marks every key press as handled, so typed characters get no further handling by the Msf
    ''' grid.
    ''' </summary>
    Private Sub Msf_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Msf.KeyPress
        e.Handled = True
    End Sub

    Private Sub MsfReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MsfReport.Click

    End Sub

End Class
