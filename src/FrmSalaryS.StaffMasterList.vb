' Builds a staff master report in two passes and shows it in MsfReport. The first pass builds a
' SELECT … INTO query over staffESIPF, uses correlated subqueries against Operator, Customer,
' Department, StaffSalary, StaffPerfomance and Branch, and passes it to SKCREATE on MainCon so it
' writes table SKSalaryRepM plus Node_Id in BACKDB. The second pass opens a connection from
' BackStr, reads that table back with display columns, and binds the result to the grid. The
' second query can only run once the create succeeds, so a False return from SKCREATE ends the
' handler.
Partial Class FrmSalaryS
    Inherits System.Windows.Forms.Form

    Private Sub cmdMaster_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMaster.Click
        ' StrType and StrPType are both set to "PFSUM" before any query runs, so they keep that
        ' value even when the create step fails below.
        StrType = "PFSUM"
        MsfReport.Visible = True
        MsfReport1.Visible = False
        Msf.Visible = False

        StrPType = "PFSUM"
        Dim BackDBCon As New SqlClient.SqlConnection
        ' SKCLEAR gets the same table name that the SELECT INTO below writes, and it goes through
        ' BackCon because BackDBCon is not opened yet.
        SKCLEAR("SKSalaryRepM" & Trim(Node_Id), BackCon)
        Dim da_BackDB As SqlClient.SqlDataAdapter
        Dim ds_BackDB As DataSet

        Dim Str As String
        ' MonDays counts both ends of the period: FrDate on the 1st and ToDate on the 30th give
        ' DATEDIFF 29, plus 1, which is 30.
        Str = "Select Rno,0 [S.NO],DATEDIFF(DAY,FrDate,TODATE)+1 MonDays,LeaveAmt,ExSalAmt,"
        ' Each Operator field comes from its own top 1 subquery keyed on D.Oper_Code, and each
        ' Customer field goes through that operator's CusCode, so a missing match gives NULL for
        ' that column only.
        Str = Str & "(select top 1 Oper_SHName from Operator where Oper_Code=D.Oper_Code) [EMP.ID],"
        Str = Str & "(select top 1 UANNo from Operator where Oper_Code=D.Oper_Code) [UAN NUMBER],"
        Str = Str & "(select top 1 EPFNo from Operator where Oper_Code=D.Oper_Code) [PF NUMBER],"
        Str = Str & "(select top 1 EsiNo from Operator where Oper_Code=D.Oper_Code) [ESI NO],"
        Str = Str & "(select top 1 Gender from Operator where Oper_Code=D.Oper_Code) Gender,"
        Str = Str & "(select top 1 Retd from Operator where Oper_Code=D.Oper_Code) Retd,"
        Str = Str & "(select top 1 RDate from Operator where Oper_Code=D.Oper_Code) RetdDate,"
        Str = Str & "(select top 1 JDate from Operator where Oper_Code=D.Oper_Code) JDate,"
        Str = Str & "(select top 1 BDate from Operator where Oper_Code=D.Oper_Code) BDate,"
        Str = Str & "upper((select top 1 BloodGroup from Operator where Oper_Code=D.Oper_Code)) BloodGroup,"
        Str = Str & "(Select top 1 DoorNo from Customer where Cuscode=(select top 1 CusCode from Operator where Oper_Code=D.Oper_Code)) DoorNo,"
        Str = Str & "(Select top 1 Add1 from Customer where Cuscode=(select top 1 CusCode from Operator where Oper_Code=D.Oper_Code)) Add1,"
        Str = Str & "(Select top 1 Add2 from Customer where Cuscode=(select top 1 CusCode from Operator where Oper_Code=D.Oper_Code)) Add2,"
        Str = Str & "(Select top 1 Add3 from Customer where Cuscode=(select top 1 CusCode from Operator where Oper_Code=D.Oper_Code)) Add3,"
        Str = Str & "(Select top 1 Area from Customer where Cuscode=(select top 1 CusCode from Operator where Oper_Code=D.Oper_Code)) Area,"
        Str = Str & "(Select top 1 City from Customer where Cuscode=(select top 1 CusCode from Operator where Oper_Code=D.Oper_Code)) City,"
        Str = Str & "(Select top 1 PinCode from Customer where Cuscode=(select top 1 CusCode from Operator where Oper_Code=D.Oper_Code)) PinCode,"
        Str = Str & "upper((select top 1 Sof from Operator where Oper_Code=D.Oper_Code)) Sof,"
        Str = Str & "upper((select top 1 Cell from Operator where Oper_Code=D.Oper_Code)) Cell,"
        Str = Str & "upper((select top 1 Phone from Operator where Oper_Code=D.Oper_Code)) Phone,"
        ' WeekOff 1 through 7 maps to SUNDAY through SATURDAY, and any other value, NULL included,
        ' gives an empty string.
        Str = Str & "(select top 1 (Case when WeekOff=1 then 'SUNDAY' when WeekOff=2 then 'MONDAY' when WeekOff=3 then 'TUESDAY' when WeekOff=4 then 'WEDNESDAY' when WeekOff=5 then 'THURSDAY' when WeekOff=6 then 'FRIDAY' when WeekOff=7 then 'SATURDAY' else '' end)  from " & MAINDB & ".Dbo.Operator where Oper_Code=D.Oper_code) WeekOff,"
        Str = Str & "(Select top 1 PanNo from Customer where Cuscode=(select top 1 CusCode from Operator where Oper_Code=D.Oper_Code)) PanNo,"
        Str = Str & "(Select top 1 AadharNo from Customer where Cuscode=(select top 1 CusCode from Operator where Oper_Code=D.Oper_Code)) AadharNo,"
        Str = Str & "(Select top 1 BankAcNo from Customer where Cuscode=(select top 1 CusCode from Operator where Oper_Code=D.Oper_Code)) BankAcNo,"
        Str = Str & "(Select top 1 IFSCCode from Customer where Cuscode=(select top 1 CusCode from Operator where Oper_Code=D.Oper_Code)) IFSCCode,"
        Str = Str & "(Select top 1 BankName from Customer where Cuscode=(select top 1 CusCode from Operator where Oper_Code=D.Oper_Code)) BankName,"
        Str = Str & "(Select top 1 BankBranchName from Customer where Cuscode=(select top 1 CusCode from Operator where Oper_Code=D.Oper_Code)) BankBranchName,"
        Str = Str & "(select top 1 OperName from Operator where Oper_Code=D.Oper_Code) NAME,(select top 1 Department from Department where DepartmentCode=D.DepartmentCode) Department,DESIGNATION,"
        Str = Str & "(select top 1 convert(varchar,JDate,103) from Operator where Oper_Code=D.Oper_Code) [DOJ],"
        ' SALARY and NO DAYS come from rows with the same operator and ToDate whose de is not 'Y',
        ' and they are NULL when no such row exists.
        Str = Str & "(select top 1 Basic from StaffSalary where oper_code=D.Oper_Code and todate=D.ToDate and isnull(de,'')<>'Y') SALARY,"
        Str = Str & "(select top 1 NoP from StaffPerfomance where oper_code=D.Oper_Code and todate=D.ToDate and isnull(de,'')<>'Y') [NO DAYS],"
        ' The cast(0 as decimal(15,2)) columns fix a numeric type in the created table and are
        ' always zero here.
        Str = Str & "isnull(ExSalDays,0) [NH & FH DAYS],cast(0 as decimal(15,2)) [OT DAYS],cast(0 as decimal(15,2)) [TOTAL DAYS],"
        Str = Str & "BASIC,DA,isnull(ExSalAmt,0) [NH & FH WAGES],NHDays,NHAmt,"
        Str = Str & "cast(0 as decimal(15,2)) [OT WAGES],"
        Str = Str & "cast(0 as decimal(15,2)) [PF GROSS],HRABasic HRA,"
        Str = Str & "cast(0 as decimal(15,2)) [ESI GROSS],"
        Str = Str & "cast(0 as decimal(15,2)) [EPF EARNING],cast(0 as decimal(15,2)) [ESI EARNING],"
        ' Each percentage string is null when its deduction (EMPLOYEE_PF or EMPLOYERE_ESI) is zero or
        ' missing, which leaves the PF or ESI column blank in the grid.
        Str = Str & "cast((case when isnull(EMPLOYEE_PF,0)<>0 then 12 else Null end) as varchar(10)) EPFPerE,"
        ' The percentages are stored as text, so 12 becomes '12' and 0.75 becomes '0.75', and the
        ' second query appends '%' to them.
        Str = Str & "cast((case when isnull(EMPLOYERE_ESI,0)<>0 then 0.75 else Null end) as varchar(10)) ESIPerE,"
        ' TOTAL DEDU treats NULL as zero, so PF 1800 with no ESI gives 1800. BETTA is LDeductAmt
        ' minus BataAmt, so BataAmt 200 and LDeductAmt 50 give -150.
        Str = Str & "EMPLOYEE_PF [EPF DEDU],EMPLOYERE_ESI [ESI DEDU],isnull(EMPLOYEE_PF,0)+ISNULL(EMPLOYERE_ESI,0) [TOTAL DEDU],isnull(ProTax,0) ProfessionalTax,AdjAdvance,(isnull(BataAmt,0)*-1)+isnull(LDeductAmt,0) BETTA,Cash,Bank,"
        Str = Str & "cast(0 as decimal(15,2)) [NET SALARY],"
        Str = Str & "Branch,(Select top 1 Branch from Branch where branchcode=D.Branch) BranchName,"
        ' SELECT INTO creates the target table, and SQL Server rejects it if that table already
        ' exists.
        Str = Str & " CusCode,Oper_Code,0 Sno into " & BACKDB & ".Dbo.SKSalaryRepM" & Node_Id & " from staffESIPF d "
        ' FrDate and ToDate must equal the picker dates exactly, so only records for that exact
        ' period are kept. The operator must also have a SalaryMaster row whose de is not 'Y'.
        Str = Str & "where ISNULL(de,'')<>'Y' and FrDate='" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and ToDate='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(Oper_Code,0) in(select oper_code from SalaryMaster where isnull(de,'')<>'Y'"
        ' A TxtDA value of 1 turns off the DA filter. Any other value adds Da > value, including 0
        ' from empty text, so "500" keeps only DA above 500.
        If Val(TxtDA.Text) <> 1 Then
            Str = Str & " and isnull(Da,0)>" & Val(TxtDA.Text) & "  "
        End If
        ' This closes the SalaryMaster IN subquery, so the staff and branch filters below apply to
        ' staffESIPF itself.
        Str = Str & ") "
        ' The code is read after the backtick, so "ABC`25" gives 25. Without a backtick, InStr
        ' returns 0 and Mid reads the whole text, and a zero result adds no filter, which means
        ' all staff.
        If Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1)) > 0 Then
            Str = Str & " and isnull(Oper_Code,0)=" & Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1))
        End If
        If Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1)) > 0 Then
            Str = Str & " and isnull(D.Branch,0)=" & Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1))
        End If
        ' Sno is always 0 in this query, so rows fall in Branch and then Name order.
        Str = Str & " Order by Branch,Sno,Name"

        ' On failure the handler stops before BackDBCon is opened, and MsfReport stays visible
        ' with whatever data it already held.
        If SKCREATE(Str, MainCon) = False Then
            MsgBox("Create Error. Kindly ReTry")
            Exit Sub
        End If
        BackDBCon.ConnectionString = BackStr
        BackDBCon.Open()

        ' GROSS and NET both repeat SALARY, and CASH, HD, PFDOJ, PAYMENTMODE and RELATION are
        ' always NULL. STATUS is INACTIVE only when Retd is 'Y'.
        Str = "Select [EMP.ID],DEPARTMENT,NAME,DESIGNATION,SALARY,BASIC,DA,isnull(Basic,0)+isnull(DA,0) [B+D],HRA,SALARY GROSS,NULL CASH,SALARY NET,(Case when isnull(EPFPerE,'')<>'' then EPFPerE + '%' else Null end) PF,(Case when isnull(ESIPerE,'')<>'' then ESIPerE + '%' else Null end) ESI,NULL HD,(Case when isnull(Retd,'')='Y' then 'INACTIVE' else 'ACTIVE' end) STATUS,'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " to " & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' PERIOD,"
        Str = Str & "BankAcNo ACCOUNTNO,IFSCCODE,BankName BANK,BankBranchName BRANCH,[PF NUMBER] PFNO,upper(DATENAME(month, BDate)) MONTHOFBIRTH,[ESI NO] ESINO,convert(varchar,BDate,103) DOB,NULL PFDOJ,convert(varchar,JDate,103) DOJ,convert(varchar,RetdDate,103) DOE,"
        Str = Str & "convert(varchar,BDate,103) [C.D.O.B],BLOODGROUP,sof [SPOUSE/FATHER],WEEKOFF,GENDER,NULL PAYMENTMODE,Cell CELLNO,Phone RESIDENT,NULL RELATION,AADHARNO,PANNO,"
        ' Each address part falls back to '' and the parts are joined by single spaces, so missing
        ' parts leave runs of spaces.
        Str = Str & "Cast(isnull(DoorNo,'') as varchar(100)) + ' ' + Cast(isnull(Add1,'') as varchar(100)) + ' ' + Cast(isnull(Add2,'') as varchar(100)) + ' ' + Cast(isnull(Add3,'') as varchar(100)) + ' ' + Cast(isnull(Area,'') as varchar(100)) + ' ' + Cast(isnull(City,'') as varchar(100)) + ' ' + Cast(isnull(PinCode,'') as varchar(100)) ADDRESS,"
        ' A from date in March gives 'Salary Slip for March - ' followed by the four-digit year of
        ' the from date.
        Str = Str & "'Salary Slip for ' + DATENAME(month, '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "') + ' - ' + cast(" & Format(DtpFrDate.Value, "yyyy") & " as varchar(10)) SALARYSLIP "
        Str = Str & " from SKSalaryRepM" & Trim(Node_Id) & " D "
        Str = Str & "  order by BranchName,Department,Designation,Name "
        da_BackDB = New SqlClient.SqlDataAdapter(Str, BackDBCon)
        ds_BackDB = New DataSet
        ' Finally disposes the connection whether Fill succeeds or throws, and a thrown error
        ' still leaves the handler.
        Try
            da_BackDB.Fill(ds_BackDB, "SKSALREP" & Node_Id)
        Finally
            BackDBCon.Dispose()
        End Try
        With MsfReport
            .Visible = True
            ' The old binding is cleared before the new table is bound.
            .DataSource = Nothing
            .DataSource = ds_BackDB.Tables("SKSALREP" & Node_Id)
            .Cols(0).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
            Dim i As Integer
            ' Row 0 gets the header "Sno" and each later row gets its position, so rows are
            ' numbered 1, 2, 3 in the second query's BranchName, Department, Designation, Name
            ' order.
            For i = 0 To .Rows.Count - 1
                If i = 0 Then
                    .Item(i, 0) = "Sno"
                Else
                    .Item(i, 0) = i
                End If
            Next

            .Focus()
        End With
    End Sub

End Class
