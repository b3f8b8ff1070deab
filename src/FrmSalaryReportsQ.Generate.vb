' Builds a monthly wage sheet in the Msf grid from the Operator master, then fills each employee
' row with attendance, late-pay, advance-recovery and fine figures from further queries. Rows are
' laid out in one pass over a reader ordered by branch, department and name, with a pink header
' row before each department and a cyan subtotal row after it. A second pass over the grid queries
' each row's Oper_Code and derives the wage, ESI, EPF and net pay columns. A third pass sums the
' employee rows into the subtotal rows, which are found by the "ST" marker in hidden column 20,
' and into a final grand total row. Columns 0 to 22 hold the hidden working figures; only columns
' 23 to 39 are shown.
Imports System.Data.SqlClient
Imports vb = Microsoft.VisualBasic
Imports C1.Win.C1FlexGrid
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices
Imports System.Drawing.Text


Partial Public Class FrmSalaryReportsQ
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills the grid in three passes: it writes the rows, then the figures for each row, then the
    ''' totals. The totals pass needs the first two passes to have run, because it reads the
    ''' Oper_Code in column 15 and the "ST" markers in column 20.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim MyDataReader As SqlDataReader
        Dim NewStyle As CellStyle
        Dim BankStyle As CellStyle
        Dim CashStyle As CellStyle
        Dim FrozeOk As Boolean = False
        Dim K As Integer

        '-------------------------------------------------------

        StrType = "FINAL"

        ' Only Msf stays visible, so the report grids that share this form are hidden before the
        ' rebuild.
        MsfReport.Visible = False
        MsfReport1.Visible = False
        MsfBata.Visible = False
        MsfBetaAbstruct.Visible = False
        Msf.Visible = True

        ' Clearing the grid and cutting it to a single fixed header row drops every row from the
        ' previous run before the new ones are appended.
        With Msf
            .Clear()
            .Rows.Count = 1
            .Rows.Fixed = 1
            .Cols.Count = 40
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
            .Item(.Row, 13) = "Adv.Ret"
            .Item(.Row, 14) = "NetPay"
            .Item(.Row, 15) = "Oper_Code" : .Cols(15).Visible = False
            .Item(.Row, 16) = "Sele" : .Cols(16).Visible = False
            .Item(.Row, 17) = "DepartmentCode" : .Cols(17).Visible = False
            .Item(.Row, 18) = "LaeaveDays" : .Cols(18).Visible = False
            .Item(.Row, 19) = "SalPDay" : .Cols(19).Visible = False
            .Item(.Row, 20) = "Sele" : .Cols(20).Visible = False
            .Item(.Row, 21) = "Cash"
            .Item(.Row, 22) = "Bank"
            ' This hides the Cash and Bank columns for companies other than SRR76, but the loop
            ' just below hides all of columns 0 to 22 for every company anyway.
            If UCase(Trim(conset.compcode)) <> "SRR76" Then
                .Cols(21).Visible = False
                .Cols(22).Visible = False
            End If
            For K = 0 To 22
                .Cols(K).Visible = False
            Next
            .Item(.Row, 23) = "ID.NO" : .Cols(23).Width = 75
            .Item(.Row, 24) = "NAME" : .Cols(24).Width = 200
            .Item(.Row, 25) = "DESIGN" : .Cols(25).Width = 150
            .Item(.Row, 26) = "WORK DAYS" : .Cols(26).Width = 85
            .Item(.Row, 27) = "NH DAYS" : .Cols(27).Width = 65
            .Item(.Row, 28) = "WAGE/SHIFT" : .Cols(28).Width = 90
            .Item(.Row, 29) = "EARN WAGE" : .Cols(29).Width = 100
            .Item(.Row, 30) = "OT HRS" : .Cols(30).Width = 60
            .Item(.Row, 31) = "OT RATE" : .Cols(31).Width = 60
            .Item(.Row, 32) = "OT WAGE" : .Cols(32).Width = 75
            .Item(.Row, 33) = "NH WAGE" : .Cols(33).Width = 75
            .Item(.Row, 34) = "GROSS WAGE" : .Cols(34).Width = 100
            .Item(.Row, 35) = "ESI" : .Cols(35).Width = 75
            .Item(.Row, 36) = "EPF" : .Cols(36).Width = 75
            .Item(.Row, 37) = "TOTAL DEDUCTION" : .Cols(37).Width = 125
            .Item(.Row, 38) = "NET PAY" : .Cols(38).Width = 100
            .Item(.Row, 39) = "SIGN"

            ' The Cyan style marks department subtotal rows and the grand total row, and Pink
            ' marks department header rows.
            BankStyle = .Styles.Add("Yellow")
            BankStyle.BackColor = System.Drawing.Color.Yellow
            NewStyle = .Styles.Add("Cyan")
            NewStyle.BackColor = Color.Cyan

            CashStyle = .Styles.Add("Pink")
            CashStyle.BackColor = Color.LightPink
        End With

        Dim Sq As String
        ' Takes the Basic, BankAmt and PFDeduct figures for each operator from the SalaryMaster
        ' row with the highest Rno. Branch comes from the open OperDepartMent assignment, the one
        ' with an empty EndDate. Only operators who joined by the To date and are neither deleted
        ' nor retired are included.
        Sq = "select AttnCode,Gender,(select top 1 Branch from Branch where branchcode=(Select top 1 Branch from OperDepartMent where isnull(EndDate,'')='' and isnull(De,'')<>'Y' and Oper_Code=D.oper_Code)) BranchName,(Select top 1 Branch from OperDepartMent where isnull(EndDate,'')='' and isnull(De,'')<>'Y' and Oper_Code=D.oper_Code) BranchCode,CusCode,OperName,Oper_Code,Departmentcode,(Select top 1 Designation from Designation where isnull(de,'')<>'Y' and DesignationCode=D.DesignationCode) Designation,(Select top 1 Department from Department where isnull(de,'')<>'Y' and DepartmentCode=D.DepartmentCode) Department,(select top 1 Basic from SalaryMaster where Oper_Code=D.Oper_Code and isnull(De,'')<>'Y' order by Rno desc) Basic,(select top 1 BankAmt from SalaryMaster where Oper_Code=D.Oper_Code and isnull(De,'')<>'Y' order by Rno desc) BankAmt,(select top 1 PFDeduct from SalaryMaster where Oper_Code=D.Oper_Code and isnull(De,'')<>'Y' order by Rno desc) PFDeduct,(select top 1 CashPayment from SalaryMaster where Oper_Code=D.Oper_Code and isnull(De,'')<>'Y' order by Rno desc) CashBank,(select top 1 DA from SalaryMaster where Oper_Code=D.Oper_Code and isnull(De,'')<>'Y' order by Rno desc) DA from Operator D where  JDate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y' and isnull(Retd,'')<>'Y' "
        ' Each combo's text carries a code after a backtick, and Mid takes the text after the
        ' first one: "Sales`12" gives 12. A filter is added only when Val of that part is above
        ' zero.
        If Val(Microsoft.VisualBasic.Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1)) > 0 Then Sq = Sq & "  and isnull(D.Oper_Code,0)=" & Val(Microsoft.VisualBasic.Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1)) & " "
        If Val(Microsoft.VisualBasic.Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1)) > 0 Then Sq = Sq & "  and isnull(D.Oper_Code,0) in(Select Oper_Code from OperDepartMent where isnull(EndDate,'')='' and isnull(De,'')<>'Y' and branch=" & Val(Microsoft.VisualBasic.Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1)) & ") "
        If Val(Microsoft.VisualBasic.Mid(Trim(CboDepartment.Text), InStr(Trim(CboDepartment.Text), "`") + 1)) > 0 Then Sq = Sq & "  and isnull(D.DepartmentCode,0)=" & Val(Microsoft.VisualBasic.Mid(Trim(CboDepartment.Text), InStr(Trim(CboDepartment.Text), "`") + 1)) & " "
        ' The grouping loop starts a new block whenever Department changes, so this ordering keeps
        ' each department's rows together. A department that spans two branches gets one block per
        ' branch.
        Sq = Sq & " ORDER BY branchcode,Department,opername "

        MyDataReader = conset.SKDATA(Sq, conset.MainCon)
        ' This starting value lets the first record open a department header. That holds unless
        ' some department has exactly this name.
        Dim DeptCode As String = "fgfghfhghgjkghkgh1gfgj"

        Dim K1 As Integer
        Dim DCount As Integer = 0

        Dim Tot_DayCash As Double = 0
        Dim D1 As Double = 0
        With Msf
            Do While MyDataReader.Read = True
                ' Each change of department first closes the previous block with an "ST" subtotal
                ' row, as long as any employee has been written. It then opens a pink "SH" header
                ' row that shows the department name in columns 3 and 24.
                If UCase(Trim(DeptCode)) <> UCase(Trim(MyDataReader("Department") & "")) Then
                    If DCount > 0 Then
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 3) = "Total"
                        .Item(.Row, 24) = "Total"
                        .Item(.Row, 20) = "ST"
                        For K1 = 0 To .Cols.Count - 1
                            .SetCellStyle(.Row, K1, NewStyle)
                        Next
                    End If

                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    .Item(.Row, 3) = Trim(MyDataReader("Department") & "")
                    .Item(.Row, 24) = .Item(.Row, 3)
                    .Item(.Row, 20) = "SH"
                    DeptCode = UCase(Trim(MyDataReader("Department") & ""))
                    For K1 = 0 To .Cols.Count - 1
                        .SetCellStyle(.Row, K1, CashStyle)
                    Next
                End If

                ' DCount is not reset per department, so the serial numbers in column 0 run on
                ' through the whole report.
                DCount = DCount + 1

                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1


                .Item(.Row, 0) = DCount

                .Item(.Row, 1) = Val(MyDataReader("BranchCode") & "")
                .Item(.Row, 2) = Trim(MyDataReader("AttnCode") & "")
                .Item(.Row, 3) = Trim(MyDataReader("OperName") & "")
                .Item(.Row, 4) = Val(MyDataReader("CusCode") & "")
                .Item(.Row, 5) = Trim(MyDataReader("DESIGNATION") & "")
                ' Salary and GrossPay both start at Basic, and NetPay starts as Basic minus PF.
                ' The second pass recomputes GrossPay and NetPay, so these are only provisional
                ' values.
                .Item(.Row, 7) = Val(MyDataReader("Basic") & "")
                .Item(.Row, 9) = Val(MyDataReader("Basic") & "")
                .Item(.Row, 12) = Val(MyDataReader("PFDeduct") & "")
                .Item(.Row, 14) = Val(.Item(.Row, 9) & "") - Val(.Item(.Row, 12) & "")
                .Item(.Row, 15) = Val(MyDataReader("Oper_Code") & "")
                .Item(.Row, 17) = Val(MyDataReader("DepartmentCode") & "")
                .Item(.Row, 22) = Val(MyDataReader("BankAmt") & "")

                .Item(.Row, 23) = Trim(MyDataReader("AttnCode") & "")
                .Item(.Row, 24) = Trim(MyDataReader("OperName") & "")
                .Item(.Row, 25) = Trim(MyDataReader("DESIGNATION") & "")
                .Item(.Row, 28) = Val(MyDataReader("Basic") & "")

            Loop
            ' This closes the last department. Without this trailing "ST" row, the last block's
            ' totals would never be written back in the totals pass.
            If DCount > 0 Then
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 3) = "TOTAL"
                .Item(.Row, 24) = "TOTAL"
                .Item(.Row, 20) = "ST"
                For K1 = 0 To .Cols.Count - 1
                    .SetCellStyle(.Row, K1, NewStyle)
                Next
            End If
            ' The loop visits every non-fixed row, department header and subtotal rows included.
            ' Those rows carry no Oper_Code, so Val yields 0 for their queries.
            For K = 1 To .Rows.Count - 1
                TotLeaveDays = 0

                ' The attendance record must match the picker dates exactly on FrDate and ToDate.
                ' N.Days is Present plus W_Off, and the Extra field becomes the leave-day figure.
                Sq = "Select * from StaffAttndDetailss where isnull(de,'')<>'Y' and Oper_code=" & Val(.Item(K, 15) & "") & " and FrDate='" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and ToDate='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
                MyDataReader = conset.SKDATA(Sq, conset.MainCon)
                If MyDataReader.Read = True Then
                    .Item(K, 6) = Val(MyDataReader("Present") & "") + Val(MyDataReader("W_Off") & "")
                    .Item(K, 26) = .Item(K, 6)
                    .Item(K, 27) = Val(MyDataReader("EXNW") & "")
                    TotLeaveDays = Val(MyDataReader("Extra") & "")
                Else
                    ' With no attendance record, the leave figure is minus the inclusive day
                    ' count. For 1 to 30 of a month, DateDiff gives 29, plus 1 makes 30, so the
                    ' figure is -30.
                    TotLeaveDays = Val(DateDiff(DateInterval.Day, DtpFrDate.Value, DtpToDate.Value) + 1) * -1
                End If

                .Item(K, 18) = TotLeaveDays
                Sq = "Select * from StaffLatePay where isnull(de,'')<>'Y' and Oper_code=" & Val(.Item(K, 15) & "") & " and Rdate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
                MyDataReader = conset.SKDATA(Sq, conset.MainCon)
                Do While MyDataReader.Read = True
                    ' The Beta column builds up the negated Wages of every StaffLatePay entry
                    ' dated within the period.
                    .Item(K, 8) = Val(.Item(K, 8) & "") + (Val(MyDataReader("Wages") & "")) * -1
                Loop
                ' Wage per shift is Basic/30 rounded to a whole number. For Basic 9000 that gives
                ' 300, so 26 work days earn 7800 and 2 NH days earn 600.
                .Item(K, 28) = Format(Val(.Item(K, 7) & "") / 30, "0")
                .Item(K, 29) = Format(Val(Val(.Item(K, 26) & "")) * Val(.Item(K, 28) & ""), "0")
                .Item(K, 33) = Format(Val(Val(.Item(K, 27) & "")) * Val(.Item(K, 28) & ""), "0")
                ' GrossPay now takes the earned wage, which replaces the Basic value placed in it
                ' during row creation.
                .Item(K, 9) = .Item(K, 29)
                .Item(K, 34) = Val(.Item(K, 29) & "") + Val(.Item(K, 33) & "")
                ' Continuing the example, gross 8400 gives ESI 8400*0.0075 = 63 and EPF 8400*0.12
                ' = 1008. The total deduction is 1071 and the net pay is 7329.
                .Item(K, 35) = Format(Val(.Item(K, 34)) * Val(0.0075), "0")
                .Item(K, 36) = Format(Val(.Item(K, 34)) * Val(0.12), "0")
                .Item(K, 37) = Val(.Item(K, 35) & "") + Val(.Item(K, 36) & "")
                .Item(K, 38) = Val(.Item(K, 34) & "") - Val(.Item(K, 37) & "")


                ' These figures come from TranCon and are keyed by CusCode for the calendar month
                ' and year of the To date. The query groups by Flag and BType, so it may return
                ' several rows, and the loop adds each row's received amount into Adv.Ret.
                Sq = "Select sum(case when RecIss='R' then Amount else 0 end) BalAmount,isnull(Flag,'') Flag,isnull(BType,'') Btype from outstanding where isnull(de,'')<>'Y' and month(RDate)= " & Month(Format(DtpToDate.Value, "dd/MMM/yyyy")) & " and year(RDate)=" & Year(Format(DtpToDate.Value, "dd/MMM/yyyy")) & " and Remarks='SALARY ADJT' and Cuscode=" & Val(.Item(K, 4) & "") & " group by isnull(Flag,''),isnull(BType,'') "
                MyDataReader = conset.SKDATA(Sq, conset.TranCon)
                Do While MyDataReader.Read = True
                    .Item(K, 13) = Val(.Item(K, 13) & "") + Val(MyDataReader("BalAmount") & "")
                Loop
                ' The loop adds issued amounts from FineTrans for the same month and CusCode into
                ' the Fine column.
                Sq = "Select sum(case when RecIss='I' then Amount else 0 end) BalAmount,isnull(Flag,'') Flag,isnull(BType,'') Btype from FineTrans where isnull(de,'')<>'Y' and month(RDate)= " & Month(Format(DtpToDate.Value, "dd/MMM/yyyy")) & " and year(RDate)=" & Year(Format(DtpToDate.Value, "dd/MMM/yyyy")) & " and Cuscode=" & Val(.Item(K, 4) & "") & " group by isnull(Flag,''),isnull(BType,'') "
                MyDataReader = conset.SKDATA(Sq, conset.TranCon)
                Do While MyDataReader.Read = True
                    .Item(K, 11) = Val(.Item(K, 11) & "") + Val(MyDataReader("BalAmount") & "")
                Loop
                Dim CashDays As Double = 0

                ' CashDays uses the same Basic/30 day rate as WAGE/SHIFT and is stored in column
                ' 19. When the leave figure is negative, for example 300 * -30 = -9000, the
                ' product is passed through conset.SKRoundoff with 10 and written as Leave.Ded.
                CashDays = Format(Val(.Item(K, 7) & "") / 30, "0")
                .Item(K, 19) = CashDays
                If Val(CashDays * TotLeaveDays) <> 0 Then .Item(K, 10) = conset.SKRoundoff(Format(Val(CashDays * TotLeaveDays), "0"), 10)

                ' NetPay is GrossPay plus Leave.Ded, less Fine, P/F and Adv.Ret. Because Leave.Ded
                ' is negative for missing days, adding it lowers the pay.
                .Item(K, 14) = Val(Val(.Item(K, 9) & "") + Val(.Item(K, 10) & "")) - Val(Val(.Item(K, 11) & "") + Val(.Item(K, 12) & "") + Val(.Item(K, 13) & ""))
                ' For SRR76, Cash is the part of NetPay above the bank amount when NetPay exceeds
                ' it, and otherwise the whole NetPay. For other companies, Cash is always the
                ' whole NetPay.
                If UCase(Trim(conset.compcode)) = "SRR76" Then
                    If Val(.Item(K, 14) & "") > Val(.Item(K, 22) & "") Then
                        .Item(K, 21) = Val(.Item(K, 14) & "") - Val(.Item(K, 22) & "")
                    Else
                        .Item(K, 21) = Val(.Item(K, 14) & "")
                    End If
                Else
                    .Item(K, 21) = Val(.Item(K, 14) & "")
                End If


            Next

            ' The grand total row is appended last, and .Row stays on it for the whole totals
            ' loop. Every .Item(.Row, …) below therefore adds into this row.
            .Rows.Count = .Rows.Count + 1
            .Row = .Rows.Count - 1
            .Item(.Row, 3) = "GRAND TOTAL"
            .Item(.Row, 24) = "GRAND TOTAL"
            DCount = 0

            Dim CashDayWages As Double = 0
            Dim BasicTot As Double = 0
            Dim AdvRetTot As Double = 0
            Dim OPfTot As Double = 0
            Dim OAdvRet As Double = 0
            Dim OBankTot As Double = 0
            Dim OCashTot As Double = 0

            Dim CashDayCtot As Double = 0
            Dim GWages As Double = 0
            Dim NhWage As Double = 0
            Dim EsiTot As Double = 0
            Dim EpfTot As Double = 0
            Dim PfTot As Double = 0
            Dim LDays As Double = 0
            Dim BankDays As Double = 0
            Dim CBasic As Double = 0
            Dim GrossTot As Double = 0
            Dim CashTot As Double = 0
            Dim LeaveDedTot As Double = 0
            Dim BetaTot As Double = 0
            Dim FineTot As Double = 0
            Dim NetTot As Double = 0
            Dim LeaveDaysTot As Double = 0
            Dim DayRateTot As Double = 0
            ' VisTot holds the department running sums for the visible columns 26 to 38, indexed
            ' by column number.
            Dim VisTot(38) As Double


            ' The loop stops one row short, which leaves out the grand total row. Only rows with a
            ' nonzero Oper_Code add to the totals, so header rows are skipped.
            For K = 1 To .Rows.Count - 2
                ' Each accumulator is written back to the column it was summed from (7-14, 18, 19,
                ' 21, 22), then reset for the next department.
                If UCase(Trim(.Item(K, 20) & "")) = "ST" Then

                    .Item(K, 7) = Val(CBasic)
                    .Item(K, 8) = Val(BetaTot)
                    .Item(K, 9) = Val(GrossTot)
                    .Item(K, 10) = Val(LeaveDedTot)
                    .Item(K, 11) = Val(FineTot)
                    .Item(K, 12) = Val(PfTot)
                    .Item(K, 13) = Val(AdvRetTot)
                    .Item(K, 14) = Val(NetTot)
                    .Item(K, 18) = Val(LeaveDaysTot)
                    .Item(K, 19) = Val(DayRateTot)
                    .Item(K, 21) = Val(CashTot)
                    .Item(K, 22) = Val(OBankTot)
                    CBasic = 0
                    BetaTot = 0
                    GrossTot = 0
                    LeaveDedTot = 0
                    FineTot = 0
                    PfTot = 0
                    AdvRetTot = 0
                    NetTot = 0
                    LeaveDaysTot = 0
                    DayRateTot = 0
                    CashTot = 0
                    OBankTot = 0
                    ' Columns 28 and 31 are WAGE/SHIFT and OT RATE, which are per-unit rates
                    ' rather than amounts, so they are neither summed nor written to subtotals.
                    For K1 = 26 To 38
                        If K1 <> 28 And K1 <> 31 Then .Item(K, K1) = VisTot(K1)
                        VisTot(K1) = 0
                    Next

                Else
                    ' Each employee row is added both to the grand total row and to the running
                    ' department sums. A subtotal row takes the department sums once the loop
                    ' reaches it.
                    If Val(Trim(.Item(K, 15) & "")) <> 0 Then

                        .Item(.Row, 7) = Val(.Item(.Row, 7) & "") + Val(.Item(K, 7) & "")

                        .Item(.Row, 8) = Val(.Item(.Row, 8) & "") + Val(.Item(K, 8) & "")
                        .Item(.Row, 9) = Val(.Item(.Row, 9) & "") + Val(.Item(K, 9) & "")

                        .Item(.Row, 10) = Val(.Item(.Row, 10) & "") + Val(.Item(K, 10) & "")
                        .Item(.Row, 11) = Val(.Item(.Row, 11) & "") + Val(.Item(K, 11) & "")
                        .Item(.Row, 12) = Val(.Item(.Row, 12) & "") + Val(.Item(K, 12) & "")

                        .Item(.Row, 13) = Val(.Item(.Row, 13) & "") + Val(.Item(K, 13) & "")
                        .Item(.Row, 14) = Val(.Item(.Row, 14) & "") + Val(.Item(K, 14) & "")
                        .Item(.Row, 18) = Val(.Item(.Row, 18) & "") + Val(.Item(K, 18) & "")

                        .Item(.Row, 19) = Val(.Item(.Row, 19) & "") + Val(.Item(K, 19) & "")
                        .Item(.Row, 21) = Val(.Item(.Row, 21) & "") + Val(.Item(K, 21) & "")
                        .Item(.Row, 22) = Val(.Item(.Row, 22) & "") + Val(.Item(K, 22) & "")


                        CBasic = Val(.Item(K, 7) & "") + Val(CBasic)
                        BetaTot = Val(.Item(K, 8) & "") + Val(BetaTot)
                        GrossTot = Val(.Item(K, 9) & "") + Val(GrossTot)
                        LeaveDedTot = Val(.Item(K, 10) & "") + Val(LeaveDedTot)
                        FineTot = Val(.Item(K, 11) & "") + Val(FineTot)
                        PfTot = Val(.Item(K, 12) & "") + Val(PfTot)
                        AdvRetTot = Val(.Item(K, 13) & "") + Val(AdvRetTot)
                        NetTot = Val(.Item(K, 14) & "") + Val(NetTot)
                        LeaveDaysTot = Val(.Item(K, 18) & "") + Val(LeaveDaysTot)
                        DayRateTot = Val(.Item(K, 19) & "") + Val(DayRateTot)
                        CashTot = Val(.Item(K, 21) & "") + Val(CashTot)
                        OBankTot = Val(.Item(K, 22) & "") + Val(OBankTot)
                        For K1 = 26 To 38
                            If K1 <> 28 And K1 <> 31 Then
                                .Item(.Row, K1) = Val(.Item(.Row, K1) & "") + Val(.Item(K, K1) & "")
                                VisTot(K1) = VisTot(K1) + Val(.Item(K, K1) & "")
                            End If
                        Next


                    End If
                End If
            Next

            ' The finished grand total row gets the cyan subtotal style across all columns.
            K = .Rows.Count - 1
            For K1 = 0 To .Cols.Count - 1
                .SetCellStyle(K, K1, NewStyle)
            Next
            .Refresh()
            .Focus()

        End With
    End Sub

End Class
