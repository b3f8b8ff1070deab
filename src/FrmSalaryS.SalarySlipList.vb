' Builds a salary-slip query over staffsalary for the period set in the two date pickers, runs it,
' and shows the rows in the MsfReport grid. The query can be narrowed to one staff member and one
' branch. One SQL layout is used when conset.compcode, trimmed and upper-cased, is "SRR74", and
' another otherwise. Both layouts pull per-staff figures from operator, Branch, Department,
' Staffperfomance, Staffesipf and StaffAttnds through correlated subqueries keyed on Oper_Code and
' ToDate. The handler sets the shared StrType and StrPType fields, swaps grid visibility and binds
' the grid to a DataSet table whose name ends in conset.Node_Id.
Imports System.Data.SqlClient
Partial Public Class FrmSalaryS
    Inherits System.Windows.Forms.Form


#Region "Toprint"
    
#End Region


    ''' <summary>
    ''' Runs the query on each click, so the grid always reflects the current dates, combo
    ''' selections and company code.
    ''' </summary>
    Private Sub CmdSalarySlip_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSalarySlip.Click
        Dim ConPrint As SqlConnection
        Dim daprint As SqlDataAdapter
        Dim dsprint As DataSet
        Dim STRPRINT As String
        Dim inti As Integer

        ' The company code picks both the column layout and, further down, which grid columns get
        ' hidden, so the two places must change together.
        If UCase(Trim(conset.compcode)) = "SRR74" Then
            ' Style 103 renders each date as dd/mm/yyyy, giving one readable "from - to" label per
            ' row.
            strprint = "select convert(varchar,FrDate,103) + ' - ' + convert(varchar,ToDate,103) Dates,"
            strprint = strprint & " FrDate,ToDate,(select top 1 AttnCode from operator where oper_code=D.Oper_Code) AttnCode,"
            strprint = strprint & " (select top 1 OperName from operator where oper_code=D.Oper_Code) StaffName,Designation,"
            strprint = strprint & " (select top 1 Branch from Branch where BranchCode=D.Branch) BranchName,"
            strprint = strprint & " (select top 1 Department from Department where DepartmentCode=D.DepartmentCode) Department,"
            ' Salary is Basic plus the BataAmt of the first undeleted Staffperfomance row for the
            ' same staff and ToDate, and a missing row adds 0. For example, Basic 12000 and
            ' BataAmt 500 give 12500.
            strprint = strprint & " isnull(Basic,0)+isnull((select top 1 BataAmt from Staffperfomance where oper_code=D.Oper_Code and todate=D.ToDate "
            strprint = strprint & " and isnull(de,'')<>'Y'),0) Salary,"
            strprint = strprint & " (select top 1 Present from StaffAttndDetailss where oper_code=D.Oper_Code and todate=D.ToDate and isnull(de,'')<>'Y') Working,"
            ' Each leave type is counted separately over RDate between FrDate and ToDate
            ' inclusive, skipping attendance rows flagged 'Y' in de.
            strprint = strprint & " (select COUNT(*) from StaffAttnds where oper_code=D.Oper_Code and RDate between D.FrDate and D.ToDate and isnull(de,'')<>'Y' and AttndType='EL') EL,"
            strprint = strprint & " (select COUNT(*) from StaffAttnds where oper_code=D.Oper_Code and RDate between D.FrDate and D.ToDate and isnull(de,'')<>'Y' and AttndType='CL') CL,"
            strprint = strprint & " (select COUNT(*) from StaffAttnds where oper_code=D.Oper_Code and RDate between D.FrDate and D.ToDate and isnull(de,'')<>'Y' and AttndType='AL') AL,"
            strprint = strprint & " (select COUNT(*) from StaffAttnds where oper_code=D.Oper_Code and RDate between D.FrDate and D.ToDate and isnull(de,'')<>'Y' and AttndType='ML') ML,"
            strprint = strprint & " (select top 1 AdjtP from Staffperfomance where oper_code=D.Oper_Code and todate=D.ToDate and isnull(de,'')<>'Y') Leave,"
            ' LeaveAmt adds the performance row's LeaveAmt to the salary row's own LeaveAmt, with
            ' each null counted as 0.
            strprint = strprint & " isnull((select top 1 LeaveAmt from Staffperfomance where oper_code=D.Oper_Code and todate=D.ToDate and isnull(de,'')<>'Y'),0)"
            strprint = strprint & " +isnull(LeaveAmt,0) LeaveAmt,AdjJewel [Food & A/c],"
            strprint = strprint & " (select top 1 employere_esi from Staffesipf where oper_code=D.Oper_Code and todate=D.ToDate and isnull(de,'')<>'Y') ESI,"
            strprint = strprint & " (select top 1 employee_pf from Staffesipf where oper_code=D.Oper_Code and todate=D.ToDate and isnull(de,'')<>'Y') PF,"
            strprint = strprint & " AdjAdvance,"
            ' Deductions sums leave, advance, jewel, PF and ESI with nulls as 0, so a staff member
            ' with no Staffesipf row still gets a number.
            strprint = strprint & " (isnull(LeaveAmt,0)+isnull(AdjAdvance,0)+isnull(AdjJewel,0)+ISNULL((select top 1 employee_pf from Staffesipf where oper_code=D.Oper_Code and todate=D.ToDate and isnull(de,'')<>'Y'),0)"
            strprint = strprint & " +ISNULL((select top 1 employere_esi from Staffesipf where oper_code=D.Oper_Code and todate=D.ToDate and isnull(de,'')<>'Y'),0)) Deductions,"
            ' Total subtracts only leave, advance and jewel, not PF or ESI. For example,
            ' TotalSalary 15000, LeaveAmt 500, AdjAdvance 1000 and AdjJewel 200 give 13300, while
            ' Deductions would also include PF and ESI.
            strprint = strprint & " isnull(TotalSalary,0)-(isnull(LeaveAmt,0)+isnull(AdjAdvance,0)+isnull(AdjJewel,0)) Total,"
            strprint = strprint & " (select top 1 SalPerDay from Staffperfomance where oper_code=D.Oper_Code and todate=D.ToDate and isnull(de,'')<>'Y') SalPerDay,"
            strprint = strprint & " (select top 1 Nights from Staffperfomance where oper_code=D.Oper_Code and todate=D.ToDate"
            strprint = strprint & " and isnull(de,'')<>'Y') Nights, (select top 1 BataAmt from Staffperfomance where oper_code=D.Oper_Code and todate=D.ToDate "
            strprint = strprint & " and isnull(de,'')<>'Y') BataAmt,TotalSalary,OpeJewel,CurJewel,AdjJewel,BalJewel,OpeAdvance,CurAdvance,BalAdvance,"
            strprint = strprint & " (select top 1 AdjtM from Staffperfomance where oper_code=D.Oper_Code and todate=D.ToDate and isnull(de,'')<>'Y') LeaveMinus,"
            strprint = strprint & " LeaveAmt LeaveMinusAmt,(select top 1 OpeLeave from Staffperfomance where oper_code=D.Oper_Code and todate=D.ToDate"
            strprint = strprint & " and isnull(de,'')<>'Y') OpeLeave,(select top 1 CurLeave from Staffperfomance where oper_code=D.Oper_Code and todate=D.ToDate"
            strprint = strprint & " and isnull(de,'')<>'Y') CurLeave,(select top 1 isnull(AdjtP,0)+isnull(AdjtM,0) from Staffperfomance "
            strprint = strprint & " where oper_code=D.Oper_Code and todate=D.ToDate and isnull(de,'')<>'Y') AdjLeave,"
            strprint = strprint & " (select top 1 BalLeave from Staffperfomance where oper_code=D.Oper_Code and todate=D.ToDate and isnull(de,'')<>'Y') BalLeave,"
            strprint = strprint & " AdjtBank,Balance,"
            ' Sele is an empty trailing column, and it is the last column that the SRR74 branch
            ' hides below.
            strprint = strprint & " '' Sele  "
            ' Only undeleted rows whose stored FrDate and ToDate equal exactly the picked period
            ' are returned. The pickers' dates are sent as dd/MMM/yyyy text.
            strprint = strprint & " from staffsalary D where ISNULL(de,'')<>'Y' and FrDate='" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and ToDate='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            ' The numeric code is read from after the backtick in the combo text, so "Name`15"
            ' gives 15. Without a backtick, InStr returns 0 and Val reads the whole text. A result
            ' of 0 adds no staff filter.
            If Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1)) > 0 Then
                strprint = strprint & " and isnull(Oper_Code,0)=" & Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1)) & ""
            End If
            ' The branch filter uses the same backtick parsing, and a value of 0 or a non-numeric
            ' value leaves all branches in.
            If Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1)) > 0 Then
                strprint = strprint & " and isnull(D.Branch,0)=" & Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1)) & ""
            End If
            ' Sorts by the Branch code column, not BranchName, then by the StaffName alias.
            strprint = strprint & " Order by Branch,StaffName "
        Else
            ' This layout puts Basic alone in Salary and has no attendance counts and no
            ' Deductions column. Its AfterTotalDeductions uses the same formula as Total in the
            ' SRR74 layout.
            strprint = "select convert(varchar,FrDate,103) + ' - ' + convert(varchar,ToDate,103) Dates, FrDate,ToDate,(select top 1 AttnCode from operator where oper_code=D.Oper_Code) AttnCode,(select top 1 OperName from operator where oper_code=D.Oper_Code) StaffName,"
            strprint = strprint & "Designation,(select top 1 Branch from Branch where BranchCode=D.Branch) BranchName,"
            strprint = strprint & "(select top 1 Department from Department where DepartmentCode=D.DepartmentCode) Department,"
            strprint = strprint & "Basic Salary,"
            strprint = strprint & "(select top 1 AdjtP from Staffperfomance where oper_code=D.Oper_Code and todate=D.ToDate and isnull(de,'')<>'Y') Leave,"
            strprint = strprint & "(select top 1 SalPerDay from Staffperfomance where oper_code=D.Oper_Code and todate=D.ToDate and isnull(de,'')<>'Y') SalPerDay,"
            strprint = strprint & "isnull((select top 1 LeaveAmt from Staffperfomance where oper_code=D.Oper_Code and todate=D.ToDate and isnull(de,'')<>'Y'),0)+isnull(LeaveAmt,0) LeaveAmt,"
            strprint = strprint & "(select top 1 Nights from Staffperfomance where oper_code=D.Oper_Code and todate=D.ToDate and isnull(de,'')<>'Y') Nights,"
            strprint = strprint & "(select top 1 BataAmt from Staffperfomance where oper_code=D.Oper_Code and todate=D.ToDate and isnull(de,'')<>'Y') BataAmt,TotalSalary,"
            strprint = strprint & "OpeJewel,CurJewel,AdjJewel,BalJewel,OpeAdvance,CurAdvance,AdjAdvance,BalAdvance,"
            strprint = strprint & "(select top 1 AdjtM from Staffperfomance where oper_code=D.Oper_Code and todate=D.ToDate and isnull(de,'')<>'Y') LeaveMinus,LeaveAmt LeaveMinusAmt,"
            strprint = strprint & "(select top 1 OpeLeave from Staffperfomance where oper_code=D.Oper_Code and todate=D.ToDate and isnull(de,'')<>'Y') OpeLeave,"
            strprint = strprint & "(select top 1 CurLeave from Staffperfomance where oper_code=D.Oper_Code and todate=D.ToDate and isnull(de,'')<>'Y') CurLeave,"
            strprint = strprint & "(select top 1 isnull(AdjtP,0)+isnull(AdjtM,0) from Staffperfomance where oper_code=D.Oper_Code and todate=D.ToDate and isnull(de,'')<>'Y') AdjLeave,"
            strprint = strprint & "(select top 1 BalLeave from Staffperfomance where oper_code=D.Oper_Code and todate=D.ToDate and isnull(de,'')<>'Y') BalLeave,"
            strprint = strprint & "(select top 1 employee_pf from Staffesipf where oper_code=D.Oper_Code and todate=D.ToDate and isnull(de,'')<>'Y') PF,"
            strprint = strprint & "(select top 1 employere_esi from Staffesipf where oper_code=D.Oper_Code and todate=D.ToDate and isnull(de,'')<>'Y') ESI,"
            strprint = strprint & "AdjtBank,isnull(TotalSalary,0)-(isnull(LeaveAmt,0)+isnull(AdjAdvance,0)+isnull(AdjJewel,0)) AfterTotalDeductions,Balance,'' Sele "
            ' The period filter is the same as in the SRR74 layout.
            strprint = strprint & " from staffsalary D where ISNULL(de,'')<>'Y' and FrDate='" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and ToDate='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            ' The staff and branch filters parse the combos the same way as in the SRR74 layout.
            If Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1)) > 0 Then
                strprint = strprint & " and isnull(Oper_Code,0)=" & Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1)) & ""
            End If
            If Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1)) > 0 Then
                strprint = strprint & " and isnull(D.Branch,0)=" & Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1)) & ""
            End If
            strprint = strprint & " Order by Branch,StaffName "
        End If

        ' StrType and StrPType are form-level state, so other handlers on this form can tell that
        ' the grid now holds a salary slip.
        StrType = "SALARYSLIP"
        MsfReport.Visible = True
        Msf.Visible = False
        StrPType = "SALARYSLIP"
        ConPrint = New SqlConnection

        ConPrint.ConnectionString = conset.MainStr
        ' The connection is opened before the Try, and the Finally closes it even when Fill
        ' throws. The exception still propagates out of the handler.
        ConPrint.Open()
        daprint = New SqlDataAdapter(strprint, ConPrint)
        dsprint = New DataSet
        Try
            daprint.Fill(dsprint, "SKSALARYSLIP" & conset.Node_Id)
        Finally
            ConPrint.Close()
        End Try
        With MsfReport
            .Visible = True
            ' Clearing DataSource first makes the grid rebind even when the new table replaces one
            ' it already shows.
            .DataSource = Nothing
            .DataSource = dsprint.Tables("SKSALARYSLIP" & conset.Node_Id)
            .Refresh()
            ' Column hiding applies only to the SRR74 layout. In the other layout, every column
            ' stays visible.
            If UCase(Trim(conset.compcode)) = "SRR74" Then
                ' In query order, columns 0 to 3 are Dates, FrDate, ToDate and AttnCode.
                .Cols(0).Visible = False
                .Cols(1).Visible = False
                .Cols(2).Visible = False
                .Cols(3).Visible = False
                ' Counted in query order, indexes 23 to 39 run from Nights to AdjtBank. Adding or
                ' moving a column in the SRR74 select shifts which columns are hidden here.
                For inti = 23 To 39
                    .Cols(inti).Visible = False
                Next
                ' Hides Sele by position, so this stays correct even if the column count changes.
                .Cols(.Cols.Count - 1).Visible = False
            End If
            ' Moves focus to the report grid so the user can scroll it straight away.
            .Focus()
        End With
    End Sub


End Class
