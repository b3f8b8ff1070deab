Partial Class frmSalary
    Inherits System.Windows.Forms.Form

    Public WithEvents cmdfocus As System.Windows.Forms.Button
    Public WithEvents cmdlostfocus As System.Windows.Forms.Button
End Class
