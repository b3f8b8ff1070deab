' Builds a salary-slip listing for the chosen date range. The click handler composes a SELECT INTO
' that copies filtered staffsalary rows, plus per-employee values looked up from related tables,
' into a work table named SKSalSum plus Node_Id in the BACKDB database. It then reads that table
' back through BackStr with a grand-total row appended, binds the result to MsfReport and
' highlights the total row. The work table is created before it is read back, so the two queries
' must run in that order.
Imports System.Math
Imports System.Data.SqlClient
Imports System.Data
Imports System.Windows.Forms
Partial Public Class FrmSalaryReports
    Inherits System.Windows.Forms.Form

#Region "Statements"
    'Statements

    Private Sub CmdSalarySlip_Click(sender As Object, e As EventArgs) Handles CmdSalarySlip.Click
        Dim BackConn As SqlConnection
        Dim DaBack As SqlDataAdapter
        Dim DsBack As DataSet
        Dim StrQ As String
        Dim RowIndex As Integer
        Dim ColIndex As Integer


        ' Each employee detail comes from a correlated TOP 1 subquery keyed on D.Oper_Code, and
        ' period figures also match D.ToDate and skip rows whose de is 'Y'. A subquery with no
        ' match yields NULL for that column.
        StrQ = "select convert(varchar,FrDate,103) + ' - ' + convert(varchar,ToDate,103) Dates, FrDate,ToDate,(select top 1 AttnCode from operator where oper_code=D.Oper_Code) AttnCode,"
        StrQ = StrQ & "(select top 1 Oper_ShName from operator where oper_code=D.Oper_Code) EmpId,"
        StrQ = StrQ & "(select top 1 JDate from operator where oper_code=D.Oper_Code) JDate,"
        StrQ = StrQ & "(select top 1 UANNo from operator where oper_code=D.Oper_Code) UANNo,"
        StrQ = StrQ & "(select top 1 ESINo from operator where oper_code=D.Oper_Code) ESINo,"
        StrQ = StrQ & "(select top 1 EPFNo from operator where oper_code=D.Oper_Code) EPFNo,"
        StrQ = StrQ & "(select top 1 BankName from Customer where CusCode=(Select Top 1 CusCode from operator where oper_code=D.Oper_Code)) BankName,"
        StrQ = StrQ & "(select top 1 BankAcNo from Customer where CusCode=(Select Top 1 CusCode from operator where oper_code=D.Oper_Code)) BankAcNo,"
        StrQ = StrQ & "(select top 1 IFSCCode from Customer where CusCode=(Select Top 1 CusCode from operator where oper_code=D.Oper_Code)) IFSCCode,"
        StrQ = StrQ & "(select top 1 BankBranchName from Customer where CusCode=(Select Top 1 CusCode from operator where oper_code=D.Oper_Code)) BankBranchName,"
        StrQ = StrQ & "(select top 1 Cell from operator where oper_code=D.Oper_Code) Cell,(select top 1 OperName from operator where oper_code=D.Oper_Code) StaffName,"
        StrQ = StrQ & "Designation,(select top 1 Branch from Branch where BranchCode=D.Branch) BranchName,"
        StrQ = StrQ & "(select top 1 Department from Department where DepartmentCode=D.DepartmentCode) Department,"
        ' TotalDeduction and OtherAllownces are fixed at 0 per row, so their grand totals are also
        ' 0.
        StrQ = StrQ & "Basic,DA,0 TotalDeduction,0 OtherAllownces,"
        StrQ = StrQ & "Basic Salary,"
        ' AdjtP minus (AdjtM times -1) equals AdjtP plus AdjtM; for example AdjtP 2 and AdjtM -1
        ' give 2 - 1 = 1, the same value AdjLeave computes further down.
        StrQ = StrQ & "(select top 1 isnull(AdjtP,0)-(isnull(AdjtM,0)*-1) from Staffperfomance where oper_code=D.Oper_Code and todate=D.ToDate and isnull(de,'')<>'Y') Leave,"
        StrQ = StrQ & "(select top 1 SalPerDay from Staffperfomance where oper_code=D.Oper_Code and todate=D.ToDate and isnull(de,'')<>'Y') SalPerDay,"
        StrQ = StrQ & "(select top 1 ExSalDays from StaffEsiPF where oper_code=D.Oper_Code and todate=D.ToDate and isnull(de,'')<>'Y') ExSalDays,"
        StrQ = StrQ & "(select top 1 ExSalAmt from StaffEsiPF where oper_code=D.Oper_Code and todate=D.ToDate and isnull(de,'')<>'Y') ExSalAmt,"
        StrQ = StrQ & "(select top 1 HRA from StaffEsiPF where oper_code=D.Oper_Code and todate=D.ToDate and isnull(de,'')<>'Y') HRA,"
        StrQ = StrQ & "(select top 1 BasicO from StaffEsiPF where oper_code=D.Oper_Code and todate=D.ToDate and isnull(de,'')<>'Y') BasicO,"
        StrQ = StrQ & "(select top 1 DAO from StaffEsiPF where oper_code=D.Oper_Code and todate=D.ToDate and isnull(de,'')<>'Y') DAO,"
        StrQ = StrQ & "isnull(LeaveAmt,0) LeaveAmt,"
        ' Unlike the other Staffperfomance lookups, Fine is wrapped in isnull, so a missing row
        ' gives 0 rather than NULL.
        StrQ = StrQ & "isnull((select top 1 LeaveAmt from Staffperfomance where oper_code=D.Oper_Code and todate=D.ToDate and isnull(de,'')<>'Y'),0) Fine,"
        StrQ = StrQ & "(select top 1 Nights from Staffperfomance where oper_code=D.Oper_Code and todate=D.ToDate and isnull(de,'')<>'Y') Nights,"
        StrQ = StrQ & "(select top 1 BataAmt from Staffperfomance where oper_code=D.Oper_Code and todate=D.ToDate and isnull(de,'')<>'Y') BataAmt,TotalSalary,"
        StrQ = StrQ & "OpeJewel,CurJewel,AdjJewel,BalJewel,OpeAdvance,CurAdvance,AdjAdvance,BalAdvance,"
        StrQ = StrQ & "(select top 1 AdjtM from Staffperfomance where oper_code=D.Oper_Code and todate=D.ToDate and isnull(de,'')<>'Y') LeaveMinus,LeaveAmt LeaveMinusAmt,"
        StrQ = StrQ & "(select top 1 OpeLeave from Staffperfomance where oper_code=D.Oper_Code and todate=D.ToDate and isnull(de,'')<>'Y') OpeLeave,"
        StrQ = StrQ & "(select top 1 CurLeave from Staffperfomance where oper_code=D.Oper_Code and todate=D.ToDate and isnull(de,'')<>'Y') CurLeave,"
        StrQ = StrQ & "(select top 1 isnull(AdjtP,0)+isnull(AdjtM,0) from Staffperfomance where oper_code=D.Oper_Code and todate=D.ToDate and isnull(de,'')<>'Y') AdjLeave,"
        StrQ = StrQ & "(select top 1 BalLeave from Staffperfomance where oper_code=D.Oper_Code and todate=D.ToDate and isnull(de,'')<>'Y') BalLeave,"
        StrQ = StrQ & "(select top 1 employee_pf from Staffesipf where oper_code=D.Oper_Code and todate=D.ToDate and isnull(de,'')<>'Y') PF,"
        StrQ = StrQ & "(select top 1 employere_esi from Staffesipf where oper_code=D.Oper_Code and todate=D.ToDate and isnull(de,'')<>'Y') ESI,"
        StrQ = StrQ & "(select top 1 ProTax from Staffesipf where oper_code=D.Oper_Code and todate=D.ToDate and isnull(de,'')<>'Y') ProTax,"
        ' AfterTotalDeductions is TotalSalary plus LeaveAmt, minus AdjAdvance plus AdjJewel, with
        ' NULLs taken as 0; for example 10000 + 500 - (1000 + 200) = 9300.
        StrQ = StrQ & "AdjtBank,(isnull(TotalSalary,0)+isnull(LeaveAmt,0)"
        ' For these five company codes only, Nights is also added before the deductions are taken
        ' off.
        If UCase(Trim(compcode)) = "SRR34" Or UCase(Trim(compcode)) = "SRRM0" Or UCase(Trim(compcode)) = "SRRD2" Or UCase(Trim(compcode)) = "SRR50" Or UCase(Trim(compcode)) = "SRRA2" Then
            StrQ = StrQ & "+isnull((select top 1 Nights from Staffperfomance where oper_code=D.Oper_Code and todate=D.ToDate and isnull(de,'')<>'Y'),0)"
        End If
        StrQ = StrQ & ")-(isnull(AdjAdvance,0)+isnull(AdjJewel,0)"
        ' Node_Id in the table name gives each node its own work table in BACKDB.
        StrQ = StrQ & ") AfterTotalDeductions,Balance,'' Sele,D.Oper_Code, " & _
                                                   "(select top 1 HolidayRem from Staffperfomance where oper_code=D.Oper_Code and todate=D.ToDate and isnull(de,'')<>'Y') HolidayRem into " & BACKDB & ".Dbo.SKSalSum" & Trim(Node_Id) & " "
        ' The dates are embedded as dd/MMM/yyyy literals, so only rows whose FrDate and ToDate
        ' both equal the picked dates are copied.
        StrQ = StrQ & " from staffsalary D where ISNULL(de,'')<>'Y' and FrDate='" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and ToDate='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
        ' Rows with zero or NULL DA are dropped unless the company is SRRA2 or TxtDA holds 1.
        If UCase(Trim(compcode)) = "SRRA2" Then
        ElseIf Val(TxtDA.Text) = 1 Then
        Else
            StrQ = StrQ + " and isnull(DA,0)<>0 "
        End If
        ' The combo text carries the code after a backtick; for "ABC`12", InStr gives 4 and Mid
        ' from 5 yields 12. With no backtick, Mid returns the whole text, whose Val is usually 0,
        ' so no filter is added.
        If Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1)) > 0 Then
            StrQ = StrQ + " and isnull(Oper_Code,0)=" & Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1))
        End If
        If Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1)) > 0 Then
            StrQ = StrQ + " and isnull(D.Branch,0)=" & Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1))
        End If
        If Val(Mid(Trim(CboDepartment.Text), InStr(Trim(CboDepartment.Text), "`") + 1)) > 0 Then
            StrQ = StrQ + "  and isnull(D.DepartmentCode,0)=" & Val(Mid(Trim(CboDepartment.Text), InStr(Trim(CboDepartment.Text), "`") + 1)) & " "
        End If
        ' SKCLEAR is called on BackCon before SKCREATE runs the statement on MainCon; a SQL Server
        ' SELECT INTO fails when its target table already exists. A False result from SKCREATE
        ' stops the report.
        SKCLEAR("SKSalSum" & Trim(Node_Id), BackCon)
        If SKCREATE(StrQ, MainCon) = False Then
            MsgBox("Create Eroor, Kindly ReTry")
            Exit Sub
        End If
        ' The UNION ALL columns match by position, so this list and the total row's list must stay
        ' in the same order. Data rows get Sno 0, and Nights is renamed Incentive.
        StrQ = "select Dates,FrDate,ToDate,AttnCode,StaffName,Designation,BranchName,Department,Salary,Leave,SalPerDay,LeaveAmt,Fine,Nights Incentive,"
        StrQ = StrQ & "BataAmt,TotalSalary,OpeJewel,CurJewel,AdjJewel,BalJewel,OpeAdvance,CurAdvance,AdjAdvance,BalAdvance,LeaveMinus,LeaveMinusAmt,"
        StrQ = StrQ & "OpeLeave,CurLeave,AdjLeave,BalLeave,PF,ESI,ProTax,AdjtBank,AfterTotalDeductions,Balance,'' Sele,0 Sno,Cell,Oper_Code,HoliDayRem,EmpId,UANNo,ESINo,EPFNo,JDate,BankName,BankAcNo,IfscCode,BankBranchName,HRA,TotalDeduction,Basic,DA,OtherAllownces"
        StrQ = StrQ & ",ExSalAmt,ExSalDays,BasicO,DAO"
        StrQ = StrQ + " from SKSalSum" & Trim(Node_Id) & " "
        ' The aggregate half always returns exactly one row, even when the work table is empty.
        ' That row is labelled GRAND TOTAL and carries Sno 1.
        StrQ = StrQ & " union all select Null Dates,Null FrDate,Null ToDate,Null AttnCode,'GRAND TOTAL' StaffName,Null Designation,Null BranchName,Null Department,sum(Salary),sum(Leave),sum(SalPerDay),sum(LeaveAmt),sum(Fine),sum(Nights),"
        StrQ = StrQ & "sum(BataAmt),sum(TotalSalary),sum(OpeJewel),sum(CurJewel),sum(AdjJewel),sum(BalJewel),sum(OpeAdvance),sum(CurAdvance),sum(AdjAdvance),sum(BalAdvance),sum(LeaveMinus),sum(LeaveMinusAmt),"
        StrQ = StrQ & "sum(OpeLeave),sum(CurLeave),sum(AdjLeave),sum(BalLeave),sum(PF),sum(ESI),sum(ProTax),sum(AdjtBank),sum(AfterTotalDeductions),sum(Balance),'' Sele,1 Sno,Null Cell,Null Oper_Code,Null HoliDayRem,Null EmpId,Null UANNo,Null ESINo,Null EPFNo,Null JDate,Null BankName,Null BankAcNo,Null IfscCode,Null BankBranchName,sum(HRA) HRA,sum(TotalDeduction) TotalDeduction,sum(Basic) Basic,sum(DA) DA,sum(OtherAllownces) OtherAllownces"
        StrQ = StrQ & ",sum(ExSalAmt) ExSalAmt,sum(ExSalDays) ExSalDays,sum(BasicO) BasicO,sum(DAO) DAO"
        StrQ = StrQ + " from SKSalSum" & Trim(Node_Id) & " "
        ' Sorting by Sno first keeps the total row last whichever ordering the user picks.
        If MsgBox("Ascending By Department Wise", vbYesNo + vbQuestion, "R.Anand") = vbYes Then
            StrQ = StrQ + " Order by Sno,BranchName,DepartMent,StaffName "
        Else
            StrQ = StrQ + " Order by Sno,BranchName,StaffName "
        End If
        ' StrType and StrPType record which report is showing; MsfReport is shown and the other
        ' grids are hidden.
        StrType = "SALARYSLIP"
        MsfReport.Visible = True
        Msf.Visible = False
        MsfBata.Visible = False
        StrPType = "SALARYSLIP"
        BackConn = New SqlConnection
        BackConn.ConnectionString = BackStr
        ' The Finally block disposes the connection even if Fill throws, but the exception still
        ' propagates and the grid is not rebound.
        Try
        BackConn.Open()


        MsfBata.Visible = False
        MsfBetaAbstruct.Visible = False
        Msf.Visible = False
        DaBack = New SqlDataAdapter(StrQ, BackConn)
        DsBack = New DataSet
        ' The DataSet table name includes Node_Id, and the grid looks it up under the same name
        ' below.
        DaBack.Fill(DsBack, "SKSALARYSLIP" & Node_Id)
        Finally
            BackConn.Dispose()
        End Try
        With MsfReport
            .Visible = True
            ' DataSource is cleared first so the grid rebuilds its columns from the new table.
            .DataSource = Nothing
            .DataSource = DsBack.Tables("SKSALARYSLIP" & Node_Id)
            .Refresh()

            ' The last grid column maps to DAO and the third from last to ExSalDays, following the
            ' order in the read-back query.
            .Cols(.Cols.Count - 1).Visible = False
            .Cols(.Cols.Count - 3).Visible = False
            Dim Style1 As C1.Win.C1FlexGrid.CellStyle = Nothing
            Style1 = .Styles.Add("Yellow")
            Style1.BackColor = Color.Cyan
            ' The total row sorts last, so the last grid row is tested. Appending an empty string
            ' makes Val work when Sno is DBNull. When Sno is 1, every cell in that row gets the
            ' cyan style.
            RowIndex = .Rows.Count - 1
            If Val(.Item(RowIndex, "Sno") & "") = 1 Then
                For ColIndex = 0 To .Cols.Count - 1
                    .SetCellStyle(RowIndex, ColIndex, Style1)
                Next
            Else
            End If
            .Focus()
        End With
    End Sub
#End Region

End Class
