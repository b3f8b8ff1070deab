' Lists salary slips for the salary period chosen in the two date pickers, optionally narrowed to
' one staff member and one branch, and shows them in the report grid. The click handler builds one
' of two SQL queries depending on the company code. The query runs through a short-lived
' connection, and the DataSet table it fills is bound to MsfReport. For company SRR74 only,
' columns are then hidden by position, so those indexes depend on the order of that query's select
' list.
Imports System.Data.SqlClient
Partial Public Class FrmSalaryMasters
    Inherits System.Windows.Forms.Form

    Private Sub CmdSalarySlip_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSalarySlip.Click
        Dim StrSql As String
        ' Trimming and upper-casing the code lets values that differ only in case or surrounding
        ' spaces pick the extended layout.
        If UCase(Trim(compcode)) = "SRR74" Then
            StrSql = "select convert(varchar,FrDate,103) + ' - ' + convert(varchar,ToDate,103) Dates,"
            StrSql = StrSql & " FrDate,ToDate,(select top 1 AttnCode from operator where oper_code=D.Oper_Code) AttnCode,"
            StrSql = StrSql & " (select top 1 OperName from operator where oper_code=D.Oper_Code) StaffName,Designation,"
            StrSql = StrSql & " (select top 1 Branch from Branch where BranchCode=D.Branch) BranchName,"
            StrSql = StrSql & " (select top 1 Department from Department where DepartmentCode=D.DepartmentCode) Department,"
            ' Salary is Basic plus the first matching BataAmt; either one missing counts as 0, so
            ' Basic 10000 with no performance row gives 10000.
            StrSql = StrSql & " isnull(Basic,0)+isnull((select top 1 BataAmt from Staffperfomance where oper_code=D.Oper_Code and todate=D.ToDate "
            StrSql = StrSql & " and isnull(de,'')<>'Y'),0) Salary,"
            StrSql = StrSql & " (select top 1 Present from StaffAttndDetailss where oper_code=D.Oper_Code and todate=D.ToDate and isnull(de,'')<>'Y') Working,"
            ' Each of EL, CL, AL and ML counts attendance rows of that type whose RDate falls
            ' inside the period, ends included; a period with none gives 0, not null.
            StrSql = StrSql & " (select COUNT(*) from StaffAttnds where oper_code=D.Oper_Code and RDate between D.FrDate and D.ToDate and isnull(de,'')<>'Y' and AttndType='EL') EL,"
            StrSql = StrSql & " (select COUNT(*) from StaffAttnds where oper_code=D.Oper_Code and RDate between D.FrDate and D.ToDate and isnull(de,'')<>'Y' and AttndType='CL') CL,"
            StrSql = StrSql & " (select COUNT(*) from StaffAttnds where oper_code=D.Oper_Code and RDate between D.FrDate and D.ToDate and isnull(de,'')<>'Y' and AttndType='AL') AL,"
            StrSql = StrSql & " (select COUNT(*) from StaffAttnds where oper_code=D.Oper_Code and RDate between D.FrDate and D.ToDate and isnull(de,'')<>'Y' and AttndType='ML') ML,"
            StrSql = StrSql & " (select top 1 AdjtP from Staffperfomance where oper_code=D.Oper_Code and todate=D.ToDate and isnull(de,'')<>'Y') Leave,"
            ' LeaveAmt adds the performance row's LeaveAmt to staffsalary's own LeaveAmt.
            ' Deductions and Total below use only the staffsalary value.
            StrSql = StrSql & " isnull((select top 1 LeaveAmt from Staffperfomance where oper_code=D.Oper_Code and todate=D.ToDate and isnull(de,'')<>'Y'),0)"
            ' Brackets are needed because this alias contains spaces and an ampersand.
            StrSql = StrSql & " +isnull(LeaveAmt,0) LeaveAmt,AdjJewel [Food & A/c],"
            StrSql = StrSql & " (select top 1 employere_esi from Staffesipf where oper_code=D.Oper_Code and todate=D.ToDate and isnull(de,'')<>'Y') ESI,"
            StrSql = StrSql & " (select top 1 employee_pf from Staffesipf where oper_code=D.Oper_Code and todate=D.ToDate and isnull(de,'')<>'Y') PF,"
            StrSql = StrSql & " AdjAdvance,"
            ' Deductions sums LeaveAmt, AdjAdvance, AdjJewel, PF and ESI, each null taken as 0:
            ' 200 + 1000 + 300 + 1200 + 75 gives 2775.
            StrSql = StrSql & " (isnull(LeaveAmt,0)+isnull(AdjAdvance,0)+isnull(AdjJewel,0)+ISNULL((select top 1 employee_pf from Staffesipf where oper_code=D.Oper_Code and todate=D.ToDate and isnull(de,'')<>'Y'),0)"
            StrSql = StrSql & " +ISNULL((select top 1 employere_esi from Staffesipf where oper_code=D.Oper_Code and todate=D.ToDate and isnull(de,'')<>'Y'),0)) Deductions,"
            ' Total subtracts only LeaveAmt, AdjAdvance and AdjJewel from TotalSalary, so
            ' TotalSalary 12000 with 200, 1000 and 300 gives 10500, and PF and ESI are not
            ' subtracted.
            StrSql = StrSql & " isnull(TotalSalary,0)-(isnull(LeaveAmt,0)+isnull(AdjAdvance,0)+isnull(AdjJewel,0)) Total,"
            StrSql = StrSql & " (select top 1 SalPerDay from Staffperfomance where oper_code=D.Oper_Code and todate=D.ToDate and isnull(de,'')<>'Y') SalPerDay,"
            StrSql = StrSql & " (select top 1 Nights from Staffperfomance where oper_code=D.Oper_Code and todate=D.ToDate"
            StrSql = StrSql & " and isnull(de,'')<>'Y') Nights, (select top 1 BataAmt from Staffperfomance where oper_code=D.Oper_Code and todate=D.ToDate "
            StrSql = StrSql & " and isnull(de,'')<>'Y') BataAmt,TotalSalary,OpeJewel,CurJewel,AdjJewel,BalJewel,OpeAdvance,CurAdvance,BalAdvance,"
            StrSql = StrSql & " (select top 1 AdjtM from Staffperfomance where oper_code=D.Oper_Code and todate=D.ToDate and isnull(de,'')<>'Y') LeaveMinus,"
            StrSql = StrSql & " LeaveAmt LeaveMinusAmt,(select top 1 OpeLeave from Staffperfomance where oper_code=D.Oper_Code and todate=D.ToDate"
            StrSql = StrSql & " and isnull(de,'')<>'Y') OpeLeave,(select top 1 CurLeave from Staffperfomance where oper_code=D.Oper_Code and todate=D.ToDate"
            StrSql = StrSql & " and isnull(de,'')<>'Y') CurLeave,(select top 1 isnull(AdjtP,0)+isnull(AdjtM,0) from Staffperfomance "
            StrSql = StrSql & " where oper_code=D.Oper_Code and todate=D.ToDate and isnull(de,'')<>'Y') AdjLeave,"
            StrSql = StrSql & " (select top 1 BalLeave from Staffperfomance where oper_code=D.Oper_Code and todate=D.ToDate and isnull(de,'')<>'Y') BalLeave,"
            StrSql = StrSql & " AdjtBank,Balance,"
            ' A constant column named Sele ends the select list, and the grid hides it later as
            ' the last column.
            StrSql = StrSql & " '' Sele  "
            ' A row matches only when FrDate and ToDate both equal the picker dates exactly. Using
            ' a month abbreviation in the date strings avoids mixing up day and month.
            StrSql = StrSql & " from staffsalary D where ISNULL(de,'')<>'Y' and FrDate='" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and ToDate='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            ' Combo text carries its code after a backtick. For text shaped like Name`12, InStr
            ' finds the backtick, Mid takes "12" and Val gives 12, which adds the filter. With no
            ' backtick, InStr returns 0, Mid keeps the whole text, Val of a name gives 0 and no
            ' filter is added.
            If Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1)) > 0 Then
                StrSql = StrSql & " and isnull(Oper_Code,0)=" & Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1))
            End If
            If Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1)) > 0 Then
                StrSql = StrSql & " and isnull(D.Branch,0)=" & Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1))
            End If
            ' Rows are sorted by branch code rather than branch name, then by staff name. SQL
            ' Server accepts the StaffName alias in ORDER BY.
            StrSql = StrSql & " Order by Branch,StaffName "

        Else
            ' This layout has fewer columns. Salary is Basic alone, there are no attendance counts
            ' or Deductions column, and the net figure is named AfterTotalDeductions. No columns
            ' are hidden for it.
            StrSql = "select convert(varchar,FrDate,103) + ' - ' + convert(varchar,ToDate,103) Dates, FrDate,ToDate,(select top 1 AttnCode from operator where oper_code=D.Oper_Code) AttnCode,(select top 1 OperName from operator where oper_code=D.Oper_Code) StaffName,"
            StrSql = StrSql & "Designation,(select top 1 Branch from Branch where BranchCode=D.Branch) BranchName,"
            StrSql = StrSql & "(select top 1 Department from Department where DepartmentCode=D.DepartmentCode) Department,"
            StrSql = StrSql & "Basic Salary,"
            StrSql = StrSql & "(select top 1 AdjtP from Staffperfomance where oper_code=D.Oper_Code and todate=D.ToDate and isnull(de,'')<>'Y') Leave,"
            StrSql = StrSql & "(select top 1 SalPerDay from Staffperfomance where oper_code=D.Oper_Code and todate=D.ToDate and isnull(de,'')<>'Y') SalPerDay,"
            StrSql = StrSql & "isnull((select top 1 LeaveAmt from Staffperfomance where oper_code=D.Oper_Code and todate=D.ToDate and isnull(de,'')<>'Y'),0)+isnull(LeaveAmt,0) LeaveAmt,"
            StrSql = StrSql & "(select top 1 Nights from Staffperfomance where oper_code=D.Oper_Code and todate=D.ToDate and isnull(de,'')<>'Y') Nights,"
            StrSql = StrSql & "(select top 1 BataAmt from Staffperfomance where oper_code=D.Oper_Code and todate=D.ToDate and isnull(de,'')<>'Y') BataAmt,TotalSalary,"
            StrSql = StrSql & "OpeJewel,CurJewel,AdjJewel,BalJewel,OpeAdvance,CurAdvance,AdjAdvance,BalAdvance,"
            StrSql = StrSql & "(select top 1 AdjtM from Staffperfomance where oper_code=D.Oper_Code and todate=D.ToDate and isnull(de,'')<>'Y') LeaveMinus,LeaveAmt LeaveMinusAmt,"
            StrSql = StrSql & "(select top 1 OpeLeave from Staffperfomance where oper_code=D.Oper_Code and todate=D.ToDate and isnull(de,'')<>'Y') OpeLeave,"
            StrSql = StrSql & "(select top 1 CurLeave from Staffperfomance where oper_code=D.Oper_Code and todate=D.ToDate and isnull(de,'')<>'Y') CurLeave,"
            StrSql = StrSql & "(select top 1 isnull(AdjtP,0)+isnull(AdjtM,0) from Staffperfomance where oper_code=D.Oper_Code and todate=D.ToDate and isnull(de,'')<>'Y') AdjLeave,"
            StrSql = StrSql & "(select top 1 BalLeave from Staffperfomance where oper_code=D.Oper_Code and todate=D.ToDate and isnull(de,'')<>'Y') BalLeave,"
            StrSql = StrSql & "(select top 1 employee_pf from Staffesipf where oper_code=D.Oper_Code and todate=D.ToDate and isnull(de,'')<>'Y') PF,"
            StrSql = StrSql & "(select top 1 employere_esi from Staffesipf where oper_code=D.Oper_Code and todate=D.ToDate and isnull(de,'')<>'Y') ESI,"
            StrSql = StrSql & "AdjtBank,isnull(TotalSalary,0)-(isnull(LeaveAmt,0)+isnull(AdjAdvance,0)+isnull(AdjJewel,0)) AfterTotalDeductions,Balance,'' Sele "
            StrSql = StrSql & " from staffsalary D where ISNULL(de,'')<>'Y' and FrDate='" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and ToDate='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            If Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1)) > 0 Then
                StrSql = StrSql & " and isnull(Oper_Code,0)=" & Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1))
            End If
            If Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1)) > 0 Then
                StrSql = StrSql & " and isnull(D.Branch,0)=" & Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1))
            End If
            StrSql = StrSql & " Order by Branch,StaffName "
        End If

        StrType = "SALARYSLIP"
        ' The report grid is shown and Msf is hidden, so only the slip list is visible.
        MsfReport.Visible = True
        Msf.Visible = False
        StrPType = "SALARYSLIP"
        Dim Adapt As SqlDataAdapter
        Dim con As New SqlConnection
        Dim DS As DataSet
        con.ConnectionString = MainStr
        ' The connection is opened before the Try, so a failed Open raises before the Finally
        ' exists; the connection was never opened in that case.
        con.Open()
        Try
            Adapt = New SqlDataAdapter(StrSql, con)
            DS = New DataSet()
            ' Fill leaves a connection it did not open still open, so the Finally below disposes
            ' it. If Fill throws, the exception still leaves after disposal and the grid keeps its
            ' old data. The table name carries Node_Id, and the binding below must use the same
            ' name.
            Adapt.Fill(DS, "SKSALARYSLIP" & Node_Id)
        Finally
            con.Dispose()
        End Try

        With MsfReport
            .Visible = True
            ' Clearing the binding first makes the grid let go of the previous table before the
            ' new one is bound.
            .DataSource = Nothing
            .DataSource = DS.Tables("SKSALARYSLIP" & Node_Id)
            .Refresh()
            ' Hiding runs only for SRR74 because these indexes follow that query's column order;
            ' adding or reordering select columns there shifts what gets hidden.
            If UCase(Trim(compcode)) = "SRR74" Then
                ' Columns 0 to 3 are Dates, FrDate, ToDate and AttnCode.
                .Cols(0).Visible = False
                .Cols(1).Visible = False
                .Cols(2).Visible = False
                .Cols(3).Visible = False
                ' Columns 23 to 39 run from Nights to AdjtBank, which leaves the columns from
                ' StaffName to SalPerDay and Balance visible.
                For i As Integer = 23 To 39
                    .Cols(i).Visible = False
                Next
                ' The last column is Sele, index 41 in that layout.
                .Cols(.Cols.Count - 1).Visible = False
            End If
            .Focus()
        End With
    End Sub

End Class
