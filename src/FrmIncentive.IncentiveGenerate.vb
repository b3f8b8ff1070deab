' Builds staff incentive figures for the form's date range and shows them in the grid
' MsfIncentive. The generate handler runs one SELECT ... INTO that collects per-agent daily
' savings totals with a 0.25 percent commission, plus per-day attendance rows for staff, split
' into office and general groups by department code. It then reads that per-node work table back
' grouped per person and binds the result to the grid. The view handler instead reads
' StaffCommission for the same range, pivots it into one row per CusCode plus a closing total row,
' and binds that to the same grid. Both handlers open a fresh connection, fill a DataSet and
' dispose the connection before binding.
Partial Public Class FrmIncentive
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set True by the generate handler and False by the view handler, so it records which query
    ''' last filled the grid.
    ''' </summary>
    Dim Generate As Boolean

    Private Sub CmdGenerate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdGenerate.Click
        Dim CS As SqlClient.SqlConnection
        Dim DS As DataSet
        Dim DA As SqlClient.SqlDataAdapter
        Dim SqlStr As String
        Dim SkSaveIN As String
        Dim DBMain As String
        Dim DBTran As String
        Dim BranchNames As String
        Dim NoofDay As Double
        Dim SavCode As Double
        Dim OffAttnD As Double
        Dim GenAttnD As Double
        Dim SavingsCode As String
        Dim Fgrid As C1.Win.C1FlexGrid.C1FlexGrid
        Generate = True
        ' The SELECT ... INTO below fails in SQL Server if its target table already exists, so
        ' that per-node table name is passed to SKCLEAR first.
        SKCLEAR("SKIncenGen" & Trim(Node_Id), RepTranCon)
        SqlStr = ""
        DBMain = ""
        DBTran = ""
        BranchNames = ""
        SavCode = 0
        OffAttnD = 0
        GenAttnD = 0
        NoofDay = 0
        ' Counts both end dates: a range from the 1st to the 30th gives DateDiff 29, plus 1, so 30
        ' days.
        NoofDay = DateDiff(DateInterval.Day, DtpFrDate.Value, DtpToDate.Value) + 1
        ' Per-day rates, rounded to whole numbers by the "0" format: for 30 days, 4000 / 30 =
        ' 133.33 becomes 133, and 5000 / 30 = 166.67 becomes 167.
        OffAttnD = Format((4000 / NoofDay), "0")
        GenAttnD = Format((5000 / NoofDay), "0")
        ' A missing, zero or non-numeric SAVINGSCODE stops the handler before any query runs.
        SavingsCode = SKPARAMCONTROL("SAVINGSCODE", "ParamLong")
        If Val(SavingsCode) = 0 Then
            MsgBox("Please Set SAVINGSCODE in ParamControl")
            Exit Sub
        End If
        SavCode = Val(SavingsCode)
        ' Takes the text after the backtick in the branch combo, so "Name`12" gives " and branch
        ' in(12)"; without a backtick Val reads the combo text from its start.
        BranchNames = " and branch in(" & Val(Trim(Mid(CboBranchI.Text, InStr(Trim(CboBranchI.Text), "`") + 1))) & ")"
        ' For these three compcode values the database names are fixed here and the branch filter
        ' from the combo is replaced by a fixed branch.
        If UCase(Trim(compcode)) = "LANVALIO34" Then
            ' Characters 6-7 and 8-9 of TRANDB pass through Val, which drops leading zeros, so
            ' "05" and "06" append "56".
            DBTran = "SERVER.SRRA4" & Val(Mid(TRANDB, 6, 2)) & Val(Mid(TRANDB, 8, 2))
            DBMain = "SERVER.SRRA4MAIN"
            BranchNames = " and branch in(1)"
        ElseIf UCase(Trim(compcode)) = "SRRM0" Then
            DBTran = "SRRI0" & Val(Mid(TRANDB, 6, 2)) & Val(Mid(TRANDB, 8, 2))
            DBMain = "SRRI0MAIN"
            BranchNames = " and branch in(4)"
        ElseIf UCase(Trim(compcode)) = "SRRD2" Then
            DBTran = "SRRC8" & Val(Mid(TRANDB, 6, 2)) & Val(Mid(TRANDB, 8, 2))
            DBMain = "SRRC8MAIN"
            BranchNames = " and branch in(5)"
        End If
        ' First union part: one row per agent, join date and branch from SavMaster, with Days and
        ' DepartmentCode left at zero.
        SkSaveIN = " Select JDate,JDate RDate,(select top 1 Branch from " & MAINDB & ".Dbo.Branch where branchcode=D.Branch) BranchName,Branch BranchCode,cast (0.00 as decimal(15,2)) Days,"
        SkSaveIN = SkSaveIN & "0 DepartmentCode,"
        SkSaveIN = SkSaveIN & "Null Department,"
        ' SalMan joins the agent name with the short name, in brackets, of the operator reached
        ' through the agent's customer record.
        SkSaveIN = SkSaveIN & " cast(isnull((select Top 1 AgentName COLLATE Latin1_General_CI_AI from " & DBMain & ".Dbo.AgentMaster where AgentCode=D.Agentcode),'') as varchar(100)) + ' [ ' + cast(isnull((Select Top 1 isnull(Oper_ShName,'') from " & DBMain & ".Dbo.Operator where Oper_Code=(Select top 1 Oper_Code from " & DBMain & ".Dbo.Operator where CusCode=(Select Top 1 CusCode from " & DBMain & ".Dbo.Customer where AgentCode=D.AgentCode))),'') as varchar(100)) +' ]' SalMan,"
        ' SalesMan finds the MAINDB operator code by matching that short name, so later lookups
        ' against MAINDB.Operator work on it.
        SkSaveIN = SkSaveIN & "(Select Top 1 Oper_Code from " & MAINDB & ".Dbo.Operator where Oper_ShName=(Select top 1 Oper_ShName from " & DBMain & ".Dbo.Operator where CusCode=(Select Top 1 CusCode from " & DBMain & ".Dbo.Customer where AgentCode=D.AgentCode))) SalesMan,"
        ' CommAmt is 0.25 percent of the day's total, e.g. 20000 gives 50.
        SkSaveIN = SkSaveIN & "'CHIT' MetalName,count(*) Cnt,sum(Amount) Amount,(isnull(sum(Amount),0)*0.25)/100 CommAmt into SKIncenGen" & Trim(Node_Id) & " from " & DBTran & ".Dbo.SavMaster D "
        SkSaveIN = SkSaveIN & " where isnull(de,'') <>'Y' and JDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
        SkSaveIN = SkSaveIN & BranchNames
        ' Rows with a null or zero AgentCode never reach the incentive table.
        SkSaveIN = SkSaveIN & " and isnull(AgentCode,0)<>0 "
        SkSaveIN = SkSaveIN & " group by agentcode,JDate,Branch "
        SkSaveIN = SkSaveIN & " Union All "
        ' Second union part: office staff. JDate is the operator's joining date, which the
        ' read-back query uses to split staff who joined before the range from later joiners.
        ' Grouping by ADate and Oper_Code gives one row per attendance day, so Cnt is 1 and
        ' CommAmt is the per-day rate.
        SkSaveIN = SkSaveIN & " Select (select Top 1 JDate from " & MAINDB & ".Dbo.Operator where Oper_Code=D.Oper_Code) JDate,ADate,Null BranchName,0 BranchCode," & NoofDay & " Days,"
        SkSaveIN = SkSaveIN & "(Select top 1 DepartmentCode from " & MAINDB & ".Dbo.Operator where Oper_Code=D.Oper_Code) DepartmentCode,"
        SkSaveIN = SkSaveIN & "(Select top 1 Department from " & MAINDB & ".Dbo.Department where DepartmentCode=(Select top 1 DepartmentCode from " & MAINDB & ".Dbo.Operator where Oper_Code=D.Oper_Code)) Department,"
        SkSaveIN = SkSaveIN & " cast(isnull((select Top 1 OperName COLLATE Latin1_General_CI_AI from " & MAINDB & ".Dbo.Operator where Oper_Code=D.Oper_Code),'') as varchar(100)) + ' [ ' + cast(isnull((Select Top 1 isnull(Oper_ShName,'') from " & MAINDB & ".Dbo.Operator where Oper_Code=D.Oper_Code),'') as varchar(100)) +' ]' SalMan,D.Oper_Code SalesMan,"
        SkSaveIN = SkSaveIN & "'OFFICE STAFF' MetalName,count(distinct ADate) Cnt,4000 Amount," & OffAttnD & " CommAmt from " & MAINDB & ".Dbo.StaffAttnd D "
        SkSaveIN = SkSaveIN & " where isnull(de,'') <>'Y' and ADate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
        ' Only operators who joined by the end date, are not deleted or retired, and belong to
        ' department code 38.
        SkSaveIN = SkSaveIN & " and Oper_Code in(select oper_code from " & MAINDB & ".Dbo.Operator where  JDate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y' and isnull(Retd,'')<>'Y' and  DepartmentCode in(38)) "
        SkSaveIN = SkSaveIN & " group by ADate,Oper_code "
        SkSaveIN = SkSaveIN & " Union All "
        ' Third union part, the same shape for every other department, with 5000 and the general
        ' per-day rate.
        SkSaveIN = SkSaveIN & " Select (select Top 1 JDate from " & MAINDB & ".Dbo.Operator where Oper_Code=D.Oper_Code) JDate,ADate,Null BranchName,0 BranchCode," & NoofDay & " Days,"
        SkSaveIN = SkSaveIN & "(Select top 1 DepartmentCode from " & MAINDB & ".Dbo.Operator where Oper_Code=D.Oper_Code) DepartmentCode,"
        SkSaveIN = SkSaveIN & "(Select top 1 Department from " & MAINDB & ".Dbo.Department where DepartmentCode=(Select top 1 DepartmentCode from " & MAINDB & ".Dbo.Operator where Oper_Code=D.Oper_Code)) Department,"
        SkSaveIN = SkSaveIN & " cast(isnull((select Top 1 OperName COLLATE Latin1_General_CI_AI from " & MAINDB & ".Dbo.Operator where Oper_Code=D.Oper_Code),'') as varchar(100)) + ' [ ' + cast(isnull((Select Top 1 isnull(Oper_ShName,'') from " & MAINDB & ".Dbo.Operator where Oper_Code=D.Oper_Code),'') as varchar(100)) +' ]' SalMan,D.Oper_Code SalesMan,"
        SkSaveIN = SkSaveIN & "'GENERAL STAFF' MetalName,count(distinct ADate) Cnt,5000 Amount," & GenAttnD & " CommAmt from " & MAINDB & ".Dbo.StaffAttnd D "
        SkSaveIN = SkSaveIN & " where isnull(de,'') <>'Y' and ADate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
        SkSaveIN = SkSaveIN & " and Oper_Code in(select oper_code from " & MAINDB & ".Dbo.Operator where  JDate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y' and isnull(Retd,'')<>'Y' and  DepartmentCode not in(38)) "
        SkSaveIN = SkSaveIN & " group by ADate,Oper_code "
        ' Nothing is read back if the work table could not be created.
        If SKCREATE(SkSaveIN, RepTranCon) = False Then
            MsgBox("Create Error. Kindly ReTry")
            Exit Sub
        End If
        ' Staff who joined before the range: Cnt sums days present, but CommAmt is the full fixed
        ' Amount (4000 or 5000) whatever the attendance.
        SqlStr = "Select ' ' Sele,MetalName Details,salman Name,salesman Oper_Code,SUM(isnull(cnt,0)) Cnt,max(isnull(Amount,0)) Amount,cast(ROUND(max(isnull(Amount,0)),0) as decimal(15,2)) CommAmt,(Select Top 1 CusCode from " & MAINDB & ".Dbo.Operator where Oper_Code=D.salesman) CusCode from SKIncenGen" & Trim(Node_Id) & " D "
        SqlStr = SqlStr & " where isnull(MetalName,'') not in('CHIT') and JDate<'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' "
        SqlStr = SqlStr & " group by salman,salesman,MetalName "
        SqlStr = SqlStr & " Union All "
        ' Staff who joined on or after the start date: CommAmt sums the per-day rates, e.g. 10
        ' days at 133 gives 1330.
        SqlStr = SqlStr & " Select ' ' Sele,MetalName Details,salman Name,salesman Oper_Code,SUM(isnull(cnt,0)),max(isnull(Amount,0)) Amount,cast(ROUND(isnull(SUM(isnull(CommAmt,0)),0),0) as decimal(15,2)) CommAmt,(Select Top 1 CusCode from " & MAINDB & ".Dbo.Operator where Oper_Code=D.salesman) CusCode from SKIncenGen" & Trim(Node_Id) & " D "
        SqlStr = SqlStr & " where isnull(MetalName,'') not in('CHIT') and JDate>='" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' "
        SqlStr = SqlStr & " group by salman,salesman,MetalName "
        SqlStr = SqlStr & " Union All "
        ' Savings rows: count, amount and commission are summed per agent across all days and
        ' branches.
        SqlStr = SqlStr & " Select ' ' Sele,MetalName Details,salman Name,salesman Oper_Code,SUM(isnull(cnt,0)),SUM(isnull(Amount,0)) Amount,cast(ROUND(isnull(SUM(isnull(CommAmt,0)),0),0) as decimal(15,2)) CommAmt,(Select Top 1 CusCode from " & MAINDB & ".Dbo.Operator where Oper_Code=D.salesman) CusCode from SKIncenGen" & Trim(Node_Id) & " D "
        SqlStr = SqlStr & " where isnull(MetalName,'') in('CHIT') "
        ' Ordering by name and code keeps each person's rows together in the grid.
        SqlStr = SqlStr & " group by salman,salesman,MetalName order by salman,salesman,Details "
        CS = New SqlClient.SqlConnection
        CS.ConnectionString = RepTranStr
        ' The connection is disposed even if Open or Fill throws; the exception then leaves the
        ' handler before the grid is touched.
        Try
            CS.Open()
            DA = New SqlClient.SqlDataAdapter(SqlStr, CS)
            DS = New DataSet
            DA.Fill(DS, "SKIncenGenV" & Node_Id)
        Finally
            CS.Dispose()
        End Try
        Fgrid = MsfIncentive
        With Fgrid
            .Height = 500
            ' The old binding is cleared before the new table is bound.
            .DataSource = Nothing
            .DataSource = DS.Tables("SKIncenGenV" & Node_Id)
            .Cols(0).Visible = False
            .Refresh()
        End With
        Fgrid = Nothing
    End Sub

    Private Sub CmdExitI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExitI.Click
        ' Only hides the frame; the grid keeps whatever it was last bound to.
        FrameIncentive.Visible = False
    End Sub

    Private Sub cmdViewI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdViewI.Click
        Dim CS As SqlClient.SqlConnection
        Dim DS As DataSet
        Dim DA As SqlClient.SqlDataAdapter
        Dim SQLstr As String
        Dim Fgrid As C1.Win.C1FlexGrid.C1FlexGrid
        Generate = False
        ' Reads saved commission rows for the range through TranStr, not the RepTranStr connection
        ' used when generating.
        SQLstr = " Select "
        SQLstr = SQLstr & " 0 Sno,"
        SQLstr = SQLstr & "(Select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=D.CusCode) Name,"
        ' Each CASE keeps one Details group and yields Null for the rest, so a customer with no
        ' rows in a group gets Null in that column rather than 0.
        SQLstr = SQLstr & " cast(sum(case when isnull(Details,'') in('OFFICE STAFF','GENERAL STAFF') then isnull(Amount,0) else Null End) as decimal(15,2)) COMMON,"
        SQLstr = SQLstr & " cast(sum(case when isnull(Details,'') in('CHIT') then isnull(Cnt,0) else Null End) as decimal(15,2)) CHITCNT,"
        SQLstr = SQLstr & " cast(sum(case when isnull(Details,'') in('CHIT') then isnull(BillAmount,0) else Null End) as decimal(15,2)) CHITAMT,"
        SQLstr = SQLstr & " cast(sum(case when isnull(Details,'') in('CHIT') then isnull(Amount,0) else Null End) as decimal(15,2)) CHITCOMM,"
        SQLstr = SQLstr & " cast(sum(case when isnull(Details,'') in('CHITMINUS') then isnull(Amount,0) else Null End) as decimal(15,2)) CHITMINUS,"
        ' OTHERS collects every Details value not named in the four groups, so TOTAL equals the
        ' sum of COMMON, CHITCOMM, CHITMINUS and OTHERS where those are present.
        SQLstr = SQLstr & " cast(sum(case when isnull(Details,'') not in('CHITMINUS','CHIT','OFFICE STAFF','GENERAL STAFF') then isnull(Amount,0) else Null End) as decimal(15,2)) OTHERS,"
        SQLstr = SQLstr & " cast(sum(isnull(Amount,0)) as decimal(15,2)) TOTAL,"
        SQLstr = SQLstr & " CusCode from StaffCommission D  where isnull(de,'')<>'Y' and RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'"
        SQLstr = SQLstr & " group by CusCode"
        ' The grand-total row uses Sno 999 so the order by Sno puts it after every customer row,
        ' which carries Sno 0.
        SQLstr = SQLstr & " union all Select 999 sno,"
        SQLstr = SQLstr & " 'TOTAL' Name,"
        SQLstr = SQLstr & " cast(sum(case when isnull(Details,'') in('OFFICE STAFF','GENERAL STAFF') then isnull(Amount,0) else Null End) as decimal(15,2)) COMMON,"
        SQLstr = SQLstr & " cast(sum(case when isnull(Details,'') in('CHIT') then isnull(Cnt,0) else Null End) as decimal(15,2)) CHITCNT,"
        SQLstr = SQLstr & " cast(sum(case when isnull(Details,'') in('CHIT') then isnull(BillAmount,0) else Null End) as decimal(15,2)) CHITAMT,"
        SQLstr = SQLstr & " cast(sum(case when isnull(Details,'') in('CHIT') then isnull(Amount,0) else Null End) as decimal(15,2)) CHITCOMM,"
        SQLstr = SQLstr & " cast(sum(case when isnull(Details,'') in('CHITMINUS') then isnull(Amount,0) else Null End) as decimal(15,2)) CHITMINUS,"
        SQLstr = SQLstr & " cast(sum(case when isnull(Details,'') not in('CHITMINUS','CHIT','OFFICE STAFF','GENERAL STAFF') then isnull(Amount,0) else Null End) as decimal(15,2)) OTHERS,"
        SQLstr = SQLstr & " cast(sum(isnull(Amount,0)) as decimal(15,2)) TOTAL,"
        ' The total row has a Null CusCode and covers the same range and deletion filter as the
        ' per-customer rows.
        SQLstr = SQLstr & " Null CusCode from StaffCommission D  where isnull(de,'')<>'Y' and RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'"
        SQLstr = SQLstr & " order by Sno,Name,CusCode"
        CS = New SqlClient.SqlConnection
        CS.ConnectionString = TranStr
        Try
            CS.Open()
            DA = New SqlClient.SqlDataAdapter(SQLstr, CS)
            DS = New DataSet
            DA.Fill(DS, "SKIncenGenVI" & Node_Id)
        Finally
            CS.Dispose()
        End Try
        Fgrid = MsfIncentive
        With Fgrid
            .Height = 500
            .DataSource = Nothing
            .DataSource = DS.Tables("SKIncenGenVI" & Node_Id)
            ' Hides the first two grid columns and the trailing CusCode column.
            .Cols(0).Visible = False
            .Cols(1).Visible = False
            .Cols(.Cols.Count - 1).Visible = False
            .Refresh()
        End With
        Fgrid = Nothing
    End Sub

End Class
