Partial Class FrmDriverMaster
    Inherits System.Windows.Forms.Form

    Friend WithEvents cusflx As System.Windows.Forms.ListView
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents DtpHTV As System.Windows.Forms.DateTimePicker
    Friend WithEvents DtpBatch As System.Windows.Forms.DateTimePicker
    Friend WithEvents DtpLMV As System.Windows.Forms.DateTimePicker
    Friend WithEvents DtpMCycleWG As System.Windows.Forms.DateTimePicker
    Friend WithEvents TxtHTV As System.Windows.Forms.TextBox
    Friend WithEvents TxtBatch As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Public WithEvents TxtTempAddress As System.Windows.Forms.TextBox
    Public WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents TxtIDProof As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents TxtLMV As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents DtpMCycleWOG As System.Windows.Forms.DateTimePicker
    Friend WithEvents TxtMCycleWG As System.Windows.Forms.TextBox
    Friend WithEvents TxtMCycleWOG As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents CboBloodGroup As System.Windows.Forms.ComboBox
    Public WithEvents LblBloodGroup As System.Windows.Forms.Label
    Friend WithEvents CboBranch As System.Windows.Forms.ComboBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents CboDepartment As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents TxtPhone As System.Windows.Forms.TextBox
    Public WithEvents LblPhone As System.Windows.Forms.Label
    Friend WithEvents CboRetd As System.Windows.Forms.ComboBox
    Friend WithEvents TxtIntroducer As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents DtpRetdDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents DtpJoinDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents DtpBirthDate As System.Windows.Forms.DateTimePicker
End Class
