Partial Class frmSalaryMaster
    Inherits System.Windows.Forms.Form

    Friend WithEvents TxtEmployerPF As System.Windows.Forms.TextBox
    Friend WithEvents PhotoPictureEmp As SKPictureBox
    Friend WithEvents DtpSalaryFrDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents TxtBSL As System.Windows.Forms.TextBox
    Friend WithEvents TxtLSL As System.Windows.Forms.TextBox
    Friend WithEvents TxtBCL As System.Windows.Forms.TextBox
    Friend WithEvents TxtBEL As System.Windows.Forms.TextBox
    Friend WithEvents TxtTotal As System.Windows.Forms.TextBox
    Friend WithEvents TxtBalance As System.Windows.Forms.TextBox
    Friend WithEvents TxtBML As System.Windows.Forms.TextBox
    Friend WithEvents TxtOthDeductions As System.Windows.Forms.TextBox
    Friend WithEvents TxtESI As System.Windows.Forms.TextBox
    Friend WithEvents TxtLCL As System.Windows.Forms.TextBox
    Friend WithEvents TxtLEL As System.Windows.Forms.TextBox
    Friend WithEvents TxtLML As System.Windows.Forms.TextBox
    Friend WithEvents TxtPF As System.Windows.Forms.TextBox
    Friend WithEvents TxtOthers As System.Windows.Forms.TextBox
    Friend WithEvents TxtLeaveSalary As System.Windows.Forms.TextBox
    Friend WithEvents TxtConveyance As System.Windows.Forms.TextBox
    Friend WithEvents TxtHRA As System.Windows.Forms.TextBox
    Friend WithEvents TxtDA As System.Windows.Forms.TextBox
    Friend WithEvents TxtBasic As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
End Class
