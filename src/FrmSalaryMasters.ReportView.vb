' Builds one of three staff pay reports for the picked date range and shows it in the MsfReport
' grid. The view button asks which report to run, picks the matching query, fills a DataSet
' through a parameterised adapter, then binds the result and sets column widths and visibility for
' that report's layout. Every query unions each staff row with one total row per branch. The
' shading pass afterwards relies on the Sno column those queries return: 0 for staff rows and 1
' for branch totals.
Imports System.Drawing.Color
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid

Partial Public Class FrmSalaryMasters
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Pressing Enter in the from-date picker moves focus on to the to-date picker.
    ''' </summary>
    Private Sub DtpFrDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpFrDate.KeyDown
        If e.KeyCode = Keys.Enter Then DtpToDate.Focus()
    End Sub

    Private Sub DtpFrDate_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtpFrDate.ValueChanged

    End Sub

    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        Dim Stpno As String
        ' Yes chooses the performance report and No chooses ESI/PF. Cancel, or closing the box,
        ' falls through to the salary summary.
        Stpno = MsgBox("PERFOMANCE   [YES]     ESI PF  [NO]     SUMMARY [CANCEL]", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel, "J.Doe")
        If Stpno = vbYes Then
            StrPType = "PERFOMANCE"
        ElseIf Stpno = vbNo Then
            StrPType = "ESIPF"
        Else
            StrPType = "SUMMARY"
        End If
        Dim CntCnt = New SqlConnection
        CntCnt.ConnectionString = MainStr
        CntCnt.Open()
        Dim strsql As String
        If StrPType = "PERFOMANCE" Then
            ' Performance query. The first half returns each staff row with Sno 0, and the second
            ' half returns one 'TOTAL' row per branch with Sno 1 and Rno 0. Ordering by Branch
            ' then Sno puts each branch's total right after its staff. Rows flagged de='Y' are
            ' left out, and ISNULL lets rows with a null flag through.
            strsql = "Select Rno,Branch,(Select top 1 Branch from Branch where branchcode=D.Branch) BranchName,(select top 1 OperName from Operator where Oper_Code=D.Oper_Code) Name,"
            strsql = strsql & "CusCode,Designation,BasicAmt Basic,OpeLeave Ope,CurLeave Curr,TotLeave Tot,AdjtP [Adjt+],AdjtM [Adjt-],BalLeave Bal,"
            strsql = strsql & "SalPerDay,LeaveAmt SalAmt,Nights,BataAmt,TotalP [Total+],TotalM [Total-],Oper_Code,0 Sno from staffperfomance d "
            ' FrDate and ToDate must equal the picked dates exactly, so records that span a
            ' different period do not appear.
            strsql = strsql & "where ISNULL(de,'')<>'Y' and FrDate=@FrDate and ToDate=@ToDate "
            strsql = strsql & " union all Select 0 Rno,Branch,(Select top 1 Branch from Branch where branchcode=D.Branch) BranchName,'TOTAL' Name,"
            strsql = strsql & "Null CusCode,Null Designation,Null Basic,Null  Ope,Null  Curr,Null  Tot,Null  [Adjt+],Null  [Adjt-],Null  Bal,"
            strsql = strsql & "Null SalPerDay,sum(LeaveAmt) SalAmt,Null Nights,sum(BataAmt) BataAmt,sum(TotalP) [Total+],sum(TotalM) [Total-],Null Oper_Code,1 Sno from staffperfomance d "
            strsql = strsql & "where ISNULL(de,'')<>'Y' and FrDate=@FrDate and ToDate=@ToDate group by Branch Order by Branch,Sno,Name"
        ElseIf StrPType = "ESIPF" Then
            ' ESI/PF query. It uses the same detail-plus-branch-total union as the performance
            ' query, and the total row sums the pay and contribution columns. The Diff and
            ' CashBank columns are null in the total row.
            strsql = "Select Rno,Branch,(Select top 1 Branch from Branch where branchcode=D.Branch) BranchName,(select top 1 OperName from Operator where Oper_Code=D.Oper_Code) Name,"
            strsql = strsql & "CusCode,Designation,Basic Basic,BasicDA,HRA,Conveyance Convey,LeaveAmt [LeaveSal(-)],EMPLOYER_PF,"
            strsql = strsql & "EMPLOYER_ESI,EMPLOYEE_PF,EMPLOYERE_ESI,SALARY,DEDUCT,PAYMENT,PAID,Null Diff,BANK,CASH,CashBank,Oper_Code,DA,0 Sno from staffESIPF d "
            strsql = strsql & "where ISNULL(de,'')<>'Y' and FrDate=@FrDate and ToDate=@ToDate "
            strsql = strsql & " union all Select 0 Rno,Branch,(Select top 1 Branch from Branch where branchcode=D.Branch) BranchName,'TOTAL' Name,"
            strsql = strsql & "Null CusCode,Null Designation,sum(Basic) Basic,sum(BasicDA)  BasicDA,sum(HRA),sum(Conveyance)  Convey,sum(LeaveAmt)  [LeaveSal(-)],sum(EMPLOYER_PF),"
            strsql = strsql & "sum(EMPLOYER_ESI),sum(EMPLOYEE_PF),sum(EMPLOYERE_ESI),sum(SALARY),sum(DEDUCT),sum(PAYMENT),sum(PAID),Null Diff,sum(BANK),sum(CASH),Null CashBank,Null Oper_Code,Null DA,1 Sno from staffESIPF d "
            strsql = strsql & "where ISNULL(de,'')<>'Y' and FrDate=@FrDate and ToDate=@ToDate group by Branch Order by Branch,Sno"
        Else
            ' Salary summary query. The total row sums each money column for the branch, and Sno
            ' is again the last column.
            strsql = "Select Rno,Branch,(Select top 1 Branch from Branch where branchcode=D.Branch) BranchName,(select top 1 OperName from Operator where Oper_Code=D.Oper_Code) Name,"
            strsql = strsql & "CusCode,Designation,Basic Basic,salary BasicDA,BataAmt Bata,TotalSalary [SALARY+BATA],Advance,Jewels,"
            strsql = strsql & "LeaveAmt,TotalDeduct,AdjtBank,Balance,Oper_Code,DA,0 Sno from staffsalary d "
            strsql = strsql & "where ISNULL(de,'')<>'Y' and FrDate=@FrDate and ToDate=@ToDate "
            strsql = strsql & " union all Select 0 Rno,Branch,(Select top 1 Branch from Branch where branchcode=D.Branch) BranchName,'TOTAL' Name,"
            strsql = strsql & "Null CusCode,Null Designation,sum(Basic) Basic,sum(salary) BasicDA,sum(BataAmt) Bata,sum(TotalSalary) [SALARY+BATA],sum(Advance),sum(Jewels),"
            strsql = strsql & "sum(LeaveAmt),sum(TotalDeduct),sum(AdjtBank),sum(Balance),Null Oper_Code,Null DA,1 Sno from staffsalary d "
            strsql = strsql & "where ISNULL(de,'')<>'Y' and FrDate=@FrDate and ToDate=@ToDate group by Branch Order by Branch,Sno"
        End If
        Dim cmd As SqlDataAdapter = New SqlDataAdapter(strsql, CntCnt)
        ' Only the date part of each picker is passed, so the time of day cannot affect the
        ' equality match.
        cmd.SelectCommand.Parameters.AddWithValue("@FrDate", DtpFrDate.Value.Date)
        cmd.SelectCommand.Parameters.AddWithValue("@ToDate", DtpToDate.Value.Date)
        Dim ds As DataSet = New DataSet
        ' The Finally block closes the connection even when the fill throws.
        Try
            cmd.Fill(ds, "SKSALARYSReport" & Node_Id)
        Finally
            CntCnt.Close()
        End Try

        With MsfReport
            .Visible = True
            ' Clearing the binding before attaching the new table lets the grid rebuild its
            ' columns, which differ for each report type.
            .DataSource = Nothing
            .DataSource = ds.Tables("SKSALARYSReport" & Node_Id)

            ' Grid column 0 is the fixed header column, so data field n appears at grid column
            ' n+1. For example, Name is field 3 and is set at column 4, and in this layout Sno
            ' (field 20) is hidden at column 21.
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
            Dim YellowStyle As CellStyle
            YellowStyle = Nothing
            ' The style is added under the name "Yellow" and applied to the whole row of each
            ' branch total.
            YellowStyle = .Styles.Add("Yellow")
            YellowStyle.BackColor = Yellow
            ' Row 0 is the header row. For a data row, Val of the cell joined to an empty string
            ' turns a null Sno into 0.
            For i As Integer = 1 To .Rows.Count - 1
                If Val(.Item(i, "Sno") & "") = 1 Then
                    For j As Integer = 0 To .Cols.Count - 1
                        .SetCellStyle(i, j, YellowStyle)
                    Next
                Else
                    ' Staff rows get their grid row index as a serial number, and total rows use
                    ' up an index too. Example: a branch with two staff fills rows 1 and 2, its
                    ' yellow total sits on row 3, and the next branch's first staff row is
                    ' numbered 4.
                    .Item(i, 0) = i
                End If
            Next
            .Focus()
        End With
    End Sub

    Private Sub DtpToDate_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpToDate.KeyDown
        If e.KeyCode = Keys.Enter Then

        End If
    End Sub
End Class
