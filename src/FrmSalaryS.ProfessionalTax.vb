' Builds a professional tax report for the period between DtpFrDate and DtpToDate. For each
' calendar month it selects matching staffESIPF rows into the per-node work table SKProTax,
' derives OT and gross figures there with a series of UPDATE statements, and appends each
' employee's ESI gross and ProTax to the per-node table SKProTaxSum. MsfReport1 is then rebuilt
' with one row per employee and a gross/PT column pair per month. Four closing columns hold the
' total gross, the PT already paid, the PT due from an income slab, and the balance, and a final
' cyan row totals every numeric column.
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid
Partial Public Class FrmSalaryS
    Inherits System.Windows.Forms.Form

    Private Sub cmdProTax_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdProTax.Click
        ' StrType and StrPType are form-level state; both are set to PROTAX here, and only
        ' MsfReport1 is left visible for this report.
        StrType = "PROTAX"
        MsfReport.Visible = False
        MsfReport1.Visible = True
        Msf.Visible = False
        StrPType = "PROTAX"
        ' The connection on BackStr is opened and closed straight away, so Open throws before any
        ' tables are touched if that database cannot be reached.
        Dim ConReport As New SqlConnection
        ConReport.ConnectionString = conset.BackStr
        ConReport.Open()
        ConReport.Close()
        ' Assigning a dd/MMM/yyyy string back to each picker drops the time part, so later date
        ' comparisons work on whole days.
        DtpFrDate.Value = Format((DtpFrDate.Value), "dd/MMM/yyyy")
        DtpToDate.Value = Format((DtpToDate.Value), "dd/MMM/yyyy")
        ' These steps set the first month's bounds: DtpTmpDate is the 1st of the From month and
        ' DtpTmpDateTo is its last day. For example, From 15 Apr 2024 gives 01 Apr 2024 to 30 Apr
        ' 2024, found as 01 May minus one day.
        DtpTmpDate.Value = CDate("01/" & Format((DtpFrDate.Value), "MMM/yyyy"))
        DtpTmpDate.Value = Format((DtpTmpDate.Value), "dd/MMM/yyyy")
        DtpTmpDateTo.Value = CDate("01/" & Format(DateAdd(DateInterval.Month, 1, DtpTmpDate.Value), "MMM/yyyy"))
        DtpTmpDateTo.Value = Format((DtpTmpDateTo.Value), "dd/MMM/yyyy")
        DtpTmpDateTo.Value = DateAdd(DateInterval.Day, -1, DtpTmpDateTo.Value)
        DtpTmpDateTo.Value = Format((DtpTmpDateTo.Value), "dd/MMM/yyyy")
        ' SKProTaxSum collects rows from every month of the period, so it is cleared and recreated
        ' once before the loop. The per-month work table is rebuilt inside the loop.
        conset.SKCLEAR("SKProTaxSum" & conset.Node_Id, conset.BackCon)
        Dim SqlStr As String = "Create Table SKProTaxSum" & conset.Node_Id & "(Rno int identity(1,1),EMPID varchar(50),UANNUMBER varchar(50),ESINo varchar(50),NAME varchar(100),DESIGNATION varchar(100),ESIGROSS decimal(15,2),ProTax decimal(15,2),CusCode Decimal(20,5),Oper_Code decimal(20,5),Months int,Years int,YearMon varchar(10))"
        If conset.SKCREATE(SqlStr, conset.BackCon) = False Then
            MsgBox("Create Error. Kindly ReTry")
            Exit Sub
        End If

        ' A month is processed only if its last day is on or before DtpToDate. With From 15 Apr
        ' and To 20 Jun, April and May are reported, but June ends on 30 Jun and is left out.
        Do Until DtpTmpDateTo.Value > DtpToDate.Value
            DtpTmpDate.Value = CDate("01/" & Format((DtpTmpDateTo.Value), "MMM/yyyy"))
            DtpTmpDate.Value = Format((DtpTmpDate.Value), "dd/MMM/yyyy")
            ' MonDays is the inclusive day count of the row's own FrDate to ToDate span. The
            ' zero-cast columns are placeholders that the UPDATE statements below fill in.
            SqlStr = "Select Rno,0 [S.NO],DATEDIFF(DAY,FrDate,TODATE)+1 MonDays,LeaveAmt,ExSalAmt,Bank,ProTax,"
            SqlStr = SqlStr & "(select top 1 Oper_SHName from Operator where Oper_Code=D.Oper_Code) [EMP.ID],"
            SqlStr = SqlStr & "(select top 1 UANNo from Operator where Oper_Code=D.Oper_Code) [UAN NUMER],"
            SqlStr = SqlStr & "(select top 1 EsiNo from Operator where Oper_Code=D.Oper_Code) [ESI NO],"
            SqlStr = SqlStr & "(select top 1 OperName from Operator where Oper_Code=D.Oper_Code) NAME,"
            SqlStr = SqlStr & "(Select Top 1 Designation from Designation where DesignationCode=(select top 1 DesignationCode from Operator where Oper_Code=D.Oper_Code)) DESIGNATION,"
            ' Incentive, SALARY, NO DAYS and Fine come from the StaffPerfomance or StaffSalary row
            ' for the same operator and ToDate, skipping rows whose de flag is Y.
            SqlStr = SqlStr & "(select top 1 Nights from Staffperfomance where oper_code=D.Oper_Code and todate=D.ToDate and isnull(de,'')<>'Y') Incentive,"
            SqlStr = SqlStr & "(select top 1 convert(varchar,JDate,103) from Operator where Oper_Code=D.Oper_Code) [DOJ],"
            SqlStr = SqlStr & "(select top 1 Basic from StaffSalary where oper_code=D.Oper_Code and todate=D.ToDate and isnull(de,'')<>'Y') SALARY,"
            SqlStr = SqlStr & "(select top 1 NoP from StaffPerfomance where oper_code=D.Oper_Code and todate=D.ToDate and isnull(de,'')<>'Y') [NO DAYS],"
            SqlStr = SqlStr & "(select top 1 LeaveAmt from StaffPerfomance where oper_code=D.Oper_Code and todate=D.ToDate and isnull(de,'')<>'Y') Fine,"
            SqlStr = SqlStr & "isnull(ExSalDays,0) [NH & FH DAYS],cast(0 as decimal(15,2)) [OT DAYS],cast(0 as decimal(15,2)) [TOTAL DAYS],"
            SqlStr = SqlStr & "BasicO BASIC,DAO DA,isnull(ExSalAmt,0) [NH & FH WAGES],"
            SqlStr = SqlStr & "cast(0 as decimal(15,2)) [OT WAGES],"
            SqlStr = SqlStr & "cast(0 as decimal(15,2)) [PF GROSS],HRA,"
            SqlStr = SqlStr & "cast(0 as decimal(15,2)) [ESI GROSS],"
            SqlStr = SqlStr & "cast(0 as decimal(15,2)) [EPF EARNING],cast(0 as decimal(15,2)) [ESI EARNING],"
            SqlStr = SqlStr & "EMPLOYEE_PF [EPF DEDU],EMPLOYERE_ESI [ESI DEDU],isnull(EMPLOYEE_PF,0)+ISNULL(EMPLOYERE_ESI,0) [TOTAL DEDU],"
            SqlStr = SqlStr & "cast(0 as decimal(15,2)) [NET SALARY],"
            SqlStr = SqlStr & "Branch,(Select top 1 Branch from Branch where branchcode=D.Branch) BranchName,"
            ' Months, Years and YearMon are literals taken from the current month end, for example
            ' 04, 2024 and 'Apr-2024'. The YearMon text later ties each summary row to its grid
            ' column.
            SqlStr = SqlStr & " CusCode,Oper_Code,0 Sno," & Format(DtpTmpDateTo.Value, "MM") & " Months," & Format(DtpTmpDateTo.Value, "yyyy") & " Years,'" & Format(DtpTmpDateTo.Value, "MMM") & "-" & Format(DtpTmpDateTo.Value, "yyyy") & "' YearMon into " & conset.BACKDB & ".Dbo.SKProTax" & conset.Node_Id & " from staffESIPF d "
            ' Rows must match the month bounds exactly, have a nonzero Bank amount, and belong to
            ' an operator whose SalaryMaster DA exceeds the value typed in TxtDA.
            SqlStr = SqlStr & "where ISNULL(de,'')<>'Y' and isnull(Bank,0)<>0 and FrDate='" & Format(DtpTmpDate.Value, "dd/MMM/yyyy") & "' and ToDate='" & Format(DtpTmpDateTo.Value, "dd/MMM/yyyy") & "' and isnull(Oper_Code,0) in(select oper_code from SalaryMaster where isnull(Da,0)>" & Val(TxtDA.Text) & " and isnull(de,'')<>'Y') "

            ' The combo text after the backtick is read as a code, so "Name`12" filters on
            ' operator 12. With no backtick, Val of the whole text is normally 0 and no filter is
            ' added.
            If Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1)) > 0 Then
                SqlStr = SqlStr & " and isnull(Oper_Code,0)=" & Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1))
            End If
            If Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1)) > 0 Then
                SqlStr = SqlStr & " and isnull(D.Branch,0)=" & Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1))
            End If
            conset.SKCLEAR("SKProTax" & conset.Node_Id, conset.BackCon)
            ' The SELECT INTO runs on MainCon but names BACKDB explicitly, so SKProTax is created
            ' in the back database where the following statements on BackCon expect it.
            If conset.SKCREATE(SqlStr, conset.MainCon) = False Then
                MsgBox("Create Error, Kindly ReTry")
                Exit Sub
            End If
            ' When payable days exceed the month's days, NO DAYS is capped at MonDays and the
            ' excess becomes OT DAYS. Both SET expressions read the row's values from before the
            ' update, so MonDays 30 and NO DAYS 33 give NO DAYS 30 and OT DAYS 3.
            SqlStr = "UpDate SKProTax" & Trim(conset.Node_Id) & " Set [NO DAYS]=isnull(MonDays,0),[OT DAYS]=isnull([NO DAYS],0)-isnull(MonDays,0) where isnull(MonDays,0)<isnull([NO DAYS],0) "
            If conset.SKCREATE(SqlStr, conset.BackCon) = False Then
                MsgBox("Create Error, Kindly ReTry")
                Exit Sub
            End If
            ' For rows with overtime, OT WAGES is the negated LeaveAmt minus ExSalAmt plus Fine.
            ' For example, LeaveAmt -500, ExSalAmt 200 and Fine 1000 give 500 - 200 + 1000 = 1300.
            SqlStr = "UpDate SKProTax" & Trim(conset.Node_Id) & " Set [OT WAGES]=((isnull(LeaveAmt,0)*-1)-isnull(ExSalAmt,0))+isnull(Fine,0) where isnull([OT DAYS],0)>0 "
            If conset.SKCREATE(SqlStr, conset.BackCon) = False Then
                MsgBox("Create Error, Kindly ReTry")
                Exit Sub
            End If
            SqlStr = "UpDate SKProTax" & Trim(conset.Node_Id) & " Set [OT WAGES]=0 where isnull([OT DAYS],0)<=0 "
            If conset.SKCREATE(SqlStr, conset.BackCon) = False Then
                MsgBox("Create Error, Kindly ReTry")
                Exit Sub
            End If
            ' This must run after the OT WAGES updates because PF GROSS and NET SALARY include
            ' that column. ESI GROSS is Bank minus Incentive, and it is the only gross figure
            ' copied into the summary.
            SqlStr = "UpDate SKProTax" & Trim(conset.Node_Id) & " Set [PF GROSS]=isnull(Basic,0)+ isnull(DA,0)+isnull(ExSalAmt,0)+isnull([OT WAGES],0),[ESI GROSS]=isnull(Bank,0)-isnull(Incentive,0),[NET SALARY]=isnull((isnull(Basic,0)+ isnull(DA,0)+isnull(ExSalAmt,0)+isnull([OT WAGES],0)+isnull(HRA,0)),0)-ISNULL(isnull([EPF DEDU],0)+ISNULL([ESI DEDU],0),0)  "
            If conset.SKCREATE(SqlStr, conset.BackCon) = False Then
                MsgBox("Create Error, Kindly ReTry")
                Exit Sub
            End If

            SqlStr = "select "
            SqlStr = SqlStr & "[EMP.ID],[UAN NUMER],[ESI No],NAME,DESIGNATION,[ESI GROSS],ProTax,CusCode,Oper_Code,Months,Years,YearMon"
            SqlStr = SqlStr & " from SKProTax" & Trim(conset.Node_Id) & " "
            ' The SELECT above is wrapped as the source of an INSERT, appending this month's rows
            ' to SKProTaxSum.
            SqlStr = "Insert into SKProTaxSum" & conset.Node_Id & "(EMPID,UANNUMBER,ESINo,NAME,DESIGNATION,ESIGROSS,ProTax,CusCode,Oper_Code,Months,Years,YearMon) " & SqlStr
            If conset.SKCREATE(SqlStr, conset.BackCon) = False Then
                MsgBox("Create Error. Kindly ReTry")
                Exit Sub
            End If

            ' This moves to the last day of the month after DtpTmpDate by taking the 1st of the
            ' month after that and subtracting a day. At the top of the loop, DtpTmpDate is then
            ' reset to the 1st of that new month.
            DtpTmpDateTo.Value = Format(DateAdd(DateInterval.Month, 1, DtpTmpDate.Value), "MMM/yyyy")
            DtpTmpDateTo.Value = Format((DtpTmpDateTo.Value), "dd/MMM/yyyy")
            DtpTmpDateTo.Value = CDate("01/" & Format(DateAdd(DateInterval.Month, 1, DtpTmpDateTo.Value), "MMM/yyyy"))
            DtpTmpDateTo.Value = Format((DtpTmpDateTo.Value), "dd/MMM/yyyy")
            DtpTmpDateTo.Value = DateAdd(DateInterval.Day, -1, DtpTmpDateTo.Value)
            DtpTmpDateTo.Value = Format((DtpTmpDateTo.Value), "dd/MMM/yyyy")
        Loop
        With MsfReport1
            .Clear()
            .Rows.Count = 2
            .Cols.Count = 0
            .Cols.Count = 8
            ' Row 0 carries the merged report title and row 1 the column captions. Columns 0 to 7
            ' hold employee details, and only S.No, Designation and Name stay visible.
            .Rows.Fixed = 2
            .Row = .Rows.Count - 1
            .Rows(0).TextAlign = TextAlignEnum.CenterCenter
            .Rows(1).TextAlign = TextAlignEnum.CenterCenter
            .Item(.Row, 0) = "S.No"
            .Item(.Row, 1) = "CusCode"
            .Cols(1).Visible = False
            .Item(.Row, 2) = "Oper_Code"
            .Cols(2).Visible = False
            .Item(.Row, 3) = "Designation"
            .Item(.Row, 4) = "Name"
            .Item(.Row, 5) = "Emp.ID"
            .Cols(5).Visible = False
            .Item(.Row, 6) = "UAN Number"
            .Cols(6).Visible = False
            .Item(.Row, 7) = "ESI No"
            .Cols(7).Visible = False
            Dim I As Integer
            Dim RsCol As SqlDataReader
            ' Each distinct month in the summary adds two columns in chronological order: one
            ' captioned with YearMon for the ESI gross, followed by one captioned PT. R counts
            ' these months.
            SqlStr = "select Distinct Months,Years,YearMon from SKProTaxSum" & Trim(conset.Node_Id) & " order by Years,Months"
            RsCol = conset.SKDATA(SqlStr, conset.BackCon)
            R = 0
            Do While RsCol.Read
                .Cols.Count = .Cols.Count + 1
                .Item(.Row, .Cols.Count - 1) = Trim(RsCol.Item("YearMon") & "")
                .Cols.Count = .Cols.Count + 1
                .Item(.Row, .Cols.Count - 1) = "PT"
                R = R + 1
            Loop
            For I = 0 To .Cols.Count - 1
                .Item(0, I) = "PROFESSIONAL TAX FOR THE PERIOD OF " & Format(DtpFrDate.Value, "MMMM") & "-" & Format(DtpFrDate.Value, "yyyy") & " TO " & Format(DtpToDate.Value, "MMMM") & "-" & Format(DtpToDate.Value, "yyyy")
            Next
            ' When at least one month exists, four columns are appended. From the right end they
            ' are read as Cols.Count-4 for Total gross, -3 for Paid PT, -2 for slab PT and -1 for
            ' Balance PT.
            If R > 0 Then
                .Cols.Count = .Cols.Count + 1
                .Item(.Row, .Cols.Count - 1) = "Total"
                .Item(0, .Cols.Count - 1) = "PROFESSIONAL TAX FOR THE PERIOD OF " & Format(DtpFrDate.Value, "MMMM") & "-" & Format(DtpFrDate.Value, "yyyy") & " TO " & Format(DtpToDate.Value, "MMMM") & "-" & Format(DtpToDate.Value, "yyyy")
                .Cols.Count = .Cols.Count + 1
                .Item(.Row, .Cols.Count - 1) = "Paid PT"
                .Item(0, .Cols.Count - 1) = "PROFESSIONAL TAX FOR THE PERIOD OF " & Format(DtpFrDate.Value, "MMMM") & "-" & Format(DtpFrDate.Value, "yyyy") & " TO " & Format(DtpToDate.Value, "MMMM") & "-" & Format(DtpToDate.Value, "yyyy")
                .Cols.Count = .Cols.Count + 1
                .Item(.Row, .Cols.Count - 1) = "PT"
                .Item(0, .Cols.Count - 1) = "PROFESSIONAL TAX FOR THE PERIOD OF " & Format(DtpFrDate.Value, "MMMM") & "-" & Format(DtpFrDate.Value, "yyyy") & " TO " & Format(DtpToDate.Value, "MMMM") & "-" & Format(DtpToDate.Value, "yyyy")
                .Cols.Count = .Cols.Count + 1
                .Item(.Row, .Cols.Count - 1) = "Balance PT"
                .Item(0, .Cols.Count - 1) = "PROFESSIONAL TAX FOR THE PERIOD OF " & Format(DtpFrDate.Value, "MMMM") & "-" & Format(DtpFrDate.Value, "yyyy") & " TO " & Format(DtpToDate.Value, "MMMM") & "-" & Format(DtpToDate.Value, "yyyy")

                ' The ordering keeps each employee's months together and in date order, so a
                ' change of Oper_Code is enough to start a new grid row.
                SqlStr = "select Distinct CusCode,Oper_Code,EmpID,UANNUMBER,ESINO,NAME,DESIGNATION,Years,Months,YearMon,Sum(ESIGross) ESIGross,sum(ProTax) ProTax from SKProTaxSum" & Trim(conset.Node_Id) & " group by CusCode,Oper_Code,EmpID,UANNUMBER,ESINO,NAME,DESIGNATION,Years,Months,YearMon Order by DESIGNATION,Name,Oper_Code,CusCode,Years,Months"

                Dim RsEmp As SqlDataReader
                RsEmp = conset.SKDATA(SqlStr, conset.BackCon)
                Dim PrevOperCode As Double
                Dim SNo As Integer = 0
                ' The sentinel differs from the first record's code, so the first record always
                ' opens a row.
                PrevOperCode = 0.99999
                SNo = 0
                R = 0
                Do While RsEmp.Read
                    If Val(PrevOperCode) <> Val(RsEmp.Item("oper_Code") & "") Then
                        SNo = SNo + 1
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 0) = SNo
                        .Item(.Row, 1) = Val(RsEmp.Item("CusCode") & "")
                        .Item(.Row, 2) = Val(RsEmp.Item("Oper_Code") & "")
                        .Item(.Row, 3) = Trim(RsEmp.Item("Designation") & "")
                        .Item(.Row, 4) = Trim(RsEmp.Item("Name") & "")
                        .Item(.Row, 5) = Trim(RsEmp.Item("EmpID") & "")
                        .Item(.Row, 6) = Trim(RsEmp.Item("UANNumber") & "")
                        .Item(.Row, 7) = Trim(RsEmp.Item("ESINo") & "")
                        PrevOperCode = Val(RsEmp.Item("oper_Code") & "")
                    End If

                    ' The loop visits only the first column of each month pair. The I = I + 1
                    ' inside the body together with Next makes it step by two from column 8, and
                    ' the matching caption in row 1 locates the month.
                    For I = 8 To .Cols.Count - 3
                        If UCase(Trim(.Item(1, I) & "")) = UCase(Trim(RsEmp.Item("YearMon") & "")) Then
                            .Item(.Row, I) = Val(RsEmp.Item("ESIGross") & "")
                            .Item(.Row, I + 1) = Val(RsEmp.Item("ProTax") & "")
                            ' Total gross and paid PT are running sums on the row, so they grow as
                            ' each of the employee's months is matched.
                            .Item(.Row, .Cols.Count - 4) = Val(Val(.Item(.Row, .Cols.Count - 4) & "") + Val(RsEmp.Item("ESIGross") & ""))
                            .Item(.Row, .Cols.Count - 3) = Val(Val(.Item(.Row, .Cols.Count - 3) & "") + Val(RsEmp.Item("ProTax") & ""))
                            ' The slab is recomputed after every month is added, so the value left
                            ' is the one for the full period's gross. For example, a total of
                            ' 35000 falls in the 30001 to 45000 band and gives 429; with 400
                            ' already paid, the balance is 29.
                            If Val(.Item(.Row, .Cols.Count - 4) & "") <= 21000 Then
                                .Item(.Row, .Cols.Count - 2) = "0"
                            ElseIf Val(.Item(.Row, .Cols.Count - 4) & "") > 21000 And Val(.Item(.Row, .Cols.Count - 4) & "") <= 30000 Then
                                .Item(.Row, .Cols.Count - 2) = "170"
                            ElseIf Val(.Item(.Row, .Cols.Count - 4) & "") > 30000 And Val(.Item(.Row, .Cols.Count - 4) & "") <= 45000 Then
                                .Item(.Row, .Cols.Count - 2) = "429"
                            ElseIf Val(.Item(.Row, .Cols.Count - 4) & "") > 45000 And Val(.Item(.Row, .Cols.Count - 4) & "") <= 60000 Then
                                .Item(.Row, .Cols.Count - 2) = "857"
                            ElseIf Val(.Item(.Row, .Cols.Count - 4) & "") > 60000 And Val(.Item(.Row, .Cols.Count - 4) & "") <= 70000 Then
                                .Item(.Row, .Cols.Count - 2) = "1250"
                            ElseIf Val(.Item(.Row, .Cols.Count - 4) & "") > 70000 Then
                                .Item(.Row, .Cols.Count - 2) = "1250"
                            Else
                                .Item(.Row, .Cols.Count - 2) = "0"
                            End If
                            ' Balance PT is slab PT minus paid PT, so it can be negative when more
                            ' was deducted than the slab requires.
                            .Item(.Row, .Cols.Count - 1) = (Val(.Item(.Row, .Cols.Count - 2) & "") - Val(.Item(.Row, .Cols.Count - 3) & ""))
                        End If
                        I = I + 1
                    Next I
                    R = R + 1
                Loop

                Dim cs As CellStyle = Nothing
                cs = .Styles.Add("Yellow")
                cs.BackColor = Color.Yellow

                Dim CS2 As CellStyle = Nothing
                CS2 = .Styles.Add("Cyan")
                CS2.BackColor = Color.Cyan

                Dim BNo As Integer, J1 As Integer
                ' The total row sums every data row from row 2 down to the row just above it, for
                ' all columns from 8 onward. This includes the slab and balance columns, and the
                ' row is then shaded cyan.
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 4) = "TOTAL"
                For I = 2 To .Rows.Count - 2
                    For J1 = 8 To .Cols.Count - 1
                        .Item(.Row, J1) = Val(.Item(.Row, J1) & "") + Val(.Item(I, J1) & "")
                    Next J1
                Next I
                For BNo = 0 To .Cols.Count - 1
                    .SetCellStyle(.Row, BNo, CS2)
                Next BNo
            End If
        End With

        ' Free merging on row 0 joins the repeated title text into one heading across the columns.
        MsfReport1.AllowMerging = AllowMergingEnum.Free
        MsfReport1.Rows(0).AllowMerging = True
        MsfReport1.Rows(0).TextAlign = TextAlignEnum.CenterCenter
        MsfReport1.AutoSizeCols()
        MsfReport1.Focus()

    End Sub

End Class
