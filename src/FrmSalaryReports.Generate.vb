' Builds a final salary sheet in the Msf grid when Button1 is clicked, for the staff, branch and
' department picked in the combos and the period in DtpFrDate and DtpToDate. The handler makes
' three passes over the same grid. First it lists active employees from MainCon, with pink
' department header rows and cyan subtotal rows. Then it fills each employee row from attendance,
' late-pay, advance, fine and commission queries; the last four run on TranCon. Finally it sums
' employee rows into the subtotals and a grand total, using the hidden column 21 marks "SH"
' (header) and "ST" (subtotal) to tell rows apart.
Imports System.Data.SqlClient

Partial Public Class FrmSalaryReports
    Inherits System.Windows.Forms.Form


    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        ' When the trimmed, upper-cased company code is one of these four values the click does
        ' nothing; every other code builds the report below.
        Dim bflg As Boolean = UCase(Trim(compcode)) = "SRR34" Or UCase(Trim(compcode)) = "SRRM0" Or UCase(Trim(compcode)) = "SRRD2" Or UCase(Trim(compcode)) = "SRR50"
        If bflg = True Then

        Else
            StrType = "FINAL"

            ' Only Msf is left visible, so the other report grids do not overlap this one.
            MsfReport.Visible = False
            MsfReport1.Visible = False
            MsfBata.Visible = False
            MsfBetaAbstruct.Visible = False
            Msf.Visible = True

            With Msf
                Dim bSelectFlag As Boolean = False
                Dim DR As SqlDataReader

                ' Clearing and resetting to a single fixed row discards any earlier report; six
                ' fixed columns keep the serial, code and name columns in view while scrolling.
                .Clear()
                .Rows.Count = 1
                .Rows.Fixed = 1
                .Cols.Count = 33
                .Cols.Fixed = 6

                .Row = .Rows.Count - 1
                .Item(.Row, 0) = "S.NO"
                .Cols(0).Width = 50
                ' Several hidden columns still carry values later passes read: column 4 holds the
                ' code used by the outstanding, fine and commission queries, column 16 the
                ' employee code used by attendance and late pay, column 19 leave days and column
                ' 20 the day rate.
                .Item(.Row, 1) = "BRANCHCODE"
                .Cols(1).Visible = False
                .Item(.Row, 2) = "EmpNo"
                .Item(.Row, 3) = "Name"
                .Cols(3).Width = 250
                .Item(.Row, 4) = "CusCode"
                .Cols(4).Visible = False
                .Item(.Row, 5) = "DESIGNATION"
                .Cols(5).Visible = False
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
                .Item(.Row, 16) = "Oper_Code"
                .Cols(16).Visible = False
                .Item(.Row, 17) = "Sele"
                .Cols(17).Visible = False
                .Item(.Row, 18) = "DepartmentCode"
                .Cols(18).Visible = False
                .Item(.Row, 19) = "LaeaveDays"
                .Cols(19).Visible = False
                .Item(.Row, 20) = "SalPDay"
                .Cols(20).Visible = False
                .Item(.Row, 21) = "Sele"
                .Cols(21).Visible = False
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

                Dim Style As C1.Win.C1FlexGrid.CellStyle = Nothing
                Style = .Styles.Add("Yellow")
                Style.BackColor = Color.Yellow

                Dim StyStaffTotal As C1.Win.C1FlexGrid.CellStyle = Nothing
                StyStaffTotal = .Styles.Add("Cyan")
                StyStaffTotal.BackColor = Color.Cyan

                Dim StyDepTotal As C1.Win.C1FlexGrid.CellStyle = Nothing
                StyDepTotal = .Styles.Add("Pink")
                StyDepTotal.BackColor = Color.LightPink

                ' Each employee's salary figures come from the non-deleted SalaryMaster record
                ' with the highest Rno, and the branch comes from an open OperDepartMent
                ' assignment with no EndDate. Only employees joined on or before the to-date and
                ' not deleted or retired are listed.
                Dim StrSql As String = "select AttnCode,Gender,(select top 1 Branch from Branch where branchcode=(Select top 1 Branch from OperDepartMent where isnull(EndDate,'')='' and isnull(De,'')<>'Y' and Oper_Code=D.oper_Code)) BranchName,(Select top 1 Branch from OperDepartMent where isnull(EndDate,'')='' and isnull(De,'')<>'Y' and Oper_Code=D.oper_Code) BranchCode,CusCode,OperName,Oper_Code,Departmentcode,(Select top 1 Designation from Designation where isnull(de,'')<>'Y' and DesignationCode=D.DesignationCode) Designation,(Select top 1 Department from Department where isnull(de,'')<>'Y' and DepartmentCode=D.DepartmentCode) Department,(select top 1 Basic from SalaryMaster where Oper_Code=D.Oper_Code and isnull(De,'')<>'Y' order by Rno desc) Basic,(select top 1 BankAmt from SalaryMaster where Oper_Code=D.Oper_Code and isnull(De,'')<>'Y' order by Rno desc) BankAmt,(select top 1 PFDeduct from SalaryMaster where Oper_Code=D.Oper_Code and isnull(De,'')<>'Y' order by Rno desc) PFDeduct,(select top 1 ESIDeduct from SalaryMaster where Oper_Code=D.Oper_Code and isnull(De,'')<>'Y' order by Rno desc) ESIDeduct,(select top 1 CashPayment from SalaryMaster where Oper_Code=D.Oper_Code and isnull(De,'')<>'Y' order by Rno desc) CashBank,(select top 1 DA from SalaryMaster where Oper_Code=D.Oper_Code and isnull(De,'')<>'Y' order by Rno desc) DA from Operator D where  JDate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y' and isnull(Retd,'')<>'Y' "

                ' Combo items carry their code after a backtick: for "Sales`12" InStr gives 6, Mid
                ' from 7 gives "12", so the filter uses 12. Text without a backtick is read whole,
                ' and a non-numeric name gives Val 0, adding no filter. Branch and department are
                ' parsed the same way.
                If Val(Mid(Trim(cboStaff.Text), (InStr(Trim(cboStaff.Text), "`") + 1))) > 0 Then
                    StrSql = StrSql + "  and isnull(D.Oper_Code,0)=" & Val(Mid(Trim(cboStaff.Text), (InStr(Trim(cboStaff.Text), "`") + 1))) & " "
                End If

                If Val(Mid(Trim(CboBranch.Text), (InStr(Trim(CboBranch.Text), "`") + 1))) > 0 Then
                    StrSql = StrSql + "  and isnull(D.Oper_Code,0) in(Select Oper_Code from OperDepartMent where isnull(EndDate,'')='' and isnull(De,'')<>'Y' and branch=" & Val(Mid(Trim(CboBranch.Text), (InStr(Trim(CboBranch.Text), "`") + 1))) & ") "
                End If

                If Val(Mid(Trim(CboDepartment.Text), (InStr(Trim(CboDepartment.Text), "`") + 1))) > 0 Then
                    StrSql = StrSql + "  and isnull(D.DepartmentCode,0)=" & Val(Mid(Trim(CboDepartment.Text), (InStr(Trim(CboDepartment.Text), "`") + 1))) & " "
                End If

                ' The department grouping below depends on this order; because branch sorts first,
                ' a department spread over two branches appears as two groups, each with its own
                ' header and subtotal.
                StrSql = StrSql + " ORDER BY branchcode,Department,opername "

                DR = SKDATA(StrSql, MainCon)
                ' The first record starts a group unless its department, upper-cased, equals this
                ' initial value.
                Dim PreDepartment As String = "fgfghfhghgjkghkgh1gfgj"
                Dim VQ As Integer = 0
                Dim VQ1 As Integer = 0
                Dim VRow As Integer

                Dim TotWages As Double = 0
                Dim DiffWagesBetaCash As Double = 0

                While DR.Read = True
                    ' A change of department closes the previous group with an "ST" row only once
                    ' an employee has been written (VQ1 > 0), so no empty subtotal precedes the
                    ' first header.
                    If UCase(Trim(PreDepartment)) <> UCase(Trim(DR("Department") & "")) Then

                        If VQ1 > 0 Then
                            .Rows.Count = .Rows.Count + 1
                            .Row = .Rows.Count - 1
                            .Item(.Row, 3) = "Total"
                            .Item(.Row, 21) = "ST"

                            For VQ = 0 To .Cols.Count - 1
                                .SetCellStyle(.Row, VQ, StyStaffTotal)
                            Next
                        End If
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 3) = Trim(DR("Department") & "")
                        .Item(.Row, 21) = "SH"

                        PreDepartment = UCase(Trim(DR("Department") & ""))

                        For VQ = 0 To .Cols.Count - 1
                            .SetCellStyle(.Row, VQ, StyDepTotal)
                        Next
                    End If

                    ' VQ1 is the serial shown in column 0; it runs across all departments and is
                    ' not reset per group.
                    VQ1 = VQ1 + 1

                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1

                    .Item(.Row, 0) = VQ1
                    .Item(.Row, 1) = Val(DR("BranchCode") & "")
                    .Item(.Row, 2) = Trim(DR("AttnCode") & "")
                    .Item(.Row, 3) = Trim(DR("OperName") & "")
                    .Item(.Row, 4) = Val(DR("CusCode") & "")
                    .Item(.Row, 5) = Trim(DR("DESIGNATION") & "")
                    .Item(.Row, 7) = Val(DR("Basic") & "")
                    .Item(.Row, 9) = Val(DR("Basic") & "")
                    .Item(.Row, 12) = Val(DR("PFDeduct") & "")
                    .Item(.Row, 24) = Val(DR("ESIDeduct") & "")
                    ' Provisional net pay of gross less PF and ESI; the second pass overwrites it
                    ' with the full formula.
                    .Item(.Row, 15) = Val(.Item(.Row, 9) & "") - Val(Val(.Item(.Row, 12) & "") + Val(.Item(.Row, 24) & ""))

                    .Item(.Row, 16) = Val(DR("Oper_Code") & "")
                    .Item(.Row, 18) = Val(DR("DepartmentCode") & "")
                    .Item(.Row, 23) = Val(DR("BankAmt") & "")

                End While

                ' Closes the last department with its subtotal; when no employee matched, no
                ' header or subtotal rows exist at all.
                If VQ1 > 0 Then
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    .Item(.Row, 3) = "TOTAL"
                    .Item(.Row, 21) = "ST"

                    For VQ = 0 To .Cols.Count - 1
                        .SetCellStyle(.Row, VQ, StyStaffTotal)
                    Next
                End If

                ' This pass skips header and total rows, where Oper_Code is empty. The subtotal
                ' pass that follows fills the "ST" rows.
                For VRow = 1 To .Rows.Count - 1

                    If UCase(Trim(.Item(VRow, 21) & "")) = "SH" Or UCase(Trim(.Item(VRow, 21) & "")) = "ST" Then Continue For

                    ' TotLeaveDays is a class-level field, reset here so the previous employee's
                    ' value cannot carry over.
                    TotLeaveDays = 0
                    ' Attendance rows must lie wholly inside the period, with FrDate on or after
                    ' the from-date and ToDate on or before the to-date. N.Days is present plus
                    ' weekly-off days, and the Extra sum becomes the leave-day figure.
                    DR = SKDATA("Select sum(W_off) W_Off,sum(Present) Present,sum(Extra) Extra from StaffAttndDetailss where isnull(de,'')<>'Y' and Oper_code=" & Val(.Item(VRow, 16) & "") & " and FrDate>='" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and ToDate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' ", MainCon)
                    ' An aggregate with no GROUP BY returns one row even when nothing matches; its
                    ' null sums become 0 through Val.
                    If DR.Read = True Then
                        .Item(VRow, 6) = Val(DR("Present") & "") + Val(DR("W_Off") & "")
                        TotLeaveDays = Val(DR("Extra") & "")
                    Else
                        ' Without an attendance row the whole period counts as leave, stored as a
                        ' negative: 1st to 30th gives DateDiff 29, plus 1, so -30.
                        TotLeaveDays = Val(DateDiff(DateInterval.Day, DtpFrDate.Value, DtpToDate.Value) + 1) * -1
                    End If
                    .Item(VRow, 19) = TotLeaveDays

                    DR = SKDATA("Select * from StaffLatePay where isnull(de,'')<>'Y' and Oper_code=" & Val(.Item(VRow, 16) & "") & " and Rdate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' ", MainCon)


                    ' Each late-pay record in the period subtracts its Wages from Beta, so wages
                    ' of 200 and 150 give -350; gross pay then becomes salary plus this Beta.
                    While DR.Read = True
                        .Item(VRow, 8) = Val(.Item(VRow, 8) & "") + Val(DR("Wages") & "") * -1
                    End While

                    .Item(VRow, 9) = Val(.Item(VRow, 7) & "") + Val(.Item(VRow, 8) & "")


                    ' Opening advance is issues less receipts dated in any month before the
                    ' to-date's month, regardless of the from-date. Each Flag/BType group returns
                    ' its own row, and all of them are added together.
                    DR = SKDATA("Select sum(case when RecIss='I' then Amount else -Amount end) BalAmount,isnull(Flag,'') Flag,isnull(BType,'') Btype from outstanding where isnull(de,'')<>'Y' and ((year(RDate)<" & Year(Format(DtpToDate.Value, "dd/MMM/yyyy")) & ") or (year(RDate)=" & Year(Format(DtpToDate.Value, "dd/MMM/yyyy")) & " and month(RDate)<" & Month(Format(DtpToDate.Value, "dd/MMM/yyyy")) & ")) and Cuscode=" & Val(.Item(VRow, 4) & "") & " group by isnull(Flag,''),isnull(BType,'') ", TranCon)

                    While DR.Read = True
                        .Item(VRow, 25) = Val(.Item(VRow, 25) & "") + Val(DR("BalAmount") & "")
                    End While

                    ' Adv.Ret is the receipts in the to-date's month remarked SALARY ADJT; column
                    ' 27 keeps a copy of the running total.
                    DR = SKDATA("Select sum(case when RecIss='R' then Amount else 0 end) BalAmount,isnull(Flag,'') Flag,isnull(BType,'') Btype from outstanding where isnull(de,'')<>'Y' and month(RDate)= " & Month(Format(DtpToDate.Value, "dd/MMM/yyyy")) & " and year(RDate)=" & Year(Format(DtpToDate.Value, "dd/MMM/yyyy")) & " and Remarks='SALARY ADJT' and Cuscode=" & Val(.Item(VRow, 4) & "") & " group by isnull(Flag,''),isnull(BType,'') ", TranCon)

                    While DR.Read = True
                        .Item(VRow, 14) = Val(.Item(VRow, 14) & "") + Val(DR("BalAmount") & "")
                        .Item(VRow, 27) = .Item(VRow, 14) & ""
                    End While


                    ' Current advance is issues less receipts in the to-date's month, excluding
                    ' SALARY ADJT entries; entries with no remark are included because of the
                    ' isnull.
                    DR = SKDATA("Select sum(case when RecIss='I' then Amount else -Amount end) BalAmount,isnull(Flag,'') Flag,isnull(BType,'') Btype from outstanding where isnull(de,'')<>'Y' and month(RDate)= " & Month(Format(DtpToDate.Value, "dd/MMM/yyyy")) & " and year(RDate)=" & Year(Format(DtpToDate.Value, "dd/MMM/yyyy")) & " and isnull(Remarks,'')<>'SALARY ADJT' and Cuscode=" & Val(.Item(VRow, 4) & "") & " group by isnull(Flag,''),isnull(BType,'') ", TranCon)

                    While DR.Read = True
                        .Item(VRow, 26) = Val(.Item(VRow, 26) & "") + Val(DR("BalAmount") & "")
                    End While

                    ' Closing balance follows the opening-advance rule but with month <=, so every
                    ' entry of the to-date's month, adjustment or not, is included.
                    DR = SKDATA("Select sum(case when RecIss='I' then Amount else -Amount end) BalAmount,isnull(Flag,'') Flag,isnull(BType,'') Btype from outstanding where isnull(de,'')<>'Y' and ((year(RDate)<" & Year(Format(DtpToDate.Value, "dd/MMM/yyyy")) & ") or (year(RDate)=" & Year(Format(DtpToDate.Value, "dd/MMM/yyyy")) & " and month(RDate)<=" & Month(Format(DtpToDate.Value, "dd/MMM/yyyy")) & ")) and Cuscode=" & Val(.Item(VRow, 4) & "") & " group by isnull(Flag,''),isnull(BType,'') ", TranCon)

                    While DR.Read = True
                        .Item(VRow, 28) = Val(.Item(VRow, 28) & "") + Val(DR("BalAmount") & "")
                    End While

                    ' Fine is the sum of issues in FineTrans for the to-date's month; the
                    ' incentive below is the sum of receipts in StaffCommission for that month.
                    DR = SKDATA("Select sum(case when RecIss='I' then Amount else 0 end) BalAmount,isnull(Flag,'') Flag,isnull(BType,'') Btype from FineTrans where isnull(de,'')<>'Y' and month(RDate)= " & Month(Format(DtpToDate.Value, "dd/MMM/yyyy")) & " and year(RDate)=" & Year(Format(DtpToDate.Value, "dd/MMM/yyyy")) & " and Cuscode=" & Val(.Item(VRow, 4) & "") & " group by isnull(Flag,''),isnull(BType,'') ", TranCon)

                    While DR.Read = True
                        .Item(VRow, 11) = Val(.Item(VRow, 11) & "") + Val(DR("BalAmount") & "")
                    End While

                    DR = SKDATA("Select sum(case when RecIss='R' then Amount else 0 end) BalAmount,isnull(Flag,'') Flag,isnull(BType,'') Btype from StaffCommission where isnull(de,'')<>'Y' and month(RDate)= " & Month(Format(DtpToDate.Value, "dd/MMM/yyyy")) & " and year(RDate)=" & Year(Format(DtpToDate.Value, "dd/MMM/yyyy")) & " and Cuscode=" & Val(.Item(VRow, 4) & "") & " group by isnull(Flag,''),isnull(BType,'') ", TranCon)

                    While DR.Read = True
                        .Item(VRow, 13) = Val(.Item(VRow, 13) & "") + Val(DR("BalAmount") & "")
                    End While

                    Dim DayRate As Double = 0

                    ' Day rate is basic divided by 30, rounded to a whole number through Format:
                    ' 15000 gives 500, while 12500 gives 416.67 and so 417.
                    DayRate = Format((Val(.Item(VRow, 7) & "") / 30), "0")

                    .Item(VRow, 20) = DayRate

                    ' The leave deduction is day rate times leave days, rounded by Format and
                    ' passed with 10 to conset.SKRoundoff; column 10 stays empty when the product
                    ' is 0. Because net pay adds column 10, it lowers pay only when leave days are
                    ' negative: rate 500 and -2 days give -1000.
                    If Val(DayRate * TotLeaveDays) <> 0 Then
                        .Item(VRow, 10) = conset.SKRoundoff(Format(Val(DayRate * TotLeaveDays), "0"), 10)
                    End If


                    ' Net pay is gross plus leave deduction plus incentive, minus fine, PF, ESI
                    ' and Adv.Ret. Example: 15000 - 1000 + 500 = 14500, less 100 + 1800 + 0 + 2000
                    ' = 3900, gives 10600.
                    .Item(VRow, 15) = Val((Val(.Item(VRow, 9) & "") + Val(.Item(VRow, 10) & "") + Val(.Item(VRow, 13) & ""))) - Val((Val(.Item(VRow, 11) & "") + Val(.Item(VRow, 12) & "") + Val(.Item(VRow, 24) & "") + Val(.Item(VRow, 14) & "")))

                    ' Cash is net pay less the bank amount and turns negative when the bank amount
                    ' is larger: net 10600 with bank 8000 gives 2600, with bank 12000 gives -1400.
                    If Val(.Item(VRow, 15) & "") >= Val(.Item(VRow, 23) & "") Then
                        .Item(VRow, 22) = Val(.Item(VRow, 15) & "") - Val(.Item(VRow, 23) & "")
                    ElseIf Val(.Item(VRow, 15) & "") < Val(.Item(VRow, 23) & "") Then
                        .Item(VRow, 22) = Val(.Item(VRow, 15) & "") - Val(.Item(VRow, 23) & "")
                    Else
                        .Item(VRow, 22) = Val(.Item(VRow, 15) & "")
                    End If

                Next

                ' The grand total row is added last, and .Row stays on it through the next loop,
                ' so every .Item(.Row, ...) there writes into the grand total.
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 3) = "GRAND TOTAL"
                Dim TOLYID As Integer = 0

                Dim tYID As Double = 0, TC1 As Double = 0, TC2 As Double = 0, TC3 As Double = 0, TC4 As Double = 0, TC5 As Double = 0, TC6 As Double = 0, TC7 As Double = 0, TC8 As Double = 0
                Dim TC9 As Double = 0, TC10 As Double = 0, TC11 As Double = 0, TC12 As Double = 0


                Dim GC1 As Double = 0, GC2 As Double = 0, GC3 As Double = 0, GC4 As Double = 0, GC5 As Double = 0, GC6 As Double = 0, GC7 As Double = 0, GC8 As Double = 0
                Dim GC9 As Double = 0, GC10 As Double = 0, GC11 As Double = 0, GC12 As Double = 0, GC13 As Double = 0, GC14 As Double = 0

                ' The loop stops before the grand total row. Each "ST" row follows its group's
                ' employees, so when it is reached the GC accumulators hold that group's sums;
                ' they are then reset for the next group.
                For VRow = 1 To .Rows.Count - 2

                    If UCase(Trim(.Item(VRow, 21) & "")) = "ST" Then
                        .Item(VRow, 7) = Val(GC1)
                        .Item(VRow, 8) = Val(GC2)
                        .Item(VRow, 9) = Val(GC3)
                        .Item(VRow, 10) = Val(GC4)
                        .Item(VRow, 11) = Val(GC5)
                        .Item(VRow, 12) = Val(GC6)
                        .Item(VRow, 13) = Val(GC7)
                        .Item(VRow, 24) = Val(GC8)
                        .Item(VRow, 14) = Val(GC9)
                        .Item(VRow, 15) = Val(GC10)
                        .Item(VRow, 19) = Val(GC11)
                        .Item(VRow, 20) = Val(GC12)
                        .Item(VRow, 22) = Val(GC13)
                        .Item(VRow, 23) = Val(GC14)
                        GC1 = 0 : GC2 = 0 : GC3 = 0 : GC7 = 0 : GC4 = 0 : GC5 = 0 : GC6 = 0 : GC8 = 0
                        GC9 = 0 : GC10 = 0 : GC11 = 0 : GC12 = 0 : GC13 = 0 : GC14 = 0
                    Else
                        ' Only rows with a nonzero employee code are summed; header and subtotal
                        ' rows have none, so subtotals never flow into the grand total. Fourteen
                        ' columns are totalled, while N.Days and the four advance columns stay
                        ' blank in total rows.
                        If Val(Trim(.Item(VRow, 16) & "")) <> 0 Then
                            .Item(.Row, 7) = Val(.Item(.Row, 7) & "") + Val(.Item(VRow, 7) & "")
                            .Item(.Row, 8) = Val(.Item(.Row, 8) & "") + Val(.Item(VRow, 8) & "")

                            .Item(.Row, 9) = Val(.Item(.Row, 9) & "") + Val(.Item(VRow, 9) & "")
                            .Item(.Row, 10) = Val(.Item(.Row, 10) & "") + Val(.Item(VRow, 10) & "")

                            .Item(.Row, 11) = Val(.Item(.Row, 11) & "") + Val(.Item(VRow, 11) & "")
                            .Item(.Row, 12) = Val(.Item(.Row, 12) & "") + Val(.Item(VRow, 12) & "")
                            .Item(.Row, 13) = Val(.Item(.Row, 13) & "") + Val(.Item(VRow, 13) & "")
                            .Item(.Row, 24) = Val(.Item(.Row, 24) & "") + Val(.Item(VRow, 24) & "")
                            .Item(.Row, 14) = Val(.Item(.Row, 14) & "") + Val(.Item(VRow, 14) & "")
                            .Item(.Row, 15) = Val(.Item(.Row, 15) & "") + Val(.Item(VRow, 15) & "")
                            .Item(.Row, 19) = Val(.Item(.Row, 19) & "") + Val(.Item(VRow, 19) & "")
                            .Item(.Row, 20) = Val(.Item(.Row, 20) & "") + Val(.Item(VRow, 20) & "")
                            .Item(.Row, 22) = Val(.Item(.Row, 22) & "") + Val(.Item(VRow, 22) & "")
                            .Item(.Row, 23) = Val(.Item(.Row, 23) & "") + Val(.Item(VRow, 23) & "")

                            GC1 = Val(.Item(VRow, 7) & "") + Val(GC1)
                            GC2 = Val(.Item(VRow, 8) & "") + Val(GC2)
                            GC3 = Val(.Item(VRow, 9) & "") + Val(GC3)
                            GC4 = Val(.Item(VRow, 10) & "") + Val(GC4)
                            GC5 = Val(.Item(VRow, 11) & "") + Val(GC5)
                            GC6 = Val(.Item(VRow, 12) & "") + Val(GC6)
                            GC7 = Val(.Item(VRow, 13) & "") + Val(GC7)
                            GC8 = Val(.Item(VRow, 24) & "") + Val(GC8)
                            GC9 = Val(.Item(VRow, 14) & "") + Val(GC9)
                            GC10 = Val(.Item(VRow, 15) & "") + Val(GC10)
                            GC11 = Val(.Item(VRow, 19) & "") + Val(GC11)
                            GC12 = Val(.Item(VRow, 20) & "") + Val(GC12)
                            GC13 = Val(.Item(VRow, 22) & "") + Val(GC13)
                            GC14 = Val(.Item(VRow, 23) & "") + Val(GC14)
                        End If
                    End If
                Next

                ' Colours the grand total row cyan like the subtotals and sizes every column to
                ' its content, replacing the widths set earlier for columns 0 and 3.
                VRow = .Rows.Count - 1
                For VQ = 0 To .Cols.Count - 1
                    .SetCellStyle(VRow, VQ, StyStaffTotal)
                    .AutoSizeCol(VQ)
                Next

                .Refresh()
                .Focus()
            End With
        End If
    End Sub


End Class
