' Handles this form's lifecycle and keyboard events: key preview is switched on at activation so
' Ctrl+M can trigger the exit button handler, and closing restores the main form's picture and
' view.
Partial Public Class FrmStaffAdvanceReport
    Inherits System.Windows.Forms.Form

    Public WithEvents cmdSummary As System.Windows.Forms.Button
    Public WithEvents CmdExit As System.Windows.Forms.Button

    Private Sub FrmStaffAdvanceReport_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Without key preview, the Ctrl+M check below would not fire while a child control has
        ' focus.
        Me.KeyPreview = True
    End Sub

    Private Sub FrmStaffAdvanceReport_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        MainForm.Picture1.Visible = True
        VFrmOutStandingReport = False
        MainForm.ViewSet()
    End Sub

    Private Sub FrmStaffAdvanceReport_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Modifiers must equal Control exactly, so Ctrl+Shift+M does not match.
        If e.KeyCode = Keys.M AndAlso e.Modifiers = Keys.Control Then
            ' Routes the shortcut through the same handler as clicking CmdExit.
            CmdExit_Click(CmdExit, SKClick)
        End If
    End Sub
End Class
