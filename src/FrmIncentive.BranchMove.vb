' Handles keyboard and focus events for the incentive form's branch-move panel and its staff
' filter controls. Enter in the find combo moves the selected report row's Collection and
' StaffCommission records to the branch picked there, then rebuilds the summary; Escape cancels.
' The department, designation and retired-staff controls rebuild the party combos from the
' Customer and Operator tables. In each combo, the code is the number after the first backtick in
' its text. Enter and Leave handlers pass a mode to BackColorSk so the focused control stands out.
Imports System.Data.SqlClient
Partial Public Class FrmIncentive
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Escape abandons the move. Enter checks the target branch and the user, asks for
    ''' confirmation, then sends both updates to SKCREATE on TranCon as one batch.
    ''' </summary>
    Private Sub CboFind_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboFind.KeyDown
        Dim DrOrg As SqlDataReader
        If e.KeyCode = Keys.Escape Then
            FindResult = ""
            PanelFind.Visible = False
        Else
            If e.KeyCode = Keys.Enter Then
                PanelFind.Visible = False
                ' The target branch is the number after the first backtick. For example, "North `
                ' 12" gives Mid(...) = " 12" and Val gives 12. With no backtick, InStr returns 0
                ' and Mid starts at 1, so the whole name is parsed and yields 0 unless it starts
                ' with digits.
                If Val(Trim(Mid(Trim(CboFind.Text), InStr(Trim(CboFind.Text), "`") + 1))) = 0 Then
                    MsgBox("Invalid Branch Name", MsgBoxStyle.OkOnly)
                    Exit Sub
                End If
                ' The editing user comes from lblusercode on frmRenvaRa and is written to
                ' EdiStaff, so a blank or zero code stops the move before anything is sent.
                If Val(Trim(frmRenvaRa.lblusercode.Text)) = 0 Then
                    MsgBox("Invalid User", MsgBoxStyle.OkOnly)
                    Exit Sub
                End If
                Dim Fmsg As String = ""
                ' Answering No sends nothing and leaves FindResult as it was; the panel is already
                ' hidden at this point.
                If MsgBox("Confirm Branch UpDate", MsgBoxStyle.YesNo, "J.Doe") = MsgBoxResult.Yes Then
                    Dim Changed As Boolean = False
                    ' The old branch is recorded in DelReason, e.g. "Branch Change : 5". Both
                    ' updates match the same key (refno, RecIssNo, old Branch, YearControl, RDate,
                    ' cash counter, node) and go to the server as one batch in one transaction.
                    ' With XACT_ABORT an error in either rolls both back, so the two records stay
                    ' paired. EdiTime is not zero-padded, so 09:05:03 is written as '9:5:3'.
                    Dim Msg As String = "Branch Change : " & Val(MsfReport.Item(MsfReport.Row, "Branch"))
                    '---Collection Table Upadte
                    If SKCREATE("SET XACT_ABORT ON BEGIN TRAN Update Collection " & _
                                " set Branch=" & Val(Trim(Mid(Trim(CboFind.Text), InStr(Trim(CboFind.Text), "`") + 1))) & _
                                ",Transfered='',DelReason='" & Trim(Msg) & "',Edi='Y'" & _
                                ",EdiStaff=" & Val(Trim(frmRenvaRa.lblusercode.Text)) & _
                                ",EdiTime='" & DateAndTime.Now.Hour & ":" & DateAndTime.Now.Minute & ":" & DateAndTime.Now.Second & "'" & _
                                " where refno=" & Val(MsfReport.Item(MsfReport.Row, "RefNo")) & _
                                " and RecIssNo=" & Val(MsfReport.Item(MsfReport.Row, "RecIssNo")) & _
                                " and Branch=" & Val(MsfReport.Item(MsfReport.Row, "Branch")) & _
                                " and YearControl='" & Replace(Trim(MsfReport.Item(MsfReport.Row, "YearControl")), "'", "''") & "'" & _
                                " and RDate='" & Format(MsfReport.Item(MsfReport.Row, "RDate"), "dd/MMM/yyyy") & "'" & _
                                " and cashcountercode='" & Replace(Trim(MsfReport.Item(MsfReport.Row, "CashCounterCode")), "'", "''") & "'" & _
                                " and node_id='" & Replace(Trim(MsfReport.Item(MsfReport.Row, "Node_Id")), "'", "''") & "' " & _
                                " Update StaffCommission " & _
                                    " set Branch=" & Val(Trim(Mid(Trim(CboFind.Text), InStr(Trim(CboFind.Text), "`") + 1))) & _
                                    ",Transfered='',DelReason='" & Trim(Msg) & "',Edi='Y'" & _
                                    ",EdiStaff=" & Val(Trim(frmRenvaRa.lblusercode.Text)) & _
                                    ",EdiTime='" & DateAndTime.Now.Hour & ":" & DateAndTime.Now.Minute & ":" & DateAndTime.Now.Second & "'" & _
                                    " where refno=" & Val(MsfReport.Item(MsfReport.Row, "RefNo")) & _
                                    " and RecIssNo=" & Val(MsfReport.Item(MsfReport.Row, "RecIssNo")) & _
                                    " and Branch=" & Val(MsfReport.Item(MsfReport.Row, "Branch")) & _
                                    " and YearControl='" & Replace(Trim(MsfReport.Item(MsfReport.Row, "YearControl")), "'", "''") & "'" & _
                                    " and RDate='" & Format(MsfReport.Item(MsfReport.Row, "RDate"), "dd/MMM/yyyy") & "'" & _
                                    " and cashcountercode='" & Replace(Trim(MsfReport.Item(MsfReport.Row, "CashCounterCode")), "'", "''") & "'" & _
                                    " and node_id='" & Replace(Trim(MsfReport.Item(MsfReport.Row, "Node_Id")), "'", "''") & "' COMMIT TRAN" _
                                    , TranCon) Then
                        ' Changed becomes True only when both updates are saved together.
                        Changed = True
                    End If
                    ' On success the summary is rebuilt through cmdSummary_Click so the grid shows
                    ' the row under its new branch. On failure the grid is left unchanged,
                    ' including the row that was not moved.
                    If Changed = True Then
                        MsgBox("UpDate Success", MsgBoxStyle.OkOnly)
                        cmdSummary_Click(cmdSummary, SKClick)
                    Else
                        MsgBox("Fail", MsgBoxStyle.OkOnly)
                    End If
                    ' FindResult is cleared on both the success and failure paths, but only after
                    ' the user has confirmed.
                    FindResult = ""
                    PanelFind.Visible = False
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Mode 0 on Leave pairs with mode 1 on Enter, as in the other controls here.
    ''' </summary>
    Private Sub CboFind_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboFind.Leave
        BackColorSk(sender, 0)
    End Sub
    ''' <summary>
    ''' Mode 1 is the Enter highlight used across this file.
    ''' </summary>
    Private Sub ChkRetdStaff_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkRetdStaff.Enter
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' Enter builds extra Operator filters from the checkbox and the department combo, then refills
    ''' CmbParty. Which query uses those filters depends on compcode.
    ''' </summary>
    Private Sub ChkRetdStaff_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkRetdStaff.KeyDown
        If e.KeyCode = Keys.Enter Then
            Dim RetdStaff As String = ""
            ' Unchecked means retired operators (Retd = 'Y') are left out; checked adds no Retd
            ' condition, so retired staff are included.
            If ChkRetdStaff.Checked = False Then
                RetdStaff = " and isnull(Retd,'')<>'Y' "
            End If
            ' A department of 0, such as a blank entry or one with no number after the backtick,
            ' adds no DepartmentCode condition.
            If Val(Trim(Mid(CboDepartment.Text, InStr(Trim(CboDepartment.Text), "`") + 1))) > 0 Then
                RetdStaff = RetdStaff & " and DepartmentCode=" & Val(Mid(Trim(CboDepartment.Text), InStr(Trim(CboDepartment.Text), "`") + 1)) & " "
            End If
            ' For this fixed list of company codes, the party list holds only non-deleted
            ' customers that have a matching non-deleted Operator row, so the retired and
            ' department filters apply. All other companies use the category branch below, where
            ' RetdStaff is never used.
            If UCase(Trim(compcode)) = "ANNAI" Or UCase(Trim(compcode)) = "ANNA0" _
            Or UCase(Trim(compcode)) = "HOANN" Or UCase(Trim(compcode)) = "KOVIL" _
            Or UCase(Trim(compcode)) = "SRR34" Or UCase(Trim(compcode)) = "SRRM0" _
            Or UCase(Trim(compcode)) = "SRRD2" _
            Or UCase(Trim(compcode)) = "SRR50" Or UCase(Trim(compcode)) = "SRRA2" _
            Or UCase(Trim(compcode)) = "SRR76" Or UCase(Trim(compcode)) = "SRR55" _
            Or UCase(Trim(compcode)) = "SRR74" Or UCase(Trim(compcode)) = "SRR54" Or UCase(Trim(compcode)) = "KPAYR" Then
                CmbParty = FillComboBox1(CmbParty, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y' and CUSCODE IN(SELECT CUSCODE FROM OPERATOR WHERE ISNULL(DE,'')<>'Y' " & RetdStaff & ") Order by CusName", MainCon, "", 1)
            Else
                ' A blank or "ALL" category lists every non-deleted customer. Otherwise the
                ' category text is quoted, with single quotes doubled, and matched exactly.
                If Trim(CboCategory.Text) = "" Or Trim(CboCategory.Text) = "ALL" Then
                    CmbParty = FillComboBox1(CmbParty, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y'  Order by CusName", MainCon, "", 1)
                Else
                    CmbParty = FillComboBox1(CmbParty, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y' and category='" & Replace(Trim(CboCategory.Text), "'", "''") & "' Order by CusName", MainCon, "", 1)
                End If
            End If
            ' Focus moves on to CmbParty so keyboard entry continues with the refreshed list.
            CmbParty.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Passes mode 2, unlike the 0 used by the other Leave handlers in this file.
    ''' </summary>
    Private Sub ChkRetdStaff_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkRetdStaff.Leave
        BackColorSk(sender, 2)
    End Sub
    Private Sub TxtRemarks_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRemarks.TextChanged

    End Sub
    Private Sub TxtAmount_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAmount.TextChanged

    End Sub
    Private Sub Msf_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.Click

    End Sub
    Private Sub CboDepartmentV_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboDepartmentV.Enter
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' Enter builds the operator list for CmbParty1 from the branch and department combos, then
    ''' moves focus to cboPost. cboPost_KeyDown rebuilds the same base query, so a change to one
    ''' should be mirrored in the other.
    ''' </summary>
    Private Sub CboDepartmentV_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboDepartmentV.KeyDown
        If e.KeyCode = Keys.Enter Then
            Dim sqlstring As String = "select OperName Name,CusCode Code from Operator where isnull(de,'')<>'Y' and isnull(Retd,'')<>'Y' "
            ' A branch code above 0 limits the list to operators with an OperDepartment row in
            ' that branch that is not deleted and has no EndDate, meaning a current posting.
            If Val(Mid(Trim(CboBranchV.Text), InStr(Trim(CboBranchV.Text), "`") + 1)) > 0 Then
                sqlstring = sqlstring & " and oper_code in(Select Oper_Code from OperDepartMent where isnull(EndDate,'')='' and isnull(De,'')<>'Y' and branch=" & Val(Mid(Trim(CboBranchV.Text), InStr(Trim(CboBranchV.Text), "`") + 1)) & ") "
            End If
            If Val(Trim(Mid(CboDepartmentV.Text, InStr(Trim(CboDepartmentV.Text), "`") + 1))) > 0 Then
                sqlstring = sqlstring & " and DepartmentCode=" & Val(Mid(Trim(CboDepartmentV.Text), InStr(Trim(CboDepartmentV.Text), "`") + 1)) & " "
            End If
            sqlstring = sqlstring & " order by Name"
            ' FillComboBox1 gets "ALL" here, unlike the CmbParty fills that pass an empty string.
            CmbParty1 = FillComboBox1(CmbParty1, sqlstring, MainCon, "ALL", 1)
            cboPost.Focus()
        Else
            If e.KeyCode = Keys.F1 Then
                ' F1 reloads the active departments, with "ALL" as the extra entry.
                CboDepartmentV = FillComboBox(CboDepartmentV, "select Department Name,DepartmentCode Code from Department where isnull(active,'')<>'N' order by Department", MainCon, "ALL")
            End If
        End If
    End Sub

    Private Sub CboDepartmentV_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboDepartmentV.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub cboPost_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboPost.Enter
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' F1 loads the active designations. Enter repeats the branch and department query from
    ''' CboDepartmentV_KeyDown, adds the designation filter, and then hands focus to CmbParty1.
    ''' </summary>
    Private Sub cboPost_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboPost.KeyDown
        If e.KeyCode = Keys.F1 Then
            cboPost = FillComboBox1(cboPost, "select DISTINCT Designation Name,DesignationCode Code from Designation where isnull(active,'')<>'N' order by Designation", MainCon, "", 1)
        ElseIf e.KeyCode = Keys.Enter Then
            Dim Sqlstring As String = "select OperName Name,CusCode Code from Operator where isnull(de,'')<>'Y' and isnull(Retd,'')<>'Y' "
            If Val(Mid(Trim(CboBranchV.Text), InStr(Trim(CboBranchV.Text), "`") + 1)) > 0 Then
                Sqlstring = Sqlstring & " and oper_code in(Select Oper_Code from OperDepartMent where isnull(EndDate,'')='' and isnull(De,'')<>'Y' and branch=" & Val(Mid(Trim(CboBranchV.Text), InStr(Trim(CboBranchV.Text), "`") + 1)) & ") "
            End If
            If Val(Trim(Mid(CboDepartmentV.Text, InStr(Trim(CboDepartmentV.Text), "`") + 1))) > 0 Then
                Sqlstring = Sqlstring & " and DepartmentCode=" & Val(Mid(Trim(CboDepartmentV.Text), InStr(Trim(CboDepartmentV.Text), "`") + 1)) & " "
            End If
            If Val(Trim(Mid(cboPost.Text, InStr(Trim(cboPost.Text), "`") + 1))) > 0 Then
                ' A designation code above 0 keeps only operators whose DesignationCode equals it,
                ' with a null DesignationCode treated as 0.
                Sqlstring = Sqlstring & " and Oper_Code in(Select Oper_Code from Operator where isnull(de,'')<>'Y' and isnull(DesignationCode,0)=" & Val(Mid(Trim(cboPost.Text), InStr(Trim(cboPost.Text), "`") + 1)) & ") "
            End If
            Sqlstring = Sqlstring & " order by Name"
            CmbParty1 = FillComboBox1(CmbParty1, Sqlstring, MainCon, "ALL", 1)
            CmbParty1.Focus()
        End If
    End Sub

    Private Sub cboPost_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboPost.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboDepartmentV_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboDepartmentV.SelectedIndexChanged

    End Sub
    Private Sub CboDepartment_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboDepartment.Enter
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' Enter reuses the retired-staff handler to refill CmbParty with the new department. That
    ''' handler acts only when the KeyCode it receives is Enter, so E1 must carry Keys.Enter or
    ''' nothing is reloaded.
    ''' </summary>
    Private Sub CboDepartment_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboDepartment.KeyDown
        If e.KeyCode = Keys.Enter Then
            ChkRetdStaff_KeyDown(ChkRetdStaff, E1)
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 reloads the department list with an "ALL" entry. Because "ALL" has no code after
            ' a backtick, it gives 0 and so adds no department filter.
            CboDepartment = FillComboBox(CboDepartment, "select Department Name,DepartmentCode Code from Department where isnull(active,'')<>'N' order by Department", MainCon, "ALL")
        End If
    End Sub
    Private Sub CboDepartment_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboDepartment.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CboDepartment_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboDepartment.SelectedIndexChanged

    End Sub

    Private Sub cboProject_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboProject.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Only the three company codes tested here get the incentive frame shown and sized, along with
    ''' its three buttons. For any other compcode the click does nothing.
    ''' </summary>
    Private Sub CmdIncentive_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdIncentive.Click
        If UCase(Trim(compcode)) = "SRR34" Or UCase(Trim(compcode)) = "SRRM0" Or UCase(Trim(compcode)) = "SRRD2" Then
            With FrameIncentive
                .Visible = True
                .Width = 997
                .Height = 641
                .Refresh()
            End With
            With CmdGenerate
                .Width = 93
                .Height = 27
                .Refresh()
            End With
            With cmdViewI
                .Width = 83
                .Height = 27
                .Refresh()
            End With
            With CmdExitI
                .Width = 83
                .Height = 27
                .Refresh()
            End With
        End If
    End Sub
End Class
