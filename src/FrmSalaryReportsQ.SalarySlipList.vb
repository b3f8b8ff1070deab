' Builds and shows a per-employee salary slip for the pay period chosen in the date pickers,
' optionally narrowed to one staff member, branch or department. The click handler first assembles
' a SELECT over staffsalary that pulls names, leave, allowance, advance and PF/ESI figures through
' correlated lookups. It saves that SELECT as a view whose name carries Node_Id, then queries the
' view to add the slip columns and wage totals. The result fills a DataSet on its own connection
' and is bound to MsfReport, while the other grids are hidden.
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid

Partial Public Class FrmSalaryReportsQ
    Inherits System.Windows.Forms.Form

    Private Sub CmdSalarySlip_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSalarySlip.Click
        Dim StrSql As String
        ' Each lookup column is a separate correlated subquery keyed on D.Oper_Code, and the
        ' Staffperfomance and Staffesipf ones are also keyed on D.ToDate. Rows whose de flag is
        ' 'Y' are skipped, and a lookup with no match returns NULL.
        StrSql = "select convert(varchar,FrDate,103) + ' - ' + convert(varchar,ToDate,103) Dates, FrDate,ToDate,(select top 1 AttnCode from operator where oper_code=D.Oper_Code) AttnCode,(select top 1 Cell from operator where oper_code=D.Oper_Code) Cell,(select top 1 OperName from operator where oper_code=D.Oper_Code) StaffName,"
        StrSql = StrSql + "Designation,(select top 1 Branch from Branch where BranchCode=D.Branch) BranchName,"
        StrSql = StrSql + "(select top 1 Department from Department where DepartmentCode=D.DepartmentCode) Department,"
        StrSql = StrSql + "Basic Salary,"
        StrSql = StrSql + "(select top 1 AdjtP from Staffperfomance where oper_code=D.Oper_Code and todate=D.ToDate and isnull(de,'')<>'Y') Leave,"
        StrSql = StrSql + "(select top 1 SalPerDay from Staffperfomance where oper_code=D.Oper_Code and todate=D.ToDate and isnull(de,'')<>'Y') SalPerDay,"
        StrSql = StrSql + "isnull(LeaveAmt,0) LeaveAmt,"
        ' Fine is wrapped in isnull, so a missing performance row gives 0 instead of NULL.
        StrSql = StrSql + "isnull((select top 1 LeaveAmt from Staffperfomance where oper_code=D.Oper_Code and todate=D.ToDate and isnull(de,'')<>'Y'),0) Fine,"
        StrSql = StrSql + "(select top 1 Nights from Staffperfomance where oper_code=D.Oper_Code and todate=D.ToDate and isnull(de,'')<>'Y') Nights,"
        StrSql = StrSql + "(select top 1 BataAmt from Staffperfomance where oper_code=D.Oper_Code and todate=D.ToDate and isnull(de,'')<>'Y') BataAmt,TotalSalary,"
        StrSql = StrSql + "OpeJewel,CurJewel,AdjJewel,BalJewel,OpeAdvance,CurAdvance,AdjAdvance,BalAdvance,"
        StrSql = StrSql + "(select top 1 AdjtM from Staffperfomance where oper_code=D.Oper_Code and todate=D.ToDate and isnull(de,'')<>'Y') LeaveMinus,LeaveAmt LeaveMinusAmt,"
        StrSql = StrSql + "(select top 1 OpeLeave from Staffperfomance where oper_code=D.Oper_Code and todate=D.ToDate and isnull(de,'')<>'Y') OpeLeave,"
        StrSql = StrSql + "(select top 1 CurLeave from Staffperfomance where oper_code=D.Oper_Code and todate=D.ToDate and isnull(de,'')<>'Y') CurLeave,"
        StrSql = StrSql + "(select top 1 isnull(AdjtP,0)+isnull(AdjtM,0) from Staffperfomance where oper_code=D.Oper_Code and todate=D.ToDate and isnull(de,'')<>'Y') AdjLeave,"
        StrSql = StrSql + "(select top 1 BalLeave from Staffperfomance where oper_code=D.Oper_Code and todate=D.ToDate and isnull(de,'')<>'Y') BalLeave,"
        StrSql = StrSql + "(select top 1 employee_pf from Staffesipf where oper_code=D.Oper_Code and todate=D.ToDate and isnull(de,'')<>'Y') PF,"
        StrSql = StrSql + "(select top 1 employere_esi from Staffesipf where oper_code=D.Oper_Code and todate=D.ToDate and isnull(de,'')<>'Y') ESI,"
        ' Nulls count as zero: for example, TotalSalary 10000 plus LeaveAmt 500, minus AdjAdvance
        ' 1000 and AdjJewel 200, gives 9300. The trailing Oper_Code lets the second query
        ' correlate each row with the attendance table.
        StrSql = StrSql + "AdjtBank,(isnull(TotalSalary,0)+isnull(LeaveAmt,0))-(isnull(AdjAdvance,0)+isnull(AdjJewel,0)) AfterTotalDeductions,Balance,'' Sele,D.Oper_Code "

        ' Only slip rows whose stored FrDate and ToDate both equal the picker dates exactly are
        ' taken; the dates are written into the SQL as day/month-name/year text.
        StrSql = StrSql & " from staffsalary D where ISNULL(de,'')<>'Y' and FrDate='" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and ToDate='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
        ' The code is read from after the first backtick, so "Name`12" gives 12. Text without a
        ' backtick is read from its start, so a name alone yields 0 and adds no filter. Branch and
        ' department below are parsed the same way.
        If Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1)) > 0 Then
            StrSql = StrSql & " and isnull(Oper_Code,0)=" & Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1))
        End If
        If Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1)) > 0 Then
            StrSql = StrSql & " and isnull(D.Branch,0)=" & Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1))
        End If
        If Val(Mid(Trim(CboDepartment.Text), InStr(Trim(CboDepartment.Text), "`") + 1)) > 0 Then
            StrSql = StrSql & "  and isnull(D.DepartmentCode,0)=" & Val(Mid(Trim(CboDepartment.Text), InStr(Trim(CboDepartment.Text), "`") + 1)) & " "
        End If

        ' The view name includes Node_Id, so the clear, the create and the later select must all
        ' use the same name, and the view has to exist before the fill runs.
        Call SKCLEAR("SKSalSum" & Trim(Node_Id), MainCon)
        Call SKCREATE("Create View SKSalSum" & Trim(Node_Id) & " as " & StrSql, MainCon)
        StrSql = "select Dates,FrDate,ToDate,AttnCode,StaffName,Designation,BranchName,Department,Salary,Leave,SalPerDay,LeaveAmt,Fine,Nights,"
        StrSql = StrSql & "BataAmt,TotalSalary,OpeJewel,CurJewel,AdjJewel,BalJewel,OpeAdvance,CurAdvance,AdjAdvance,BalAdvance,LeaveMinus,LeaveMinusAmt,"
        StrSql = StrSql & "OpeLeave,CurLeave,AdjLeave,BalLeave,PF,ESI,AdjtBank,AfterTotalDeductions,Balance,'' Sele,0 Sno,Cell,Oper_Code,AttnCode [ID.NO],StaffName NAME,Designation DESIGN,OpeLeave [WORK DAYS],"
        ' This attendance subquery and its copies below have no TOP 1, so more than one matching
        ' StaffAttndDetailss row makes the query fail when it runs.
        StrSql = StrSql & "(Select EXNW from StaffAttndDetailss where isnull(de,'')<>'Y' and Oper_code=D.Oper_Code and FrDate=D.FrDate and ToDate=D.ToDate) [NH DAYS],"
        StrSql = StrSql & "SalPerDay [WAGE/SHIFT],TotalSalary [EARN WAGE], 0 [OT HRS],0 [OT RATE],0 [OT WAGE],"
        ' NH WAGE is EXNW times SalPerDay, GROSS WAGE adds TotalSalary, and NET PAY subtracts ESI
        ' plus PF. For example, 2 days at 450.50 gives 901.00; adding 12000 gives a gross of
        ' 12901.00; with ESI 90 and PF 1440 the net is 11371.00.
        StrSql = StrSql & "cast(isnull((Select EXNW from StaffAttndDetailss where isnull(de,'')<>'Y' and Oper_code=D.Oper_Code and FrDate=D.FrDate and ToDate=D.ToDate),0)*isnull(SalPerDay,0)"
        StrSql = StrSql & "as decimal(15,2)) [NH WAGE],cast(isnull((Select EXNW from StaffAttndDetailss where isnull(de,'')<>'Y' and Oper_code=D.Oper_Code and FrDate=D.FrDate and ToDate=D.ToDate),0)*isnull(SalPerDay,0)"
        StrSql = StrSql & "as decimal(15,2))+isnull(TotalSalary,0) [GROSS WAGE],ESI,PF,isnull(ESI,0)+isnull(PF,0) [TOTAL DEDUCTION],"
        StrSql = StrSql & "(cast(isnull((Select EXNW from StaffAttndDetailss where isnull(de,'')<>'Y' and Oper_code=D.Oper_Code and FrDate=D.FrDate and ToDate=D.ToDate),0)*isnull(SalPerDay,0)"
        StrSql = StrSql & "as decimal(15,2))+isnull(TotalSalary,0))-(isnull(ESI,0)+isnull(PF,0)) [NET PAY] from SKSalSum" & Trim(Node_Id) & " D "
        StrSql = StrSql & " Order by Sno,BranchName,DepartMent,StaffName "

        StrType = "SALARYSLIP"
        MsfReport.Visible = True
        Msf.Visible = False
        MsfBata.Visible = False
        StrPType = "SALARYSLIP"
        Dim Cn As New SqlConnection
        Cn.ConnectionString = MainStr
        Cn.Open()
        MsfBata.Visible = False
        MsfBetaAbstruct.Visible = False
        Msf.Visible = False
        Dim daX As New SqlDataAdapter(StrSql, Cn)
        Dim DsX As New DataSet
        ' The connection is disposed whether or not Fill throws, and a failure still propagates
        ' out of the handler.
        Try
            daX.Fill(DsX, "SKSALARYSLIP" & Node_Id)
        Finally
            Cn.Dispose()
        End Try
        With MsfReport
            .Visible = True
            ' Clearing DataSource first makes the grid drop the previous binding before the new
            ' table is attached.
            .DataSource = Nothing
            .DataSource = DsX.Tables("SKSALARYSLIP" & Node_Id)
            Call .Refresh()
            Dim S As CellStyle = Nothing
            S = .Styles.Add("Yellow")
            S.BackColor = Color.Cyan
            ' Columns 0 to 39 are hidden, leaving the later, bracket-named slip columns in view;
            ' adding or removing a column in the SELECT shifts which ones this hides.
            For R As Integer = 0 To 39
                .Cols(R).Visible = False
            Next
            Dim aRow As Integer
            aRow = .Rows.Count - 1
            ' Appending "" turns a null cell into text so Val returns 0. The last row is painted
            ' with the cyan style only when its Sno reads 1.
            If Val(.Item(aRow, "Sno") & "") = 1 Then
                For C As Integer = 0 To .Cols.Count - 1
                    .SetCellStyle(aRow, C, S)
                Next C
            Else
            End If
            .Focus()
        End With

    End Sub

End Class
