' Event handlers for the customer form: a timer closes the application once MainForm's from-date
' passes its to-date, and the agent, area and state combo boxes share one keyboard pattern. Enter
' moves focus to a fixed next field, while F1 reloads a box's items from a query over MainCon and
' assigns the returned box back to the field. Area and state boxes call BackColorSk with 1 on
' Enter and 0 on Leave.
Partial Public Class frmCustomerForm
    Inherits System.Windows.Forms.Form

    Private Sub SkTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        ' Runs on every tick, so the check repeats for as long as the form is open.
        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then
            ' Disabling the timer before the message box keeps further ticks from firing while the
            ' modal box waits; End then stops the whole process.
            SkTimer.Enabled = False
            MsgBox("License Expired")
            End
        End If
    End Sub

    Private Sub CboCategory_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboCategory.SelectedIndexChanged

    End Sub

    Private Sub cboAgent_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboAgent.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboReligion.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' isnull makes a null de count as not deleted, so only rows flagged 'Y' are left out.
            cboAgent = FillComboBox1(cboAgent, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y' and Category='AGENT' order by Name", MainCon, "", 1)
        End If

    End Sub

    Private Sub cboAgent_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboAgent.SelectedIndexChanged

    End Sub

    Private Sub cbowholesalerate_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbowholesalerate.SelectedIndexChanged

    End Sub

    Private Sub TxtCellNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtCellNo.TextChanged

    End Sub

    Private Sub CboAreaMaster_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboAreaMaster.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboAreaMaster_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboAreaMaster.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtEmail.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' A null active counts as active. Unlike the other lists, this query has no ORDER BY.
            CboAreaMaster = FillComboBox1(CboAreaMaster, "Select AreaName Name,AreaCode code from AreaMaster where isnull(active,'')<>'N'", MainCon, "", 0)
        End If
    End Sub

    Private Sub CboAreaMaster_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboAreaMaster.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboState_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboState.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboState_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboState.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtPincode.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' The state list holds only distinct State values already saved on non-deleted
            ' customers.
            CboState = FillComboBoxNormal(CboState, "Select Distinct State From Customer where isnull(De,'')<>'Y' Order by State", MainCon, "")
        End If
    End Sub

    Private Sub CboState_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboState.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub ChildBirth_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChildBirth.SelectedIndexChanged

    End Sub
End Class
