' Builds a salary report for one pay period in the Msf grid, grouped by department with sub-totals
' and a grand total. The handler first sets the grid's header row, whose column layout depends on
' conset.compcode. It then creates a per-node SQL view over staffsalary for the chosen dates and
' filters, and reads it back ordered by branch, department and name. Employee rows are written
' while reading, with "SH" and "ST" markers in column 21 for headings and sub-totals. A second
' pass over the grid fills the sub-totals and the grand total. For SRRA2 a "Cash (-) Report" of
' negative balances is appended after that.
Imports System.Data.SqlClient
Partial Public Class FrmSalaryReports
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the report each time the button is clicked. It clears and refills Msf, so the grid
    ''' keeps nothing from an earlier run. Control runs in this order: header, view, reading,
    ''' totalling. The totalling pass depends on the markers and on column 16, both written while
    ''' reading.
    ''' </summary>
    Private Sub cmdReport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdReport.Click
        StrType = "FINAL"
        Dim Str, StrName As String
        Dim CellStyle1, CellStyle, CellStyle2 As C1.Win.C1FlexGrid.CellStyle
        ' Only Msf is left visible, because this report is drawn in Msf alone.
        MsfReport.Visible = False
        MsfReport1.Visible = False
        MsfBata.Visible = False
        MsfBetaAbstruct.Visible = False
        Msf.Visible = True

        With Msf
            ' Clearing and setting one fixed row leaves row 0 as the only header row. Every data
            ' row below is then appended by raising Rows.Count.
            .Clear()
            .Rows.Count = 1
            .Rows.Fixed = 1
            ' These four company codes get a layout with separate Leave(+), Leave(-), Beta, ESI
            ' and Pro.Tax columns. Every other code falls through to the layout in the Else
            ' branch. Both layouts have 34 columns, and the data-writing and totalling code must
            ' use the same column numbers as the layout chosen here.
            If UCase(Trim(conset.compcode)) = "SRR34" Or UCase(Trim(conset.compcode)) = "SRRM0" Or UCase(Trim(conset.compcode)) = "SRRD2" Or UCase(Trim(conset.compcode)) = "SRR50" Then
                .Cols.Count = 34
                ' Columns 0 to 5 are fixed, so serial number, code and name stay in view while the
                ' wide amount columns scroll.
                .Cols.Fixed = 6
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = "S.NO" : .Cols(0).Width = 50
                ' The hidden columns 1, 4, 5 and 16 to 21 carry keys and markers for the code
                ' below. Column 16 holds Oper_Code, which is how the totalling pass tells employee
                ' rows apart. Column 21 holds the "SH"/"ST" row markers.
                .Item(.Row, 1) = "BRANCHCODE" : .Cols(1).Visible = False
                .Item(.Row, 2) = "EmpNo"
                .Item(.Row, 3) = "Name" : .Cols(3).Width = 250
                .Item(.Row, 4) = "CusCode" : .Cols(4).Visible = False
                .Item(.Row, 5) = "DESIGNATION" : .Cols(5).Visible = False
                .Item(.Row, 6) = "N.Days"
                .Item(.Row, 7) = "Salary"
                .Item(.Row, 8) = "Leave(+)"
                .Item(.Row, 9) = "Incentive"
                .Item(.Row, 10) = "Leave(-)"
                .Item(.Row, 11) = "Fine"
                .Item(.Row, 12) = "Beta"
                .Item(.Row, 13) = "P/F"
                .Item(.Row, 14) = "ESI"
                .Item(.Row, 15) = "Pro.Tax"
                .Item(.Row, 16) = "Oper_Code" : .Cols(16).Visible = False
                .Item(.Row, 17) = "Sele" : .Cols(17).Visible = False
                .Item(.Row, 18) = "DepartmentCode" : .Cols(18).Visible = False
                .Item(.Row, 19) = "LaeaveDays" : .Cols(19).Visible = False
                .Item(.Row, 20) = "SalPDay" : .Cols(20).Visible = False
                .Item(.Row, 21) = "Sele" : .Cols(21).Visible = False
                .Item(.Row, 22) = "Adv.Ret"
                .Item(.Row, 23) = "NetPay"
                .Item(.Row, 24) = "Cash"
                .Item(.Row, 25) = "OpeAdvance"
                .Item(.Row, 26) = "CurAdvance"
                .Item(.Row, 27) = "AdjtAdvance"
                .Item(.Row, 28) = "BalAdvance"
                .Item(.Row, 29) = "OpeJewel"
                .Item(.Row, 30) = "CurJewel"
                .Item(.Row, 31) = "AdjJewel"
                .Item(.Row, 32) = "BalJewel"
                If UCase(Trim(conset.compcode)) = "SRRA2" Then
                    .Cols(25).Visible = False
                    .Cols(26).Visible = False
                    .Cols(27).Visible = False
                    .Cols(28).Visible = False
                    .Cols(29).Visible = False
                    .Cols(30).Visible = False
                    .Cols(31).Visible = False
                    .Cols(32).Visible = False
                End If
                .Item(.Row, 33) = "Bank"
                If UCase(Trim(conset.compcode)) = "SRR76" Then
                Else
                End If
                ' For the four codes, the attendance code and the advance and jewel columns 25 to
                ' 32 are hidden. Columns 25 to 28 are still filled for each employee.
                If UCase(Trim(conset.compcode)) = "SRR34" Or UCase(Trim(conset.compcode)) = "SRRM0" Or UCase(Trim(conset.compcode)) = "SRRD2" Or UCase(Trim(conset.compcode)) = "SRR50" Then
                    .Cols(2).Visible = False
                    .Cols(25).Visible = False
                    .Cols(26).Visible = False
                    .Cols(27).Visible = False
                    .Cols(28).Visible = False
                    .Cols(29).Visible = False
                    .Cols(30).Visible = False
                    .Cols(31).Visible = False
                    .Cols(32).Visible = False
                End If
            Else
                ' Default layout. Here column 9 is a gross figure computed in code, Cash and Bank
                ' sit in 22 and 23, and ESI and ProTax move to 24 and 33.
                .Cols.Count = 34
                .Cols.Fixed = 6
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = "S.NO" : .Cols(0).Width = 50
                .Item(.Row, 1) = "BRANCHCODE" : .Cols(1).Visible = False
                .Item(.Row, 2) = "EmpNo"
                .Item(.Row, 3) = "Name" : .Cols(3).Width = 250
                .Item(.Row, 4) = "CusCode" : .Cols(4).Visible = False
                .Item(.Row, 5) = "DESIGNATION" : .Cols(5).Visible = False
                .Item(.Row, 6) = "N.Days"
                .Item(.Row, 7) = "Salary"
                .Item(.Row, 8) = "Beta"
                .Item(.Row, 9) = "GrossPay"
                .Item(.Row, 10) = "Leave.Ded"
                .Item(.Row, 11) = "Fine"
                .Item(.Row, 12) = "P/F"
                .Item(.Row, 13) = "Incentive"
                .Item(.Row, 14) = "Adv.Ret"
                .Item(.Row, 15) = "NetPay"
                .Item(.Row, 16) = "Oper_Code" : .Cols(16).Visible = False
                .Item(.Row, 17) = "Sele" : .Cols(17).Visible = False
                .Item(.Row, 18) = "DepartmentCode" : .Cols(18).Visible = False
                .Item(.Row, 19) = "LaeaveDays" : .Cols(19).Visible = False
                .Item(.Row, 20) = "SalPDay" : .Cols(20).Visible = False
                .Item(.Row, 21) = "Sele" : .Cols(21).Visible = False
                .Item(.Row, 22) = "Cash"
                .Item(.Row, 23) = "Bank"
                .Item(.Row, 24) = "ESI"
                .Item(.Row, 25) = "OpeAdvance"
                .Item(.Row, 26) = "CurAdvance"
                .Item(.Row, 27) = "AdjtAdvance"
                .Item(.Row, 28) = "BalAdvance"
                .Item(.Row, 29) = "OpeJewel"
                .Item(.Row, 30) = "CurJewel"
                .Item(.Row, 31) = "AdjJewel"
                .Item(.Row, 32) = "BalJewel"
                ' Under SRRA2 the advance and jewel columns are hidden in the default layout.
                If UCase(Trim(conset.compcode)) = "SRRA2" Then
                    .Cols(25).Visible = False
                    .Cols(26).Visible = False
                    .Cols(27).Visible = False
                    .Cols(28).Visible = False
                    .Cols(29).Visible = False
                    .Cols(30).Visible = False
                    .Cols(31).Visible = False
                    .Cols(32).Visible = False
                End If
                .Item(.Row, 33) = "ProTax"
                If UCase(Trim(conset.compcode)) = "SRR76" Then
                Else
                End If
                If UCase(Trim(conset.compcode)) = "SRR34" Or UCase(Trim(conset.compcode)) = "SRRM0" Or UCase(Trim(conset.compcode)) = "SRRD2" Or UCase(Trim(conset.compcode)) = "SRR50" Then
                    .Cols(2).Visible = False
                    .Cols(25).Visible = False
                    .Cols(26).Visible = False
                    .Cols(27).Visible = False
                    .Cols(28).Visible = False
                    .Cols(29).Visible = False
                    .Cols(30).Visible = False
                    .Cols(31).Visible = False
                    .Cols(32).Visible = False
                End If
            End If
            ' Named styles are added to the grid's style collection. Cyan marks total rows and
            ' light pink marks department heading rows below.
            CellStyle1 = Nothing
            CellStyle1 = .Styles.Add("Yellow")
            CellStyle1.BackColor = Color.Yellow
            CellStyle = Nothing
            CellStyle = .Styles.Add("Cyan")
            CellStyle.BackColor = Color.Cyan
            CellStyle2 = Nothing
            CellStyle2 = .Styles.Add("Pink")
            CellStyle2.BackColor = Color.LightPink
        End With

        ' This first query becomes the body of the view. Each looked-up field is a correlated "top
        ' 1" subquery on the staff member's Oper_Code. If no matching row exists, the subquery
        ' yields NULL, which the grid code later turns into 0.
        Str = "select convert(varchar,FrDate,103) + ' - ' + convert(varchar,ToDate,103) Dates, FrDate,ToDate,(select top 1 AttnCode from operator where oper_code=D.Oper_Code) AttnCode,(select top 1 Cell from operator where oper_code=D.Oper_Code) Cell,(select top 1 OperName from operator where oper_code=D.Oper_Code) StaffName,"
        Str = Str & "Designation,(select top 1 Branch from Branch where BranchCode=D.Branch) BranchName,"
        Str = Str & "(select top 1 Department from Department where DepartmentCode=D.DepartmentCode) Department,"
        ' Performance figures come from Staffperfomance rows for the same staff member and the
        ' same period end date (todate = D.ToDate). Rows whose de is 'Y' are left out, the same
        ' way the main table is filtered.
        Str = Str & "Basic Salary,(select top 1 NoP from StaffPerfomance where oper_code=D.Oper_Code and todate=D.ToDate and isnull(de,'')<>'Y') Working,"
        Str = Str & "(select top 1 AdjtP from Staffperfomance where oper_code=D.Oper_Code and todate=D.ToDate and isnull(de,'')<>'Y') Leave,"
        Str = Str & "(select top 1 SalPerDay from Staffperfomance where oper_code=D.Oper_Code and todate=D.ToDate and isnull(de,'')<>'Y') SalPerDay,"
        ' LeaveAmt is null-guarded and negated in the view. A stored leave amount of 300 becomes
        ' -300 here, and a stored -300 becomes 300.
        Str = Str & "isnull(LeaveAmt,0)*-1 LeaveAmt,"
        ' The column named Fine is taken from Staffperfomance.LeaveAmt, not from staffsalary. It
        ' becomes 0 when no performance row matches.
        Str = Str & "isnull((select top 1 LeaveAmt from Staffperfomance where oper_code=D.Oper_Code and todate=D.ToDate and isnull(de,'')<>'Y'),0) Fine,"
        Str = Str & "(select top 1 Nights from Staffperfomance where oper_code=D.Oper_Code and todate=D.ToDate and isnull(de,'')<>'Y') Nights,"
        Str = Str & "(select top 1 BataAmt from Staffperfomance where oper_code=D.Oper_Code and todate=D.ToDate and isnull(de,'')<>'Y') BataAmt,TotalSalary,"
        Str = Str & "OpeJewel,CurJewel,AdjJewel,BalJewel,OpeAdvance,CurAdvance,AdjAdvance,BalAdvance,"
        Str = Str & "(select top 1 AdjtM from Staffperfomance where oper_code=D.Oper_Code and todate=D.ToDate and isnull(de,'')<>'Y') LeaveMinus,LeaveAmt LeaveMinusAmt,"
        Str = Str & "(select top 1 OpeLeave from Staffperfomance where oper_code=D.Oper_Code and todate=D.ToDate and isnull(de,'')<>'Y') OpeLeave,"
        Str = Str & "(select top 1 CurLeave from Staffperfomance where oper_code=D.Oper_Code and todate=D.ToDate and isnull(de,'')<>'Y') CurLeave,"
        Str = Str & "(select top 1 isnull(AdjtP,0)+isnull(AdjtM,0) from Staffperfomance where oper_code=D.Oper_Code and todate=D.ToDate and isnull(de,'')<>'Y') AdjLeave,"
        Str = Str & "(select top 1 BalLeave from Staffperfomance where oper_code=D.Oper_Code and todate=D.ToDate and isnull(de,'')<>'Y') BalLeave,"
        Str = Str & "(select top 1 employee_pf from Staffesipf where oper_code=D.Oper_Code and todate=D.ToDate and isnull(de,'')<>'Y') PF,"
        Str = Str & "(select top 1 employere_esi from Staffesipf where oper_code=D.Oper_Code and todate=D.ToDate and isnull(de,'')<>'Y') ESI,"
        Str = Str & "(select top 1 ProTax from Staffesipf where oper_code=D.Oper_Code and todate=D.ToDate and isnull(de,'')<>'Y') ProTax,"
        ' A select-list alias cannot be used inside the same SELECT, so TotalSalary and LeaveAmt
        ' in this expression are the raw staffsalary columns, not the negated alias. For example,
        ' TotalSalary 10000 and stored LeaveAmt 500, less AdjAdvance 1000 and AdjJewel 0, gives
        ' AfterTotalDeductions 9500.
        Str = Str & "AdjtBank,(isnull(TotalSalary,0)+isnull(LeaveAmt,0)"
        ' For these five codes the Nights value is also added before deductions. In the example
        ' above, with Nights 200, the result becomes 9700.
        If UCase(Trim(conset.compcode)) = "SRR34" Or UCase(Trim(conset.compcode)) = "SRRM0" Or UCase(Trim(conset.compcode)) = "SRRD2" Or UCase(Trim(conset.compcode)) = "SRR50" Or UCase(Trim(conset.compcode)) = "SRRA2" Then
            Str = Str & "+isnull((select top 1 Nights from Staffperfomance where oper_code=D.Oper_Code and todate=D.ToDate and isnull(de,'')<>'Y'),0)"
        End If
        Str = Str & ")-(isnull(AdjAdvance,0)+isnull(AdjJewel,0)"
        Str = Str & ") AfterTotalDeductions,Balance,'' Sele,D.Oper_Code "
        ' The period must match FrDate and ToDate exactly. The values are sent as
        ' day/month-name/year text built with Format, and SQL Server converts that text when
        ' comparing. Rows marked de = 'Y' are excluded.
        Str = Str & " from staffsalary D where ISNULL(de,'')<>'Y' and FrDate='" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and ToDate='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
        ' SRRA2 takes every row. For other codes, rows with a zero or NULL DA are dropped unless
        ' TxtDA holds 1.
        If UCase(Trim(conset.compcode)) = "SRRA2" Then
        Else
            If Val(TxtDA.Text) = 1 Then
            Else
                Str = Str & " and isnull(DA,0)<>0 "
            End If
        End If
        ' Each combo's text carries its code after a backtick. For "ABC`12", InStr finds the
        ' backtick at 4, Mid returns "12", and the filter adds Oper_Code = 12. If the text has no
        ' backtick, InStr gives 0 and Mid takes the whole text. Text starting with letters then
        ' gives Val 0, and no filter is added.
        If Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1)) > 0 Then Str = Str & " and isnull(Oper_Code,0)=" & Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1))
        If Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1)) > 0 Then Str = Str & " and isnull(D.Branch,0)=" & Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1))
        If Val(Mid(Trim(CboDepartment.Text), InStr(Trim(CboDepartment.Text), "`") + 1)) > 0 Then Str = Str & "  and isnull(D.DepartmentCode,0)=" & Val(Mid(Trim(CboDepartment.Text), InStr(Trim(CboDepartment.Text), "`") + 1)) & " "
        ' Create View fails in SQL Server when a view of that name already exists, so the name is
        ' passed to SKCLEAR first. Node_Id is part of the name, so each node builds under its own
        ' view name.
        conset.SKCLEAR("SKSalSum" & Trim(conset.Node_Id), conset.MainCon)
        conset.SKCREATE("Create View SKSalSum" & Trim(conset.Node_Id) & " as " & Str, conset.MainCon)
        ' The report is read from the view. Gender, CusCode and DepartmentCode are taken from
        ' operator. Basic, PfDeduct, ESIDeduct, BankAmt and NetPay are renamed here, and the grid
        ' code reads those new names.
        Str = "select AttnCode,(Select top 1 Gender from operator where Oper_Code=D.Oper_Code) Gender,"
        ' BranchCode is looked up by matching the branch name back to Branch.Branch. When two
        ' branches share a name, top 1 picks one of them.
        Str = Str & "BranchName,(select top 1 BranchCode from Branch where Branch=D.BranchName) BranchCode,"
        Str = Str & "(Select top 1 CusCode from operator where Oper_Code=D.Oper_Code) CusCode,"
        Str = Str & "StaffName OperName,Oper_Code,(Select top 1 DepartmentCode from operator where Oper_Code=D.Oper_Code) DepartmentCode,"
        Str = Str & "Designation,Department,Working,"
        ' No comma follows Nights, so the Nights value is returned under the name Incentive. That
        ' is the value the grid shows in its Incentive column.
        Str = Str & "Salary Basic,Leave,SalPerDay,isnull(LeaveAmt,0) LeaveAmt,Fine,Nights"
        Str = Str & " Incentive,BataAmt,TotalSalary,OpeJewel,CurJewel,AdjJewel,BalJewel,OpeAdvance,CurAdvance,AdjAdvance,BalAdvance,LeaveMinus,"
        Str = Str & " LeaveMinusAmt,OpeLeave,CurLeave,AdjLeave,BalLeave,PF PfDeduct,ESI ESIDeduct,ProTax,AdjtBank BankAmt,AfterTotalDeductions NetPay,Balance,'' Sele,0 Sno,Cell,Oper_Code"
        ' Rows come out sorted by branch code, then department, then name. The heading logic below
        ' compares only consecutive department names. A department that appears again under a
        ' later branch therefore gets a second heading and sub-total.
        Str = Str & " from SKSalSum" & Trim(conset.Node_Id) & " D ORDER BY branchcode,Department,opername "
        Dim RsRes, RsTrans As SqlDataReader
        ' RsRes is a forward-only reader. Every value is taken as the row is read, and the reader
        ' is closed before the view is queried again.
        RsRes = conset.SKDATA(Str, conset.MainCon)
        ' StrDep starts as text that no real department name is expected to equal. That forces a
        ' heading before the first employee.
        Dim StrDep As String = "fgfghfhghgjkghkgh1gfgj"
        Dim K As Integer = 0
        Dim n As Integer = 0
        Dim K2 As Integer
        ' These accumulators collect sub-totals during the totalling pass. Each one carries a
        ' single grid column, and the column is fixed by the write-back code, not by the
        ' variable's name.
        Dim SumSal, SumGross, SumGross1, SumStSalary, SumTodalSal, SumPFDe, SumESIDe, SumLeaveAmt, SumLeDe, Sumfine, SumBeta As Double
        Dim SumAdvRet, SumAdvBalance, SumAfTDe, Cash, Bank, SumStBalance, SumOpeAdv, Sumadvade, SumCurAdv, SumAdvAdj, SumAdvbal As Double
        Dim SumND, SumNoLeave, SumLeaveDays, SumDAAmt, SumProTax, SumBank As Double
        Dim SumTotalSal As Double = 0
        Dim ProTax As Double = 0
        Dim SumSalPerDay As Double
        While RsRes.Read
            ' Names are compared trimmed and upper-cased. A change of department closes the
            ' previous group and opens a new heading.
            If UCase(Trim(StrDep)) <> UCase(Trim(RsRes("Department") & "")) Then
                ' n counts employees written so far, so no sub-total row is written before the
                ' first group. This row only gets its label and "ST" marker here. Its amounts are
                ' filled in by the totalling pass.
                If n > 0 Then
                    With Msf
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 3) = "Total"
                        .Item(.Row, 21) = "ST"
                        For K = 0 To .Cols.Count - 1
                            .SetCellStyle(.Row, K, CellStyle)
                        Next
                    End With
                End If
                With Msf
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    .Item(.Row, 3) = Trim(RsRes("Department") & "")
                    ' "SH" marks a heading row. Heading rows leave column 16 empty, so the
                    ' totalling pass never adds them.
                    .Item(.Row, 21) = "SH"
                    StrDep = UCase(Trim(RsRes("Department") & ""))
                    For K = 0 To .Cols.Count - 1
                        .SetCellStyle(.Row, K, CellStyle2)
                    Next
                End With
            End If
            ' The serial number keeps counting across departments and does not restart per group.
            n = n + 1
            With Msf
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = n
                ' RsRes(x) & "" turns a DBNull into "", and Val("") is 0. Missing numbers
                ' therefore show as 0, and missing text shows as blank.
                .Item(.Row, 1) = Val(RsRes("BranchCode") & "")
                .Item(.Row, 2) = Trim(RsRes("AttnCode") & "")
                .Item(.Row, 3) = Trim(RsRes("OperName") & "")
                .Item(.Row, 4) = Val(RsRes("CusCode") & "")
                .Item(.Row, 5) = Trim(RsRes("DESIGNATION") & "")
                .Item(.Row, 6) = Val(RsRes("Working") & "")
                .Item(.Row, 7) = Val(RsRes("Basic") & "")
                If UCase(Trim(conset.compcode)) = "SRR34" Or UCase(Trim(conset.compcode)) = "SRRM0" Or UCase(Trim(conset.compcode)) = "SRRD2" Or UCase(Trim(conset.compcode)) = "SRR50" Then
                    ' The negated LeaveAmt is split into two columns. A positive value goes to
                    ' Leave(+), and the text "0" is shown otherwise. A stored 300, read as -300,
                    ' appears in Leave(-) as -300, while Leave(+) shows "0".
                    .Item(.Row, 8) = IIf(Val(RsRes("LeaveAmt") & "") > 0, Val(RsRes("LeaveAmt") & ""), "0")
                    .Item(.Row, 9) = Val(RsRes("Incentive") & "")
                    .Item(.Row, 10) = IIf(Val(RsRes("LeaveAmt") & "") < 0, Val(RsRes("LeaveAmt") & ""), "0")
                    .Item(.Row, 11) = Val(RsRes("Fine") & "")
                    .Item(.Row, 12) = Val(RsRes("BataAmt") & "")
                    .Item(.Row, 13) = Val(RsRes("PFDeduct") & "")
                    .Item(.Row, 14) = Val(RsRes("ESIDeduct") & "")
                    .Item(.Row, 15) = Val(RsRes("ProTax") & "")
                    .Item(.Row, 16) = Val(RsRes("Oper_Code") & "")
                    .Item(.Row, 18) = Val(RsRes("DepartmentCode") & "")
                    .Item(.Row, 19) = Val(RsRes("AdjLeave") & "")
                    .Item(.Row, 20) = Val(RsRes("SalPerDay") & "")
                    .Item(.Row, 22) = Val(RsRes("AdjAdvance") & "")
                    ' NetPay is shown as bank amount plus cash balance. It is not the
                    ' AfterTotalDeductions value from the view. For example, BankAmt 7000 and
                    ' Balance 1500 show NetPay 8500, Cash 1500 and Bank 7000.
                    .Item(.Row, 23) = Val(RsRes("BankAmt") & "") + Val(RsRes("Balance") & "")
                    .Item(.Row, 24) = Val(RsRes("Balance") & "")
                    .Item(.Row, 33) = Val(RsRes("BankAmt") & "")
                    .Item(.Row, 25) = Val(RsRes("OpeAdvance") & "")
                    .Item(.Row, 26) = Val(RsRes("CurAdvance") & "")
                    .Item(.Row, 27) = Val(RsRes("AdjAdvance") & "")
                    .Item(.Row, 28) = Val(RsRes("BalAdvance") & "")
                Else
                    ' Default layout. Beta is placed before the gross figure, and leave is shown
                    ' as the single negated LeaveAmt value.
                    .Item(.Row, 8) = Val(RsRes("BataAmt") & "")
                    ' GrossPay is Basic plus BataAmt. For example, 9000 plus 600 shows 9600.
                    .Item(.Row, 9) = Val(RsRes("Basic") & "") + Val(RsRes("BataAmt") & "")
                    .Item(.Row, 10) = Val(RsRes("LeaveAmt") & "")
                    .Item(.Row, 11) = Val(RsRes("Fine") & "")
                    .Item(.Row, 12) = Val(RsRes("PFDeduct") & "")
                    .Item(.Row, 13) = Val(RsRes("Incentive") & "")
                    .Item(.Row, 14) = Val(RsRes("AdjAdvance") & "")
                    .Item(.Row, 15) = Val(RsRes("BankAmt") & "") + Val(RsRes("Balance") & "")
                    .Item(.Row, 16) = Val(RsRes("Oper_Code") & "")
                    .Item(.Row, 18) = Val(RsRes("DepartmentCode") & "")
                    .Item(.Row, 19) = Val(RsRes("AdjLeave") & "")
                    .Item(.Row, 20) = Val(RsRes("SalPerDay") & "")
                    .Item(.Row, 22) = Val(RsRes("Balance") & "")
                    .Item(.Row, 23) = Val(RsRes("BankAmt") & "")
                    .Item(.Row, 24) = Val(RsRes("ESIDeduct") & "")
                    .Item(.Row, 25) = Val(RsRes("OpeAdvance") & "")
                    .Item(.Row, 26) = Val(RsRes("CurAdvance") & "")
                    .Item(.Row, 27) = Val(RsRes("AdjAdvance") & "")
                    .Item(.Row, 28) = Val(RsRes("BalAdvance") & "")
                    .Item(.Row, 33) = Val(RsRes("ProTax") & "")
                End If
            End With
        End While
        ' The reader is closed before the grid is walked and before any later SKDATA call that
        ' reuses RsRes on conset.MainCon.
        RsRes.Close()
        ' The last department has no following heading to close it, so its sub-total row is added
        ' here.
        If n > 0 Then
            With Msf
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 3) = "TOTAL"
                .Item(.Row, 21) = "ST"
                For K = 0 To .Cols.Count - 1
                    .SetCellStyle(.Row, K, CellStyle)
                Next
            End With
        End If
        ' The grand-total row is added last, and .Row stays on it for the whole loop below. Its
        ' cells build up by reading the current cell value and adding to it each time.
        With Msf
            .Rows.Count = .Rows.Count + 1
            .Row = .Rows.Count - 1
            .Item(.Row, 3) = "GRAND TOTAL"
            n = 0
            SumGross = 0 : SumGross1 = 0 : SumTodalSal = 0 : SumLeDe = 0 : SumND = 0 : SumLeaveAmt = 0 : SumOpeAdv = 0
            SumCurAdv = 0 : SumAdvAdj = 0 : SumAdvbal = 0 : SumAdvBalance = 0 : SumAfTDe = 0 : Cash = 0 : Bank = 0
            SumStSalary = 0 : SumDAAmt = 0 : Sumfine = 0 : SumBeta = 0 : Sumadvade = 0 : SumPFDe = 0 : SumESIDe = 0 : SumProTax = 0
            SumAdvRet = 0 : SumLeaveDays = 0 : SumSal = 0 : SumNoLeave = 0 : SumSalPerDay = 0 : SumStBalance = 0 : SumBank = 0
            ' The loop stops one row short of the end, so the grand-total row never adds itself.
            ' With no employees, the range is 1 to 0 and the grand total stays blank.
            For K2 = 1 To .Rows.Count - 2
                ' A sub-total row comes after its group's employees, so when the loop reaches it
                ' the accumulators hold that group's sums. Writing them in and resetting starts
                ' the next group at zero.
                If UCase(Trim(.Item(K2, 21) & "")) = "ST" Then
                    ' The two branches follow the two layouts. In each, every sub-total cell
                    ' receives the sum of its own column: 7 to 15, 19, 20, 22 to 24 and 33. Days,
                    ' hidden keys and the advance columns 25 to 28 get no sub-total.
                    If UCase(Trim(conset.compcode)) = "SRR34" Or UCase(Trim(conset.compcode)) = "SRRM0" Or UCase(Trim(conset.compcode)) = "SRRD2" Or UCase(Trim(conset.compcode)) = "SRR50" Then
                        .Item(K2, 7) = Val(SumStSalary)
                        .Item(K2, 8) = Val(Sumfine)
                        .Item(K2, 9) = Val(SumBeta)
                        .Item(K2, 10) = Val(Sumadvade)
                        .Item(K2, 11) = Val(SumPFDe)
                        .Item(K2, 12) = Val(SumDAAmt)
                        .Item(K2, 13) = Val(SumESIDe)
                        .Item(K2, 14) = Val(SumProTax)
                        .Item(K2, 15) = Val(SumAdvRet)
                        .Item(K2, 22) = Val(SumLeaveDays)
                        .Item(K2, 23) = Val(SumSal)
                        .Item(K2, 19) = Val(SumNoLeave)
                        .Item(K2, 20) = Val(SumSalPerDay)
                        .Item(K2, 24) = Val(SumStBalance)
                        .Item(K2, 33) = Val(SumBank)
                    Else
                        .Item(K2, 7) = Val(SumStSalary)
                        .Item(K2, 8) = Val(SumDAAmt)
                        .Item(K2, 9) = Val(Sumfine)
                        .Item(K2, 10) = Val(Sumadvade)
                        .Item(K2, 11) = Val(SumPFDe)
                        .Item(K2, 12) = Val(SumESIDe)
                        .Item(K2, 13) = Val(SumBeta)
                        .Item(K2, 24) = Val(SumProTax)
                        .Item(K2, 14) = Val(SumLeaveDays)
                        .Item(K2, 15) = Val(SumSal)
                        .Item(K2, 19) = Val(SumNoLeave)
                        .Item(K2, 20) = Val(SumSalPerDay)
                        .Item(K2, 22) = Val(SumStBalance)
                        .Item(K2, 23) = Val(SumBank)
                        .Item(K2, 33) = Val(SumAdvRet)
                    End If
                    ' The accumulators are reset after every sub-total, so a department that
                    ' appears twice under different branches is totalled separately each time.
                    SumStSalary = 0 : SumDAAmt = 0 : Sumfine = 0 : SumBeta = 0 : Sumadvade = 0 : SumPFDe = 0 : SumESIDe = 0 : SumProTax = 0
                    SumAdvRet = 0 : SumLeaveDays = 0 : SumSal = 0 : SumNoLeave = 0 : SumSalPerDay = 0 : SumStBalance = 0 : SumBank = 0
                ElseIf Val(Trim(.Item(K2, 16) & "")) <> 0 Then
                    ' Each employee's amounts are added straight into the grand-total row. Because
                    ' sub-total rows are skipped, no amount is counted twice.
                    .Item(.Row, 7) = Val(.Item(.Row, 7) & "") + Val(.Item(K2, 7) & "")
                    .Item(.Row, 8) = Val(.Item(.Row, 8) & "") + Val(.Item(K2, 8) & "")
                    .Item(.Row, 9) = Val(.Item(.Row, 9) & "") + Val(.Item(K2, 9) & "")
                    .Item(.Row, 10) = Val(.Item(.Row, 10) & "") + Val(.Item(K2, 10) & "")
                    .Item(.Row, 11) = Val(.Item(.Row, 11) & "") + Val(.Item(K2, 11) & "")
                    .Item(.Row, 12) = Val(.Item(.Row, 12) & "") + Val(.Item(K2, 12) & "")
                    .Item(.Row, 13) = Val(.Item(.Row, 13) & "") + Val(.Item(K2, 13) & "")
                    .Item(.Row, 24) = Val(.Item(.Row, 24) & "") + Val(.Item(K2, 24) & "")
                    .Item(.Row, 14) = Val(.Item(.Row, 14) & "") + Val(.Item(K2, 14) & "")
                    .Item(.Row, 15) = Val(.Item(.Row, 15) & "") + Val(.Item(K2, 15) & "")
                    .Item(.Row, 19) = Val(.Item(.Row, 19) & "") + Val(.Item(K2, 19) & "")
                    .Item(.Row, 20) = Val(.Item(.Row, 20) & "") + Val(.Item(K2, 20) & "")
                    .Item(.Row, 22) = Val(.Item(.Row, 22) & "") + Val(.Item(K2, 22) & "")
                    .Item(.Row, 23) = Val(.Item(.Row, 23) & "") + Val(.Item(K2, 23) & "")
                    .Item(.Row, 33) = Val(.Item(.Row, 33) & "") + Val(.Item(K2, 33) & "")
                    ' The column each accumulator reads from must match the column the write-back
                    ' above puts it into. If one changes without the other, amounts land under the
                    ' wrong header.
                    If UCase(Trim(conset.compcode)) = "SRR34" Or UCase(Trim(conset.compcode)) = "SRRM0" Or UCase(Trim(conset.compcode)) = "SRRD2" Or UCase(Trim(conset.compcode)) = "SRR50" Then
                        SumStSalary = Val(.Item(K2, 7) & "") + Val(SumStSalary)
                        Sumfine = Val(.Item(K2, 8) & "") + Val(Sumfine)
                        SumBeta = Val(.Item(K2, 9) & "") + Val(SumBeta)
                        Sumadvade = Val(.Item(K2, 10) & "") + Val(Sumadvade)
                        SumPFDe = Val(.Item(K2, 11) & "") + Val(SumPFDe)
                        SumDAAmt = Val(.Item(K2, 12) & "") + Val(SumDAAmt)
                        SumESIDe = Val(.Item(K2, 13) & "") + Val(SumESIDe)
                        SumProTax = Val(.Item(K2, 14) & "") + Val(SumProTax)
                        SumAdvRet = Val(.Item(K2, 15) & "") + Val(SumAdvRet)
                        SumLeaveDays = Val(.Item(K2, 22) & "") + Val(SumLeaveDays)
                        SumSal = Val(.Item(K2, 23) & "") + Val(SumSal)
                        SumStBalance = Val(.Item(K2, 24) & "") + Val(SumStBalance)
                        SumBank = Val(.Item(K2, 33) & "") + Val(SumBank)
                        SumNoLeave = Val(.Item(K2, 19) & "") + Val(SumNoLeave)
                        SumSalPerDay = Val(.Item(K2, 20) & "") + Val(SumSalPerDay)
                    Else
                        SumStSalary = Val(.Item(K2, 7) & "") + Val(SumStSalary)
                        SumDAAmt = Val(.Item(K2, 8) & "") + Val(SumDAAmt)
                        Sumfine = Val(.Item(K2, 9) & "") + Val(Sumfine)
                        Sumadvade = Val(.Item(K2, 10) & "") + Val(Sumadvade)
                        SumPFDe = Val(.Item(K2, 11) & "") + Val(SumPFDe)
                        SumESIDe = Val(.Item(K2, 12) & "") + Val(SumESIDe)
                        SumBeta = Val(.Item(K2, 13) & "") + Val(SumBeta)
                        SumProTax = Val(.Item(K2, 24) & "") + Val(SumProTax)
                        SumAdvRet = Val(.Item(K2, 33) & "") + Val(SumAdvRet)
                        SumLeaveDays = Val(.Item(K2, 14) & "") + Val(SumLeaveDays)
                        SumSal = Val(.Item(K2, 15) & "") + Val(SumSal)
                        SumNoLeave = Val(.Item(K2, 19) & "") + Val(SumNoLeave)
                        SumSalPerDay = Val(.Item(K2, 20) & "") + Val(SumSalPerDay)
                        SumStBalance = Val(.Item(K2, 22) & "") + Val(SumStBalance)
                        SumBank = Val(.Item(K2, 23) & "") + Val(SumBank)
                    End If
                End If
            Next
            ' Under SRRA2 a second section listing staff with a negative balance is appended below
            ' the grand total. It is added after the totalling pass, so its rows are not included
            ' in the grand total.
            If UCase(Trim(conset.compcode)) = "SRRA2" Then
                Str = "select AttnCode,(Select top 1 Gender from operator where Oper_Code=D.Oper_Code) Gender,"
                Str = Str & "BranchName,(select top 1 BranchCode from Branch where Branch=D.BranchName) BranchCode,"
                Str = Str & "(Select top 1 CusCode from operator where Oper_Code=D.Oper_Code) CusCode,"
                Str = Str & "StaffName OperName,Oper_Code,(Select top 1 DepartmentCode from operator where Oper_Code=D.Oper_Code) DepartmentCode,"
                Str = Str & "Designation,Department,Working,"
                Str = Str & "Salary Basic,Leave,SalPerDay,LeaveAmt,Fine,Nights"
                Str = Str & " Incentive,BataAmt,TotalSalary,OpeJewel,CurJewel,AdjJewel,BalJewel,OpeAdvance,CurAdvance,AdjAdvance,BalAdvance,LeaveMinus,"
                Str = Str & " LeaveMinusAmt,OpeLeave,CurLeave,AdjLeave,BalLeave,PF PfDeduct,ESI ESIDeduct,ProTax,AdjtBank BankAmt,AfterTotalDeductions NetPay,Balance,'' Sele,0 Sno,Cell,Oper_Code"
                ' The query is the same as the main one, read from the same view, except that only
                ' rows with a Balance below zero are kept.
                Str = Str & " from SKSalSum" & Trim(conset.Node_Id) & " D where isnull(Balance,0)<0 ORDER BY branchcode,Department,opername "
                RsRes = conset.SKDATA(Str, conset.MainCon)
                ' Grouping state is reset so the first negative-balance row opens its own
                ' department heading.
                StrDep = "fgfghfhghgjkghkgh1gfgj"
                K = 0
                n = 0
                SumTotalSal = 0 : ProTax = 0
                ' The count grows by two, leaving one empty row between the grand total and the
                ' section title.
                .Rows.Count = .Rows.Count + 2
                .Row = .Rows.Count - 1
                .Item(.Row, 3) = "Cash (-) Report"
                ' SHRow is the first row after the title, so the section's totalling starts after
                ' the main report.
                Dim SHRow As Integer = .Row + 1
                While RsRes.Read
                    If UCase(Trim(StrDep)) <> UCase(Trim(RsRes("Department") & "")) Then
                        If n > 0 Then
                            With Msf
                                .Rows.Count = .Rows.Count + 1
                                .Row = .Rows.Count - 1
                                .Item(.Row, 3) = "Total"
                                .Item(.Row, 21) = "ST"
                                For K = 0 To .Cols.Count - 1
                                    .SetCellStyle(.Row, K, CellStyle)
                                Next
                            End With
                        End If
                        With Msf
                            .Rows.Count = .Rows.Count + 1
                            .Row = .Rows.Count - 1
                            .Item(.Row, 3) = Trim(RsRes("Department") & "")
                            .Item(.Row, 21) = "SH"
                            StrDep = UCase(Trim(RsRes("Department") & ""))
                            For K = 0 To .Cols.Count - 1
                                .SetCellStyle(.Row, K, CellStyle2)
                            Next
                        End With
                    End If
                    n = n + 1
                    With Msf
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 0) = n
                        .Item(.Row, 1) = Val(RsRes("BranchCode") & "")
                        .Item(.Row, 2) = Trim(RsRes("AttnCode") & "")
                        .Item(.Row, 3) = Trim(RsRes("OperName") & "")
                        .Item(.Row, 4) = Val(RsRes("CusCode") & "")
                        .Item(.Row, 5) = Trim(RsRes("DESIGNATION") & "")
                        ' Only the identity columns, Oper_Code and the balance in column 22 are
                        ' filled. Column 22 is the Cash column in the SRRA2 layout. Column 16 is
                        ' filled so the totalling below can find these rows.
                        .Item(.Row, 16) = Val(RsRes("Oper_Code") & "")
                        .Item(.Row, 18) = Val(RsRes("DepartmentCode") & "")
                        .Item(.Row, 22) = Val(RsRes("Balance") & "")
                    End With
                End While
                RsRes.Close()
                If n > 0 Then
                    With Msf
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 3) = "TOTAL"
                        .Item(.Row, 21) = "ST"
                        For K = 0 To .Cols.Count - 1
                            .SetCellStyle(.Row, K, CellStyle)
                        Next
                    End With
                End If
                ' This row totals column 22 of the section. Its cells are built up the same way as
                ' the grand total.
                With Msf
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    .Item(.Row, 3) = "TOTAL"
                    n = 0
                    SumStSalary = 0 : SumDAAmt = 0 : Sumfine = 0 : SumBeta = 0 : Sumadvade = 0 : SumPFDe = 0 : SumESIDe = 0 : SumProTax = 0
                    SumAdvRet = 0 : SumLeaveDays = 0 : SumSal = 0 : SumNoLeave = 0 : SumSalPerDay = 0 : SumStBalance = 0 : SumBank = 0
                    ' Only rows from SHRow onward are scanned, so the main report is not counted
                    ' again. Each "ST" row gets its department's balance sum, and the accumulator
                    ' is then reset.
                    For K2 = SHRow To .Rows.Count - 2
                        If UCase(Trim(.Item(K2, 21) & "")) = "ST" Then
                            .Item(K2, 22) = Val(SumStBalance)
                            SumStSalary = 0 : SumDAAmt = 0 : Sumfine = 0 : SumBeta = 0 : Sumadvade = 0 : SumPFDe = 0 : SumESIDe = 0 : SumProTax = 0
                            SumAdvRet = 0 : SumLeaveDays = 0 : SumSal = 0 : SumNoLeave = 0 : SumSalPerDay = 0 : SumStBalance = 0 : SumBank = 0
                        ElseIf Val(Trim(.Item(K2, 16) & "")) <> 0 Then
                            .Item(.Row, 22) = Val(.Item(.Row, 22) & "") + Val(.Item(K2, 22) & "")
                            SumStBalance = Val(.Item(K2, 22) & "") + Val(SumStBalance)
                        End If
                    Next
                End With
            End If
        End With
        With Msf
            ' The last row is styled cyan. That row is the GRAND TOTAL, or under SRRA2 the TOTAL
            ' of the cash (-) section.
            K2 = .Rows.Count - 1
            For K = 0 To .Cols.Count - 1
                .SetCellStyle(K2, K, CellStyle)
                ' Each column is resized after the styles are applied. This sizes the columns to
                ' the text now in them.
                .AutoSizeCol(K)
            Next
            .Refresh()
            .Focus()
        End With

    End Sub

End Class
