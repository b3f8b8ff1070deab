' Builds and shows a staff performance salary report for one pay period, and gives the branch and
' staff pickers their keyboard behaviour. The report click queries staffperfomance detail rows
' whose FrDate and ToDate equal the two date pickers. It can narrow them to the staff and branch
' codes read from the combo texts, and it appends one summed TOTAL row per branch. The result
' fills a DataSet table named from Node_Id and is bound to MsfReport, which is then laid out,
' numbered and highlighted. The combos read codes the same way: F1 reloads a list and opens it,
' Enter moves focus on, and the staff list depends on the branch and department already chosen.
Imports System.Data.SqlClient
Partial Public Class FrmSalaryReports
    Inherits System.Windows.Forms.Form

    Private Sub CmdPerfomance_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdPerfomance.Click
        ' StrPType is tested again when the grid is laid out, so setting it here picks the
        ' PERFOMANCE column layout.
        StrType = "PERFOMANCE"
        MsfReport.Visible = True : MsfReport1.Visible = False : Msf.Visible = False
        StrPType = "PERFOMANCE"
        Dim Cn As New SqlConnection : Cn.ConnectionString = MainStr : Cn.Open()
        Dim Adp As SqlDataAdapter : Dim Ds As DataSet
        Dim Str As String = "Select Rno,Branch,(Select top 1 Branch from Branch where branchcode=D.Branch) BranchName,(select top 1 OperName from Operator where Oper_Code=D.Oper_Code) Name,"
        Str = Str + "CusCode,Designation,BasicAmt Basic,OpeLeave Ope,CurLeave Curr,TotLeave Tot,AdjtP [Adjt+],AdjtM [Adjt-],BalLeave Bal,"
        Str = Str + "SalPerDay,LeaveAmt SalAmt,Nights,BataAmt,TotalP [Total+],TotalM [Total-],Cash,Bank,Oper_Code,0 Sno from staffperfomance d "
        ' The dates are compared for equality, not as a range, so only rows saved for exactly this
        ' FrDate/ToDate pair are returned.
        Str = Str + "where ISNULL(de,'')<>'Y' and FrDate='" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and ToDate='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
        ' The code is the text after the backtick: "North`12" gives InStr 6, Mid from 7 gives
        ' "12", so 12. With no backtick InStr is 0 and Val reads the whole text, which gives 0 for
        ' a plain name, so no filter is added.
        If Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1)) > 0 Then Str = Str + " and isnull(Oper_Code,0)=" & Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1))
        If Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1)) > 0 Then Str = Str + " and isnull(D.Branch,0)=" & Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1))
        ' The total rows repeat the detail WHERE clause so that each branch total sums exactly the
        ' rows listed above it. Rno 0 and Sno 1 mark them.
        Str = Str + " union all Select 0 Rno,Branch,(Select top 1 Branch from Branch where branchcode=D.Branch) BranchName,'TOTAL' Name,"
        Str = Str + "Null CusCode,Null Designation,Null Basic,Null  Ope,Null  Curr,Null  Tot,Null  [Adjt+],Null  [Adjt-],Null  Bal,"
        Str = Str + "Null SalPerDay,sum(LeaveAmt) SalAmt,Null Nights,sum(BataAmt) BataAmt,sum(TotalP) [Total+],sum(TotalM) [Total-],sum(Cash) Cash,sum(Bank) Bank,Null Oper_Code,1 Sno from staffperfomance d "
        Str = Str + "where ISNULL(de,'')<>'Y' and FrDate='" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and ToDate='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
        If Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1)) > 0 Then Str = Str + " and isnull(Oper_Code,0)=" & Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1))
        If Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1)) > 0 Then Str = Str + " and isnull(D.Branch,0)=" & Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1))
        ' Sno sorts each branch's staff rows (0) by Name ahead of that branch's TOTAL row (1).
        Str = Str + " group by Branch Order by Branch,Sno,Name"
        Adp = New SqlDataAdapter(Str, Cn)
        Ds = New DataSet
        Try
            Adp.Fill(Ds, "SKSALARYSReport" & Node_Id)
        Finally
            ' The connection is disposed even when Fill throws, and the exception still
            ' propagates.
            Cn.Dispose()
        End Try

        With MsfReport
            .Visible = True : .DataSource = Nothing : .DataSource = Ds.Tables("SKSALARYSReport" & Node_Id)
            If StrPType = "PERFOMANCE" Then
                ' Grid column 0 is left free for row numbers, so data columns start at 1: Cols(4)
                ' is Name and Cols(23) is Sno.
                .Cols(0).Width = 50
                .Cols(1).Visible = False : .Cols(2).Visible = False : .Cols(3).Visible = False : .Cols(4).Width = 250
                .Cols(5).Visible = False : .Cols(6).Visible = False : .Cols(7).Visible = False
                .Cols(8).Width = 50 : .Cols(9).Width = 50 : .Cols(10).Width = 50 : .Cols(11).Width = 50 : .Cols(12).Width = 50 : .Cols(13).Width = 50
                .Cols(14).Width = 75 : .Cols(15).Width = 90 : .Cols(16).Width = 50 : .Cols(17).Width = 75 : .Cols(18).Width = 90 : .Cols(19).Width = 90
                .Cols(20).Visible = False : .Cols(21).Visible = False : .Cols(22).Visible = False : .Cols(23).Visible = False
            ElseIf StrPType = "ESIPF" Then
                .Cols(0).Width = 50
                .Cols(1).Visible = False : .Cols(2).Visible = False : .Cols(3).Visible = False : .Cols(4).Width = 250
                .Cols(5).Visible = False : .Cols(6).Visible = False : .Cols(7).Visible = False
                .Cols(20).Visible = False : .Cols(23).Visible = False : .Cols(24).Visible = False : .Cols(25).Visible = False : .Cols(26).Visible = False
            Else
                .Cols(0).Width = 50
                .Cols(1).Visible = False : .Cols(2).Visible = False : .Cols(3).Visible = False : .Cols(4).Width = 250
                .Cols(5).Visible = False : .Cols(6).Visible = False : .Cols(7).Visible = False : .Cols(8).Visible = False : .Cols(9).Visible = False
                .Cols(10).Width = 100 : .Cols(11).Width = 85 : .Cols(11).Width = 85 : .Cols(12).Width = 85
                .Cols(13).Width = 100
                .Cols(14).Width = 100 : .Cols(15).Width = 100
                .Cols(17).Visible = False : .Cols(18).Visible = False : .Cols(19).Visible = False
            End If
            .Refresh()

            Dim CS1 As C1.Win.C1FlexGrid.CellStyle = Nothing
            ' The style is applied below to whole total rows.
            CS1 = .Styles.Add("Yellow") : CS1.BackColor = Color.Yellow
            Dim I, J As Integer
            ' Row 0 is the header, so data starts at row 1.
            For I = 1 To .Rows.Count - 1
                ' Appending "" turns a DBNull cell into "", which Val reads as 0, so only rows
                ' with Sno 1 are taken as totals.
                If Val(.Item(I, "Sno") & "") = 1 Then
                    For J = 0 To .Cols.Count - 1
                        .SetCellStyle(I, J, CS1)
                    Next
                Else
                    ' The number is the grid row index. Total rows keep their index, so branch A
                    ' rows get 1 and 2, its total takes row 3, and branch B's first staff row
                    ' shows 4.
                    .Item(I, 0) = I
                End If
            Next
            .Focus()
        End With
    End Sub
#Region "Backcolor and Font Family change"
    Private Sub CboBranch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Enter
        ' BackColorSk gets 1 when the combo gains focus and 0 when it leaves.
        BackColorSk(sender, 1)
    End Sub
    Private Sub CboBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        ' Enter moves on to the department list and opens its dropdown.
        If e.KeyCode = Keys.Enter Then
            CboDepartment.Focus() : SendKeys.Send("{F4}")
        ElseIf e.KeyCode = Keys.F1 Then
            ' If the DEFAULTBRANCHCODE parameter is 0, active branches are listed alphabetically.
            ' Otherwise that branch comes first (Rno 1) and the other active branches follow (Rno
            ' 2). F4 then opens the reloaded list.
            CboBranch = FillComboBox(CboBranch, IIf(Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) = 0, "select Branch Name,BranchCode Code from Branch where isnull(active,'')<>'N' order by Branch", "select Branch Name,BranchCode Code,1 Rno from Branch where isnull(active,'')<>'N' and branchcode in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") union select Branch Name,BranchCode Code,2 Rno from Branch where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") order by rno"), MainCon, "ALL") : SendKeys.Send("{F4}")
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
        Dim Str As String
        If e.KeyCode = Keys.Enter Then
            ' Enter loads the designation only when a staff code is chosen. Focus moves to the
            ' from-date either way.
            If Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1)) > 0 Then
                ' This fills cboPost with the active designation linked to the operator. If the
                ' designation is inactive the list stays empty and cboPost.Text is not set.
                cboPost = FillComboBox1(cboPost, "Select top 1 Designation Name,DesignationCode Code from Designation where isnull(Active,'')<>'N' and DesignationCode=(select top 1 DesignationCode from Operator where Oper_Code=" & Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1)) & ")", MainCon, "", 1)
                If cboPost.Items.Count > 0 Then cboPost.Text = cboPost.Items(0)
            End If
            DtpFrDate.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' Only operators not deleted and not retired are offered.
            Str = "select OperName Name,Oper_Code Code from Operator where isnull(de,'')<>'Y' and isnull(Retd,'')<>'Y' "
            ' With a branch chosen, an operator is listed only if they have a department
            ' assignment in that branch that has no EndDate and is not deleted.
            If Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1)) > 0 Then Str = Str + " and oper_code in(Select Oper_Code from OperDepartMent where isnull(EndDate,'')='' and isnull(De,'')<>'Y' and branch=" & Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1)) & ") "
            ' A department code chosen in CboDepartment further limits the list by DepartmentCode.
            If Val(Trim(Mid(CboDepartment.Text, InStr(Trim(CboDepartment.Text), "`") + 1))) > 0 Then Str = Str + " and DepartmentCode=" & Val(Mid(Trim(CboDepartment.Text), InStr(Trim(CboDepartment.Text), "`") + 1)) & " "
            Str = Str & " order by Name"
            cboStaff = FillComboBox1(cboStaff, Str, MainCon, "ALL", 1)
            SendKeys.Send("{F4}")
        End If
    End Sub
    Private Sub cboStaff_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboStaff.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub cboStaff_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboStaff.SelectedIndexChanged
    End Sub
#End Region
End Class
