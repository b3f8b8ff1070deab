' Builds a PF and ESI wage summary for the chosen pay period and shows it in the MsfReport grid.
' Matching staffESIPF rows are first copied into a work table whose name ends in Node_Id. A fixed
' series of UPDATE statements then fills in the derived day and wage columns, and each step runs
' only if the one before it succeeded. A final UNION query reads the detail rows plus one
' grand-total row into a DataSet. The grid is then bound to it, its helper columns are hidden, and
' the total row is highlighted.
Imports System.Data.SqlClient
Imports System.Data
Partial Public Class FrmSalaryS
    Inherits System.Windows.Forms.Form

#Region "PF SUMMARY"
    Private Sub CmdPFSummary_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdPFSummary.Click
        ' Sets both form-level type fields to PFSUM, and of the three grids only MsfReport is left
        ' visible.
        StrType = "PFSUM"
        MsfReport.Visible = True
        MsfReport1.Visible = False
        Msf.Visible = False
        StrPType = "PFSUM"

        ' The connection is opened before the Try block, so the Finally block closes it on every
        ' exit, including the Exit Sub after a failed step.
        Dim ConReport As New SqlClient.SqlConnection


        ConReport.ConnectionString = BackStr
        ConReport.Open()
        Try
        Dim da As SqlDataAdapter
        Dim ds As DataSet

        Dim Str As String
        ' MonDays counts both end dates, so a period from day 1 to day 30 gives 29+1 = 30. Every
        ' column created here as a zero decimal is only a placeholder that a later UPDATE fills
        ' in.
        Str = "Select Rno,0 [S.NO],DATEDIFF(DAY,FrDate,TODATE)+1 MonDays,LeaveAmt,ExSalAmt,"
        Str = Str & "(select top 1 Oper_SHName from Operator where Oper_Code=D.Oper_Code) [EMP.ID],"
        Str = Str & "(select top 1 UANNo from Operator where Oper_Code=D.Oper_Code) [UAN NUMBER],"
        Str = Str & "(select top 1 EPFNo from Operator where Oper_Code=D.Oper_Code) [PF NUMBER],"
        Str = Str & "(select top 1 EsiNo from Operator where Oper_Code=D.Oper_Code) [ESI NO],"
        Str = Str & "(select top 1 Gender from Operator where Oper_Code=D.Oper_Code) Gender,"
        Str = Str & "(select top 1 OperName from Operator where Oper_Code=D.Oper_Code) NAME,(select top 1 Department from Department where DepartmentCode=D.DepartmentCode) Department,DESIGNATION,"
        Str = Str & "(select top 1 convert(varchar,JDate,103) from Operator where Oper_Code=D.Oper_Code) [DOJ],"
        Str = Str & "(select top 1 Basic from StaffSalary where oper_code=D.Oper_Code and todate=D.ToDate and isnull(de,'')<>'Y') SALARY,"
        Str = Str & "(select top 1 NoP from StaffPerfomance where oper_code=D.Oper_Code and todate=D.ToDate and isnull(de,'')<>'Y') [NO DAYS],"
        Str = Str & "isnull(ExSalDays,0) [NH & FH DAYS],cast(0 as decimal(15,2)) [OT DAYS],cast(0 as decimal(15,2)) [TOTAL DAYS],"
        Str = Str & "BasicO BASIC,DAO DA,isnull(ExSalAmt,0) [NH & FH WAGES],NHDays,NHAmt,"
        Str = Str & "cast(0 as decimal(15,2)) [OT WAGES],"
        Str = Str & "cast(0 as decimal(15,2)) [PF GROSS],HRA,"
        Str = Str & "cast(0 as decimal(15,2)) [ESI GROSS],"
        Str = Str & "cast(0 as decimal(15,2)) [EPF EARNING],cast(0 as decimal(15,2)) [ESI EARNING],"
        Str = Str & "EMPLOYEE_PF [EPF DEDU],EMPLOYERE_ESI [ESI DEDU],isnull(EMPLOYEE_PF,0)+ISNULL(EMPLOYERE_ESI,0) [TOTAL DEDU],isnull(ProTax,0) ProfessionalTax,AdjAdvance,(isnull(BataAmt,0)*-1)+isnull(LDeductAmt,0) BETTA,Cash,Bank,"
        Str = Str & "cast(0 as decimal(15,2)) [NET SALARY],"
        Str = Str & "Branch,(Select top 1 Branch from Branch where branchcode=D.Branch) BranchName,"
        ' SELECT INTO creates the work table in BACKDB. The Node_Id suffix gives each node its own
        ' table name, and 0 Sno gives every detail row the same sort key.
        Str = Str & " CusCode,Oper_Code,0 Sno into " & BACKDB & ".Dbo.GarteZo" & Node_Id & " from staffESIPF d "
        ' The dates are written as day/abbreviated month/year. Only employees whose SalaryMaster
        ' Da is greater than TxtDA are kept, and a blank TxtDA gives Val 0, so any positive DA
        ' passes.
        Str = Str & "where ISNULL(de,'')<>'Y' and FrDate='" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and ToDate='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(Oper_Code,0) in(select oper_code from SalaryMaster where isnull(Da,0)>" & Val(TxtDA.Text) & " and isnull(de,'')<>'Y') "
        ' The combo text is read as name`code, so "ABC`25" filters on code 25. With no backtick,
        ' InStr returns 0 and the whole text is read, and text that starts with a letter gives 0,
        ' which adds no filter.
        If Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1)) > 0 Then
            Str = Str & " and isnull(Oper_Code,0)=" & Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1))
        End If
        If Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1)) > 0 Then
            Str = Str & " and isnull(D.Branch,0)=" & Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1))
        End If
        Str = Str & " Order by Branch,Sno,Name"
        ' Called with the work table name before the SELECT INTO, because SQL Server rejects
        ' SELECT INTO when the target table already exists.
        SKCLEAR("GarteZo" & Node_Id, BackCon)
        If SKCREATE(Str, MainCon) = False Then MsgBox("Create Error, Kindly ReTry") : Exit Sub
        ' SET expressions read the values from before the update, so [OT DAYS] uses the original
        ' [NO DAYS]. For example, 32 worked days in a 30-day period give [NO DAYS] 30 and [OT
        ' DAYS] 2.
        Str = "UpDate GarteZo" & Trim(Node_Id) & " Set [NO DAYS]=isnull(MonDays,0),[OT DAYS]=isnull([NO DAYS],0)-isnull(MonDays,0) where isnull(MonDays,0)<isnull([NO DAYS],0) "
        If SKCREATE(Str, BackCon) = False Then MsgBox("Create Error, Kindly ReTry") : Exit Sub
        ' LeaveAmt is negated. A LeaveAmt of -1200 with an ExSalAmt of 300 gives 1200 - 300 = 900
        ' in overtime wages.
        Str = "UpDate GarteZo" & Trim(Node_Id) & " Set [OT WAGES]=(isnull(LeaveAmt,0)*-1)-isnull(ExSalAmt,0) where isnull([OT DAYS],0)>0 "
        If SKCREATE(Str, BackCon) = False Then MsgBox("Create Error, Kindly ReTry") : Exit Sub
        ' Rows without extra days get zero overtime wages, so no value from the SELECT INTO
        ' remains in that column.
        Str = "UpDate GarteZo" & Trim(Node_Id) & " Set [OT WAGES]=0 where isnull([OT DAYS],0)<=0 "
        If SKCREATE(Str, BackCon) = False Then MsgBox("Create Error, Kindly ReTry") : Exit Sub
        ' PF gross is Basic+DA+holiday wages+overtime, and ESI gross adds HRA to that. Net salary
        ' is ESI gross minus the EPF and ESI deductions, so this must run after the overtime
        ' steps.
        Str = "UpDate GarteZo" & Trim(Node_Id) & " Set [PF GROSS]=isnull(Basic,0)+ isnull(DA,0)+isnull(ExSalAmt,0)+isnull([OT WAGES],0),[ESI GROSS]=isnull(Basic,0)+ isnull(DA,0)+isnull(ExSalAmt,0)+isnull([OT WAGES],0)+isnull(HRA,0),[NET SALARY]=isnull((isnull(Basic,0)+ isnull(DA,0)+isnull(ExSalAmt,0)+isnull([OT WAGES],0)+isnull(HRA,0)),0)-ISNULL(isnull([EPF DEDU],0)+ISNULL([ESI DEDU],0),0)  "
        If SKCREATE(Str, BackCon) = False Then MsgBox("Create Error, Kindly ReTry") : Exit Sub
        ' Caps the PF wage base, so a PF gross of 18000 gives 15000 and a PF gross of 12000 stays
        ' 12000.
        Str = "UpDate GarteZo" & Trim(Node_Id) & " Set [EPF EARNING]=(Case when isnull([PF GROSS],0)>15000 then 15000 else isnull([PF GROSS],0) end) "
        If SKCREATE(Str, BackCon) = False Then MsgBox("Create Error, Kindly ReTry") : Exit Sub
        ' Caps the ESI wage base at 21000 in the same way.
        Str = "UpDate GarteZo" & Trim(Node_Id) & " Set [ESI EARNING]=(Case when isnull([ESI GROSS],0)>21000 then 21000 else isnull([ESI GROSS],0) end) "
        If SKCREATE(Str, BackCon) = False Then MsgBox("Create Error, Kindly ReTry") : Exit Sub
        Str = "select "
        ' NULLIF turns a zero [NO DAYS] into NULL, so the per-day rates come out NULL instead of
        ' raising a divide-by-zero error.
        Str = Str & "Rno,[S.NO],[EMP.ID],[PF NUMBER],DEPARTMENT,NAME,DESIGNATION,GENDER,[NO DAYS],isnull([NH & FH DAYS],0)-isnull(NHDays,0) FH,NHDays NH,[NH & FH DAYS] TOT,(isnull([NO DAYS],0)+isnull([NH & FH DAYS],0)) [TOT DAYS],[OT DAYS] [EXTRA DAYS],(isnull([NO DAYS],0)+isnull([NH & FH DAYS],0)+isnull([OT DAYS],0)) [TOTAL DAYS],SALARY,cast(isnull(Basic,0)/nullif(isnull([NO DAYS],0),0) as decimal(15,2)) [PER DAY BASIC],cast(isnull(DA,0)/nullif(isnull([NO DAYS],0),0) as decimal(15,2)) [PER DAY DA],cast(isnull(HRA,0)/nullif(isnull([NO DAYS],0),0) as decimal(15,2)) [PER DAY HRA],cast((isnull(BASIC,0)+isnull(DA,0)+isnull(HRA,0))/nullif(isnull([NO DAYS],0),0) as decimal(15,2)) [PER DAY SALARY],BASIC,DA,"
        Str = Str & "[NH & FH WAGES] [HOLIDAY WAGES],[OT WAGES] [OVER TIME WAGES],[PF GROSS] [TOTAL B+D+H],HRA,isnull([PF GROSS],0)+isnull(HRA,0) [GROSS WAGES],isnull([PF GROSS],0)+isnull(HRA,0) [NET],[EPF DEDU] PF,[ESI DEDU] ESI,isnull(ProfessionalTax,0) PT,"
        Str = Str & "AdjAdvance ADV,BETTA,Null LATE,Null FINE,Null [PT RETURN],CASH,BANK,isnull(Cash,0)+isnull(Bank,0) [NET PAY],BETTA [TOTAL DEDEUCTION],[ESI GROSS],[EPF EARNING],[ESI EARNING],[TOTAL DEDU],[NET SALARY],Branch,BranchName,CusCode,Oper_Code,Sno,0 Sno1"
        Str = Str & " from GarteZo" & Trim(Node_Id) & " "
        Str = Str & " union all "
        Str = Str & " select"
        ' The total row sums the per-row daily rates rather than dividing the summed wages by the
        ' summed days, and it sets Sno1 to 999 to mark itself.
        Str = Str & " Null Rno,0 [S.NO],Null [EMP.ID],Null [PF NUMBER],Null DEPARTMENT,'TOTAL' NAME,Null DESIGNATION,Null GENDER,sum([NO DAYS]),sum(isnull([NH & FH DAYS],0)-isnull(NHDays,0)) FH,sum(NHDays) NH,sum([NH & FH DAYS]) TOT,sum((isnull([NO DAYS],0)+isnull([NH & FH DAYS],0))),sum([OT DAYS]) [EXTRA DAYS],sum((isnull([NO DAYS],0)+isnull([NH & FH DAYS],0)+isnull([OT DAYS],0))) [TOTAL DAYS],SUM(SALARY),cast(sum(isnull(Basic,0)/nullif(isnull([NO DAYS],0),0)) as decimal(15,2)) [PER DAY BASIC],cast(sum(isnull(DA,0)/nullif(isnull([NO DAYS],0),0)) as decimal(15,2)) [PER DAY DA],cast(sum(isnull(HRA,0)/nullif(isnull([NO DAYS],0),0)) as decimal(15,2)) [PER DAY HRAA],cast(sum((isnull(BASIC,0)+isnull(DA,0)+isnull(HRA,0))/nullif(isnull([NO DAYS],0),0)) as decimal(15,2)) [PER DAY SALARY],sum(BASIC),sum(DA),"
        Str = Str & "sum([NH & FH WAGES]) [HOLIDAY WAGES],sum([OT WAGES]) [OVER TIME WAGES],sum([PF GROSS]) [TOTAL B+D+H],sum(HRA),sum(isnull([PF GROSS],0)+isnull(HRA,0)) [GROSS WAGES],sum(isnull([PF GROSS],0)+isnull(HRA,0)) [NET],sum([EPF DEDU]) PF,Sum([ESI DEDU]) ESI,sum(isnull(ProfessionalTax,0)) PT,"
        Str = Str & "sum(AdjAdvance) ADV,sum(BETTA) BETTA,Null LATE,Null FINE,Null [PT RETURN],sum(Cash) CASH,sum(Bank) BANK,sum(isnull(Cash,0)+isnull(Bank,0)) [NET PAY],sum(BETTA) [TOTAL DEDEUCTION],sum([ESI GROSS]),sum([EPF EARNING]),sum([ESI EARNING]),sum([TOTAL DEDU]),sum([NET SALARY]),Null Branch,Null BranchName,Null CusCode,Null Oper_Code,0 Sno,999 Sno1"
        ' Sorting on Sno1 first puts the single total row, with Sno1 999, after all detail rows,
        ' which have Sno1 0.
        Str = Str & " from GarteZo" & Trim(Node_Id) & " Order by Sno1,Branch,Sno,Name"
        da = New SqlClient.SqlDataAdapter(Str, ConReport)
        ds = New DataSet
        da.Fill(ds, "SKPFSummary" & Node_Id)

        With MsfReport
            .Visible = True
            .DataSource = Nothing
            ' Clearing the DataSource first drops the earlier binding before the new table is
            ' bound. The table name matches the one used in Fill.
            .DataSource = ds.Tables("SKPFSummary" & Node_Id)
            .Cols(0).Width = 50
            ' Column 0 is the grid's fixed column, so columns 1 and 2 hold Rno and S.NO. Columns
            ' 41 to 51 are ESI GROSS through Sno1 in the query's column order.
            .Cols(1).Visible = False
            .Cols(2).Visible = False
            .Cols(41).Visible = False
            .Cols(42).Visible = False
            .Cols(43).Visible = False
            .Cols(44).Visible = False
            .Cols(45).Visible = False
            .Cols(46).Visible = False
            .Cols(47).Visible = False
            .Cols(48).Visible = False
            .Cols(49).Visible = False
            .Cols(50).Visible = False
            .Cols(51).Visible = False
            .Refresh()
            Dim Cs As C1.Win.C1FlexGrid.CellStyle = Nothing
            Cs = .Styles.Add("Yellow")
            Cs.BackColor = Color.Yellow

            ' Row 0 is the header. The total row, found by its Sno1 value, is painted yellow
            ' across all columns. Every other row gets its grid row index as a serial number, and
            ' since the total row comes last, the detail rows are numbered 1 to n.
            For i As Integer = 1 To .Rows.Count - 1
                If Val(.Item(i, "Sno1") & "") = 999 Then
                    For J As Integer = 0 To .Cols.Count - 1
                        .SetCellStyle(i, J, Cs)
                    Next
                Else
                    .Item(i, 0) = i
                End If
            Next
            .Focus()

        End With
        Finally
            ConReport.Close()
        End Try
    End Sub

#End Region

End Class
