' When the Msf grid gains focus, it switches to whole-row selection and LblHelp shows the grid's
' keyboard shortcut hints.
Partial Public Class FrmSalaryReports
    Inherits System.Windows.Forms.Form


    Private Sub Msf_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.Enter
        Msf.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        LblHelp.Text = "[F4] EXCEL POSTING  [P] PRINT  [A] SELECT ALL  [R] REMOVE ALL  [SPACEBAR] SELECT/UNSELECT PARTICULAR RECORD [F3] UPDATE [L] ADJT LEAVE "
    End Sub

End Class
