' Moves the report grid's current row to another branch, and handles keyboard navigation and focus
' colouring for the view options. The user picks a target branch in CboFind, whose text carries a
' branch number after a backtick. Pressing Enter checks that number and the signed-in user code
' from frmRENVARA, and asks for confirmation. It then rewrites the row's Branch in both Collection
' and OutStanding through SKCREATE on TranCon, while Escape abandons the change. Entering and
' leaving the radio buttons and ChkSummary recolours them through BackColorSk, and Enter moves
' focus from a view radio to ChkSummary and from there runs the summary command.
Partial Public Class FrmStaffAdvanceReport
    Inherits System.Windows.Forms.Form

    Private Sub CboFind_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboFind.KeyDown
        If e.KeyCode = Keys.Escape Then
            ' Escape abandons the branch change: the find result is cleared and the panel hidden
            ' without touching the database.
            FindResult = ""
            PanelFind.Visible = False
        ElseIf e.KeyCode = Keys.Enter Then
            ' The panel is hidden before any check, so a rejected name or a declined confirmation
            ' still closes it.
            PanelFind.Visible = False
            ' The target branch number is read after the first backtick: for "North ` 12" the Mid
            ' yields " 12" and Val gives 12. With no backtick InStr returns 0, so the whole text
            ' is parsed, and a name starting with letters gives 0 and is rejected.
            If Val(Trim(Mid(Trim(CboFind.Text), InStr(Trim(CboFind.Text), "`") + 1))) = 0 Then
                MsgBox("Invalid Branch Name")
                Exit Sub
            End If
            ' The user code is written to EdiStaff, so a missing or non-numeric code stops the
            ' update before any SQL runs.
            If Val(Trim(frmRENVARA.lblusercode.Text)) = 0 Then
                MsgBox("Invalid User")
                Exit Sub
            End If
            Dim str As String = ""

            If MsgBox("Confirm Branch UpDate", MsgBoxStyle.YesNo, "S.Solsatro") = vbYes Then
                Dim FlagS As Boolean = False
                ' The reason keeps the branch the row is leaving, read before the update, for
                ' example "Branch Change : 3", and it is stored in DelReason of both tables.
                Dim ChangeReason As String = "Branch Change : " & Val(MsfReport.Item(MsfReport.Row, "Branch"))
                ' Both updates find the row by its full key, including the old branch. They go to
                ' the server as one batch in one transaction, so an error in either rolls both
                ' back. EdiTime is not zero-padded, so 9:05:07 is stored as 9:5:7.
                If SKCREATE("SET XACT_ABORT ON BEGIN TRAN Update Collection " & " set Branch=" & Val(Trim(Mid(Trim(CboFind.Text), InStr(Trim(CboFind.Text), "`") + 1))) & ",Transfered='',DelReason='" & Trim(ChangeReason) & "',Edi='Y',EdiStaff=" & Val(Trim(frmRENVARA.lblusercode.Text)) & ",EdiTime='" & (Now.Hour) & ":" & (Now.Minute) & ":" & (Now.Second) & "' where refno=" & Val(MsfReport.Item(MsfReport.Row, "RefNo")) & " and RecIssNo=" & Val(MsfReport.Item(MsfReport.Row, "RecIssNo")) & " and Branch=" & Val(MsfReport.Item(MsfReport.Row, "Branch")) & " and YearControl='" & Replace(Trim(MsfReport.Item(MsfReport.Row, "YearControl")), "'", "''") & "' and RDate='" & Format(MsfReport.Item(MsfReport.Row, "RDate"), "dd/MMM/yyyy") & "' and cashcountercode='" & Replace(Trim(MsfReport.Item(MsfReport.Row, "CashCounterCode")), "'", "''") & "' and node_id='" & Replace(Trim(MsfReport.Item(MsfReport.Row, "Node_Id")), "'", "''") & "' " & "Update OutStanding " & " set Branch=" & Val(Trim(Mid(Trim(CboFind.Text), InStr(Trim(CboFind.Text), "`") + 1))) & ",Transfered='',DelReason='" & Trim(ChangeReason) & "',Edi='Y',EdiStaff=" & Val(Trim(frmRENVARA.lblusercode.Text)) & ",EdiTime='" & (Now.Hour) & ":" & (Now.Minute) & ":" & (Now.Second) & "' where refno=" & Val(MsfReport.Item(MsfReport.Row, "RefNo")) & " and RecIssNo=" & Val(MsfReport.Item(MsfReport.Row, "RecIssNo")) & " and Branch=" & Val(MsfReport.Item(MsfReport.Row, "Branch")) & " and YearControl='" & Replace(Trim(MsfReport.Item(MsfReport.Row, "YearControl")), "'", "''") & "' and RDate='" & Format(MsfReport.Item(MsfReport.Row, "RDate"), "dd/MMM/yyyy") & "' and cashcountercode='" & Replace(Trim(MsfReport.Item(MsfReport.Row, "CashCounterCode")), "'", "''") & "' and node_id='" & Replace(Trim(MsfReport.Item(MsfReport.Row, "Node_Id")), "'", "''") & "' COMMIT TRAN", TranCon) Then FlagS = True
                ' FlagS mirrors the value SKCREATE returns, and either outcome ends with the find
                ' result cleared below.
                If FlagS Then
                    MsgBox("UpDate Success")
                Else
                    MsgBox("Fail")
                End If
                FindResult = ""
                PanelFind.Visible = False
            End If
        End If
    End Sub

    Private Sub CboFind_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboFind.Leave
        ' CboFind's Leave passes 0, unlike the radio and checkbox Leave handlers below, which pass
        ' 2 after an Enter that passed 1.
        BackColorSk(sender, 0)
    End Sub

    Private Sub RadioPBView_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioPBView.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub RadioPBView_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioPBView.Leave
        BackColorSk(sender, 2)
    End Sub


    Private Sub RadioJewelView_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioJewelView.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter on any of the three view radios moves focus to ChkSummary rather than submitting.
    ''' </summary>
    Private Sub RadioJewelView_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RadioJewelView.KeyDown
        If e.KeyCode = Keys.Enter Then
            ChkSummary.Focus()
        End If
    End Sub
    Private Sub RadioJewelView_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioJewelView.Leave
        BackColorSk(sender, 2)
    End Sub

    Private Sub RadioAllView_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioAllView.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub RadioAllView_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioAllView.Leave

        BackColorSk(sender, 2)
    End Sub

    Private Sub CboBranchV_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboBranchV.SelectedIndexChanged

    End Sub

    Private Sub DtpViewTo_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DtpViewTo.ValueChanged

    End Sub

    Private Sub TxtSearchBillNoTo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtSearchBillNoTo.TextChanged

    End Sub

    Private Sub TxtToAmt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtToAmt.TextChanged

    End Sub

    Private Sub RadioAllView_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioAllView.CheckedChanged

    End Sub

    Private Sub RadioAllView_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RadioAllView.KeyDown
        If e.KeyCode = Keys.Enter Then
            ChkSummary.Focus()
        End If
    End Sub

    Private Sub RadioPBView_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioPBView.CheckedChanged

    End Sub

    Private Sub RadioPBView_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RadioPBView.KeyDown
        If e.KeyCode = Keys.Enter Then
            ChkSummary.Focus()
        End If
    End Sub

    Private Sub ChkSummary_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkSummary.CheckedChanged

    End Sub

    Private Sub ChkSummary_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkSummary.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter here calls the summary button's click handler directly with SKClick as its event
    ''' arguments, completing the keyboard path from a view radio to the summary.
    ''' </summary>
    Private Sub ChkSummary_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkSummary.KeyDown
        If e.KeyCode = Keys.Enter Then
            cmdSummary_Click(cmdSummary, SKClick)
        End If
    End Sub

    Private Sub ChkSummary_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkSummary.Leave
        BackColorSk(sender, 2)
    End Sub
End Class
