' When the party combo box loses focus, it is passed to BackColorSk with 0 and the help label text
' changes.
Partial Public Class FrmOutStandingReport
    Inherits System.Windows.Forms.Form

    Private Sub CmbParty_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Leave
        BackColorSk(sender, 0)
        LblHelp.Text = "[Esc] Hide Details [S] Show Details "
    End Sub

End Class
