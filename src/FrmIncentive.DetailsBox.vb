' Handles focus events on the details text box, calling BackColorSk with 1 when it gains focus and
' 0 when it loses it.
Imports System.Data.SqlClient

Partial Public Class FrmIncentive
    Inherits System.Windows.Forms.Form

    Private Sub MsfIncentive_Click(sender As System.Object, e As System.EventArgs) Handles MsfIncentive.Click

    End Sub
    Private Sub TxtDetails_Enter(sender As System.Object, e As System.EventArgs) Handles TxtDetails.Enter
        ' This call is paired with the Leave handler, which passes 0.
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtDetails_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtDetails.KeyDown
        ' Enter sets focus back on the details box itself; other keys are left to default
        ' handling.
        If e.KeyCode = Keys.Enter Then TxtDetails.Focus()
    End Sub

    Private Sub TxtDetails_Leave(sender As Object, e As System.EventArgs) Handles TxtDetails.Leave
        BackColorSk(sender, 0)
    End Sub


End Class
