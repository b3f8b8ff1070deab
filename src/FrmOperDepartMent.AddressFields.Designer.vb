Partial Class FrmOperDepartMent
    Inherits System.Windows.Forms.Form

    Friend WithEvents lblSave As System.Windows.Forms.Label
    Friend WithEvents DtpEndDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents imgexit As System.Windows.Forms.PictureBox
    Friend WithEvents imgview As System.Windows.Forms.PictureBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents imgsave As System.Windows.Forms.PictureBox
    Friend WithEvents CboBranch As System.Windows.Forms.ComboBox
    Friend WithEvents CboDepartment As System.Windows.Forms.ComboBox
    Friend WithEvents lblView As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cusflx As System.Windows.Forms.ListView
    Friend WithEvents lblExit As System.Windows.Forms.Label
    Public WithEvents TxtPhone As System.Windows.Forms.TextBox
    Public WithEvents LblPhone As System.Windows.Forms.Label
    Friend WithEvents imgadd As System.Windows.Forms.PictureBox
    Friend WithEvents CboRetd As System.Windows.Forms.ComboBox
    Friend WithEvents LblTrans As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents TxtIntroducer As System.Windows.Forms.TextBox
    Friend WithEvents lblnew As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents CboActive As System.Windows.Forms.ComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents CmdAdd As System.Windows.Forms.Button
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents CmdSave As System.Windows.Forms.Button
    Friend WithEvents CmdExit As System.Windows.Forms.Button
    Friend WithEvents DtpRetdDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents DtpJoinDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents DataGridTran As System.Windows.Forms.DataGridView
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents DtpBirthDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents TxtEmail As System.Windows.Forms.TextBox
    Friend WithEvents TxtQualify As System.Windows.Forms.TextBox
    Public WithEvents LblEmail As System.Windows.Forms.Label
    Public WithEvents TxtAddress3 As System.Windows.Forms.TextBox
    Public WithEvents TxtAddress2 As System.Windows.Forms.TextBox
    Friend WithEvents CmdView As System.Windows.Forms.Button
    Public WithEvents CboCity As System.Windows.Forms.ComboBox
    Public WithEvents CboArea As System.Windows.Forms.ComboBox
    Public WithEvents TxtAddress1 As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents PanMain As System.Windows.Forms.Panel
    Friend WithEvents PhotoPicture As SKPictureBox
    Friend WithEvents Label1, Label2, Label3, Label5, Label14 As System.Windows.Forms.Label
    Public WithEvents LblAddress, LblArea, LblCellNo, LblCity, LblCo, LblDoorNo, LblPincode, LblSo As System.Windows.Forms.Label
    Public WithEvents TxtCo, TxtDoorNo, TxtPincode, TxtSo As System.Windows.Forms.TextBox
End Class
