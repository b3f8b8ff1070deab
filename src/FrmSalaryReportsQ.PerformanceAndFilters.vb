' Builds the staff performance report for a date range and shows it in the MsfReport grid, and
' drives the branch and staff combo boxes that narrow it. Combo selections are read by taking the
' number after the backtick in the combo text, so a text such as "NAME`25" yields code 25, while
' text without a backtick gives Val of the whole text, usually 0, meaning no filter. The report
' query joins detail rows with one total row per branch, and the grid later tells them apart by
' the Sno column. The branch choice also narrows the staff list, and a staff choice fills cboPost
' with that person's designation.
Imports System.Data.SqlClient
Partial Public Class FrmSalaryReportsQ
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Detail rows carry Sno 0 and the per-branch total rows carry Sno 1. Ordering by Branch, Sno,
    ''' Name therefore places each branch's TOTAL row after its staff rows.
    ''' </summary>
    Private Sub CmdPerfomance_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdPerfomance.Click
        StrType = "PERFOMANCE"
        MsfReport.Visible = True
        MsfReport1.Visible = False
        Msf.Visible = False
        StrPType = "PERFOMANCE"
        Dim MyCon As New SqlClient.SqlConnection
        MyCon.ConnectionString = MainStr
        MyCon.Open()

        Dim strsql As String
        strsql = "Select Rno,Branch,(Select top 1 Branch from Branch where branchcode=D.Branch) BranchName,(select top 1 OperName from Operator where Oper_Code=D.Oper_Code) Name,"
        strsql = strsql & "CusCode,Designation,BasicAmt Basic,OpeLeave Ope,CurLeave Curr,TotLeave Tot,AdjtP [Adjt+],AdjtM [Adjt-],BalLeave Bal,"
        strsql = strsql & "SalPerDay,LeaveAmt SalAmt,Nights,BataAmt,TotalP [Total+],TotalM [Total-],Cash,Bank,Oper_Code,0 Sno from staffperfomance d "
        strsql = strsql & "where ISNULL(de,'')<>'Y' and FrDate='" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and ToDate='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
        ' A staff or branch code of 0 adds no condition, so every staff member or branch in the
        ' date range is included.
        If Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1)) > 0 Then
            strsql = strsql & " and isnull(Oper_Code,0)=" & Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1))
        End If
        If Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1)) > 0 Then
            strsql = strsql & " and isnull(D.Branch,0)=" & Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1))
        End If
        ' The total half repeats the same date, staff and branch conditions, so each branch's sums
        ' cover exactly the detail rows listed above them.
        strsql = strsql & " union all Select 0 Rno,Branch,(Select top 1 Branch from Branch where branchcode=D.Branch) BranchName,'TOTAL' Name,"
        strsql = strsql & "Null CusCode,Null Designation,Null Basic,Null  Ope,Null  Curr,Null  Tot,Null  [Adjt+],Null  [Adjt-],Null  Bal,"
        strsql = strsql & "Null SalPerDay,sum(LeaveAmt) SalAmt,Null Nights,sum(BataAmt) BataAmt,sum(TotalP) [Total+],sum(TotalM) [Total-],sum(Cash) Cash,sum(Bank) Bank,Null Oper_Code,1 Sno from staffperfomance d "
        strsql = strsql & "where ISNULL(de,'')<>'Y' and FrDate='" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and ToDate='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
        If Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1)) > 0 Then
            strsql = strsql & " and isnull(Oper_Code,0)=" & Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1))
        End If
        If Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1)) > 0 Then
            strsql = strsql & " and isnull(D.Branch,0)=" & Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1))
        End If
        ' Grouping only by Branch gives one total row per branch; the non-summed columns are
        ' returned as Null to match the detail half's column list.
        strsql = strsql & " group by Branch Order by Branch,Sno,Name"

        Dim Adp As SqlClient.SqlDataAdapter
        Adp = New SqlClient.SqlDataAdapter(strsql, MyCon)
        Dim Ds As New DataSet
        ' The table name gets the Node_Id suffix, and the binding below must look it up under the
        ' same name.
        Adp.Fill(Ds, "SKSALARYSReport" & Node_Id)
        MyCon.Dispose()
        With MsfReport
            .Visible = True
            ' Clearing DataSource before rebinding makes the grid rebuild its columns from the new
            ' table.
            .DataSource = Nothing
            .DataSource = Ds.Tables("SKSALARYSReport" & Node_Id)
            ' StrPType was set to PERFOMANCE at the top of this handler, so only this first layout
            ' runs here. Column 0 is the grid's row-number column, so Rno lands at index 1 and
            ' Name at index 4. Indexes 20 to 23 hold Cash, Bank, Oper_Code and Sno.
            If StrPType = "PERFOMANCE" Then
                .Cols(0).Width = 50
                .Cols(1).Visible = False
                .Cols(2).Visible = False
                .Cols(3).Visible = False
                .Cols(4).Width = 250
                .Cols(5).Visible = False
                .Cols(6).Visible = False
                .Cols(7).Visible = False
                .Cols(8).Width = 50
                .Cols(9).Width = 50
                .Cols(10).Width = 50
                .Cols(11).Width = 50
                .Cols(12).Width = 50
                .Cols(13).Width = 50
                .Cols(14).Width = 75
                .Cols(15).Width = 90
                .Cols(16).Width = 50
                .Cols(17).Width = 75
                .Cols(18).Width = 90
                .Cols(19).Width = 90
                .Cols(20).Visible = False
                .Cols(21).Visible = False
                .Cols(22).Visible = False
                .Cols(23).Visible = False
            ElseIf StrPType = "ESIPF" Then
                .Cols(0).Width = 50
                .Cols(1).Visible = False
                .Cols(2).Visible = False
                .Cols(3).Visible = False
                .Cols(4).Width = 250
                .Cols(5).Visible = False
                .Cols(6).Visible = False
                .Cols(7).Visible = False
                .Cols(20).Visible = False
                .Cols(23).Visible = False
                .Cols(24).Visible = False
                .Cols(25).Visible = False
                .Cols(26).Visible = False
            Else
                .Cols(0).Width = 50
                .Cols(1).Visible = False
                .Cols(2).Visible = False
                .Cols(3).Visible = False
                .Cols(4).Width = 250
                .Cols(5).Visible = False
                .Cols(6).Visible = False
                .Cols(7).Visible = False
                .Cols(8).Visible = False
                .Cols(9).Visible = False
                .Cols(10).Width = 100
                .Cols(11).Width = 85
                .Cols(11).Width = 85
                .Cols(12).Width = 85
                .Cols(13).Width = 100
                .Cols(14).Width = 100
                .Cols(15).Width = 100
                .Cols(17).Visible = False
                .Cols(18).Visible = False
                .Cols(19).Visible = False
            End If
            .Refresh()
        End With
        Dim cs As C1.Win.C1FlexGrid.CellStyle
        cs = Nothing
        cs = MsfReport.Styles.Add("Yellow")
        cs.BackColor = Color.Yellow
        Dim k As Integer
        Dim i As Integer
        ' Row 0 is the header, so the loop starts at 1. Total rows are painted yellow across every
        ' column. Other rows get their grid row index as a serial number. For example, three staff
        ' rows plus a total give 1, 2, 3, a yellow row 4, and the next branch's first staff row is
        ' numbered 5.
        For k = 1 To MsfReport.Rows.Count - 1
            ' Appending an empty string turns a Null Sno into text, so Val reads it as 0 rather
            ' than failing.
            If Val(MsfReport.Item(k, "Sno") & "") = 1 Then
                For i = 0 To MsfReport.Cols.Count - 1
                    MsfReport.SetCellStyle(k, i, cs)
                Next
            Else
                MsfReport.Item(k, 0) = k
            End If
        Next
        MsfReport.Focus()
    End Sub

    Private Sub CboBranch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        ' Enter moves on to the department combo, and the F4 key sent afterwards opens that
        ' combo's drop-down list.
        If e.KeyCode = Keys.Enter Then
            CboDepartment.Focus()
            SendKeys.Send("{F4}")
        ElseIf e.KeyCode = Keys.F1 Then
            ' When the DEFAULTBRANCHCODE parameter is 0, active branches are listed by name.
            ' Otherwise the default branch gets Rno 1 and all other active branches get Rno 2, so
            ' ordering by rno puts the default branch first.
            CboBranch = FillComboBox(CboBranch, IIf(Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) = 0, "select Branch Name,BranchCode Code from Branch where isnull(active,'')<>'N' order by Branch", "select Branch Name,BranchCode Code,1 Rno from Branch where isnull(active,'')<>'N' and branchcode in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") union select Branch Name,BranchCode Code,2 Rno from Branch where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") order by rno"), MainCon, "ALL")
            SendKeys.Send("{F4}")

        End If
    End Sub

    Private Sub CboBranch_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboBranch_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboBranch.SelectedIndexChanged
    End Sub

    Private Sub cboStaff_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboStaff.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub cboStaff_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboStaff.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Only a staff selection with a positive code triggers the lookup. It loads the single
            ' active designation linked to that operator and shows it as the cboPost text.
            If Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1)) > 0 Then
                cboPost = FillComboBox1(cboPost, "Select top 1 Designation Name,DesignationCode Code from Designation where isnull(Active,'')<>'N' and DesignationCode=(select top 1 DesignationCode from Operator where Oper_Code=" & Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1)) & ")", MainCon, "", 1)
                If cboPost.Items.Count > 0 Then
                    cboPost.Text = cboPost.Items.Item(0)
                End If
            End If
            ' Focus moves to the from-date picker whether or not a staff code was found.
            DtpFrDate.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 rebuilds the staff list from operators that are neither deleted nor retired.
            Dim qrystr As String = "select OperName Name,Oper_Code Code from Operator where isnull(de,'')<>'Y' and isnull(Retd,'')<>'Y' "
            ' The branch filter keeps only operators with an open department assignment (empty
            ' EndDate, not deleted) in that branch.
            If Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1)) > 0 Then
                qrystr = qrystr & " and oper_code in(Select Oper_Code from OperDepartMent where isnull(EndDate,'')='' and isnull(De,'')<>'Y' and branch=" & Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1)) & ") "
            End If
            ' A selected department further restricts the list by the operator's DepartmentCode.
            If Val(Trim(Mid(CboDepartment.Text, InStr(Trim(CboDepartment.Text), "`") + 1))) > 0 Then
                qrystr = qrystr & " and DepartmentCode=" & Val(Mid(Trim(CboDepartment.Text), InStr(Trim(CboDepartment.Text), "`") + 1)) & " "
            End If
            qrystr = qrystr & " order by Name"

            cboStaff = FillComboBox1(cboStaff, qrystr, MainCon, "ALL", 1)
            SendKeys.Send("{F4}")
        End If
    End Sub

    Private Sub cboStaff_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboStaff.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub cboStaff_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboStaff.SelectedIndexChanged
    End Sub
End Class
