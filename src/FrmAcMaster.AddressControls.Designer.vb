Partial Class FrmAcMaster
    Inherits System.Windows.Forms.Form

    Public WithEvents CboBloodGroup As System.Windows.Forms.ComboBox
    Public WithEvents LblBloodGroup As System.Windows.Forms.Label
    Public WithEvents LblOccupation As System.Windows.Forms.Label
    Friend WithEvents DtpChildDob As System.Windows.Forms.MaskedTextBox
    Friend WithEvents DtpWeddingDate As System.Windows.Forms.MaskedTextBox
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents TxtChildName As System.Windows.Forms.TextBox
    Public WithEvents LblChildName As System.Windows.Forms.Label
    Public WithEvents LblChildBirthDate As System.Windows.Forms.Label
    Public WithEvents LblWeddingDate As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Public WithEvents CmdSave As System.Windows.Forms.Button
    Public WithEvents CmdView As System.Windows.Forms.Button
    Public WithEvents CmdAdd As System.Windows.Forms.Button
    Public WithEvents CmdEdit As System.Windows.Forms.Button
    Public WithEvents CmdDelete As System.Windows.Forms.Button
    Public WithEvents CmdExit As System.Windows.Forms.Button
    Public WithEvents cmdMain As System.Windows.Forms.Button
    Public WithEvents TxtEmail As System.Windows.Forms.TextBox
    Public WithEvents LblEmail As System.Windows.Forms.Label
    Public WithEvents chkBadDebts As System.Windows.Forms.CheckBox
    Public WithEvents TxtAddress3 As System.Windows.Forms.TextBox
    Public WithEvents TxtAddress2 As System.Windows.Forms.TextBox
    Public WithEvents CboCity As System.Windows.Forms.ComboBox
    Public WithEvents CboArea As System.Windows.Forms.ComboBox
    Public WithEvents TxtAddress1 As System.Windows.Forms.TextBox
    Public WithEvents TxtDoorNo As System.Windows.Forms.TextBox
    Public WithEvents TxtCo As System.Windows.Forms.TextBox
    Public WithEvents TxtName As System.Windows.Forms.TextBox
    Public WithEvents TxtPincode As System.Windows.Forms.TextBox
    Public WithEvents TxtPhone As System.Windows.Forms.TextBox
    Public WithEvents TxtCellNo As System.Windows.Forms.TextBox
End Class
