' Loads one of three staff pay reports for a chosen date range into the MsfReport grid. Enter
' moves from the from-date picker to the to-date picker. CmdView_Click asks which report to run,
' stores the choice in StrPType, queries the matching table with both dates as parameters, and
' binds the result. Each query unions per-staff rows (Sno 0) with one total row per branch (Sno
' 1). The grid formatting afterwards depends on that Sno column and on each query's fixed column
' order.
Imports System.Data
Imports System.Data.SqlClient
Partial Public Class FrmSalaryReportsQ
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Enter moves focus to the to-date picker, so both dates can be entered from the keyboard.
    ''' </summary>
    Private Sub DtpFrDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpFrDate.KeyDown
        If e.KeyCode = Keys.Enter Then DtpToDate.Focus()
    End Sub

    Private Sub DtpFrDate_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtpFrDate.ValueChanged
    End Sub

    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        Dim StrSql, Answer As String
        ' AbortRetryIgnore (2) plus OkCancel (1) adds up to the Yes/No/Cancel button value (3), so
        ' the box shows the three buttons its text describes. Any answer other than Yes or No,
        ' including closing the box, selects SUMMARY.
        Answer = MsgBox("PERFOMANCE   [YES]     ESI PF  [NO]     SUMMARY [CANCEL]", MsgBoxStyle.Question + MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.OkCancel, "P.Sample")
        If Answer = vbYes Then
            StrPType = "PERFOMANCE"
        ElseIf Answer = vbNo Then
            StrPType = "ESIPF"
        Else
            StrPType = "SUMMARY"
        End If

        ' The connection is opened here and disposed as soon as the data set is filled, before any
        ' grid work.
        Dim Mainss As New SqlConnection
        Mainss.ConnectionString = MainStr
        Mainss.Open()
        If StrPType = "PERFOMANCE" Then
            ' Staff rows skip records whose de is 'Y', with a null de treated as not 'Y'. Branch
            ' and operator names come from the first matching row of their lookup tables.
            StrSql = "Select Rno,Branch,(Select top 1 Branch from Branch where branchcode=D.Branch) BranchName,(select top 1 OperName from Operator where Oper_Code=D.Oper_Code) Name,"
            StrSql = StrSql & "CusCode,Designation,BasicAmt Basic,OpeLeave Ope,CurLeave Curr,TotLeave Tot,AdjtP [Adjt+],AdjtM [Adjt-],BalLeave Bal,"
            StrSql = StrSql & "SalPerDay,LeaveAmt SalAmt,Nights,BataAmt,TotalP [Total+],TotalM [Total-],Oper_Code,0 Sno from staffperfomance d "
            StrSql = StrSql & "where ISNULL(de,'')<>'Y' and FrDate=@FrDate and ToDate=@ToDate "
            ' UNION ALL matches columns by position, so this totals half must list the same number
            ' of columns in the same order as the first half. The Null fillers keep that
            ' alignment.
            StrSql = StrSql & " union all Select 0 Rno,Branch,(Select top 1 Branch from Branch where branchcode=D.Branch) BranchName,'TOTAL' Name,"
            StrSql = StrSql & "Null CusCode,Null Designation,Null Basic,Null  Ope,Null  Curr,Null  Tot,Null  [Adjt+],Null  [Adjt-],Null  Bal,"
            StrSql = StrSql & "Null SalPerDay,sum(LeaveAmt) SalAmt,Null Nights,sum(BataAmt) BataAmt,sum(TotalP) [Total+],sum(TotalM) [Total-],Null Oper_Code,1 Sno from staffperfomance d "
            ' Sorting by Branch, then Sno, puts each branch's staff rows before its TOTAL row.
            StrSql = StrSql & "where ISNULL(de,'')<>'Y' and FrDate=@FrDate and ToDate=@ToDate group by Branch Order by Branch,Sno,Name"

        ElseIf StrPType = "ESIPF" Then
            StrSql = "Select Rno,Branch,(Select top 1 Branch from Branch where branchcode=D.Branch) BranchName,(select top 1 OperName from Operator where Oper_Code=D.Oper_Code) Name,"
            StrSql = StrSql & "CusCode,Designation,Basic Basic,BasicDA,HRA,Conveyance Convey,LeaveAmt [LeaveSal(-)],EMPLOYER_PF,"
            ' Diff is Null in both halves of this query, so that column is always empty.
            StrSql = StrSql & "EMPLOYER_ESI,EMPLOYEE_PF,EMPLOYERE_ESI,SALARY,DEDUCT,PAYMENT,PAID,Null Diff,BANK,CASH,CashBank,Oper_Code,DA,0 Sno from staffESIPF d "
            StrSql = StrSql & "where ISNULL(de,'')<>'Y' and FrDate=@FrDate and ToDate=@ToDate "
            StrSql = StrSql & " union all Select 0 Rno,Branch,(Select top 1 Branch from Branch where branchcode=D.Branch) BranchName,'TOTAL' Name,"
            StrSql = StrSql & "Null CusCode,Null Designation,sum(Basic) Basic,sum(BasicDA)  BasicDA,sum(HRA),sum(Conveyance)  Convey,sum(LeaveAmt)  [LeaveSal(-)],sum(EMPLOYER_PF),"
            StrSql = StrSql & "sum(EMPLOYER_ESI),sum(EMPLOYEE_PF),sum(EMPLOYERE_ESI),sum(SALARY),sum(DEDUCT),sum(PAYMENT),sum(PAID),Null Diff,sum(BANK),sum(CASH),Null CashBank,Null Oper_Code,Null DA,1 Sno from staffESIPF d "
            ' Only Branch and Sno are sorted here, so the query leaves staff order within a branch
            ' unspecified.
            StrSql = StrSql & "where ISNULL(de,'')<>'Y' and FrDate=@FrDate and ToDate=@ToDate group by Branch Order by Branch,Sno"

        Else
            StrSql = "Select Rno,Branch,(Select top 1 Branch from Branch where branchcode=D.Branch) BranchName,(select top 1 OperName from Operator where Oper_Code=D.Oper_Code) Name,"
            ' The salary column is shown under the heading BasicDA.
            StrSql = StrSql & "CusCode,Designation,Basic Basic,salary BasicDA,BataAmt Bata,TotalSalary [SALARY+BATA],Advance,Jewels,"
            StrSql = StrSql & "LeaveAmt,TotalDeduct,AdjtBank,Balance,Oper_Code,DA,0 Sno from staffsalary d "
            StrSql = StrSql & "where ISNULL(de,'')<>'Y' and FrDate=@FrDate and ToDate=@ToDate "
            StrSql = StrSql & " union all Select 0 Rno,Branch,(Select top 1 Branch from Branch where branchcode=D.Branch) BranchName,'TOTAL' Name,"
            StrSql = StrSql & "Null CusCode,Null Designation,sum(Basic) Basic,sum(salary) BasicDA,sum(BataAmt) Bata,sum(TotalSalary) [SALARY+BATA],sum(Advance),sum(Jewels),"
            StrSql = StrSql & "sum(LeaveAmt),sum(TotalDeduct),sum(AdjtBank),sum(Balance),Null Oper_Code,Null DA,1 Sno from staffsalary d "
            StrSql = StrSql & "where ISNULL(de,'')<>'Y' and FrDate=@FrDate and ToDate=@ToDate group by Branch Order by Branch,Sno"

        End If
        Dim DataAdap As New SqlDataAdapter(StrSql, Mainss)
        ' Dropping the time part makes the equality tests on FrDate and ToDate compare date values
        ' with a midnight time.
        DataAdap.SelectCommand.Parameters.Add("@FrDate", SqlDbType.DateTime).Value = DtpFrDate.Value.Date
        DataAdap.SelectCommand.Parameters.Add("@ToDate", SqlDbType.DateTime).Value = DtpToDate.Value.Date
        Dim Ds As New DataSet
        ' The table name carries Node_Id, and the same name picks the table out of the data set
        ' for the grid.
        DataAdap.Fill(Ds, "SKSALARYSReport" & Node_Id)
        Mainss.Dispose()

        With MsfReport
            .Visible = True
            ' Clearing DataSource first makes the grid rebind even when the same kind of report is
            ' run again.
            .DataSource = Nothing
            .DataSource = Ds.Tables("SKSALARYSReport" & Node_Id)

            ' Grid column 1 is the query's first column, Rno, so the Sno column is at index 21
            ' here, 26 in ESIPF and 19 in SUMMARY. Adding or removing a query column shifts every
            ' index in these blocks.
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
                ' Index 20 is Diff; indexes 23 to 26 are CashBank, Oper_Code, DA and Sno.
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
                ' Indexes 7 to 9 are Basic, BasicDA and Bata, and indexes 17 to 19 are Oper_Code,
                ' DA and Sno.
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
            ' The YellowStyle cell style marks branch total rows.
            Dim YellowStyle As C1.Win.C1FlexGrid.CellStyle = Nothing
            YellowStyle = .Styles.Add("Yellow")
            YellowStyle.BackColor = Color.Yellow
            ' Row 0 is the header row. Val of Sno joined with "" turns a null cell into 0, so such
            ' a row counts as a staff row.
            For i = 1 To .Rows.Count - 1
                If Val(.Item(i, "Sno") & "") = 1 Then
                    For t = 0 To .Cols.Count - 1
                        .SetCellStyle(i, t, YellowStyle)
                    Next
                Else
                    ' The row index is used as the serial number, and total rows still take up an
                    ' index. For example, a branch with three staff numbers rows 1 to 3, its total
                    ' sits on row 4, and the next branch starts at 5.
                    .Item(i, 0) = i
                End If

            Next

            .Focus()
        End With
    End Sub

    Private Sub DtpToDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpToDate.KeyDown
        ' Enter on the to-date picker calls Button1_Click, passing Button1 and SKClick.
        If e.KeyCode = Keys.Enter Then Button1_Click(Button1, SKClick)
    End Sub

End Class
