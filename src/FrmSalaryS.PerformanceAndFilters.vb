' Builds a staff performance report from staffperfomance rows for the chosen date range and shows
' it in MsfReport, adding a highlighted total row for each branch. The report can be filtered by
' staff and branch. Each filter is a numeric code read from the combo text after a backtick. The
' branch and staff combos reload their lists on F1 and move focus forward on Enter. The staff list
' is narrowed by the branch and department already chosen, so those combos should be set first.
' Enter and Leave handlers call BackColorSk with 1 and 0, so a combo's colour changes while it has
' focus.
Imports System.Data.SqlClient

Partial Public Class FrmSalaryS
    Inherits System.Windows.Forms.Form

    Private Sub CmdPerfomance_Click(sender As System.Object, e As System.EventArgs) Handles CmdPerfomance.Click
        ' StrPType is set to PERFOMANCE just before the grid layout code runs, so the PERFOMANCE
        ' column layout is the one applied here.
        StrType = "PERFOMANCE"
        MsfReport.Visible = True : MsfReport1.Visible = False : Msf.Visible = False
        StrPType = "PERFOMANCE"
        Dim Cn As New SqlConnection(MainStr)
        Cn.Open()
        Dim StrSql As String

        StrSql = "Select Rno,Branch,(Select top 1 Branch from Branch where branchcode=D.Branch) BranchName,(select top 1 OperName from Operator where Oper_Code=D.Oper_Code) Name,"
        StrSql = StrSql & "CusCode,Designation,BasicAmt Basic,OpeLeave Ope,CurLeave Curr,TotLeave Tot,AdjtP [Adjt+],AdjtM [Adjt-],BalLeave Bal,"
        StrSql = StrSql & "SalPerDay,LeaveAmt SalAmt,Nights,BataAmt,TotalP [Total+],TotalM [Total-],Cash,Bank,Oper_Code,0 Sno from staffperfomance d "
        StrSql = StrSql & "where ISNULL(de,'')<>'Y' and FrDate='" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and ToDate='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
        ' The code is whatever follows the first backtick, read with Val. For example, "RAVI`12"
        ' gives 12. Text with no backtick is read whole, so a non-numeric entry gives 0 and the
        ' filter is skipped.
        If Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1)) > 0 Then
            StrSql = StrSql & " and isnull(Oper_Code,0)=" & Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1))
        End If
        If Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1)) > 0 Then
            StrSql = StrSql & " and isnull(D.Branch,0)=" & Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1))
        End If
        ' The UNION ALL half adds one TOTAL row per branch through group by Branch. It repeats the
        ' same date, staff and branch filters so the sums cover exactly the detail rows listed.
        StrSql = StrSql & " union all Select 0 Rno,Branch,(Select top 1 Branch from Branch where branchcode=D.Branch) BranchName,'TOTAL' Name,"
        StrSql = StrSql & "Null CusCode,Null Designation,Null Basic,Null  Ope,Null  Curr,Null  Tot,Null  [Adjt+],Null  [Adjt-],Null  Bal,"
        StrSql = StrSql & "Null SalPerDay,sum(LeaveAmt) SalAmt,Null Nights,sum(BataAmt) BataAmt,sum(TotalP) [Total+],sum(TotalM) [Total-],sum(Cash) Cash,sum(Bank) Bank,Null Oper_Code,1 Sno from staffperfomance d "
        StrSql = StrSql & "where ISNULL(de,'')<>'Y' and FrDate='" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and ToDate='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
        If Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1)) > 0 Then
            StrSql = StrSql & " and isnull(Oper_Code,0)=" & Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1))
        End If
        If Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1)) > 0 Then
            StrSql = StrSql & " and isnull(D.Branch,0)=" & Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1))
        End If
        ' Detail rows carry Sno 0 and total rows carry Sno 1, so each branch's staff appear in
        ' name order, followed by that branch's TOTAL row.
        StrSql = StrSql & " group by Branch Order by Branch,Sno,Name"
        Dim AdaTmp As New SqlDataAdapter(StrSql, Cn)
        Dim DsTmp = New DataSet
        Try
            ' The Finally block disposes the connection even if Fill throws. The table name
            ' carries Node_Id, and the grid binding below looks it up by the same name.
            AdaTmp.Fill(DsTmp, "SKSALARYSReport" & Node_Id)
        Finally
            Cn.Dispose()
        End Try
        With MsfReport
            .Visible = True
            ' Clearing DataSource first drops the previous binding before the new table is
            ' attached.
            .DataSource = Nothing
            .DataSource = DsTmp.Tables("SKSALARYSReport" & Node_Id)
            If StrPType = "PERFOMANCE" Then
                ' Indices include the grid's leading column 0, so column 4 is Name and columns 20
                ' to 23 are Cash, Bank, Oper_Code and Sno.
                .Cols(0).Width = 50
                .Cols(1).Visible = False
                .Cols(2).Visible = False : .Cols(3).Visible = False : .Cols(4).Width = 250 : .Cols(5).Visible = False
                .Cols(6).Visible = False : .Cols(7).Visible = False
                .Cols(8).Width = 50 : .Cols(9).Width = 50 : .Cols(10).Width = 50
                .Cols(11).Width = 50 : .Cols(12).Width = 50 : .Cols(13).Width = 50
                .Cols(14).Width = 75 : .Cols(15).Width = 90 : .Cols(16).Width = 50
                .Cols(17).Width = 75 : .Cols(18).Width = 90 : .Cols(19).Width = 90
                .Cols(20).Visible = False : .Cols(21).Visible = False : .Cols(22).Visible = False : .Cols(23).Visible = False
            ElseIf StrPType = "ESIPF" Then
                .Cols(0).Width = 50
                .Cols(1).Visible = False
                .Cols(2).Visible = False : .Cols(3).Visible = False : .Cols(4).Width = 250 : .Cols(5).Visible = False
                .Cols(6).Visible = False : .Cols(7).Visible = False
                .Cols(20).Visible = False : .Cols(23).Visible = False : .Cols(24).Visible = False : .Cols(25).Visible = False : .Cols(26).Visible = False

            Else
                .Cols(0).Width = 50
                .Cols(1).Visible = False
                .Cols(2).Visible = False : .Cols(3).Visible = False : .Cols(4).Width = 250 : .Cols(5).Visible = False
                .Cols(6).Visible = False : .Cols(7).Visible = False : .Cols(8).Visible = False : .Cols(9).Visible = False
                .Cols(10).Width = 100 : .Cols(11).Width = 85 : .Cols(11).Width = 85 : .Cols(12).Width = 85
                .Cols(13).Width = 100 : .Cols(14).Width = 100 : .Cols(15).Width = 100

                .Cols(17).Visible = False : .Cols(18).Visible = False : .Cols(19).Visible = False
            End If
            .Refresh()

            Dim CS As C1.Win.C1FlexGrid.CellStyle = Nothing
            CS = .Styles.Add("Yellow")
            CS.BackColor = System.Drawing.Color.Yellow

            Dim I, J As Integer
            ' Row 0 is the header, so the loop starts at 1.
            For I = 1 To .Rows.Count - 1
                ' Rows with Sno 1 are the TOTAL rows and are painted yellow across every column.
                ' Other rows get their grid row index in column 0. Totals take up an index, so
                ' with three staff in the first branch the next branch starts numbering at 5.
                If Val(.Item(I, "Sno") & "") = 1 Then
                    For J = 0 To .Cols.Count - 1
                        .SetCellStyle(I, J, CS)
                    Next
                Else
                    .Item(I, 0) = I
                End If
            Next

            .Focus()
        End With
    End Sub

    Private Sub CboBranch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Enter
        ' BackColorSk is called with 1 here and with 0 in the Leave handler, so the combo is
        ' coloured only while it has focus.
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        ' Enter moves to the department combo and sends F4, which drops down that combo's list.
        If e.KeyCode = Keys.Enter Then
            CboDepartment.Focus()
            SendKeys.Send("{F4}")
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 reloads active branches. If the DEFAULTBRANCHCODE parameter is 0, all active
            ' branches are listed by name. Otherwise the default branch is listed first (Rno 1),
            ' followed by the others (Rno 2).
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
        ' Uses the same focus colouring as the branch combo.
        BackColorSk(sender, 1)
    End Sub

    Private Sub cboStaff_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboStaff.KeyDown
        Dim StrSql As String

        ' On Enter, a parsed staff code fills cboPost with that operator's active designation and
        ' selects the first item if one came back. Focus then moves to the from-date picker.
        If e.KeyCode = Keys.Enter Then
            If Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1)) > 0 Then
                cboPost = FillComboBox1(cboPost, "Select top 1 Designation Name,DesignationCode Code from Designation where isnull(Active,'')<>'N' and DesignationCode=(select top 1 DesignationCode from Operator where Oper_Code=" & Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1)) & ")", MainCon, "", 1)
                If Not cboPost.Items.Count = 0 Then
                    cboPost.Text = cboPost.Items(0)
                End If
            End If
            DtpFrDate.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' The staff list leaves out operators marked deleted or retired.
            StrSql = "select OperName Name,Oper_Code Code from Operator where isnull(de,'')<>'Y' and isnull(Retd,'')<>'Y' "
            ' The branch filter goes through OperDepartMent rows with no EndDate, so only staff
            ' currently placed in that branch are listed.
            If Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1)) > 0 Then
                StrSql = StrSql & " and oper_code in(Select Oper_Code from OperDepartMent where isnull(EndDate,'')='' and isnull(De,'')<>'Y' and branch=" & Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1)) & ") "
            End If
            ' The department code is taken from the text after the backtick, the same way the
            ' branch and staff codes are.
            If Val(Trim(Mid(CboDepartment.Text, InStr(Trim(CboDepartment.Text), "`") + 1))) > 0 Then
                StrSql = StrSql & " and DepartmentCode=" & Val(Mid(Trim(CboDepartment.Text), InStr(Trim(CboDepartment.Text), "`") + 1)) & " "
            End If
            StrSql = StrSql & " order by Name"
            cboStaff = FillComboBox1(cboStaff, StrSql, MainCon, "ALL", 1)
            SendKeys.Send("{F4}")
        End If
    End Sub

    Private Sub cboStaff_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboStaff.Leave
        ' Restores the colour set on Enter.
        BackColorSk(sender, 0)
    End Sub

    Private Sub cboStaff_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboStaff.SelectedIndexChanged

    End Sub

End Class
