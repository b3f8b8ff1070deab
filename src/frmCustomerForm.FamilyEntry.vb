' Drives keyboard-only entry of a customer's family member details and uppercases typed input in
' the company and address boxes. Pressing Enter walks focus along a fixed chain: member combo,
' child name, child date of birth, blood group, occupation, then the wedding date, whose Enter
' handler calls FILLDET. For a member of SPOUSE the wedding date is disabled and skipped. Escape
' in the member combo or the child date of birth enables and focuses the save button, and clicking
' it requires a customer name before Save runs. Highlighted controls take a colour on Enter and
' the form's colour on Leave through BackColorSk, and combos open their drop-down on entry.
Partial Public Class frmCustomerForm
    Inherits System.Windows.Forms.Form

    Private Sub TxtCo_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCo.KeyPress
        ' Replacing KeyChar before the box handles it turns each typed letter into uppercase; text
        ' pasted in does not pass through KeyPress and keeps its case.
        e.KeyChar = UCase(e.KeyChar)

    End Sub

    Private Sub TxtDoorNo_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtDoorNo.KeyPress
        e.KeyChar = UCase(e.KeyChar)

    End Sub

    Private Sub TxtAddress1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtAddress1.KeyPress
        e.KeyChar = UCase(e.KeyChar)

    End Sub

    Private Sub TxtAddress2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtAddress2.KeyPress
        e.KeyChar = UCase(e.KeyChar)

    End Sub

    Private Sub TxtAddress3_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtAddress3.KeyPress
        e.KeyChar = UCase(e.KeyChar)

    End Sub

    Private Sub TxtPincode_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtPincode.KeyPress
        e.KeyChar = Chr(Asc(e.KeyChar))

    End Sub
    Private Sub DtpWeddingDate_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtpWeddingDate.Enter
        BackColorSk(sender, 1)

    End Sub
    Private Sub DtpWeddingDate_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtpWeddingDate.GotFocus
        ' Putting the caret at position 0 on focus lets the user type the date from its first
        ' digit instead of wherever the caret was left.
        DtpWeddingDate.SelectionStart = 0


    End Sub

    Private Sub DtpWeddingDate_Keydown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpWeddingDate.KeyDown
        If e.KeyCode = Keys.Enter Then

            ' Text of just the two separators means no digits were typed; the date is then
            ' optional and FILLDET runs without validation.
            If Trim(DtpWeddingDate.Text) <> "-  -" Then
                If SKDate(DtpWeddingDate.Text) = False Then
                    ' On a bad date the caret goes back to the start and focus stays here; Exit
                    ' Sub keeps FILLDET from running.
                    MsgBox("Invalid Date") : DtpWeddingDate.SelectionStart = 0 : DtpWeddingDate.Focus()
                    Exit Sub
                End If
                FILLDET()
            Else
                FILLDET()
            End If

        End If
    End Sub
    Private Sub DtpChildDob_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtpChildDob.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub DtpChildDob_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtpChildDob.GotFocus
        DtpChildDob.SelectionStart = 0

    End Sub
    Private Sub DtpChildDob_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpChildDob.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Same blank-or-valid rule as the wedding date: an empty date passes straight on to
            ' the blood group, while a typed one must satisfy SKDate first.
            If Trim(DtpChildDob.Text) <> "-  -" Then
                If SKDate(DtpChildDob.Text) = False Then
                    MsgBox("Invalid Date") : DtpChildDob.SelectionStart = 0 : DtpChildDob.Focus()
                    Exit Sub
                End If
                CboBloodGroup.Focus()

            Else
                CboBloodGroup.Focus()
            End If

        ElseIf e.KeyCode = Keys.Escape Then
            ' Escape ends child entry early, enabling and focusing the save button without
            ' visiting the remaining fields.
            CmdSave.Enabled = True
            CmdSave.Focus()
        End If
    End Sub
    Private Sub CboBloodGroup_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBloodGroup.Enter
        BackColorSk(sender, 1)
        ' SendKeys queues F4 to whichever control has focus, here the combo just entered, so its
        ' drop-down list opens at once.
        SendKeys.Send("{f4}")

    End Sub
    Private Sub CboBloodGroup_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBloodGroup.KeyDown
        ' F1 and Enter are tested separately; F1 calls bloodgroup with 1 and leaves focus here,
        ' while Enter moves on to occupation.
        If e.KeyCode = Keys.F1 Then
            Call bloodgroup(1)
        End If
        If e.KeyCode = Keys.Enter Then
            CboOccupation.Focus()
        End If
    End Sub
    Private Sub CboReligion_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboReligion.Enter
        BackColorSk(sender, 1)
        SendKeys.Send("{f4}")
    End Sub
    Private Sub CboReligion_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboReligion.KeyDown
        If e.KeyCode = Keys.F1 Then : Call religion(1)
        End If
        If e.KeyCode = Keys.Enter Then
            ' Enter from religion leads to the SMS check box, outside the member chain.
            chkSms.Focus()
        End If

    End Sub

    Private Sub cbomember_enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbomember.Enter
        Call BackColorSk(sender, 1)
        SendKeys.Send("{f4}")

    End Sub
    Private Sub cbomember_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbomember.KeyDown
        ' Escape is tested first and exits, so it takes priority over the F1 and Enter checks
        ' below.
        If e.KeyCode = Keys.Escape Then : CmdSave.Enabled = True : CmdSave.Focus() : Exit Sub
        End If
        If e.KeyCode = Keys.F1 Then
            Call Member(1)
            Exit Sub
        End If
        If e.KeyCode = Keys.Enter Then
            ' A blank member stops the chain here. For example, "spouse " trims and uppercases to
            ' SPOUSE, which disables the wedding date before focus moves to the child name; any
            ' other value re-enables it.
            If Trim(cbomember.Text) <> "" Then
                If UCase(Trim(cbomember.Text)) = "SPOUSE" Then DtpWeddingDate.Enabled = False Else DtpWeddingDate.Enabled = True
                TxtChildName.Focus()
                Exit Sub
            End If
        End If
    End Sub

    Private Sub TxtChildName_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtChildName.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' An empty or all-space name keeps focus in the box and shows a message, so the date
            ' of birth cannot be reached without a name.
            If Trim(TxtChildName.Text) <> "" Then
                DtpChildDob.Focus()
            Else : MsgBox("Please Fill Children Name") : Exit Sub
            End If
        End If
    End Sub


    Private Sub TxtEmail_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtEmail.KeyDown
        ' Enter in the e-mail box moves to the category combo.
        If e.KeyCode = Keys.Enter Then CboCategory.Focus()
    End Sub
    Private Sub Txtemail_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtEmail.Leave
        Call BackColorSk(eventSender, 0)
    End Sub
    Private Sub Txtemail_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtEmail.Enter
        Call BackColorSk(eventSender, 1)
    End Sub

    Private Sub TxtchildName_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtChildName.Leave
        Call BackColorSk(eventSender, 0)
    End Sub
    Private Sub TxtchildName_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtChildName.Enter
        Call BackColorSk(eventSender, 1)
    End Sub
    Private Sub CboOccupation_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboOccupation.KeyDown
        If e.KeyCode = Keys.F1 Then Call occupation(1)

        If e.KeyCode = Keys.Enter Then
            ' For a spouse, the wedding date handler is called directly with this same Enter key
            ' event, so it runs its Enter branch on the disabled box and reaches FILLDET without
            ' the user visiting it. Otherwise the box is enabled and receives focus.
            If UCase(Trim(cbomember.Text)) = "SPOUSE" Then
                DtpWeddingDate.Enabled = False
                DtpWeddingDate_Keydown(DtpWeddingDate, e)
            Else
                DtpWeddingDate.Enabled = True
                DtpWeddingDate.Focus()
            End If

        End If

    End Sub

    Private Sub CboOccupation_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CboOccupation.Leave
        Call BackColorSk(eventSender, 0)
    End Sub
    Private Sub CboOccupation_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CboOccupation.Enter
        Call BackColorSk(eventSender, 1)
        SendKeys.Send("{f4}")
    End Sub

    ''' <summary>
    ''' Ctl is late-bound, so any control with a BackColor property works. Pattern 1 highlights it,
    ''' and any other value restores the form colour.
    ''' </summary>
    Public Sub BackColorSk(ByVal Ctl As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Ctl.backcolor = Color.FromArgb(255, 224, 192)
        Else
            ' Leaving restores the form's colour, not the control's earlier one, so a control that
            ' started with a different colour loses it after its first visit.
            Ctl.backcolor = Me.BackColor
        End If
    End Sub
    Private Sub CboReligion_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboReligion.Leave

        Call BackColorSk(sender, 0)

    End Sub
    Private Sub Cbomember_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbomember.Leave
        Call BackColorSk(sender, 0)
    End Sub
    Private Sub CboBloodGroup_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBloodGroup.Leave
        Call BackColorSk(sender, 0)
    End Sub
    Private Sub DtpChildDob_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtpChildDob.Leave
        Call BackColorSk(sender, 0)

    End Sub
    Private Sub DtpWeddingDate_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtpWeddingDate.Leave
        Call BackColorSk(sender, 0)

    End Sub
    Private Sub CmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        ' Only a name that is non-blank after trimming lets Save run; the family fields are not
        ' checked here.
        If Trim(TxtName.Text) = "" Then MsgBox("Please Fill Name") : Exit Sub
        Save()
    End Sub
End Class
