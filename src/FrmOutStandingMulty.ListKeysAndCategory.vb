' Handles focus, key and timer events for the multi-entry outstanding form. Most text and combo
' boxes pass themselves to BackColorSk with 1 when entered and 0 when left, and a few also pass 0
' on layout. The grid's key handler either writes the selected row's keys to a text file and
' offers a print through the shared FrmMsgBox1 dialog, hides FrameView, or soft-deletes the
' matching Collection and OutStanding rows after user, permission, backup and reason checks. In
' the category box, Enter refills the party list and F1 reloads the categories. A timer ends the
' program once MainForm's from-date passes its to-date.
Partial Public Class FrmOutStandingMulty
    Inherits System.Windows.Forms.Form

    Private Sub DtpChqdate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DtpChqdate.ValueChanged

    End Sub

    Private Sub cboPayRec_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboPayRec.Leave

        ' Leave handlers pass 0 and Enter handlers pass 1 to BackColorSk, so a control given one
        ' handler normally needs the matching other.
        Call BackColorSk(sender, 0)

    End Sub

    Private Sub cboPayRec_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboPayRec.SelectedIndexChanged

    End Sub

    Private Sub TxtBal_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBal.Enter

        Call BackColorSk(sender, 1)

    End Sub

    Private Sub TxtCr_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCr.Enter

        Call BackColorSk(sender, 1)

    End Sub

    Private Sub TxtDr_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDr.Enter

        Call BackColorSk(sender, 1)

    End Sub

    Private Sub TxtTotal_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotal.Enter

        Call BackColorSk(sender, 1)

    End Sub

    Private Sub TxtTotBal_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotBal.Enter

        Call BackColorSk(sender, 1)

    End Sub

    Private Sub TxtTotCr_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotCr.Enter

        Call BackColorSk(sender, 1)

    End Sub

    Private Sub TxtTotDr_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotDr.Enter

        Call BackColorSk(sender, 1)

    End Sub

    Private Sub TxtTotDr_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotDr.Leave

        Call BackColorSk(sender, 0)

    End Sub

    Private Sub TxtTotCr_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotCr.Leave

        Call BackColorSk(sender, 0)

    End Sub

    Private Sub TxtTotBal_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotBal.Leave

        Call BackColorSk(sender, 0)

    End Sub

    Private Sub TxtTotal_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotal.Leave

        Call BackColorSk(sender, 0)

    End Sub

    Private Sub TxtDr_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDr.Leave

        Call BackColorSk(sender, 0)

    End Sub

    Private Sub TxtCr_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCr.Leave

        Call BackColorSk(sender, 0)

    End Sub

    Private Sub TxtChqNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtChqNo.Leave

        Call BackColorSk(sender, 0)

    End Sub

    ''' <summary>
    ''' Layout fires on resize and other layout passes, not only on focus changes, so this resets
    ''' TxtBal through BackColorSk with 0 even while it has focus.
    ''' </summary>
    Private Sub TxtBal_Layout(ByVal sender As Object, ByVal e As System.Windows.Forms.LayoutEventArgs) Handles TxtBal.Layout

        Call BackColorSk(sender, 0)

    End Sub

    Private Sub cboProject_Layout(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LayoutEventArgs) Handles cboProject.Layout

    End Sub

    Private Sub cboProject_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboProject.Leave

        Call BackColorSk(sender, 0)

    End Sub

    Private Sub CboPBranch_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboPBranch.Leave

        Call BackColorSk(sender, 0)

    End Sub

    Private Sub CboBank_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBank.Leave

        Call BackColorSk(sender, 0)

    End Sub

    Private Sub SkTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        ' The timer is disabled before the message box because MsgBox keeps pumping messages and
        ' further ticks would stack more boxes. End then stops the whole process, not just this
        ' form.
        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then
            SkTimer.Enabled = False
            MsgBox("License Expired")
            End
        End If

    End Sub

    Private Sub DataView_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataView.Enter
        ' These hints match the three keys that DataView_KeyDown handles.
        LblHelp.Text = "[D]  DUBLICATE PRINT  [DELETE] DELETE THE RECORD  [ESC] HIDE"

    End Sub

    Private Sub DataView_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataView.KeyDown
        If e.KeyCode = Keys.D Then
            With DataView
                ' With no current row there is nothing to print, so the handler returns before the
                ' file is opened.
                If .CurrentRow Is Nothing Then Exit Sub
                ' File number 1 is opened in Output mode, so each press overwrites SupSalPrint.txt
                ' in SKCurDir rather than appending to it.
                FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
                ' The labels are padded so every colon sits in column 13. For example, "RefNo" has
                ' 5 characters plus 7 spaces, and "YearControl" has 11 plus 1. Val turns a
                ' non-numeric cell into 0.
                PrintLine(1, "RefNo" & Space(7) & ":" & Val(.Item("RefNo", .CurrentRow.Index).Value))
                PrintLine(1, "RecIssNo" & Space(4) & ":" & Val(.Item("RecIssNo", .CurrentRow.Index).Value))
                ' BillType is always written as the literal I, whatever the row holds.
                PrintLine(1, "BillType" & Space(4) & ":" & "I")
                PrintLine(1, "YearControl" & Space(1) & ":" & Trim(.Item("YearControl", .CurrentRow.Index).Value))
                ' This uses the same dd/MMM/yyyy date format as the SQL filters in the Delete
                ' branch.
                PrintLine(1, "BillDate" & Space(4) & ":" & Format(.Item("RDate", .CurrentRow.Index).Value, "dd/MMM/yyyy"))
                ' The file is closed before the dialog, so its contents are fully written before
                ' RecPrint can run.
                FileClose(1)
                ' The Msg* variables are shared settings for FrmMsgBox1. MsgReturn is preset to
                ' "No", so RecPrint runs only if it holds exactly "Yes" after the dialog closes.
                MsgReturn = "No"
                MsgMessage = "Do You Want Print ?"
                MsgTitle = "R.Anand"
                MsgShow = "2"
                MsgFocus = "1"
                FrmMsgBox1.ShowDialog()
                If MsgReturn = "Yes" Then
                    RecPrint()
                End If
            End With
        ElseIf e.KeyCode = Keys.Escape Then
            FrameView.Visible = False
        ElseIf e.KeyCode = Keys.Delete Then
            ' Val of a blank or non-numeric user code gives 0, which is rejected here before the
            ' SK20 permission check runs.
            If Val(Trim(frmRENVARA.lblusercode.Text)) = 0 Then
                MsgBox("Invalid User")
                Exit Sub
            End If
            If SKAccess("SK20", Val(Trim(frmRENVARA.lblusercode.Text))) = False Then
                MsgBox("You are not Authorised")
                Exit Sub
            End If
            Dim DR As SqlClient.SqlDataReader
            ' This looks up the selected receipt (reciss='R') by its full key. A row with bckup
            ' 'Y' blocks the delete, so a backed-up receipt cannot be removed from this form.
            ' Single quotes in string keys are doubled so they stay inside the SQL literals.
            DR = SKDATA("select * from Collection C where refno=" & Val(DataView.Item("RefNo", DataView.CurrentRow.Index).Value) & " and RecIssNo=" & Val(DataView.Item("RecIssNo", DataView.CurrentRow.Index).Value) & " and Branch=" & Val(DataView.Item("Branch", DataView.CurrentRow.Index).Value) & " and reciss='R' and YearControl='" & Replace(Trim(DataView.Item("YearControl", DataView.CurrentRow.Index).Value), "'", "''") & "' and RDate='" & Format(DataView.Item("RDate", DataView.CurrentRow.Index).Value, "dd/MMM/yyyy") & "' and cashcountercode='" & Replace(Trim(DataView.Item("CashCounterCode", DataView.CurrentRow.Index).Value), "'", "''") & "' and node_id='" & Replace(Trim(DataView.Item("Node_Id", DataView.CurrentRow.Index).Value), "'", "''") & "' and isnull(bckup,'')='Y'", TranCon)
            If DR.Read = True Then
                DR.Close()
                MsgBox("Not Allow Delete")
                Exit Sub
            End If
            ' The reader is closed on both paths before TranCon is used again for the update
            ' commands.
            DR.Close()
            If MsgBox("Confirm Delete", vbYesNo, "R.Anand") = vbYes Then
                Dim Updtn As Boolean = False
                Dim ReasonSt As String = InputBox("Delete Reason", "R.Anand")
                ' For these four company codes a trimmed reason of 4 characters is enough; every
                ' other code needs 10. For example, "late" passes here but a 9-letter reason fails
                ' elsewhere. A cancelled InputBox returns an empty string and is always rejected.
                If UCase(Trim(compcode)) = "ANNAI" Or UCase(Trim(compcode)) = "ANNA0" Or UCase(Trim(compcode)) = "KOVIL" Or UCase(Trim(compcode)) = "HOANN" Then
                    If Len(Trim(ReasonSt)) < 4 Then
                        MsgBox("Reason Minimum 10 Letters")
                        Exit Sub
                    End If
                Else
                    If Len(Trim(ReasonSt)) < 10 Then
                        MsgBox("Reason Minimum 10 Letters")
                        Exit Sub
                    End If
                End If
                ' This is a soft delete. It sets de='Y' and stores the reason, date, staff and
                ' time, and it clears Transfered. The time has no zero padding, so 9:05:03 is
                ' stored as 9:5:3. OutStanding is updated only after the Collection update returns
                ' True, and Updtn becomes True only when both succeed. If the second fails, the
                ' Collection change stays in place and "Fail" is shown.
                If SKCREATE("Update Collection  set Transfered='',DelReason='" & Replace(Trim(ReasonSt), "'", "''") & "',de='Y',dedated='" & Now.ToString("dd/MMM/yyyy") & "',DeStaff=" & Val(Trim(frmRENVARA.lblusercode.Text)) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(DataView.Item("RefNo", DataView.CurrentRow.Index).Value) & " and RecIssNo=" & Val(DataView.Item("RecIssNo", DataView.CurrentRow.Index).Value) & " and Branch=" & Val(DataView.Item("Branch", DataView.CurrentRow.Index).Value) & " and YearControl='" & Replace(Trim(DataView.Item("YearControl", DataView.CurrentRow.Index).Value), "'", "''") & "' and RDate='" & Format(DataView.Item("RDate", DataView.CurrentRow.Index).Value, "dd/MMM/yyyy") & "' and cashcountercode='" & Replace(Trim(DataView.Item("CashCounterCode", DataView.CurrentRow.Index).Value), "'", "''") & "' and node_id='" & Replace(Trim(DataView.Item("Node_Id", DataView.CurrentRow.Index).Value), "'", "''") & "' ", TranCon) = True Then
                    If SKCREATE("Update OutStanding set Transfered='',DelReason='" & Replace(Trim(ReasonSt), "'", "''") & "',de='Y',dedated='" & Now.ToString("dd/MMM/yyyy") & "',DeStaff=" & Val(Trim(frmRENVARA.lblusercode.Text)) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(DataView.Item("RefNo", DataView.CurrentRow.Index).Value) & " and RecIssNo=" & Val(DataView.Item("RecIssNo", DataView.CurrentRow.Index).Value) & " and Branch=" & Val(DataView.Item("Branch", DataView.CurrentRow.Index).Value) & " and YearControl='" & Replace(Trim(DataView.Item("YearControl", DataView.CurrentRow.Index).Value), "'", "''") & "' and RDate='" & Format(DataView.Item("RDate", DataView.CurrentRow.Index).Value, "dd/MMM/yyyy") & "' and cashcountercode='" & Replace(Trim(DataView.Item("CashCounterCode", DataView.CurrentRow.Index).Value), "'", "''") & "' and node_id='" & Replace(Trim(DataView.Item("Node_Id", DataView.CurrentRow.Index).Value), "'", "''") & "' ", TranCon) = True Then Updtn = True
                End If
                If Updtn = True Then
                    ' On success the grid is reloaded by calling the view button's click handler
                    ' directly, with SKClick as its event argument.
                    CmdView_Click(CmdView, SKClick)
                Else
                    MsgBox("Fail")
                End If
            End If

        End If

    End Sub

    Private Sub ChkOpening_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkOpening.CheckedChanged

    End Sub

    Private Sub ChkOpening_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkOpening.Enter
        Call BackColorSk(sender, 1)

    End Sub

    Private Sub ChkOpening_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkOpening.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter on the checkbox moves on to the party list rather than toggling the box.
            CmbParty.Focus()

        End If

    End Sub

    Private Sub CboCategory_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCategory.Enter
        Call BackColorSk(sender, 1)
        ' F1 and F4 are listed here, but only F1 has a branch in CboCategory_KeyDown.
        LblHelp.Text = "[F1]  REFRESH   [F4]  EXPAN/SHRINK"

    End Sub

    Private Sub CboCategory_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboCategory.KeyDown
        If e.KeyCode = Keys.Enter Then
            Dim StrRetd As String = ""
            ' When ChkRetdStaff is unchecked, operators with Retd='Y' are excluded; when it is
            ' checked, they are included.
            If ChkRetdStaff.Checked = False Then
                StrRetd = " and isnull(Retd,'')<>'Y' "
            End If
            ' Every branch sends the same query apart from spacing. The party list therefore
            ' depends only on the retired-staff filter, not on the company code or the category
            ' text.
            If UCase(Trim(compcode)) = "ANNAI" Or UCase(Trim(compcode)) = "ANNA0" Or UCase(Trim(compcode)) = "HOANN" Or UCase(Trim(compcode)) = "KOVIL" Then
                ' The list keeps only customers that are not deleted and that have at least one
                ' operator that is not deleted. FillComboBox1 returns the filled box, which is
                ' assigned back to CmbParty.
                CmbParty = FillComboBox1(CmbParty, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y' and CUSCODE IN(SELECT CUSCODE FROM OPERATOR WHERE ISNULL(DE,'')<>'Y' " & StrRetd & ") Order by CusName", MainCon, "", 1)
            Else
                If Trim(CboCategory.Text) = "" Or Trim(CboCategory.Text) = "ALL" Then
                    CmbParty = FillComboBox1(CmbParty, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y'  and CUSCODE IN(SELECT CUSCODE FROM OPERATOR WHERE ISNULL(DE,'')<>'Y' " & StrRetd & ") Order by CusName", MainCon, "", 1)
                Else
                    CmbParty = FillComboBox1(CmbParty, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y'  and CUSCODE IN(SELECT CUSCODE FROM OPERATOR WHERE ISNULL(DE,'')<>'Y' " & StrRetd & ")  Order by CusName", MainCon, "", 1)
                End If
            End If
            ' After the party list is filled, focus moves to CboBranch, so Enter always advances
            ' even if the query returns no rows.
            CboBranch.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 reloads the distinct categories from Customer. The "ALL" argument matches the
            ' text the Enter branch treats the same as an empty category.
            CboCategory = FillComboBoxNormal(CboCategory, "Select distinct Category From Customer Order By Category", MainCon, "ALL")
        End If

    End Sub

    Private Sub CboCategory_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCategory.Leave

        Call BackColorSk(sender, 0)

    End Sub

    Private Sub CboCategory_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboCategory.SelectedIndexChanged

    End Sub

    Private Sub Label17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label17.Click

    End Sub

    Private Sub cbouser_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbouser.Leave

        Call BackColorSk(sender, 0)

    End Sub

    Private Sub TxtFrAmt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtFrAmt.Leave

        Call BackColorSk(sender, 0)

    End Sub

    Private Sub TxtProName_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtProName.Enter

        Call BackColorSk(sender, 1)

    End Sub

    Private Sub TxtProName_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtProName.Leave

        Call BackColorSk(sender, 0)

    End Sub

    Private Sub TxtSearchBillNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSearchBillNo.Leave

        Call BackColorSk(sender, 0)

    End Sub

    Private Sub TxtSearchBillNoTo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSearchBillNoTo.Leave

        Call BackColorSk(sender, 0)

    End Sub

    ''' <summary>
    ''' Like TxtBal, TxtToAmt is reset through BackColorSk with 0 on every layout pass as well as on
    ''' Leave.
    ''' </summary>
    Private Sub TxtToAmt_Layout(ByVal sender As Object, ByVal e As System.Windows.Forms.LayoutEventArgs) Handles TxtToAmt.Layout

        Call BackColorSk(sender, 0)

    End Sub

    Private Sub TxtToAmt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtToAmt.Leave

        Call BackColorSk(sender, 0)

    End Sub
End Class
