' When CmbParty loses focus, passes the combo box and 0 to BackColorSk.
Partial Public Class FrmDriverPayment
    Inherits System.Windows.Forms.Form

    Private Sub CmbParty_Leave(sender As System.Object, e As System.EventArgs) Handles CmbParty.Leave
        BackColorSk(sender, 0)
    End Sub

End Class
