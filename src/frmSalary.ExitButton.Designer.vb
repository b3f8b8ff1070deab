Partial Class frmSalary
    Inherits System.Windows.Forms.Form

    Public WithEvents CmdExit As System.Windows.Forms.Button
End Class
