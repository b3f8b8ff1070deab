' Builds a salary-and-bonus report for staff and handles focus changes on the salary entry fields.
' Most handlers here call BackColorSk with a code as a field gains or loses focus. The report runs
' in three steps, in this order. First the user picks a date and the per-node work table is
' cleared. Next a SELECT ... INTO fills that table in the BACKDB database through MainCon, using
' the branch, staff, designation and retirement filters. Last, a parameterised query over the
' table works out length of service and bonus, and the result is bound to the Msf grid.
Imports System.Data.SqlClient
Partial Public Class frmSalaryMaster
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Leave handlers in this group pass 0 to BackColorSk and the matching Enter handlers pass 1.
    ''' Keep that pairing when adding a field.
    ''' </summary>
    Private Sub TxtConveyance_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtConveyance.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtLeaveSalary_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtLeaveSalary.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtLeaveSalary_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtLeaveSalary.TextChanged

    End Sub
    Private Sub TxtTotal_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotal.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtTotal_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotal.TextChanged

    End Sub

    Private Sub TxtLeaveBonus_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtLeaveBonus.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtLeaveBonus_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtLeaveBonus.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtLeaveBonus_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtLeaveBonus.TextChanged

    End Sub
    Private Sub TxtLeaveMonth_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtLeaveMonth.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtLeaveMonth_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtLeaveMonth.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtLeaveMonth_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtLeaveMonth.TextChanged

    End Sub
    Private Sub TxtBEL_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBEL.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtBEL_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBEL.TextChanged

    End Sub
    Private Sub TxtBSL_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBSL.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtBSL_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBSL.TextChanged

    End Sub
    Private Sub TxtLCL_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtLCL.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtLCL_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtLCL.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtLSL_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtLSL.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtLSL_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtLSL.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtLEL_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtLEL.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtLEL_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtLEL.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CmbParty_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtLML_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtLML.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtOthers_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtOthers.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtLML_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtLML.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtLML_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtLML.TextChanged

    End Sub
    Private Sub TxtOthDeductions_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtOthDeductions.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtBasic_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBasic.TextChanged

    End Sub
    Private Sub chkCashBank_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkCashBank.CheckedChanged
    End Sub
    Private Sub chkCashBank_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkCashBank.Enter
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' Pressing Enter on the checkbox moves focus straight to CboFixed, so the key works as a
    ''' next-field shortcut.
    ''' </summary>
    Private Sub chkCashBank_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles chkCashBank.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboFixed.Focus()
        End If
    End Sub
    ''' <summary>
    ''' This Leave handler passes 2 rather than the 0 used by the text fields.
    ''' </summary>
    Private Sub chkCashBank_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkCashBank.Leave
        BackColorSk(sender, 2)
    End Sub
    ''' <summary>
    ''' Stops early, with nothing queried, if the date prompt returns nothing or if creating the
    ''' work table fails. Otherwise the bound grid holds one row per report line.
    ''' </summary>
    Private Sub cmdReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReport.Click
        Dim SqlCon As New SqlConnection
        Dim SqlDA As SqlDataAdapter
        Dim DS As DataSet
        Dim RepDate As String
        Dim SqlStr As String = ""
        MsfSalView.Visible = False
        ' The work table name ends in Node_Id, so each node has its own copy. SELECT ... INTO
        ' below fails if that table already exists, so it is passed to SKCLEAR first.
        SKCLEAR("SKSalaryRepM" & Trim(Node_Id), BackCon)
        RepDate = ""
        ' FrmMsgBox is driven through shared globals. MsgMessage, MsgTitle and MsgShow are set
        ' before ShowDialog, and the chosen value comes back in MsgReturn, which is blanked first
        ' so a stale value cannot pass as a date.
        MsgReturn = ""
        MsgMessage = "ENTER THE CALCULATION DATE"
        MsgTitle = "S.Solsatro"
        FrmMsgBox.DtpFrDate.Value = Now.ToString("dd/MMM/yyyy")
        MsgShow = "4"
        FrmMsgBox.ShowDialog()
        If Trim(MsgReturn) = "" Then
            MsgBox("Invalid Date")
            Exit Sub
        Else
            RepDate = Trim(MsgReturn)
        End If
        ' The work table gets one row for each non-deleted SalaryMaster row. Basic, PF, ESI and
        ' Total always come from that staff member's non-deleted row with the highest Rno, while
        ' UpDated, UpTime and BankAmt come from the row itself. RepDate is inlined here with its
        ' single quotes doubled, unlike the later query, which takes it as a parameter.
        SqlStr = "Select (select top 1 Branch from Branch where branchcode=(Select top 1 Branch from OperDepartMent where isnull(EndDate,'')='' and isnull(De,'')<>'Y' and Oper_Code=S.oper_Code)) BranchName," & _
                    "(Select top 1 Department from Department where isnull(de,'')<>'Y' and DepartmentCode=(Select top 1 DepartmentCode from Operator where Oper_Code=S.Oper_Code)) Department," & _
                    "(select OperName from Operator where Oper_Code=S.Oper_Code) StaffName," & _
                    "(Select top 1 Designation from Designation where isnull(de,'')<>'Y' and DesignationCode=(Select top 1 DesignationCode from Operator where Oper_Code=S.Oper_Code)) Designation," & _
                    "convert(varchar,(select top 1 JDate from Operator where Oper_Code=S.Oper_Code),103) JoinDate," & _
                    "(select Top 1 Basic from SalaryMaster where Oper_Code=S.Oper_Code and isnull(De,'')<>'Y'  order by Rno desc) Basic," & _
                    "(select Top 1 PFDEDUCT from SalaryMaster where Oper_Code=S.Oper_Code and isnull(De,'')<>'Y'  order by Rno desc) PF," & _
                    "(select Top 1 ESIDEDUCT from SalaryMaster where Oper_Code=S.Oper_Code and isnull(De,'')<>'Y'  order by Rno desc) ESI," & _
                    "(select Top 1 NETAMT from SalaryMaster where Oper_Code=S.Oper_Code and isnull(De,'')<>'Y'  order by Rno desc) Total," & _
                    "UpDated,UpTime,Oper_Code,BankAmt,(Select top 1 Gender from Operator where Oper_Code=S.Oper_Code) MF," & _
                    "DateDiff(d,(select top 1 JDate from Operator where Oper_Code=S.Oper_Code),'" & Replace(Trim(RepDate), "'", "''") & "') Days," & _
                    "(select top 1 JDate from Operator where Oper_Code=S.Oper_Code) JDate into " & BACKDB & ".Dbo.SKSalaryRepM" & Trim(Node_Id) & " From SalaryMaster S where isnull(de,'')<>'Y' "
        ' Combo entries carry their code after a backtick. For example, "Main`3" gives Val("3") =
        ' 3 and adds the filter. If there is no backtick, InStr returns 0, Mid starts at 1, Val of
        ' the plain text is usually 0, and no filter is added.
        If Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1)) > 0 Then
            SqlStr = SqlStr & " and oper_code in(Select Oper_Code from OperDepartMent where isnull(EndDate,'')='' and isnull(De,'')<>'Y' and branch=" & "" & Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1)) & ") "
        End If
        ' Staff filtering is an exact Oper_Code match, while branch and designation filter through
        ' subqueries on OperDepartMent and Operator.
        If Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1)) > 0 Then
            SqlStr = SqlStr & " and oper_code=" & "" & Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1)) & ""
        End If
        If Val(Trim(Mid(cboPost.Text, InStr(Trim(cboPost.Text), "`") + 1))) > 0 Then
            SqlStr = SqlStr & " and Oper_Code in(Select Oper_Code from Operator where isnull(de,'')<>'Y' and isnull(DesignationCode,0)=" & "" & Val(Mid(Trim(cboPost.Text), InStr(Trim(cboPost.Text), "`") + 1)) & ") "
        End If
        ' For this one company code, retired staff are always left out with no prompt.
        If UCase(Trim(compcode)) = "SRRA2" Then
            SqlStr = SqlStr & " and Oper_Code in(Select Oper_Code from Operator where isnull(de,'')<>'Y'  and isnull(Retd,'')<>'Y' ) "
        Else
            ' Yes keeps only retired staff and No keeps only active staff. Cancel adds no
            ' condition, so both retired and active staff are included.
            SkCon = MsgBox("Retired Staff Only", MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel, "Lantalor Question?")
            If SkCon = vbNo Then
                SqlStr = SqlStr & " and Oper_Code in(Select Oper_Code from Operator where isnull(de,'')<>'Y'  and isnull(Retd,'')<>'Y' ) "
            ElseIf SkCon = vbYes Then
                SqlStr = SqlStr & " and Oper_Code in(Select Oper_Code from Operator where isnull(de,'')<>'Y'  and isnull(Retd,'')='Y' ) "
            End If
        End If
        ' MainCon creates the table and BackStr reads it below. A failure here must stop the
        ' method, because the next query needs the table.
        If SKCREATE(SqlStr, MainCon) = False Then
            MsgBox("Create Error. Kindly ReTry")
            Exit Sub
        End If
        ' The report query takes every work-table column and adds Details, Salary, Slab and Bonus.
        ' Each is computed against @RepDate, which is bound as a parameter before Fill.
        SqlStr = "Select *,"
        ' DATEDIFF in months is an integer, so /12 gives whole years. For example, 27 months gives
        ' 27/12 = 2 and 27 - 24 = 3, which reads "2 Years 3 Months".
        SqlStr = SqlStr & "cast(isnull(floor(datediff(MM,jdate,@RepDate)/12),'') as varchar(100)) + ' Years ' +"
        SqlStr = SqlStr & "cast(isnull(floor(datediff(MM,jdate,@RepDate))-(floor(floor(datediff(MM,jdate,@RepDate)/12)*12)),'') as varchar(100)) + ' Months' Details, "
        SqlStr = SqlStr & "Total Salary,"
        ' Slab is the text label for the band that Bonus below applies. The day bands are tested
        ' top-down, so the first match wins, and any band change must be made in both CASE
        ' expressions.
        SqlStr = SqlStr & "(case "
        SqlStr = SqlStr & "when datediff(DAY,jdate,@RepDate) between 0 and 30 then cast(1000 as varchar(10)) + ' Rs'"
        SqlStr = SqlStr & "when datediff(DAY,jdate,@RepDate) between 31 and 60 then  cast(1500 as varchar(10)) + ' Rs'"
        SqlStr = SqlStr & "when datediff(DAY,jdate,@RepDate) between 61 and 90 then  cast(2000  as varchar(10)) + ' Rs'"
        SqlStr = SqlStr & "when datediff(DAY,jdate,@RepDate) between 91 and 180 then cast(0.25 as varchar(10)) + ' %'"
        SqlStr = SqlStr & "when datediff(DAY,jdate,@RepDate) between 181 and 364 then cast(0.5 as varchar(10)) + ' %'"
        SqlStr = SqlStr & "when datediff(DAY,jdate,@RepDate) =365 then cast(0.75 as varchar(10)) + ' %'"
        SqlStr = SqlStr & "when datediff(DAY,jdate,@RepDate) between 366 and 1825 then cast(1 as varchar(10)) + ' %'"
        SqlStr = SqlStr & "when datediff(DAY,jdate,@RepDate) between 1826 and 4015 then cast(1.25 as varchar(10)) + ' %'"
        SqlStr = SqlStr & "when datediff(DAY,jdate,@RepDate) >= 4016 then cast(1.5 as varchar(10)) + ' %'"
        SqlStr = SqlStr & "else cast(0 as varchar(10)) + ' Rs' end ) Slab,"
        ' Up to 90 days the bonus is a flat 1000, 1500 or 2000. After that it is Total times a
        ' factor, rounded to an int. For example, 200 days with Total 12000 falls in 181–364,
        ' giving 12000 × 0.5 = 6000. Exactly 365 days uses 0.75. A negative day count, such as a
        ' join date after RepDate, or a null join date falls to ELSE and gives 0.
        SqlStr = SqlStr & "(case "
        SqlStr = SqlStr & "when datediff(DAY,jdate,@RepDate) between 0 and 30 then cast(1000 as int)"
        SqlStr = SqlStr & "when datediff(DAY,jdate,@RepDate) between 31 and 60 then cast(1500 as int)"
        SqlStr = SqlStr & "when datediff(DAY,jdate,@RepDate) between 61 and 90 then cast(2000 as int)"
        SqlStr = SqlStr & "when datediff(DAY,jdate,@RepDate) between 91 and 180 then cast(Round(isnull(Total,0)* 0.25,0) as int)"
        SqlStr = SqlStr & "when datediff(DAY,jdate,@RepDate) between 181 and 364 then cast(Round(isnull(Total,0)* 0.5,0) as int)"
        SqlStr = SqlStr & "when datediff(DAY,jdate,@RepDate) =365 then cast(Round(isnull(Total,0)* 0.75,0) as int)"
        SqlStr = SqlStr & "when datediff(DAY,jdate,@RepDate) between 366 and 1825 then cast(Round(isnull(Total,0)* 1,0) as int)"
        SqlStr = SqlStr & "when datediff(DAY,jdate,@RepDate) between 1826 and 4015 then cast(Round(isnull(Total,0)* 1.25,0) as int)"
        SqlStr = SqlStr & "when datediff(DAY,jdate,@RepDate) >= 4016 then cast(Round(isnull(Total,0)* 1.5,0) as int)"
        SqlStr = SqlStr & "else 0 end ) Bonus"
        SqlStr = SqlStr & " from SKSalaryRepM" & Trim(Node_Id) & " D "
        ' Yes sorts Designation before Department within each branch. Both orders then sort by MF
        ' and StaffName.
        If MsgBox("Order by Designation Wise", MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, "S.Solsatro") = vbYes Then
            SqlStr = SqlStr & "  order by BranchName,Designation,Department,MF,StaffName "
        Else
            SqlStr = SqlStr & "  order by BranchName,Department,Designation,MF,StaffName "
        End If
        ' The table name has no database prefix here, so this query finds the table only if
        ' BackStr opens the database that BACKDB names above.
        SqlCon.ConnectionString = BackStr
        ' The connection is disposed even when Open or Fill throws. Any such exception still
        ' leaves the method before the grid code runs.
        Try
            SqlCon.Open()
            SqlDA = New SqlDataAdapter(SqlStr, SqlCon)
            SqlDA.SelectCommand.Parameters.AddWithValue("@RepDate", Trim(RepDate))
            DS = New DataSet
            SqlDA.Fill(DS, "SKSALREP" & Node_Id)
        Finally
            SqlCon.Dispose()
        End Try
        ' The grid is resized, made visible and rebound. DataSource is set to Nothing first so the
        ' grid is rebuilt from the new table.
        With Msf
            .Width = 996
            .Height = 550
            .Visible = True
            .DataSource = Nothing
            .DataSource = DS.Tables("SKSALREP" & Node_Id)
            .Cols(0).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
            .Cols(0).Width = 50
            .Cols(1).Width = 125
            .Cols(2).Width = 125
            .Cols(3).Width = 200
            .Cols(4).Width = 125
            .Cols(5).Width = 85
            .Cols(6).Width = 100
            .Cols(7).Width = 60
            .Cols(8).Width = 60
            .Cols(9).Width = 100
            ' Column 0 holds the serial numbers written below, so columns 1–9 line up with
            ' BranchName through Total in the select list. Columns 10–12, which hold UpDated,
            ' UpTime and Oper_Code, are hidden.
            .Cols(10).Visible = False
            .Cols(11).Visible = False
            .Cols(12).Visible = False
            Dim LopCount As Integer
            ' Row 0 is the header row, so it gets the caption "Sno" and each data row gets its own
            ' index. With three data rows, for example, rows 1 to 3 show 1, 2 and 3.
            For LopCount = 0 To .Rows.Count - 1
                If LopCount = 0 Then
                    .Item(LopCount, 0) = "Sno"
                Else
                    .Item(LopCount, 0) = LopCount
                End If
            Next
            .Focus()
        End With
    End Sub
    Private Sub Msf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Msf.Click

    End Sub
End Class
