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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'Creates the controls the code uses: the fields in two columns of GroupBox1 (in the order
    'Enter walks them), the buttons above, the photo and licence pictures on the right.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.cusflx = New System.Windows.Forms.ListView
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.TxtOper_Name = New System.Windows.Forms.TextBox
        Me.TxtAttnCode = New System.Windows.Forms.TextBox
        Me.TxtSo = New System.Windows.Forms.TextBox
        Me.TxtCo = New System.Windows.Forms.TextBox
        Me.TxtDoorNo = New System.Windows.Forms.TextBox
        Me.TxtAddress1 = New System.Windows.Forms.TextBox
        Me.TxtAddress2 = New System.Windows.Forms.TextBox
        Me.TxtAddress3 = New System.Windows.Forms.TextBox
        Me.CboArea = New System.Windows.Forms.ComboBox
        Me.CboCity = New System.Windows.Forms.ComboBox
        Me.TxtPincode = New System.Windows.Forms.TextBox
        Me.TxtPhone = New System.Windows.Forms.TextBox
        Me.TxtCellNo = New System.Windows.Forms.TextBox
        Me.TxtEmail = New System.Windows.Forms.TextBox
        Me.TxtQualify = New System.Windows.Forms.TextBox
        Me.TxtIntroducer = New System.Windows.Forms.TextBox
        Me.TxtTempAddress = New System.Windows.Forms.TextBox
        Me.DtpBirthDate = New System.Windows.Forms.DateTimePicker
        Me.DtpJoinDate = New System.Windows.Forms.DateTimePicker
        Me.CboRetd = New System.Windows.Forms.ComboBox
        Me.DtpRetdDate = New System.Windows.Forms.DateTimePicker
        Me.CboBranch = New System.Windows.Forms.ComboBox
        Me.CboDepartment = New System.Windows.Forms.ComboBox
        Me.CboDesignation = New System.Windows.Forms.ComboBox
        Me.TxtIDProof = New System.Windows.Forms.TextBox
        Me.TxtMCycleWOG = New System.Windows.Forms.TextBox
        Me.DtpMCycleWOG = New System.Windows.Forms.DateTimePicker
        Me.TxtMCycleWG = New System.Windows.Forms.TextBox
        Me.DtpMCycleWG = New System.Windows.Forms.DateTimePicker
        Me.TxtLMV = New System.Windows.Forms.TextBox
        Me.DtpLMV = New System.Windows.Forms.DateTimePicker
        Me.TxtBatch = New System.Windows.Forms.TextBox
        Me.DtpBatch = New System.Windows.Forms.DateTimePicker
        Me.TxtHTV = New System.Windows.Forms.TextBox
        Me.DtpHTV = New System.Windows.Forms.DateTimePicker
        Me.CboBloodGroup = New System.Windows.Forms.ComboBox
        Me.cboGender = New System.Windows.Forms.ComboBox
        Me.TxtOper_Code = New System.Windows.Forms.TextBox
        Me.TxtUser_Pass = New System.Windows.Forms.TextBox
        Me.CmdAdd = New System.Windows.Forms.Button
        Me.CmdSave = New System.Windows.Forms.Button
        Me.CmdView = New System.Windows.Forms.Button
        Me.CmdEdit = New System.Windows.Forms.Button
        Me.CmdExit = New System.Windows.Forms.Button
        Me.PhotoPicture = New SKPictureBox
        Me.PhotoPicture1 = New System.Windows.Forms.PictureBox
        Me.PhotoPictureJewels = New SKPictureBox
        Me.cmdCamara = New System.Windows.Forms.Button
        Me.cmdSnap = New System.Windows.Forms.Button
        Me.cmdCloseCamara = New System.Windows.Forms.Button
        Me.cmdphotoclear = New System.Windows.Forms.Button
        Me.cmdFile = New System.Windows.Forms.Button
        Me.CmdJewelCamara = New System.Windows.Forms.Button
        Me.CmdJewelSnap = New System.Windows.Forms.Button
        Me.cmdJewelClear = New System.Windows.Forms.Button
        Me.CmdJewelFile = New System.Windows.Forms.Button
        Me.TxtPictPath = New System.Windows.Forms.TextBox
        Me.SKOpenFileDialog = New System.Windows.Forms.OpenFileDialog
        Me.SkTimer = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'cusflx: the search list, shown over the fields while a name is typed
        '
        Me.cusflx.View = System.Windows.Forms.View.Details
        Me.cusflx.FullRowSelect = True
        Me.cusflx.GridLines = True
        Me.cusflx.MultiSelect = False
        Me.cusflx.HideSelection = False
        Me.cusflx.Visible = False
        Me.Controls.Add(Me.cusflx)
        Me.Controls.Add(Me.PhotoPicture1)
        '
        'GroupBox1 and its fields
        '
        Me.GroupBox1.Location = New System.Drawing.Point(5, 35)
        Me.GroupBox1.Size = New System.Drawing.Size(600, 610)
        PlaceField("NAME", Me.TxtOper_Name, 8, 20, 490)
        PlaceField("ATTN CODE", Me.TxtAttnCode, 8, 50, 190)
        PlaceField("S/D/H/W/O", Me.TxtSo, 8, 80, 190)
        PlaceField("C/O", Me.TxtCo, 8, 110, 190)
        PlaceField("DOOR NO", Me.TxtDoorNo, 8, 140, 190)
        PlaceField("ADDRESS", Me.TxtAddress1, 8, 170, 190)
        PlaceField("", Me.TxtAddress2, 8, 200, 190)
        PlaceField("", Me.TxtAddress3, 8, 230, 190)
        PlaceField("AREA", Me.CboArea, 8, 260, 190)
        PlaceField("CITY", Me.CboCity, 8, 290, 190)
        PlaceField("PINCODE", Me.TxtPincode, 8, 320, 190)
        PlaceField("PHONE", Me.TxtPhone, 8, 350, 190)
        PlaceField("CELL NO", Me.TxtCellNo, 8, 380, 190)
        PlaceField("EMAIL", Me.TxtEmail, 8, 410, 190)
        PlaceField("QUALIFY", Me.TxtQualify, 8, 440, 190)
        PlaceField("INTRODUCER", Me.TxtIntroducer, 8, 470, 190)
        PlaceField("TEMP ADDRESS", Me.TxtTempAddress, 8, 500, 190)
        PlaceField("OPER CODE", Me.TxtOper_Code, 8, 530, 190)
        PlaceField("BIRTH DATE", Me.DtpBirthDate, 300, 50, 190)
        PlaceField("JOIN DATE", Me.DtpJoinDate, 300, 80, 190)
        PlaceField("RETD", Me.CboRetd, 300, 110, 190)
        PlaceField("RETD DATE", Me.DtpRetdDate, 300, 140, 190)
        PlaceField("BRANCH", Me.CboBranch, 300, 170, 190)
        PlaceField("DEPARTMENT", Me.CboDepartment, 300, 200, 190)
        PlaceField("DESIGNATION", Me.CboDesignation, 300, 230, 190)
        PlaceField("ID PROOF", Me.TxtIDProof, 300, 260, 190)
        PlaceField("MCYCLE WOG", Me.TxtMCycleWOG, 300, 290, 90)
        PlaceField("MCYCLE WG", Me.TxtMCycleWG, 300, 320, 90)
        PlaceField("LMV", Me.TxtLMV, 300, 350, 90)
        PlaceField("BATCH", Me.TxtBatch, 300, 380, 90)
        PlaceField("HTV", Me.TxtHTV, 300, 410, 90)
        PlaceField("BLOOD GROUP", Me.CboBloodGroup, 300, 440, 190)
        PlaceField("GENDER", Me.cboGender, 300, 470, 190)
        PlaceField("USER_PWD", Me.TxtUser_Pass, 300, 530, 190)
        Me.TxtUser_Pass.PasswordChar = Global.Microsoft.VisualBasic.ChrW(35)
        'The licence dates stand right of their numbers
        For Each Dtp As System.Windows.Forms.DateTimePicker In New System.Windows.Forms.DateTimePicker() {Me.DtpMCycleWOG, Me.DtpMCycleWG, Me.DtpLMV, Me.DtpBatch, Me.DtpHTV}
            Dtp.Size = New System.Drawing.Size(95, 22)
            Me.GroupBox1.Controls.Add(Dtp)
        Next
        Me.DtpMCycleWOG.Location = New System.Drawing.Point(490, 290)
        Me.DtpMCycleWG.Location = New System.Drawing.Point(490, 320)
        Me.DtpLMV.Location = New System.Drawing.Point(490, 350)
        Me.DtpBatch.Location = New System.Drawing.Point(490, 380)
        Me.DtpHTV.Location = New System.Drawing.Point(490, 410)
        For Each Dtp As System.Windows.Forms.DateTimePicker In New System.Windows.Forms.DateTimePicker() {Me.DtpBirthDate, Me.DtpJoinDate, Me.DtpRetdDate, Me.DtpMCycleWOG, Me.DtpMCycleWG, Me.DtpLMV, Me.DtpBatch, Me.DtpHTV}
            Dtp.Format = System.Windows.Forms.DateTimePickerFormat.Custom
            Dtp.CustomFormat = "dd/MMM/yyyy"
        Next
        Me.Controls.Add(Me.GroupBox1)
        '
        'Buttons
        '
        PlaceButton(Me.CmdAdd, "&NEW", 5, 5)
        PlaceButton(Me.CmdSave, "&SAVE", 100, 5)
        PlaceButton(Me.CmdView, "&VIEW", 195, 5)
        PlaceButton(Me.CmdEdit, "&EDIT", 290, 5)
        PlaceButton(Me.CmdExit, "E&XIT", 385, 5)
        PlaceButton(Me.cmdCamara, "CAMERA", 610, 250)
        PlaceButton(Me.cmdSnap, "SNAP", 610, 280)
        PlaceButton(Me.cmdCloseCamara, "CLOSE", 610, 310)
        PlaceButton(Me.cmdphotoclear, "CLEAR", 705, 250)
        PlaceButton(Me.cmdFile, "FILE", 705, 280)
        PlaceButton(Me.CmdJewelCamara, "CAMERA", 810, 250)
        PlaceButton(Me.CmdJewelSnap, "SNAP", 810, 280)
        PlaceButton(Me.cmdJewelClear, "CLEAR", 905, 250)
        PlaceButton(Me.CmdJewelFile, "FILE", 905, 280)
        '
        'Photo (PhotoPicture), camera view (PhotoPicture1) and licence (PhotoPictureJewels)
        '
        Me.PhotoPicture.Location = New System.Drawing.Point(610, 40)
        Me.PhotoPicture.Size = New System.Drawing.Size(185, 200)
        Me.PhotoPictureJewels.Location = New System.Drawing.Point(810, 40)
        Me.PhotoPictureJewels.Size = New System.Drawing.Size(185, 200)
        Me.PhotoPicture1.Visible = False
        For Each Pict As System.Windows.Forms.PictureBox In New System.Windows.Forms.PictureBox() {Me.PhotoPicture, Me.PhotoPictureJewels}
            Pict.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
            Pict.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            Me.Controls.Add(Pict)
        Next
        Me.TxtPictPath.Location = New System.Drawing.Point(610, 345)
        Me.TxtPictPath.Size = New System.Drawing.Size(385, 22)
        Me.Controls.Add(Me.TxtPictPath)
        Me.SkTimer.Interval = 1000
        '
        'FrmDriverMaster
        '
        Me.ClientSize = New System.Drawing.Size(1012, 651)
        Me.Text = "DRIVER MASTER"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Private Sub PlaceField(ByVal Caption As String, ByVal Fld As System.Windows.Forms.Control, ByVal X As Integer, ByVal Y As Integer, ByVal W As Integer)
        Dim Lbl As New System.Windows.Forms.Label
        Lbl.Text = Caption : Lbl.AutoSize = True : Lbl.Location = New System.Drawing.Point(X, Y + 3)
        Fld.Location = New System.Drawing.Point(X + 95, Y) : Fld.Size = New System.Drawing.Size(W, 22)
        Me.GroupBox1.Controls.Add(Lbl) : Me.GroupBox1.Controls.Add(Fld)
    End Sub

    Private Sub PlaceButton(ByVal Btn As System.Windows.Forms.Button, ByVal Caption As String, ByVal X As Integer, ByVal Y As Integer)
        Btn.Text = Caption : Btn.Location = New System.Drawing.Point(X, Y) : Btn.Size = New System.Drawing.Size(90, 25)
        Me.Controls.Add(Btn)
    End Sub
End Class
