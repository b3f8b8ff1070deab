' Moves the selected row of the MsfReport grid to another branch, and reloads the party and
' department combos when keys are pressed in the filter controls. Pressing Enter in CboFind checks
' the chosen branch and the user, then asks for confirmation. It then updates Collection on
' TranCon and, only if that update succeeds, updates FineTrans, and finally reruns the summary.
' The retired-staff checkbox and the department combo fill CmbParty from MainCon, and the query
' depends on the company code and the category. Focus handlers recolour controls through
' BackColorSk.
Partial Public Class FrmFine
    Inherits System.Windows.Forms.Form

    Private Sub CboFind_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboFind.KeyDown
        If e.KeyCode = Keys.Escape Then
            ' Escape abandons the branch change without touching the database.
            FindResult = ""
            PanelFind.Visible = False
        ElseIf e.KeyCode = Keys.Enter Then

            Dim SqlFine As String

            PanelFind.Visible = False

            'UpDATE Branch 

            If Val(Trim(Mid(Trim(CboFind.Text), InStr(Trim(CboFind.Text), "`") + 1))) = 0 Then MsgBox("Invalid Branch Name") : Exit Sub
            If Val(Trim(frmRENVARA.lblusercode.Text)) = 0 Then MsgBox("Invalid User") : Exit Sub
            SqlFine = ""

            ' Declining the confirmation leaves the find panel state as already set above and
            ' changes nothing.
            If MsgBox("Confirm Branch UpDate", MsgBoxStyle.YesNo, "S.Solsatro") = MsgBoxResult.Yes Then
                Dim SK As Boolean = False
                Dim ChangeReason As String
                ' Records the row's current branch number, which the update stores in DelReason so
                ' the previous branch can be traced.
                ChangeReason = "Branch Change : " & Val(MsfReport.Item(MsfReport.Row, "Branch"))
                ' Clears Transfered and stamps Edi, EdiStaff and EdiTime. The WHERE clause matches
                ' the grid row on its full key, including the old branch. EdiTime is built without
                ' zero padding, so 9:05:03 is stored as 9:5:3.
                SqlFine = "Update Collection " & _
                " set Branch=" & Val(Trim(Mid(Trim(CboFind.Text), InStr(Trim(CboFind.Text), "`") + 1))) & ",Transfered='',DelReason='" & Trim(ChangeReason) & "',Edi='Y',EdiStaff=" & Val(Trim(frmRENVARA.lblusercode.Text)) & _
                ",EdiTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(MsfReport.Item(MsfReport.Row, "RefNo")) & _
                " and RecIssNo=" & Val(MsfReport.Item(MsfReport.Row, "RecIssNo")) & " and Branch=" & Val(MsfReport.Item(MsfReport.Row, "Branch")) & _
                " and YearControl='" & Replace(Trim(MsfReport.Item(MsfReport.Row, "YearControl")), "'", "''") & "' and RDate='" & Format(MsfReport.Item(MsfReport.Row, "RDate"), "dd/MMM/yyyy") & _
                "' and cashcountercode='" & Replace(Trim(MsfReport.Item(MsfReport.Row, "CashCounterCode")), "'", "''") & "' and node_id='" & Replace(Trim(MsfReport.Item(MsfReport.Row, "Node_Id")), "'", "''") & "' "
                ' FineTrans is updated only after Collection succeeds, and SK becomes True only
                ' when both updates succeed.
                If SKCREATE(SqlFine, TranCon) Then
                    SqlFine = "Update FineTrans" & _
                    " set Branch=" & Val(Trim(Mid(Trim(CboFind.Text), InStr(Trim(CboFind.Text), "`") + 1))) & ",Transfered='',DelReason='" & Trim(ChangeReason) & "',Edi='Y',EdiStaff=" & Val(Trim(frmRENVARA.lblusercode.Text)) & _
                    ",EdiTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(MsfReport.Item(MsfReport.Row, "RefNo")) & _
                    " and RecIssNo=" & Val(MsfReport.Item(MsfReport.Row, "RecIssNo")) & " and Branch=" & Val(MsfReport.Item(MsfReport.Row, "Branch")) & _
                    " and YearControl='" & Replace(Trim(MsfReport.Item(MsfReport.Row, "YearControl")), "'", "''") & "' and RDate='" & Format(MsfReport.Item(MsfReport.Row, "RDate"), "dd/MMM/yyyy") & _
                    "' and cashcountercode='" & Replace(Trim(MsfReport.Item(MsfReport.Row, "CashCounterCode")), "'", "''") & "' and node_id='" & Replace(Trim(MsfReport.Item(MsfReport.Row, "Node_Id")), "'", "''") & "' "
                    If SKCREATE(SqlFine, TranCon) Then SK = True
                End If
                ' On success, the summary is rerun so the grid shows the row under its new branch.
                If SK = True Then MsgBox("UpDate Success") : Call cmdSummary_Click(cmdSummary, SKClick) Else MsgBox("Fail")

                FindResult = ""
                PanelFind.Visible = False
            End If

        End If

    End Sub

    Private Sub CboFind_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboFind.Leave
        ' Leaving CboFind passes 0 to BackColorSk, while the other controls here pass 1 on Enter
        ' and 2 on Leave.
        Call BackColorSk(sender, 0)
    End Sub


    Private Sub RadioPBView_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub RadioPBView_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Call BackColorSk(sender, 2)
    End Sub

    Private Sub RadioJewelView_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub RadioJewelView_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Call BackColorSk(sender, 2)
    End Sub

    Private Sub RadioAllView_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub RadioAllView_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Call BackColorSk(sender, 2)
    End Sub

    Private Sub ChkRetdStaff_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkRetdStaff.CheckedChanged

    End Sub

    Private Sub ChkRetdStaff_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkRetdStaff.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub ChkRetdStaff_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkRetdStaff.KeyDown

        If e.KeyCode = Keys.Enter Then
            Dim SqlStr As String = ""
            ' An unchecked box adds a filter that excludes operators marked retired. This filter
            ' is used only in the company-code branch below.
            If ChkRetdStaff.Checked = False Then
                SqlStr = " and isnull(Retd,'')<>'Y' "
            End If

            ' For this fixed list of company codes, parties are limited to non-deleted customers
            ' who are also non-deleted operators, and the category is ignored.
            If UCase(Trim(compcode)) = "ANNAI" Or UCase(Trim(compcode)) = "ANNA0" Or UCase(Trim(compcode)) = "HOANN" Or UCase(Trim(compcode)) = "KOVIL" _
                Or UCase(Trim(compcode)) = "SRR34" Or UCase(Trim(compcode)) = "SRRM0" Or UCase(Trim(compcode)) = "SRRD2" Or UCase(Trim(compcode)) = "SRR50" _
                Or UCase(Trim(compcode)) = "SRRA2" Or UCase(Trim(compcode)) = "SRR76" Or UCase(Trim(compcode)) = "SRR55" Or UCase(Trim(compcode)) = "SRR74" Or UCase(Trim(compcode)) = "SRR54" Or UCase(Trim(compcode)) = "KPAYR" Then
                CmbParty = FillComboBox1(CmbParty, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y' and CUSCODE IN(SELECT CUSCODE FROM OPERATOR WHERE ISNULL(DE,'')<>'Y' " & SqlStr & ") Order by CusName", MainCon, "", 1)
            ElseIf Trim(CboCategory.Text) = "" Or Trim(CboCategory.Text) = "ALL" Then
                CmbParty = FillComboBox1(CmbParty, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y'  Order by CusName", MainCon, "", 1)
            Else
                CmbParty = FillComboBox1(CmbParty, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y' and category='" & Replace(Trim(CboCategory.Text), "'", "''") & "' Order by CusName", MainCon, "", 1)
            End If

            ' Focus moves on to the party combo after it is filled, which continues the keyboard
            ' entry order.
            CmbParty.Focus()
        End If
    End Sub

    Private Sub ChkRetdStaff_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkRetdStaff.Leave
        Call BackColorSk(sender, 2)
    End Sub

    Private Sub TxtRemarks_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtRemarks.TextChanged

    End Sub

    Private Sub CboDepartment_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboDepartment.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub CboDepartment_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboDepartment.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter reuses the checkbox handler with E1, so CmbParty is refilled only when E1
            ' carries the Enter key.
            Call ChkRetdStaff_KeyDown(ChkRetdStaff, E1)
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 reloads the departments, counting a null active flag as active, and passes "ALL"
            ' to FillComboBox.
            CboDepartment = FillComboBox(CboDepartment, "select Department Name,DepartmentCode Code from Department where isnull(active,'')<>'N' order by Department", MainCon, "ALL")
        End If
    End Sub

    Private Sub CboDepartment_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboDepartment.Leave
        Call BackColorSk(sender, 0)
    End Sub
End Class
