' Builds a month's salary sheet in the Msf grid for the range DtpFrDate to DtpToDate. It first
' checks StaffPerfomance for a period already saved with Adjt = 'Y' and lets the user cancel. It
' then lays out a 73-column grid and loads one row per qualifying employee, using each employee's
' latest SalaryMaster row. Each row then passes through fixed stages: leave balance and day-rate
' adjustment, bata and fines, the statutory split (basic, DA, HRA, PF, ESI), the bank and cash
' split, salary-adjustment deductions, and the advance and jewel ledgers. The grid is the shared
' state, because later stages read columns written by earlier ones, so the stage order matters.
' conset.compcode picks company-specific variants; staff data is read through MainCon and money
' transactions through TranCon.
Partial Public Class FrmSalaryMasters
    Inherits System.Windows.Forms.Form

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        ' StrType is not declared in this handler. It is set to FINAL before the duplicate check,
        ' so it keeps that value even when the user cancels below.
        StrType = "FINAL"
        ' Only the Msf grid is shown while the sheet is generated; the two report grids stay
        ' hidden.
        MsfReport.Visible = False
        MsfReport1.Visible = False
        Msf.Visible = True
        Dim RsTemp As SqlClient.SqlDataReader
        ' Looks for an adjusted performance period whose FrDate falls in the chosen range; rows
        ' with De = 'Y' are left out. Dates are sent as dd/MMM/yyyy text.
        RsTemp = conset.SKDATA("select * from StaffPerfomance where isnull(De,'')<>'Y' and frdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(Adjt,'')='Y' ", conset.MainCon)
        If RsTemp.Read = True Then
            ' DefaultButton2 makes No the default. Yes falls through and rebuilds the sheet; No
            ' leaves the handler before the grid is touched.
            If MsgBox("This Date Already Exist Are You ReGenerate", MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, "S.Solsatro") = MsgBoxResult.Yes Then
            Else
                Exit Sub
            End If
        Else
            ' Runs only when no FrDate matched. It catches a saved period that starts before the
            ' range but ends inside it.
            RsTemp = conset.SKDATA("select * from StaffPerfomance where isnull(De,'')<>'Y' and Todate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(Adjt,'')='Y' ", conset.MainCon)
            If RsTemp.Read = True Then
                If MsgBox("This Date Already Exist Are You ReGenerate", MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, "S.Solsatro") = MsgBoxResult.Yes Then
                Else
                    Exit Sub
                End If
            End If
        End If

        With Msf
            ' Clearing and cutting the grid to one row leaves only the header. Later steps add to
            ' cells such as column 72 with Val(...) +, so they depend on every data row starting
            ' blank.
            .Clear()
            .Rows.Count = 1
            .Rows.Fixed = 1
            .Cols.Count = 73
            ' Row 0 is the header row and the first six columns are fixed; data rows start at row
            ' 1.
            .Cols.Fixed = 6
            .Row = .Rows.Count - 1
            .Item(.Row, 0) = "S.NO"
            .Cols(0).Width = 50
            .Item(.Row, 1) = "BRANCHCODE"
            .Cols(1).Visible = False
            .Item(.Row, 2) = "BRANCH NAME"
            .Cols(2).Visible = False
            .Item(.Row, 3) = "Name"
            .Cols(3).Width = 250
            .Item(.Row, 4) = "CusCode"
            .Cols(4).Visible = False
            .Item(.Row, 5) = "DESIGNATION"
            .Cols(5).Visible = False
            .Item(.Row, 6) = "Basic"
            .Cols(6).Width = 90

            ' Columns 7 to 18 hold attendance days and day-rate amounts, 26 to 45 the statutory
            ' split and payment route, and 50 to 72 the deduction and ledger view. Columns 21 to
            ' 25 and 46 to 49 get no caption; 21 and 22 are used as working cells further down.
            .Item(.Row, 7) = "Ope"
            .Cols(7).Width = 50
            .Item(.Row, 8) = "Curr"
            .Cols(8).Width = 50
            .Item(.Row, 9) = "Tot"
            .Cols(9).Width = 50
            .Item(.Row, 10) = "Adjt+"
            .Cols(10).Width = 50
            .Item(.Row, 11) = "Adjt-"
            .Cols(11).Width = 50
            .Item(.Row, 12) = "Bal"
            .Cols(12).Width = 50
            .Item(.Row, 13) = "Sal/Day"
            .Cols(13).Width = 75
            .Item(.Row, 14) = "SalAmt"
            .Cols(14).Width = 90
            .Item(.Row, 15) = "Night"
            .Cols(15).Width = 50
            .Item(.Row, 16) = "Bata"
            .Cols(16).Width = 75
            .Item(.Row, 17) = "Total+"
            .Cols(17).Width = 90
            .Item(.Row, 18) = "Total-"
            .Cols(18).Width = 90
            .Item(.Row, 19) = "Oper_Code"
            .Cols(19).Visible = False
            .Item(.Row, 20) = "Sele"
            .Cols(20).Visible = False
            .Item(.Row, 26) = "BASIC"
            .Item(.Row, 27) = "BASIC + DA"
            .Item(.Row, 28) = "HRA"
            .Item(.Row, 29) = "CONVEY"
            .Item(.Row, 30) = "LEAVE SAL(-)"
            .Item(.Row, 31) = "EMPLOYER_PF"
            .Item(.Row, 32) = "EMPLOYER_ESI"
            .Item(.Row, 33) = "EMPLOYEE_PF"
            .Item(.Row, 34) = "EMPLOYERE_ESI"
            .Item(.Row, 35) = "SALARY"
            .Item(.Row, 36) = "DEDUCT"
            .Item(.Row, 37) = "PAYMENT"
            .Item(.Row, 38) = "PAID"
            .Item(.Row, 39) = ""
            .Cols(39).Visible = False
            .Item(.Row, 40) = "BANK"
            .Item(.Row, 41) = "CASH"
            .Item(.Row, 42) = "CASH/BANK"
            .Cols(42).Visible = False
            .Item(.Row, 43) = "Oper_Code"
            .Cols(43).Visible = False
            .Item(.Row, 44) = "DA"
            .Cols(44).Visible = False
            .Item(.Row, 45) = "ADVANCE"
            .Cols(45).Visible = False

            .Item(.Row, 50) = "BASIC"
            .Cols(50).Visible = False


            .Item(.Row, 51) = "SALARY"
            .Cols(51).Visible = False
            .Item(.Row, 52) = "BATA"
            .Cols(52).Visible = False
            .Item(.Row, 53) = "SALARY+BATA"
            .Cols(53).Width = 100
            .Item(.Row, 54) = "ADVANCE"
            .Cols(54).Width = 85

            ' For SRR74, column 55 holds that employee's fixed OTHERDUDUCT from the salary master.
            ' For all other codes it collects non-advance salary adjustments.
            If UCase(Trim(conset.compcode)) = "SRR74" Then
                .Item(.Row, 55) = "OT_LESS"
            Else
                .Item(.Row, 55) = "JEWEL"
            End If

            .Cols(55).Width = 85
            .Item(.Row, 56) = "LEAVE"
            .Cols(56).Width = 85

            .Item(.Row, 57) = "S.DIFF"
            .Cols(57).Width = 100

            .Item(.Row, 58) = "TOT_DEDUT"
            .Cols(58).Width = 100
            .Item(.Row, 59) = "ADJT_BANK"
            .Cols(59).Width = 100
            .Item(.Row, 60) = "BALANCE"
            .Cols(60).Width = 100
            .Item(.Row, 61) = "Oper_Code"
            .Item(.Row, 62) = "DA"
            .Cols(61).Visible = False
            .Cols(62).Visible = False
            .Item(.Row, 63) = "OpeAdvance"
            .Item(.Row, 64) = "CurAdvance"
            .Item(.Row, 65) = "AdjAdvance"
            .Item(.Row, 66) = "BalAdvance"
            .Item(.Row, 67) = "OpeJewel"
            .Item(.Row, 68) = "CurJewel"
            .Item(.Row, 69) = "AdjJewel"
            .Item(.Row, 70) = "BalJewel"
            .Item(.Row, 71) = "DepartmentCode"
            .Cols(71).Visible = False
            .Item(.Row, 72) = "ExAddLess"

            Dim StrEmpQry As String
            ' Each subquery takes the employee's current branch from an OperDepartMent row with no
            ' EndDate. It takes Basic, CashPayment, DA, Others and OTHERDUDUCT from the
            ' SalaryMaster row with the highest Rno. Only employees who joined on or before the To
            ' date and are not marked retired are listed.
            StrEmpQry = "select Gender,(select top 1 Branch from Branch where branchcode=(Select top 1 Branch from OperDepartMent where isnull(EndDate,'')='' and isnull(De,'')<>'Y' and Oper_Code=D.oper_Code)) BranchName,(Select top 1 Branch from OperDepartMent where isnull(EndDate,'')='' and isnull(De,'')<>'Y' and Oper_Code=D.oper_Code) BranchCode,CusCode,OperName,Oper_Code,Departmentcode,(Select top 1 Designation from Designation where isnull(de,'')<>'Y' and DesignationCode=D.DesignationCode) Designation,(select top 1 Basic from SalaryMaster where Oper_Code=D.Oper_Code and isnull(De,'')<>'Y' order by Rno desc) Basic,(select top 1 CashPayment from SalaryMaster where Oper_Code=D.Oper_Code and isnull(De,'')<>'Y' order by Rno desc) CashBank,(select top 1 DA from SalaryMaster where Oper_Code=D.Oper_Code and isnull(De,'')<>'Y' order by Rno desc) DA,(select top 1 Others from SalaryMaster where Oper_Code=D.Oper_Code and isnull(De,'')<>'Y' order by Rno desc) Others,(select top 1 OTHERDUDUCT from SalaryMaster where Oper_Code=D.Oper_Code and isnull(De,'')<>'Y' order by Rno desc) OTHERDUDUCT from Operator D where  JDate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y' and isnull(Retd,'')<>'Y' "
            ' Combo items carry their code after a backtick. For "NAME`12", InStr finds the
            ' backtick and Val of the remainder gives 12. With no backtick, Mid returns the whole
            ' text and Val of a text that starts with a letter is 0, so the filter is skipped.
            If Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1)) > 0 Then
                StrEmpQry = StrEmpQry & "  and isnull(D.Oper_Code,0)=" & Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1)) & " "
            End If
            If Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1)) > 0 Then
                ' The branch filter uses the employee's current posting in OperDepartMent, not a
                ' column of Operator itself.
                StrEmpQry = StrEmpQry & "  and isnull(D.Oper_Code,0) in(Select Oper_Code from OperDepartMent where isnull(EndDate,'')='' and isnull(De,'')<>'Y' and branch=" & Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1)) & ") "
            End If

            If Val(Mid(Trim(CboDepartment.Text), InStr(Trim(CboDepartment.Text), "`") + 1)) > 0 Then
                StrEmpQry = StrEmpQry & "  and isnull(D.DepartmentCode,0)=" & Val(Mid(Trim(CboDepartment.Text), InStr(Trim(CboDepartment.Text), "`") + 1)) & " "
            End If

            ' Ordering by branch code keeps each branch's staff together, so the serial numbers in
            ' column 0 follow that order.
            StrEmpQry = StrEmpQry & " ORDER BY branchcode,opername "
            RsTemp = conset.SKDATA(StrEmpQry, conset.MainCon)
            Do While RsTemp.Read = True
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                ' The serial number is the grid row index, so data rows are numbered from 1
                ' upward.
                .Item(.Row, 0) = .Row
                .Item(.Row, 1) = Val(RsTemp("BranchCode") & "")
                .Item(.Row, 2) = Trim(RsTemp("BranchName") & "")
                .Item(.Row, 3) = Trim(RsTemp("OperName") & "")
                .Item(.Row, 4) = Val(RsTemp("CusCode") & "")
                .Item(.Row, 5) = Trim(RsTemp("DESIGNATION") & "")
                .Item(.Row, 6) = Val(RsTemp("Basic") & "")
                .Item(.Row, 19) = Val(RsTemp("Oper_Code") & "")
                .Item(.Row, 71) = Val(RsTemp("DepartmentCode") & "")
                ' For SRR74, bata in column 16 is preloaded from the master's Others value. The
                ' BATA jump below keeps it instead of computing bata from nights.
                If UCase(Trim(conset.compcode)) = "SRR74" Then
                    .Item(.Row, 16) = Val(RsTemp("Others") & "")
                    .Item(.Row, 55) = Val(RsTemp("OTHERDUDUCT") & "")
                End If
            Loop

            ' The working variables are declared once outside the loop and zeroed again at each
            ' stage of every row, so no figure carries from one employee to the next.
            Dim Tbasic, Tsal, OtherAllow As Double
            Dim tfrate, SalBasic, Basicsal, Bc, Da1, Hra, Convey, Pf, Esi, Bck, Tot, Tp1, Pf1, Sal, Sio, Si, Spdiff As Double
            Dim BankAmt, CashAmt As Double
            Dim AdjFound As Boolean
            Dim BankAdj, CashAdj As Double
            Dim OpeAdvance, CurAdvance, AdjAdvance, BalAdvance, OpeJewel, CurJewel, AdjJewel, BalJewel As Double
            Dim I As Integer
            Tbasic = 0 : Tsal = 0 : OtherAllow = 0
            ' Starts at 1 to skip the header row. Every step inside addresses the current employee
            ' through .Row or I, which are equal here.
            For I = 1 To .Rows.Count - 1
                Tbasic = 0 : Tsal = 0 : OtherAllow = 0
                .Row = I
                tfrate = 0 : SalBasic = 0 : Basicsal = 0 : Bc = 0 : Da1 = 0 : Hra = 0 : Convey = 0 : Pf = 0 : Esi = 0 : Bck = 0 : Tot = 0 : Tp1 = 0 : Pf1 = 0 : Sal = 0 : Sio = 0 : Si = 0 : Spdiff = 0

                ' For these codes, the surplus-day rate (Tbasic) and the deficit-day rate (Tsal)
                ' are both Basic/30, rounded. For example, Basic 3000 gives 100 for both.
                If UCase(Trim(conset.compcode)) = "SRR74" Or UCase(Trim(conset.compcode)) = "SRR09" Or UCase(Trim(conset.compcode)) = "SRR99" Or UCase(Trim(conset.compcode)) = "SRR13" Or UCase(Trim(conset.compcode)) = "SRR14" Or UCase(Trim(conset.compcode)) = "SRR18" Or UCase(Trim(conset.compcode)) = "SRR15" Or UCase(Trim(conset.compcode)) = "SRR16" Or UCase(Trim(conset.compcode)) = "SRR17" Or UCase(Trim(conset.compcode)) = "SRR19" Or UCase(Trim(conset.compcode)) = "SRR20" Then
                    Tbasic = Format(Val(.Item(.Row, 6) & "") / 30, "0")
                    Tsal = Format(Val(.Item(.Row, 6) & "") / 30, "0")
                Else
                    ' Other codes pay surplus days at a premium over Basic/30. Below 5000, Basic
                    ' 3000 gives a daily 100, Tbasic 150 and Tsal 100.
                    If Val(.Item(.Row, 6) & "") > 0 And Val(.Item(.Row, 6) & "") < 5000 Then
                        Tbasic = Format(Val(Val(.Item(.Row, 6) & "") / 30) + Val(Val(.Item(.Row, 6) & "") / 30) * 0.5, "0")
                        Tsal = Format(Val(.Item(.Row, 6) & "") / 30, "0")
                    Else
                        ' From 5000 up the premium is 30%. Basic 6000 gives Tbasic 260 and Tsal
                        ' 200. A zero or missing Basic leaves both rates at 0, so the salary
                        ' amount in column 14 becomes 0.
                        If Val(.Item(.Row, 6) & "") > 0 And Val(.Item(.Row, 6) & "") >= 5000 Then
                            Tbasic = Format(Val(Val(.Item(.Row, 6) & "") / 30) + Val(Val(.Item(.Row, 6) & "") / 30) * 0.3, "0")
                            Tsal = Format(Val(.Item(.Row, 6) & "") / 30, "0")
                        End If
                    End If
                End If
                ' These late figures are used only for SRR09. They are declared inside the loop,
                ' so every row starts from zero.
                Dim LateLeaveDays As Double = 0
                Dim LateGrace As Double = 0
                Dim LateComplint As Double = 0
                Dim LateAmt As Double = 0
                Dim LBasic As Double = 0

                ' Late and leave deductions
                If UCase(Trim(conset.compcode)) = "SRR09" Then
                    Dim Ochar As String
                    Ochar = ""
                    LateLeaveDays = 0
                    ' The second assignment inside the repeated company test raises LateGrace to
                    ' 3, so three lates of up to an hour are forgiven per run.
                    LateGrace = 2
                    LateComplint = 2
                    LBasic = 2
                    If UCase(Trim(conset.compcode)) = "SRR09" Then LateGrace = 3
                    ' The rows are ordered by RDate, so the grace lates are used up by the
                    ' earliest days in the range.
                    RsTemp = conset.SKDATA("Select * from StaffLatePay where isnull(de,'')<>'Y' and Oper_code=" & Val(.Item(I, 19) & "") & " and Rdate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' Order by RDate", conset.MainCon)
                    Do While RsTemp.Read = True
                        Ochar = Format(RsTemp("Rdate"), "dd/MMM/yyyy")
                        ' Lateness is stored as a negative number, and negating it gives minutes
                        ' late. A late of 1 to 60 minutes first uses up grace. After that, up to 5
                        ' minutes costs 100, over 5 and up to 10 costs 200, and over 10 counts as
                        ' half a day. Over 60 minutes is always half a day and does not touch
                        ' grace.
                        If Val((Val(RsTemp("AmLate") & "") * -1)) > 0 And Val((Val(RsTemp("AmLate") & "") * -1)) <= 60 Then
                            If Val(LateGrace) > 0 Then
                                LateGrace = LateGrace - 1
                            Else
                                If Val((Val(RsTemp("AmLate") & "") * -1)) > 0 And Val((Val(RsTemp("AmLate") & "") * -1)) <= 5 Then
                                    LateAmt = LateAmt + 100
                                ElseIf Val((Val(RsTemp("AmLate") & "") * -1)) > 5 And Val((Val(RsTemp("AmLate") & "") * -1)) <= 10 Then
                                    LateAmt = LateAmt + 200
                                Else
                                    LateLeaveDays = LateLeaveDays + 0.5
                                End If
                            End If
                        ElseIf Val((Val(RsTemp("AmLate") & "") * -1)) > 60 Then
                            LateLeaveDays = LateLeaveDays + 0.5
                        End If

                        ' The afternoon check uses the same rules and the same grace counter as
                        ' the morning, so grace is shared across both sessions.
                        If Val((Val(RsTemp("PmLate") & "") * -1)) > 0 And Val((Val(RsTemp("PmLate") & "") * -1)) <= 60 Then
                            If Val(LateGrace) > 0 Then
                                LateGrace = LateGrace - 1
                            Else
                                If Val((Val(RsTemp("PmLate") & "") * -1)) > 0 And Val((Val(RsTemp("PmLate") & "") * -1)) <= 5 Then
                                    LateAmt = LateAmt + 100
                                ElseIf Val((Val(RsTemp("PmLate") & "") * -1)) > 5 And Val((Val(RsTemp("PmLate") & "") * -1)) <= 10 Then
                                    LateAmt = LateAmt + 200
                                Else
                                    LateLeaveDays = LateLeaveDays + 0.5
                                End If
                            End If
                        ElseIf Val((Val(RsTemp("PmLate") & "") * -1)) > 60 Then
                            LateLeaveDays = LateLeaveDays + 0.5
                        End If

                        ' A lunch return more than 9 minutes late costs half a unit per minute,
                        ' with no grace. For example, 20 minutes adds 10 to LateAmt.
                        If Val((Val(RsTemp("LuLate") & "") * -1)) > 9 Then
                            LateAmt = LateAmt + Val((Val(RsTemp("LuLate") & "") * -1)) * 0.5
                        End If
                    Loop
                    ' Both totals are negated so they act as deductions. Example: three
                    ' 4-minute lates are forgiven, then a fourth 4-minute late and a 30-minute
                    ' late leave LateAmt = -100 and LateLeaveDays = -0.5.
                    LateAmt = LateAmt * -1
                    LateLeaveDays = LateLeaveDays * -1
                End If

                ' Extras is the days present minus the working days (days less weekly offs), plus
                ' the extra day and night duties. For example, 27 present in 30 days with 4 offs
                ' gives 1 before the extra duties are added. An aggregate with no GROUP BY still
                ' returns one row when nothing matches, with null sums that Val turns into 0.
                RsTemp = conset.SKDATA("select (select top 1 Gender from Operator where Oper_Code=" & Val(.Item(.Row, 19) & "") & ") Gender,sum(Nights) Nights,(sum(Present)-(sum(dayss)-sum(W_Off))) + sum(ExDw) + sum(ExNw) Extras from StaffAttndDetailss where isnull(De,'')<>'Y' and FrDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'  and Oper_Code=" & Val(.Item(.Row, 19) & ""), conset.MainCon)
                If RsTemp.Read Then
                    ' For these codes, nights count only when the checkbox for the employee's
                    ' gender is ticked. Otherwise column 15 stays blank and no bata is earned from
                    ' nights.
                    If UCase(Trim(conset.compcode)) = "ANNAI" Or UCase(Trim(conset.compcode)) = "ANNA0" Or UCase(Trim(conset.compcode)) = "KOVIL" Or UCase(Trim(conset.compcode)) = "HOANN" Then
                        If UCase(Trim(RsTemp("Gender") & "")) = "FEMALE" Then
                            If ChkLadiesBata.Checked = True Then
                                .Item(.Row, 15) = Val(RsTemp("Nights") & "")
                            End If
                        Else
                            If ChkGentsBata.Checked = True Then
                                .Item(.Row, 15) = Val(RsTemp("Nights") & "")
                            End If
                        End If
                    ElseIf UCase(Trim(conset.compcode)) = "SRR09" Then
                        ' SRR09 earns no night bata; its column 16 is filled from late fines
                        ' further down.
                        .Item(.Row, 15) = 0
                    Else
                        .Item(.Row, 15) = Val(RsTemp("Nights") & "")
                    End If

                    .Item(.Row, 8) = Val(RsTemp("Extras") & "")
                End If
                ' The opening leave balance is BalLeave from the latest period ending before the
                ' From date; an employee with no earlier period starts at 0.
                RsTemp = conset.SKDATA("select top 1 BalLeave from StaffPerfomance where isnull(De,'')<>'Y' and ToDate <'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and Oper_Code=" & Val(.Item(.Row, 19) & "") & " Order by FrDate Desc", conset.MainCon)
                If RsTemp.Read = True Then
                    .Item(.Row, 7) = Val(RsTemp("BalLeave") & "")
                Else
                    .Item(.Row, 7) = 0
                End If
                ' Tot is the opening balance plus this period's extras. For SRR09 the negative
                ' late half-days are added next.
                .Item(.Row, 9) = Val(.Item(.Row, 7) & "") + Val(.Item(.Row, 8) & "")

                If UCase(Trim(conset.compcode)) = "SRR09" Then
                    .Item(.Row, 9) = Val(.Item(.Row, 9) & "") + LateLeaveDays
                End If

                ' A surplus total is paid at Tbasic, and a deficit is charged at the plain Tsal.
                ' With Basic 3000 and no company override, a total of 2 gives SalAmt 300, and a
                ' total of -1.5 gives SalAmt -150.
                If Val(.Item(.Row, 9)) >= 0 Then
                    .Item(.Row, 10) = Val(.Item(.Row, 9) & "")
                    .Item(.Row, 13) = Val(Tbasic)
                    .Item(.Row, 14) = Format(Val(Tbasic) * Val(.Item(.Row, 9) & ""), "0")
                Else
                    .Item(.Row, 11) = Val(.Item(.Row, 9) & "")
                    .Item(.Row, 13) = Val(Tsal)
                    .Item(.Row, 14) = Format(Val(Tsal) * Val(.Item(.Row, 9) & ""), "0")
                End If
                ' Fines are matched by CusCode through TranCon, for the calendar month and year of
                ' the To date. Receipts add and all other entries subtract. Every Flag/BType group
                ' is summed into column 72.
                RsTemp = conset.SKDATA("Select sum(case when RecIss='R' then Amount else -Amount end) BalAmount,isnull(Flag,'') Flag,isnull(BType,'') Btype from FineTrans where isnull(de,'')<>'Y' and month(RDate)= " & Month(Format(DtpToDate.Value, "dd/MMM/yyyy")) & " and year(RDate)=" & Year(Format(DtpToDate.Value, "dd/MMM/yyyy")) & " and Cuscode=" & Val(.Item(.Row, 4) & "") & " group by isnull(Flag,''),isnull(BType,'') ", conset.TranCon)
                Do While RsTemp.Read = True
                    .Item(.Row, 72) = Val(.Item(.Row, 72) & "") + Val(RsTemp("BalAmount") & "")
                Loop

                ' Bal is Ope + Curr minus whichever of Adjt+ or Adjt- holds the total. It is
                ' therefore 0, except when column 9 also includes the late half-days; then Bal
                ' equals the negated LateLeaveDays.
                .Item(.Row, 12) = Val(Val(.Item(.Row, 7) & "") + Val(.Item(.Row, 8) & "")) - Val(Val(.Item(.Row, 10) & "") + Val(.Item(.Row, 11) & ""))

                ' Night bata is 50 per night for these codes and 5 per night for codes not named
                ' here.
                If UCase(Trim(conset.compcode)) = "ANNAI" Or UCase(Trim(conset.compcode)) = "ANNA0" Or UCase(Trim(conset.compcode)) = "KOVIL" Or UCase(Trim(conset.compcode)) = "HOANN" Then
                    .Item(.Row, 16) = 50 * Val(.Item(.Row, 15) & "")
                ElseIf UCase(Trim(conset.compcode)) = "SRR74" Then
                    ' SRR74 skips the night calculation and keeps the Others value loaded earlier.
                    GoTo BATA
                ElseIf UCase(Trim(conset.compcode)) = "SRR09" Then
                    ' LateAmt is negative here, so SRR09's bata becomes a deduction.
                    .Item(.Row, 16) = conset.SKRoundoff(CDbl(Format(Val(LateAmt), "0")), 10)
                Else
                    .Item(.Row, 16) = 5 * Val(.Item(.Row, 15) & "")
                End If
BATA:
                ' Every path reaches this line, so the fine balance in column 72 is added to bata
                ' for all companies, SRR74 included.
                .Item(.Row, 16) = Val(.Item(.Row, 72) & "") + Val(.Item(.Row, 16) & "")
                ' OtherAllow is SalAmt plus bata when SalAmt is positive or larger than bata;
                ' otherwise it is bata alone. With SalAmt -150 and bata -200 the first case holds
                ' and OtherAllow is -350.
                If Val(.Item(.Row, 14) & "") > Val(.Item(.Row, 16) & "") Or Val(.Item(.Row, 14) & "") > 0 Then
                    OtherAllow = Val(.Item(.Row, 14) & "") + Val(.Item(.Row, 16) & "")
                Else
                    OtherAllow = Val(.Item(.Row, 16) & "")
                End If
                .Item(.Row, 17) = ""
                .Item(.Row, 18) = ""
                .Item(.Row, 21) = ""


                ' In this first case the combined amount goes to Total+ when it is positive, and
                ' to Total- as a positive number when it is not. The -350 example gives Total- =
                ' 350. Column 21 mirrors whichever side was set.
                If Val(.Item(.Row, 14) & "") > Val(.Item(.Row, 16) & "") Or Val(.Item(.Row, 14) & "") > 0 Then
                    If Val(OtherAllow) > 0 Then
                        .Item(.Row, 17) = OtherAllow
                        .Item(.Row, 21) = OtherAllow
                    Else
                        .Item(.Row, 18) = Val(OtherAllow) * -1
                        .Item(.Row, 21) = Val(OtherAllow) * -1
                    End If
                ElseIf Val(.Item(.Row, 14) & "") < 0 And Val(.Item(.Row, 16) & "") < 0 Then
                    .Item(.Row, 18) = Val(Val(.Item(.Row, 14) & "") + Val(.Item(.Row, 16) & "")) * -1
                    .Item(.Row, 21) = Val(Val(.Item(.Row, 14) & "") + Val(.Item(.Row, 16) & "")) * -1
                    .Item(.Row, 17) = 0
                ElseIf Val(.Item(.Row, 14) & "") < 0 Then
                    .Item(.Row, 18) = Val(.Item(.Row, 14) & "") * -1
                    .Item(.Row, 21) = Val(.Item(.Row, 14) & "") * -1
                    .Item(.Row, 17) = OtherAllow
                Else
                    .Item(.Row, 17) = OtherAllow
                    .Item(.Row, 21) = OtherAllow
                End If
                ' Column 22 is blanked here and later added to the bank amount, where a blank
                ' counts as 0.
                .Item(.Row, 22) = ""
                ' The employee is read again by Oper_Code to fill the statutory-split inputs:
                ' Basic, DA and CashPayment.
                StrEmpQry = "select (select top 1 Branch from Branch where branchcode=(Select top 1 Branch from OperDepartMent where isnull(EndDate,'')='' and isnull(De,'')<>'Y' and Oper_Code=D.oper_Code)) BranchName,(Select top 1 Branch from OperDepartMent where isnull(EndDate,'')='' and isnull(De,'')<>'Y' and Oper_Code=D.oper_Code) BranchCode,CusCode,OperName,Oper_Code,(Select top 1 Designation from Designation where isnull(de,'')<>'Y' and DesignationCode=D.DesignationCode) Designation,(select top 1 Basic from SalaryMaster where Oper_Code=D.Oper_Code and isnull(De,'')<>'Y' order by Rno desc) Basic,(select top 1 CashPayment from SalaryMaster where Oper_Code=D.Oper_Code and isnull(De,'')<>'Y' order by Rno desc) CashBank,(select top 1 DA from SalaryMaster where Oper_Code=D.Oper_Code and isnull(De,'')<>'Y' order by Rno desc) DA from Operator D where  JDate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y' and isnull(Retd,'')<>'Y' and isnull(D.Oper_Code,0)=" & Val(.Item(.Row, 19) & "") & " ORDER BY branchcode,opername"
                RsTemp = conset.SKDATA(StrEmpQry, conset.MainCon)
                If RsTemp.Read = True Then
                    ' When TxtDA has text, a zero-DA employee is filled only if TxtDA also
                    ' evaluates to 0, while any positive DA is filled either way. Unfilled rows
                    ' keep column 26 blank, and the split below is skipped for them.
                    If Trim(TxtDA.Text) <> "" Then
                        If Val(RsTemp("DA") & "") = Val(TxtDA.Text) Then
                            .Item(.Row, 26) = Val(RsTemp("Basic") & "")
                            .Item(.Row, 44) = Val(RsTemp("DA") & "")
                            .Item(.Row, 42) = Trim(RsTemp("CashBank") & "")
                            .Item(.Row, 43) = Val(RsTemp("Oper_Code") & "")
                        Else
                            If Val(RsTemp("DA") & "") > 0 Then
                                .Item(.Row, 26) = Val(RsTemp("Basic") & "")
                                .Item(.Row, 44) = Val(RsTemp("DA") & "")
                                .Item(.Row, 42) = Trim(RsTemp("CashBank") & "")
                                .Item(.Row, 43) = Val(RsTemp("Oper_Code") & "")
                            End If
                        End If
                    Else
                        .Item(.Row, 26) = Val(RsTemp("Basic") & "")
                        .Item(.Row, 44) = Val(RsTemp("DA") & "")
                        .Item(.Row, 42) = Trim(RsTemp("CashBank") & "")
                        .Item(.Row, 43) = Val(RsTemp("Oper_Code") & "")
                    End If
                End If

                tfrate = 0 : SalBasic = 0 : Basicsal = 0 : Bc = 0 : Da1 = 0 : Hra = 0 : Convey = 0 : Pf = 0 : Esi = 0 : Bck = 0 : Tot = 0 : Tp1 = 0 : Pf1 = 0 : Sal = 0 : Sio = 0 : Si = 0 : Spdiff = 0
                ' The leave deduction (Total-) becomes Bck and is taken off the pay computed
                ' below.
                .Item(.Row, 30) = Format(Val(.Item(.Row, 18) & ""), "0")
                Bck = Val(.Item(.Row, 30) & "")
                SalBasic = Val(.Item(.Row, 26) & "")
                ' tfrate is the master Basic, rounded to a whole number and then passed through
                ' conset.SKRoundoff with 10.
                tfrate = Format(Val(.Item(.Row, 26) & ""), "0")
                tfrate = conset.SKRoundoff(Val(tfrate), 10)
                ' A zero tfrate leaves columns 27 to 41 untouched for this row.
                If Val(tfrate) = 0 Then
                Else
                    ' A zero DA means no split; the whole basic is handled as a flat amount
                    ' further down.
                    If Val(.Item(.Row, 44) & "") = 0 Then
                        Basicsal = 0
                        Bc = 0
                        Da1 = 0
                    ElseIf Val(.Item(.Row, 26) & "") * 0.6 < Val(BasicSalDefault) Then
                        Basicsal = Val(BasicSalDefault)
                        SalBasic = Val(BasicSalDefault)
                        Bc = Format(Val(Val(tfrate) - Val(Basicsal)) * 0.6, "0")
                        Da1 = Format(Val(tfrate) - Val(Val(Basicsal) + Val(Bc)), "0")
                        If Bc < 0 Then Bc = 0
                        If Da1 < 0 Then Da1 = 0
                    ElseIf Val(.Item(.Row, 26) & "") >= Val(BasicSalDefault) And Val(tfrate * 0.6) < Val(BasicSalDefault) Then
                        Basicsal = Val(BasicSalDefault)
                        SalBasic = Val(BasicSalDefault)
                        Bc = Format(Val(Val(tfrate) - Val(Basicsal)) * 0.6, "0")
                        Da1 = Format(Val(tfrate) - Val(Val(Basicsal) + Val(Bc)), "0")
                        If Bc < 0 Then Bc = 0
                        If Da1 < 0 Then Da1 = 0
                    ElseIf Val(tfrate) * 0.6 < Val(BasicSalDefault) Then
                        Basicsal = Val(tfrate)
                        Bc = 0
                        Da1 = 0
                    Else
                        Basicsal = Format(Val(tfrate) * 0.6, "0")
                        Basicsal = conset.SKRoundoff(Basicsal, 10)
                        Bc = Format(Val(Val(tfrate) - Val(Basicsal)) * 0.6, "0")
                        Da1 = Format(Val(tfrate) - Val(Val(Basicsal) + Val(Bc)), "0")
                    End If
                    ' HRA is 13.6% of the basic part. Convey is 3.25% of basic part plus Bc plus
                    ' Da1, but only while SalBasic does not exceed ESIAMTALLOWVALUE.
                    Hra = Format(Val(Basicsal) * 0.136, "0")
                    If Val(SalBasic) > Val(ESIAMTALLOWVALUE) Then
                        Convey = 0
                    Else
                        Convey = Format(Val(Val(Basicsal) + Val(Bc) + Val(Da1)) * 0.0325, "0")
                    End If
                    ' For SRR74 the 12% PF is taken on SalBasic, which may have been raised to
                    ' BasicSalDefault; other codes use the basic part. ESI is 0.75% of the three
                    ' parts, to two decimals, under the same threshold.
                    If UCase(Trim(conset.compcode)) = "SRR74" Then
                        Pf = Format(Val(SalBasic) * 0.12, "0")
                        If Val(SalBasic) > Val(ESIAMTALLOWVALUE) Then
                            Esi = 0
                        Else
                            Esi = Format(Val(Val(Basicsal) + Val(Bc) + Val(Da1)) * 0.0075, "0.00")
                        End If
                    Else
                        Pf = Format(Val(Basicsal) * 0.12, "0")
                        If Val(SalBasic) > Val(ESIAMTALLOWVALUE) Then
                            Esi = 0
                        Else
                            Esi = Format(Val(Val(Basicsal) + Val(Bc) + Val(Da1)) * 0.0075, "0.00")
                        End If
                    End If
                    ' Any fraction of ESI is rounded up to the next whole number. For example,
                    ' 112.5 has digits "5" after the point, so it becomes 113.
                    If InStr(CStr(Esi), ".") > 0 Then
                        If Val(Mid(CStr(Esi), InStr(CStr(Esi), ".") + 1)) > 0 Then
                            Esi = Val(Mid(CStr(Esi), 1, InStr(CStr(Esi), ".") - 1)) + 1
                        End If
                    End If
                    ' Without DA, Tot is basic minus the leave deduction, and Tp1, Sal and Spdiff
                    ' stay 0. With DA, Sal is the three parts minus PF, ESI and the leave
                    ' deduction. Spdiff adds HRA and Convey back onto the parts less the leave
                    ' deduction.
                    If Val(.Item(.Row, 44) & "") = 0 Then
                        Tot = Val(SalBasic) + Val(Bc) + Val(Da1) - Val(Bck)
                    Else
                        Tot = Val(Basicsal) + Val(Bc) + Val(Da1)
                        Tp1 = Val(Pf) + Val(Esi)
                        Sal = Val(Tot) - Val(Val(Tp1) + Val(Bck))
                        Spdiff = Val(Basicsal) + Val(Bc) + Val(Da1) - Val(Bck) + Val(Hra) + Val(Convey)
                    End If

                    ' The results land in columns 27 to 38 in this order and are read there by the
                    ' grid's users.
                    .Item(.Row, 27) = Basicsal
                    .Item(.Row, 28) = Bc
                    .Item(.Row, 29) = Da1
                    .Item(.Row, 31) = Hra
                    .Item(.Row, 32) = Convey
                    .Item(.Row, 33) = Pf
                    .Item(.Row, 34) = Esi
                    .Item(.Row, 35) = Tot
                    .Item(.Row, 36) = Tp1
                    .Item(.Row, 37) = Sal
                    .Item(.Row, 38) = Spdiff
                    ' CashBank 'Y' routes the net pay to cash (column 41); anything else routes it
                    ' to bank (column 40). Column 39 is hidden and blank here, so it subtracts 0.
                    If UCase(Trim(.Item(.Row, 42) & "")) <> "Y" Then
                        .Item(.Row, 40) = Sal - Val(.Item(.Row, 39) & "")
                    Else
                        .Item(.Row, 41) = Sal - Val(.Item(.Row, 39) & "")
                    End If

                    ' Without DA the flat Tot is always paid in cash, whatever CashBank says.
                    If Val(.Item(.Row, 44) & "") = 0 Then
                        .Item(.Row, 41) = Tot
                    End If
                    .Item(.Row, 40) = conset.SKRoundoff(Val(.Item(.Row, 40) & ""), 10)
                    .Item(.Row, 41) = conset.SKRoundoff(Val(.Item(.Row, 41) & ""), 10)
                End If

                ' A second reload fills the deduction view's basic, operator code and DA in
                ' columns 50, 61 and 62, with the same TxtDA rule as above.
                StrEmpQry = "select (select top 1 Branch from Branch where branchcode=(Select top 1 Branch from OperDepartMent where isnull(EndDate,'')='' and isnull(De,'')<>'Y' and Oper_Code=D.oper_Code)) BranchName,(Select top 1 Branch from OperDepartMent where isnull(EndDate,'')='' and isnull(De,'')<>'Y' and Oper_Code=D.oper_Code) BranchCode,CusCode,OperName,Oper_Code,(Select top 1 Designation from Designation where isnull(de,'')<>'Y' and DesignationCode=D.DesignationCode) Designation,(select top 1 Basic from SalaryMaster where Oper_Code=D.Oper_Code and isnull(De,'')<>'Y' order by Rno desc) Basic,(select top 1 CashPayment from SalaryMaster where Oper_Code=D.Oper_Code and isnull(De,'')<>'Y' order by Rno desc) CashBank,(select top 1 DA from SalaryMaster where Oper_Code=D.Oper_Code and isnull(De,'')<>'Y' order by Rno desc) DA from Operator D where  JDate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y' and isnull(Retd,'')<>'Y' and isnull(D.Oper_Code,0)=" & Val(.Item(.Row, 19) & "") & " ORDER BY branchcode,opername"
                RsTemp = conset.SKDATA(StrEmpQry, conset.MainCon)
                If RsTemp.Read = True Then
                    If Trim(TxtDA.Text) <> "" Then
                        If Val(RsTemp("DA") & "") = Val(TxtDA.Text) Then
                            .Item(.Row, 50) = Val(RsTemp("Basic") & "")
                            .Item(.Row, 62) = Val(RsTemp("DA") & "")
                            .Item(.Row, 61) = Val(RsTemp("Oper_Code") & "")
                        Else
                            If Val(RsTemp("DA") & "") > 0 Then
                                .Item(.Row, 50) = Val(RsTemp("Basic") & "")
                                .Item(.Row, 62) = Val(RsTemp("DA") & "")
                                .Item(.Row, 61) = Val(RsTemp("Oper_Code") & "")
                            End If
                        End If
                    Else
                        .Item(.Row, 50) = Val(RsTemp("Basic") & "")
                        .Item(.Row, 62) = Val(RsTemp("DA") & "")
                        .Item(.Row, 61) = Val(RsTemp("Oper_Code") & "")
                    End If
                End If

                tfrate = 0 : SalBasic = 0 : Basicsal = 0 : Bc = 0 : Da1 = 0 : Hra = 0 : Convey = 0 : Pf = 0 : Esi = 0 : Bck = 0 : Tot = 0 : Tp1 = 0 : Pf1 = 0 : Sal = 0 : Sio = 0 : Si = 0 : Spdiff = 0
                .Item(.Row, 56) = ""
                .Item(.Row, 52) = ""
                ' The deduction view copies Total- into LEAVE and Total+ into BATA.
                .Item(.Row, 56) = .Item(.Row, 18)
                .Item(.Row, 52) = .Item(.Row, 17)
                BankAmt = 0
                CashAmt = 0
                BankAmt = Val(.Item(.Row, 40) & "")
                CashAmt = Val(.Item(.Row, 41) & "")
                Bck = Val(.Item(.Row, 56) & "")
                ' In every branch column 53 ends as BATA plus bank plus cash plus the leave
                ' amount. The branches differ only in whether the leave amount is also part of
                ' column 51.
                If Val(.Item(.Row, 14) & "") > Val(.Item(.Row, 16) & "") Or Val(.Item(.Row, 14) & "") > 0 Then
                    .Item(.Row, 51) = Val(BankAmt) + Val(CashAmt)
                    .Item(.Row, 53) = Val(.Item(.Row, 52) & "") + Val(.Item(.Row, 51) & "") + Bck
                ElseIf Val(.Item(.Row, 14) & "") < 0 Then
                    .Item(.Row, 51) = Val(BankAmt) + Val(CashAmt) + Bck
                    .Item(.Row, 53) = Val(.Item(.Row, 52) & "") + Val(.Item(.Row, 51) & "")
                Else
                    .Item(.Row, 51) = Val(BankAmt) + Val(CashAmt)
                    .Item(.Row, 53) = Val(.Item(.Row, 52) & "") + Val(.Item(.Row, 51) & "") + Bck
                End If
                SalBasic = Val(.Item(.Row, 50) & "")
                ' S.DIFF records how far the master basic falls short of BasicSalDefault, and only
                ' for employees with DA.
                If SalBasic < Val(BasicSalDefault) And Val(.Item(.Row, 44) & "") > 0 Then .Item(.Row, 57) = Val(BasicSalDefault) - SalBasic
                .Item(.Row, 54) = ""
                ' For SRR74 column 55 keeps OTHERDUDUCT; other codes start it blank so the
                ' adjustment loop below can add to it.
                If UCase(Trim(conset.compcode)) = "SRR74" Then
                Else
                    .Item(.Row, 55) = ""
                End If
                AdjFound = False
                BankAdj = 0
                CashAdj = 0
                ' Only receipts in the To date's month with remark SALARY ADJT count as
                ' adjustments. Issues add 0 instead of subtracting.
                RsTemp = conset.SKDATA("Select sum(case when RecIss='R' then Amount else 0 end) BalAmount,isnull(Flag,'') Flag,isnull(BType,'') Btype from outstanding where isnull(de,'')<>'Y' and month(RDate)= " & Month(Format(DtpToDate.Value, "dd/MMM/yyyy")) & " and year(RDate)=" & Year(Format(DtpToDate.Value, "dd/MMM/yyyy")) & " and Remarks='SALARY ADJT' and Cuscode=" & Val(.Item(.Row, 4) & "") & " group by isnull(Flag,''),isnull(BType,'') ", conset.TranCon)
                Do While RsTemp.Read = True
                    ' BType BREC or BPAY counts as a bank adjustment and anything else as cash.
                    ' Flag PB goes to ADVANCE; any other flag goes to column 55.
                    If UCase(Trim(RsTemp("Btype") & "")) = "BREC" Or UCase(Trim(RsTemp("Btype") & "")) = "BPAY" Then
                        BankAdj = BankAdj + Val(RsTemp("BalAmount") & "")
                    Else
                        CashAdj = CashAdj + Val(RsTemp("BalAmount") & "")
                    End If
                    If UCase(Trim(RsTemp("Flag") & "")) = "PB" Then
                        .Item(.Row, 54) = Val(.Item(.Row, 54) & "") + Val(RsTemp("BalAmount") & "")
                    Else
                        .Item(.Row, 55) = Val(.Item(.Row, 55) & "") + Val(RsTemp("BalAmount") & "")
                    End If
                Loop
                ' Bank pay is cut by the bank adjustments and raised by column 22, which is blank
                ' and so adds 0.
                BankAmt = BankAmt + Val(.Item(.Row, 22) & "") - Val(BankAdj)
                ' TOT_DEDUT is advance plus column 55 plus leave plus S.DIFF.
                .Item(.Row, 58) = Val(.Item(.Row, 54) & "") + Val(.Item(.Row, 55) & "") + Val(.Item(.Row, 56) & "") + Val(.Item(.Row, 57) & "")
                .Item(.Row, 59) = BankAmt
                ' BALANCE is SALARY+BATA minus deductions minus the bank amount. For example,
                ' 10000 minus 1500 minus 8000 leaves 500.
                .Item(.Row, 60) = Val(.Item(.Row, 53) & "") - Val(Val(.Item(.Row, 58) & "") + Val(BankAmt))
                .Item(.Row, 40) = BankAmt
                ' Cash adjustments reduce cash pay only when some cash pay exists; a zero or
                ' negative cash amount is left as it is.
                If Val(.Item(.Row, 41) & "") > 0 Then .Item(.Row, 41) = Val(.Item(.Row, 41) & "") - CashAdj
                .Item(.Row, 45) = BankAdj + CashAdj
                .Item(.Row, 41) = conset.SKRoundoff(Val(.Item(.Row, 41) & ""), 10)
                .Item(.Row, 60) = conset.SKRoundoff(Val(.Item(.Row, 60) & ""), 10)
                .Item(.Row, 58) = conset.SKRoundoff(Val(.Item(.Row, 58) & ""), 10)
                .Item(.Row, 45) = conset.SKRoundoff(Val(.Item(.Row, 45) & ""), 10)

                OpeAdvance = 0
                OpeJewel = 0
                CurAdvance = 0
                CurJewel = 0
                AdjAdvance = 0
                AdjJewel = 0
                BalAdvance = 0
                BalJewel = 0
                ' For SRR74 the fixed deduction seeds both the current and the adjusted jewel
                ' figures before the ledger queries add to them.
                If UCase(Trim(conset.compcode)) = "SRR74" Then
                    CurJewel = Val(.Item(.Row, 55) & "")
                    AdjJewel = Val(.Item(.Row, 55) & "")
                End If

                ' DtpTmpDate holds the first day of the To date's month as the cutoff for the
                ' opening balances.
                DtpTmpDate.Value = CDate("01" & Format(DtpToDate.Value, "MMM") & Format(DtpToDate.Value, "yyyy"))
                ' The opening balance is issues minus all other entries before that day, split by
                ' Flag: PB is advance, anything else is jewel.
                RsTemp = conset.SKDATA("Select sum(case when RecIss='I' then Amount else -Amount end) BalAmount,isnull(Flag,'') Flag from outstanding where isnull(de,'')<>'Y' and RDate<'" & Format(DtpTmpDate.Value, "dd/MMM/yyyy") & "'  and Cuscode=" & Val(.Item(.Row, 4) & "") & " group by isnull(Flag,'') ", conset.TranCon)
                Do While RsTemp.Read = True
                    If UCase(Trim(RsTemp("Flag") & "")) = "PB" Then
                        OpeAdvance = Val(OpeAdvance) + Val(RsTemp("BalAmount") & "")
                    Else
                        OpeJewel = Val(OpeJewel) + Val(RsTemp("BalAmount") & "")
                    End If
                Loop
                ' Current movements are the month's entries whose remark is not SALARY ADJT. A
                ' null remark counts here through isnull.
                RsTemp = conset.SKDATA("Select sum(case when RecIss='I' then Amount else -Amount end) BalAmount,isnull(Flag,'') Flag from outstanding where isnull(de,'')<>'Y' and month(RDate)= " & Month(Format(DtpToDate.Value, "dd/MMM/yyyy")) & " and year(RDate)=" & Year(Format(DtpToDate.Value, "dd/MMM/yyyy")) & " and isnull(Remarks,'')<>'SALARY ADJT' and Cuscode=" & Val(.Item(.Row, 4) & "") & " group by isnull(Flag,'') ", conset.TranCon)
                Do While RsTemp.Read = True
                    If UCase(Trim(RsTemp("Flag") & "")) = "PB" Then
                        CurAdvance = Val(CurAdvance) + Val(RsTemp("BalAmount") & "")
                    Else
                        CurJewel = Val(CurJewel) + Val(RsTemp("BalAmount") & "")
                    End If
                Loop

                ' Adjusted movements are the month's SALARY ADJT entries, signed the other way
                ' round so that receipts are positive.
                RsTemp = conset.SKDATA("Select sum(case when RecIss='R' then Amount else -Amount end) BalAmount,isnull(Flag,'') Flag from outstanding where isnull(de,'')<>'Y' and month(RDate)= " & Month(Format(DtpToDate.Value, "dd/MMM/yyyy")) & " and year(RDate)=" & Year(Format(DtpToDate.Value, "dd/MMM/yyyy")) & " and Remarks='SALARY ADJT' and Cuscode=" & Val(.Item(.Row, 4) & "") & " group by isnull(Flag,'') ", conset.TranCon)
                Do While RsTemp.Read = True
                    If UCase(Trim(RsTemp("Flag") & "")) = "PB" Then
                        AdjAdvance = Val(AdjAdvance) + Val(RsTemp("BalAmount") & "")
                    Else
                        AdjJewel = Val(AdjJewel) + Val(RsTemp("BalAmount") & "")
                    End If
                Loop

                ' Moving the cutoff to the first of the next month makes this balance cover every
                ' entry up to the end of the To date's month.
                DtpTmpDate.Value = CDate("01" & Format(DtpToDate.Value, "MMM") & Format(DtpToDate.Value, "yyyy"))
                DtpTmpDate.Value = DateAdd("m", 1, DtpTmpDate.Value)
                RsTemp = conset.SKDATA("Select sum(case when RecIss='I' then Amount else -Amount end) BalAmount,isnull(Flag,'') Flag from outstanding where isnull(de,'')<>'Y' and RDate<'" & Format(DtpTmpDate.Value, "dd/MMM/yyyy") & "'  and Cuscode=" & Val(.Item(.Row, 4) & "") & " group by isnull(Flag,'') ", conset.TranCon)
                Do While RsTemp.Read = True
                    If UCase(Trim(RsTemp("Flag") & "")) = "PB" Then
                        BalAdvance = Val(BalAdvance) + Val(RsTemp("BalAmount") & "")
                    Else
                        BalJewel = Val(BalJewel) + Val(RsTemp("BalAmount") & "")
                    End If
                Loop

                ' Columns 63 to 70 get the four advance and four jewel figures for this employee.
                .Item(.Row, 63) = OpeAdvance
                .Item(.Row, 64) = CurAdvance
                .Item(.Row, 65) = AdjAdvance
                .Item(.Row, 66) = BalAdvance
                .Item(.Row, 67) = OpeJewel
                .Item(.Row, 68) = CurJewel
                .Item(.Row, 69) = AdjJewel
                .Item(.Row, 70) = BalJewel
            Next
            ' Refreshes the grid once every row has been computed, then gives it focus.
            .Refresh()
            .Focus()
        End With

    End Sub

End Class
