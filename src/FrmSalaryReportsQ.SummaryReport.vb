' Builds and shows a salary summary report. Clicking the summary button opens a SQL Server
' connection from MainStr, builds a query for the picked date range with optional staff and branch
' filters, and fills a DataSet. The table is bound to the MsfReport grid, which sizes or hides
' columns by position. Each branch total row is painted yellow and the other rows are numbered.
' StrPType picks one of three query shapes and the matching column layout, and the other two grids
' are hidden so only MsfReport shows the result.
Imports System.Data.SqlClient
Partial Public Class FrmSalaryReportsQ
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The layout and row styling below read the table that the fill produces, so the query must be
    ''' built and filled first.
    ''' </summary>
    Private Sub cmdSummary_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSummary.Click
        StrType = "SUMMARY"
        ' Hiding the other two grids leaves MsfReport as the only visible report grid.
        MsfReport.Visible = True
        MsfReport1.Visible = False
        Msf.Visible = False

        StrPType = "SUMMARY"
        ' The connection opens here and is disposed in the Finally after the fill, so it is closed
        ' even when the fill throws.
        Dim Cn As New SqlConnection
        Cn.ConnectionString = MainStr
        Cn.Open()

        Dim MstrQuery As String
        ' StrPType selects the source table and column list: staffperfomance, staffESIPF, or
        ' staffsalary otherwise. With SUMMARY set just above, the final Else branch builds the
        ' query.
        If StrPType = "PERFOMANCE" Then
            ' Each query has two halves joined by UNION ALL: per-staff detail rows tagged Sno 0,
            ' then per-branch TOTAL rows tagged Sno 1. Nulls stand in for untotalled columns so
            ' both halves keep the same column count and order.
            MstrQuery = "Select Rno,Branch,(Select top 1 Branch from Branch where branchcode=D.Branch) BranchName,(select top 1 OperName from Operator where Oper_Code=D.Oper_Code) Name,"
            MstrQuery = MstrQuery & "CusCode,Designation,BasicAmt Basic,OpeLeave Ope,CurLeave Curr,TotLeave Tot,AdjtP [Adjt+],AdjtM [Adjt-],BalLeave Bal,"
            MstrQuery = MstrQuery & "SalPerDay,LeaveAmt SalAmt,Nights,BataAmt,TotalP [Total+],TotalM [Total-],Oper_Code,0 Sno from staffperfomance d "
            ' Rows whose de flag is 'Y' are left out, and ISNULL counts a null flag as not
            ' flagged. FrDate and ToDate must equal the picked dates exactly, and they are sent as
            ' dd/MMM/yyyy text literals.
            MstrQuery = MstrQuery & "where ISNULL(de,'')<>'Y' and FrDate='" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and ToDate='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            ' The staff id is the text after the first backtick. For "Staff`12", InStr gives 6,
            ' Mid from 7 gives "12", and Val gives 12. With no backtick, InStr gives 0 and Val
            ' reads the whole text, so "ALL" gives 0 and no filter is added.
            If Val(Microsoft.VisualBasic.Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1)) > 0 Then
                MstrQuery = MstrQuery & " and isnull(Oper_Code,0)=" & Val(Microsoft.VisualBasic.Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1)) & ""
            End If
            If Val(Microsoft.VisualBasic.Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1)) > 0 Then
                MstrQuery = MstrQuery & " and isnull(D.Branch,0)=" & Val(Microsoft.VisualBasic.Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1)) & ""
            End If
            ' The total half repeats the same date and filter conditions, so each total sums only
            ' the detail rows shown above it.
            MstrQuery = MstrQuery & " union all Select 0 Rno,Branch,(Select top 1 Branch from Branch where branchcode=D.Branch) BranchName,'TOTAL' Name,"
            MstrQuery = MstrQuery & "Null CusCode,Null Designation,Null Basic,Null  Ope,Null  Curr,Null  Tot,Null  [Adjt+],Null  [Adjt-],Null  Bal,"
            MstrQuery = MstrQuery & "Null SalPerDay,sum(LeaveAmt) SalAmt,Null Nights,sum(BataAmt) BataAmt,sum(TotalP) [Total+],sum(TotalM) [Total-],Null Oper_Code,1 Sno from staffperfomance d "
            MstrQuery = MstrQuery & "where ISNULL(de,'')<>'Y' and FrDate='" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and ToDate='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            If Val(Microsoft.VisualBasic.Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1)) > 0 Then
                MstrQuery = MstrQuery & " and isnull(Oper_Code,0)=" & Val(Microsoft.VisualBasic.Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1)) & ""
            End If
            If Val(Microsoft.VisualBasic.Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1)) > 0 Then
                MstrQuery = MstrQuery & " and isnull(D.Branch,0)=" & Val(Microsoft.VisualBasic.Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1)) & ""
            End If
            ' Grouping by Branch yields one TOTAL row per branch. Ordering by Branch and then Sno
            ' places that row after the branch's detail rows.
            MstrQuery = MstrQuery & " group by Branch Order by Branch,Sno,Name"
        Else
            If StrPType = "ESIPF" Then
                MstrQuery = "Select Rno,Branch,(Select top 1 Branch from Branch where branchcode=D.Branch) BranchName,(select top 1 OperName from Operator where Oper_Code=D.Oper_Code) Name,"
                MstrQuery = MstrQuery & "CusCode,Designation,Basic Basic,BasicDA,HRA,Conveyance Convey,LeaveAmt [LeaveSal(-)],EMPLOYER_PF,"
                MstrQuery = MstrQuery & "EMPLOYER_ESI,EMPLOYEE_PF,EMPLOYERE_ESI,SALARY,DEDUCT,PAYMENT,PAID,Null Diff,BANK,CASH,CashBank,Oper_Code,DA,0 Sno from staffESIPF d "
                MstrQuery = MstrQuery & "where ISNULL(de,'')<>'Y' and FrDate='" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and ToDate='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
                If Val(Microsoft.VisualBasic.Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1)) > 0 Then
                    MstrQuery = MstrQuery & " and isnull(Oper_Code,0)=" & Val(Microsoft.VisualBasic.Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1)) & ""
                End If
                If Val(Microsoft.VisualBasic.Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1)) > 0 Then
                    MstrQuery = MstrQuery & " and isnull(D.Branch,0)=" & Val(Microsoft.VisualBasic.Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1)) & ""
                End If
                MstrQuery = MstrQuery & " union all Select 0 Rno,Branch,(Select top 1 Branch from Branch where branchcode=D.Branch) BranchName,'TOTAL' Name,"
                MstrQuery = MstrQuery & "Null CusCode,Null Designation,sum(Basic) Basic,sum(BasicDA)  BasicDA,sum(HRA),sum(Conveyance)  Convey,sum(LeaveAmt)  [LeaveSal(-)],sum(EMPLOYER_PF),"
                MstrQuery = MstrQuery & "sum(EMPLOYER_ESI),sum(EMPLOYEE_PF),sum(EMPLOYERE_ESI),sum(SALARY),sum(DEDUCT),sum(PAYMENT),sum(PAID),Null Diff,sum(BANK),sum(CASH),Null CashBank,Null Oper_Code,Null DA,1 Sno from staffESIPF d "
                MstrQuery = MstrQuery & "where ISNULL(de,'')<>'Y' and FrDate='" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and ToDate='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
                If Val(Microsoft.VisualBasic.Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1)) > 0 Then
                    MstrQuery = MstrQuery & " and isnull(Oper_Code,0)=" & Val(Microsoft.VisualBasic.Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1)) & ""
                End If
                If Val(Microsoft.VisualBasic.Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1)) > 0 Then
                    MstrQuery = MstrQuery & " and isnull(D.Branch,0)=" & Val(Microsoft.VisualBasic.Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1)) & ""
                End If
                ' Only Branch and Sno are ordered here, so detail rows within a branch come in
                ' whatever order the server returns.
                MstrQuery = MstrQuery & " group by Branch Order by Branch,Sno"
            Else
                ' The salary query takes its BasicDA column from salary and its SALARY+BATA column
                ' from TotalSalary. Its total half sums every amount column.
                MstrQuery = "Select Rno,Branch,(Select top 1 Branch from Branch where branchcode=D.Branch) BranchName,(select top 1 OperName from Operator where Oper_Code=D.Oper_Code) Name,"
                MstrQuery = MstrQuery & "CusCode,Designation,Basic Basic,salary BasicDA,BataAmt Bata,TotalSalary [SALARY+BATA],Advance,Jewels,"
                MstrQuery = MstrQuery & "LeaveAmt,Sal_diff,TotalDeduct,AdjtBank,Balance,Oper_Code,DA,0 Sno from staffsalary d "
                MstrQuery = MstrQuery & "where ISNULL(de,'')<>'Y' and FrDate='" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and ToDate='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "

                If Val(Microsoft.VisualBasic.Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1)) > 0 Then
                    MstrQuery = MstrQuery & " and isnull(Oper_Code,0)=" & Val(Microsoft.VisualBasic.Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1)) & ""
                End If
                If Val(Microsoft.VisualBasic.Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1)) > 0 Then
                    MstrQuery = MstrQuery & " and isnull(D.Branch,0)=" & Val(Microsoft.VisualBasic.Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1)) & ""
                End If
                MstrQuery = MstrQuery & " union all Select 0 Rno,Branch,(Select top 1 Branch from Branch where branchcode=D.Branch) BranchName,'TOTAL' Name,"
                MstrQuery = MstrQuery & "Null CusCode,Null Designation,sum(Basic) Basic,sum(salary) BasicDA,sum(BataAmt) Bata,sum(TotalSalary) [SALARY+BATA],sum(Advance),sum(Jewels),"
                MstrQuery = MstrQuery & "sum(LeaveAmt),sum(Sal_diff),sum(TotalDeduct),sum(AdjtBank),sum(Balance),Null Oper_Code,Null DA,1 Sno from staffsalary d "
                MstrQuery = MstrQuery & "where ISNULL(de,'')<>'Y' and FrDate='" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and ToDate='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "

                If Val(Microsoft.VisualBasic.Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1)) > 0 Then
                    MstrQuery = MstrQuery & " and isnull(Oper_Code,0)=" & Val(Microsoft.VisualBasic.Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1)) & ""
                End If
                If Val(Microsoft.VisualBasic.Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1)) > 0 Then
                    MstrQuery = MstrQuery & " and isnull(D.Branch,0)=" & Val(Microsoft.VisualBasic.Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1)) & ""
                End If
                ' Adding Name to the ordering sorts staff alphabetically within each branch. The
                ' TOTAL row stays last because Sno is compared first.
                MstrQuery = MstrQuery & " group by Branch Order by Branch,Sno,Name "
            End If
        End If

        ' Only the SELECT text goes to the adapter. All filter values are already written into the
        ' string.
        Dim da As New SqlDataAdapter(MstrQuery, Cn)
        Dim ds As New DataSet
        Try
            ' The table name carries Node_Id, and the binding below looks the table up by that
            ' same name.
            da.Fill(ds, "SKSALARYSReport" & Node_Id)
        Finally
            Cn.Dispose()
        End Try


        With (MsfReport)
            .Visible = True

            ' Clearing DataSource first makes a repeated click bind the new table afresh.
            .DataSource = Nothing
            .DataSource = ds.Tables("SKSALARYSReport" & Node_Id)
            ' Widths and visibility are set by index, so they follow the column order of the
            ' matching SELECT. Adding or moving a column in a query shifts which column each index
            ' affects.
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

            Else

                ' The ESIPF layout reaches index 26, the highest of the three layouts, so its
                ' SELECT must yield enough columns for that index to exist.
                If StrPType = "ESIPF" Then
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
                    ' Column 0 is kept at 50 wide because the loop below writes row numbers into
                    ' it.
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
                    ' The last three indices are hidden while their data stays bound, so the loop
                    ' below can still read the Sno column by name.
                    .Cols(18).Visible = False
                    .Cols(19).Visible = False
                    .Cols(20).Visible = False

                End If
            End If


            .Refresh()

            Dim instyle As C1.Win.C1FlexGrid.CellStyle
            instyle = Nothing
            ' The style is registered under the name Yellow and applied cell by cell to total rows
            ' below.
            instyle = .Styles.Add("Yellow")
            instyle.BackColor = Color.Yellow

            ' Row 0 is skipped because it holds the headings. For a branch with three staff, rows
            ' 1–3 get 1, 2 and 3, row 4 is that branch's yellow TOTAL, and the next branch's first
            ' staff row gets 5.
            For Rowvalue As Integer = 1 To .Rows.Count - 1
                ' Appending an empty string turns a null cell into text, so Val returns 0 and the
                ' row counts as a detail row.
                If Val(.Item(Rowvalue, "Sno") & "") = 1 Then
                    For colValue As Integer = 0 To .Cols.Count - 1
                        ' Every column of a total row gets the style, hidden columns included, so
                        ' the whole visible row is yellow.
                        .SetCellStyle(Rowvalue, colValue, instyle)
                    Next
                Else
                    ' The number written is the grid row index, so total rows also use up a number
                    ' in the sequence.
                    .Item(Rowvalue, 0) = Rowvalue
                End If
            Next

            .Focus()
        End With
    End Sub

    Private Sub Msf_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Msf.KeyPress
        ' Marking every key press as handled stops typed characters from reaching the Msf grid.
        e.Handled = True
    End Sub

#Region "MONTHLY QUARTERLY"
    Private Sub MsfReport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfReport.Click

    End Sub
#End Region
End Class
