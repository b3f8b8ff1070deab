Partial Class frmOperator
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOperator))
        Me.CboSuperUser = New System.Windows.Forms.ComboBox()
        Me.CboBranch = New System.Windows.Forms.ComboBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.LblTrans = New System.Windows.Forms.Label()
        Me.cusflx = New System.Windows.Forms.ListView()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.CboDepartment = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TxtPhone = New System.Windows.Forms.TextBox()
        Me.LblPhone = New System.Windows.Forms.Label()
        Me.CboRetd = New System.Windows.Forms.ComboBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.TxtCommPer = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.TxtShName = New System.Windows.Forms.TextBox()
        Me.CboAgent = New System.Windows.Forms.ComboBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.TxtIntroducer = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.CboActive = New System.Windows.Forms.ComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.DtpRetdDate = New System.Windows.Forms.DateTimePicker()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.DtpJoinDate = New System.Windows.Forms.DateTimePicker()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.DtpBirthDate = New System.Windows.Forms.DateTimePicker()
        Me.TxtQualify = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TxtEmail = New System.Windows.Forms.TextBox()
        Me.LblEmail = New System.Windows.Forms.Label()
        Me.TxtAddress3 = New System.Windows.Forms.TextBox()
        Me.TxtAddress2 = New System.Windows.Forms.TextBox()
        Me.CboCity = New System.Windows.Forms.ComboBox()
        Me.CboArea = New System.Windows.Forms.ComboBox()
        Me.TxtAddress1 = New System.Windows.Forms.TextBox()
        Me.TxtDoorNo = New System.Windows.Forms.TextBox()
        Me.TxtCo = New System.Windows.Forms.TextBox()
        Me.TxtSo = New System.Windows.Forms.TextBox()
        Me.TxtPincode = New System.Windows.Forms.TextBox()
        Me.TxtCellNo = New System.Windows.Forms.TextBox()
        Me.LblCellNo = New System.Windows.Forms.Label()
        Me.LblPincode = New System.Windows.Forms.Label()
        Me.LblCity = New System.Windows.Forms.Label()
        Me.LblArea = New System.Windows.Forms.Label()
        Me.LblDoorNo = New System.Windows.Forms.Label()
        Me.LblAddress = New System.Windows.Forms.Label()
        Me.LblSo = New System.Windows.Forms.Label()
        Me.LblCo = New System.Windows.Forms.Label()
        Me.TxtUser_Pass = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TxtOper_Pass = New System.Windows.Forms.TextBox()
        Me.TxtOper_Name = New System.Windows.Forms.TextBox()
        Me.TxtOper_Code = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.TxtAttnCode = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.cboGender = New System.Windows.Forms.ComboBox()
        Me.CboDesignation = New System.Windows.Forms.ComboBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.TxtIFSCCode = New System.Windows.Forms.TextBox()
        Me.TxtBankAcNo = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.CboBank = New System.Windows.Forms.ComboBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.CboBankBranch = New System.Windows.Forms.ComboBox()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.PanMain = New System.Windows.Forms.Panel()
        Me.CmdReport = New System.Windows.Forms.Button()
        Me.CmdView = New System.Windows.Forms.Button()
        Me.CmdSave = New System.Windows.Forms.Button()
        Me.CmdExit = New System.Windows.Forms.Button()
        Me.CmdAdd = New System.Windows.Forms.Button()
        Me.lblnew = New System.Windows.Forms.Label()
        Me.lblExit = New System.Windows.Forms.Label()
        Me.lblView = New System.Windows.Forms.Label()
        Me.lblSave = New System.Windows.Forms.Label()
        Me.imgexit = New System.Windows.Forms.PictureBox()
        Me.imgview = New System.Windows.Forms.PictureBox()
        Me.imgsave = New System.Windows.Forms.PictureBox()
        Me.imgadd = New System.Windows.Forms.PictureBox()
        Me.PhotoPicture1 = New System.Windows.Forms.PictureBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.cmdFile = New System.Windows.Forms.Button()
        Me.cmdSnap = New System.Windows.Forms.Button()
        Me.cmdphotoclear = New System.Windows.Forms.Button()
        Me.cmdCamara = New System.Windows.Forms.Button()
        Me.cmdCloseCamara = New System.Windows.Forms.Button()
        Me.PhotoPicture = New SKPictureBox()
        Me.TxtPictPath = New System.Windows.Forms.TextBox()
        Me.SKOpenFileDialog = New System.Windows.Forms.OpenFileDialog()
        Me.SKSaveFileDialog = New System.Windows.Forms.SaveFileDialog()
        Me.FrameTimeSoftware = New System.Windows.Forms.Panel()
        Me.CboStaffTime = New System.Windows.Forms.ComboBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.FrameAttnd = New System.Windows.Forms.Panel()
        Me.CmdMaster = New System.Windows.Forms.Button()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.cboWeekOff = New System.Windows.Forms.ComboBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.LblHrs = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.TxtLunchHrs = New System.Windows.Forms.TextBox()
        Me.DtpSOutTime = New System.Windows.Forms.DateTimePicker()
        Me.DtpSInTime = New System.Windows.Forms.DateTimePicker()
        Me.DtpFOutTime = New System.Windows.Forms.DateTimePicker()
        Me.DtpFInTime = New System.Windows.Forms.DateTimePicker()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.DtpDate = New System.Windows.Forms.DateTimePicker()
        Me.Msf = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.CboNationality = New System.Windows.Forms.ComboBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.CboBloodGroup = New System.Windows.Forms.ComboBox()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.TxtAadharNo = New System.Windows.Forms.TextBox()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.TxtTechnicalQualification = New System.Windows.Forms.ComboBox()
        Me.TxtLanguageKnown = New System.Windows.Forms.ComboBox()
        Me.TxtWorkingExperience = New System.Windows.Forms.ComboBox()
        Me.TxtIDProof = New System.Windows.Forms.ComboBox()
        Me.TxtReference = New System.Windows.Forms.ComboBox()
        Me.TxtUANNo = New System.Windows.Forms.TextBox()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.TxtEPFNo = New System.Windows.Forms.TextBox()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.TxtESINo = New System.Windows.Forms.TextBox()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.DtpEPFJoinDate = New System.Windows.Forms.DateTimePicker()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        Me.PanMain.SuspendLayout()
        CType(Me.imgexit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgview, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgsave, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgadd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PhotoPicture1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        CType(Me.PhotoPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FrameTimeSoftware.SuspendLayout()
        Me.FrameAttnd.SuspendLayout()
        CType(Me.Msf, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CboSuperUser
        '
        Me.CboSuperUser.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboSuperUser.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboSuperUser.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboSuperUser.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboSuperUser.FormattingEnabled = True
        Me.CboSuperUser.Location = New System.Drawing.Point(486, 272)
        Me.CboSuperUser.Name = "CboSuperUser"
        Me.CboSuperUser.Size = New System.Drawing.Size(102, 24)
        Me.CboSuperUser.TabIndex = 127
        '
        'CboBranch
        '
        Me.CboBranch.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboBranch.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboBranch.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboBranch.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboBranch.FormattingEnabled = True
        Me.CboBranch.Location = New System.Drawing.Point(101, 514)
        Me.CboBranch.Name = "CboBranch"
        Me.CboBranch.Size = New System.Drawing.Size(313, 24)
        Me.CboBranch.TabIndex = 126
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Blue
        Me.Label13.Location = New System.Drawing.Point(16, 520)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(41, 13)
        Me.Label13.TabIndex = 125
        Me.Label13.Text = "Branch"
        '
        'LblTrans
        '
        Me.LblTrans.BackColor = System.Drawing.Color.Transparent
        Me.LblTrans.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblTrans.ForeColor = System.Drawing.Color.Blue
        Me.LblTrans.Location = New System.Drawing.Point(16, -2)
        Me.LblTrans.Name = "LblTrans"
        Me.LblTrans.Size = New System.Drawing.Size(364, 31)
        Me.LblTrans.TabIndex = 13
        Me.LblTrans.Text = "OPERATOR / STAFF"
        Me.LblTrans.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cusflx
        '
        Me.cusflx.AllowColumnReorder = True
        Me.cusflx.AllowDrop = True
        Me.cusflx.AutoArrange = False
        Me.cusflx.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cusflx.BackgroundImageTiled = True
        Me.cusflx.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cusflx.ForeColor = System.Drawing.Color.Black
        Me.cusflx.FullRowSelect = True
        Me.cusflx.GridLines = True
        Me.cusflx.LabelEdit = True
        Me.cusflx.Location = New System.Drawing.Point(323, 66)
        Me.cusflx.MultiSelect = False
        Me.cusflx.Name = "cusflx"
        Me.cusflx.Size = New System.Drawing.Size(129, 50)
        Me.cusflx.TabIndex = 120
        Me.cusflx.UseCompatibleStateImageBehavior = False
        Me.cusflx.View = System.Windows.Forms.View.Details
        Me.cusflx.Visible = False
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.Blue
        Me.Label14.Location = New System.Drawing.Point(423, 278)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(62, 13)
        Me.Label14.TabIndex = 128
        Me.Label14.Text = "Power User"
        '
        'CboDepartment
        '
        Me.CboDepartment.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboDepartment.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboDepartment.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboDepartment.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboDepartment.FormattingEnabled = True
        Me.CboDepartment.Location = New System.Drawing.Point(101, 453)
        Me.CboDepartment.Name = "CboDepartment"
        Me.CboDepartment.Size = New System.Drawing.Size(313, 24)
        Me.CboDepartment.TabIndex = 124
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(16, 459)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(62, 13)
        Me.Label4.TabIndex = 123
        Me.Label4.Text = "Department"
        '
        'TxtPhone
        '
        Me.TxtPhone.AcceptsReturn = True
        Me.TxtPhone.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtPhone.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtPhone.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPhone.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtPhone.Location = New System.Drawing.Point(101, 273)
        Me.TxtPhone.MaxLength = 0
        Me.TxtPhone.Name = "TxtPhone"
        Me.TxtPhone.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtPhone.Size = New System.Drawing.Size(154, 22)
        Me.TxtPhone.TabIndex = 121
        '
        'LblPhone
        '
        Me.LblPhone.AutoSize = True
        Me.LblPhone.BackColor = System.Drawing.Color.Transparent
        Me.LblPhone.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblPhone.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblPhone.ForeColor = System.Drawing.Color.Blue
        Me.LblPhone.Location = New System.Drawing.Point(18, 277)
        Me.LblPhone.Name = "LblPhone"
        Me.LblPhone.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblPhone.Size = New System.Drawing.Size(71, 14)
        Me.LblPhone.TabIndex = 122
        Me.LblPhone.Text = "Resi. Contact"
        '
        'CboRetd
        '
        Me.CboRetd.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboRetd.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboRetd.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboRetd.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboRetd.FormattingEnabled = True
        Me.CboRetd.Location = New System.Drawing.Point(474, 483)
        Me.CboRetd.Name = "CboRetd"
        Me.CboRetd.Size = New System.Drawing.Size(114, 24)
        Me.CboRetd.TabIndex = 119
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Blue
        Me.Label12.Location = New System.Drawing.Point(259, 278)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(37, 13)
        Me.Label12.TabIndex = 118
        Me.Label12.Text = "Active"
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.cusflx)
        Me.GroupBox1.Controls.Add(Me.TxtCommPer)
        Me.GroupBox1.Controls.Add(Me.Label16)
        Me.GroupBox1.Controls.Add(Me.TxtShName)
        Me.GroupBox1.Controls.Add(Me.CboAgent)
        Me.GroupBox1.Controls.Add(Me.Label15)
        Me.GroupBox1.Controls.Add(Me.Label14)
        Me.GroupBox1.Controls.Add(Me.CboSuperUser)
        Me.GroupBox1.Controls.Add(Me.CboBranch)
        Me.GroupBox1.Controls.Add(Me.Label13)
        Me.GroupBox1.Controls.Add(Me.CboDepartment)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.TxtPhone)
        Me.GroupBox1.Controls.Add(Me.LblPhone)
        Me.GroupBox1.Controls.Add(Me.CboRetd)
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Controls.Add(Me.TxtIntroducer)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.CboActive)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.DtpRetdDate)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.DtpJoinDate)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.DtpBirthDate)
        Me.GroupBox1.Controls.Add(Me.TxtQualify)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.TxtEmail)
        Me.GroupBox1.Controls.Add(Me.LblEmail)
        Me.GroupBox1.Controls.Add(Me.TxtAddress3)
        Me.GroupBox1.Controls.Add(Me.TxtAddress2)
        Me.GroupBox1.Controls.Add(Me.CboCity)
        Me.GroupBox1.Controls.Add(Me.CboArea)
        Me.GroupBox1.Controls.Add(Me.TxtAddress1)
        Me.GroupBox1.Controls.Add(Me.TxtDoorNo)
        Me.GroupBox1.Controls.Add(Me.TxtCo)
        Me.GroupBox1.Controls.Add(Me.TxtSo)
        Me.GroupBox1.Controls.Add(Me.TxtPincode)
        Me.GroupBox1.Controls.Add(Me.TxtCellNo)
        Me.GroupBox1.Controls.Add(Me.LblCellNo)
        Me.GroupBox1.Controls.Add(Me.LblPincode)
        Me.GroupBox1.Controls.Add(Me.LblCity)
        Me.GroupBox1.Controls.Add(Me.LblArea)
        Me.GroupBox1.Controls.Add(Me.LblDoorNo)
        Me.GroupBox1.Controls.Add(Me.LblAddress)
        Me.GroupBox1.Controls.Add(Me.LblSo)
        Me.GroupBox1.Controls.Add(Me.LblCo)
        Me.GroupBox1.Controls.Add(Me.TxtUser_Pass)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.TxtOper_Pass)
        Me.GroupBox1.Controls.Add(Me.TxtOper_Name)
        Me.GroupBox1.Controls.Add(Me.TxtOper_Code)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.Label17)
        Me.GroupBox1.Controls.Add(Me.TxtAttnCode)
        Me.GroupBox1.Controls.Add(Me.Label20)
        Me.GroupBox1.Controls.Add(Me.Label21)
        Me.GroupBox1.Controls.Add(Me.cboGender)
        Me.GroupBox1.Controls.Add(Me.CboDesignation)
        Me.GroupBox1.Controls.Add(Me.Label22)
        Me.GroupBox1.Controls.Add(Me.TxtIFSCCode)
        Me.GroupBox1.Controls.Add(Me.TxtBankAcNo)
        Me.GroupBox1.Controls.Add(Me.Label23)
        Me.GroupBox1.Controls.Add(Me.CboBank)
        Me.GroupBox1.Controls.Add(Me.Label24)
        Me.GroupBox1.Controls.Add(Me.Label25)
        Me.GroupBox1.Controls.Add(Me.CboBankBranch)
        Me.GroupBox1.Controls.Add(Me.Label45)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 33)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(593, 652)
        Me.GroupBox1.TabIndex = 12
        Me.GroupBox1.TabStop = False
        '
        'TxtCommPer
        '
        Me.TxtCommPer.AcceptsReturn = True
        Me.TxtCommPer.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtCommPer.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtCommPer.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCommPer.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtCommPer.Location = New System.Drawing.Point(474, 333)
        Me.TxtCommPer.MaxLength = 0
        Me.TxtCommPer.Name = "TxtCommPer"
        Me.TxtCommPer.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtCommPer.Size = New System.Drawing.Size(114, 22)
        Me.TxtCommPer.TabIndex = 131
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.Blue
        Me.Label16.Location = New System.Drawing.Point(419, 338)
        Me.Label16.Name = "Label16"
        Me.Label16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label16.Size = New System.Drawing.Size(47, 13)
        Me.Label16.TabIndex = 132
        Me.Label16.Text = "Comm %"
        '
        'TxtShName
        '
        Me.TxtShName.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtShName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtShName.Location = New System.Drawing.Point(101, 608)
        Me.TxtShName.MaxLength = 10
        Me.TxtShName.Name = "TxtShName"
        Me.TxtShName.Size = New System.Drawing.Size(154, 22)
        Me.TxtShName.TabIndex = 133
        '
        'CboAgent
        '
        Me.CboAgent.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboAgent.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboAgent.FormattingEnabled = True
        Me.CboAgent.Location = New System.Drawing.Point(312, 302)
        Me.CboAgent.Name = "CboAgent"
        Me.CboAgent.Size = New System.Drawing.Size(275, 24)
        Me.CboAgent.TabIndex = 130
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.Blue
        Me.Label15.Location = New System.Drawing.Point(259, 308)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(51, 13)
        Me.Label15.TabIndex = 129
        Me.Label15.Text = "Ag_Code"
        '
        'TxtIntroducer
        '
        Me.TxtIntroducer.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtIntroducer.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtIntroducer.Location = New System.Drawing.Point(101, 423)
        Me.TxtIntroducer.Name = "TxtIntroducer"
        Me.TxtIntroducer.Size = New System.Drawing.Size(486, 22)
        Me.TxtIntroducer.TabIndex = 117
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Blue
        Me.Label11.Location = New System.Drawing.Point(16, 428)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(55, 13)
        Me.Label11.TabIndex = 116
        Me.Label11.Text = "Introducer"
        '
        'CboActive
        '
        Me.CboActive.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboActive.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboActive.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboActive.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboActive.FormattingEnabled = True
        Me.CboActive.Location = New System.Drawing.Point(312, 272)
        Me.CboActive.Name = "CboActive"
        Me.CboActive.Size = New System.Drawing.Size(102, 24)
        Me.CboActive.TabIndex = 115
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Blue
        Me.Label10.Location = New System.Drawing.Point(419, 489)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(30, 13)
        Me.Label10.TabIndex = 114
        Me.Label10.Text = "Retd"
        '
        'DtpRetdDate
        '
        Me.DtpRetdDate.CalendarMonthBackground = System.Drawing.Color.LightCyan
        Me.DtpRetdDate.CalendarTitleForeColor = System.Drawing.Color.LightCyan
        Me.DtpRetdDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpRetdDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpRetdDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpRetdDate.Location = New System.Drawing.Point(474, 455)
        Me.DtpRetdDate.Name = "DtpRetdDate"
        Me.DtpRetdDate.Size = New System.Drawing.Size(114, 21)
        Me.DtpRetdDate.TabIndex = 113
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Blue
        Me.Label8.Location = New System.Drawing.Point(419, 398)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(52, 13)
        Me.Label8.TabIndex = 110
        Me.Label8.Text = "Join Date"
        '
        'DtpJoinDate
        '
        Me.DtpJoinDate.CalendarMonthBackground = System.Drawing.Color.LightCyan
        Me.DtpJoinDate.CalendarTitleForeColor = System.Drawing.Color.LightCyan
        Me.DtpJoinDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpJoinDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpJoinDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpJoinDate.Location = New System.Drawing.Point(474, 394)
        Me.DtpJoinDate.Name = "DtpJoinDate"
        Me.DtpJoinDate.Size = New System.Drawing.Size(114, 21)
        Me.DtpJoinDate.TabIndex = 111
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Blue
        Me.Label7.Location = New System.Drawing.Point(419, 368)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(54, 13)
        Me.Label7.TabIndex = 108
        Me.Label7.Text = "Birth Date"
        '
        'DtpBirthDate
        '
        Me.DtpBirthDate.CalendarMonthBackground = System.Drawing.Color.LightCyan
        Me.DtpBirthDate.CalendarTitleForeColor = System.Drawing.Color.LightCyan
        Me.DtpBirthDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpBirthDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpBirthDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpBirthDate.Location = New System.Drawing.Point(474, 364)
        Me.DtpBirthDate.Name = "DtpBirthDate"
        Me.DtpBirthDate.Size = New System.Drawing.Size(114, 21)
        Me.DtpBirthDate.TabIndex = 109
        '
        'TxtQualify
        '
        Me.TxtQualify.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtQualify.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtQualify.Location = New System.Drawing.Point(101, 393)
        Me.TxtQualify.Name = "TxtQualify"
        Me.TxtQualify.Size = New System.Drawing.Size(312, 22)
        Me.TxtQualify.TabIndex = 107
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Location = New System.Drawing.Point(16, 398)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(39, 13)
        Me.Label6.TabIndex = 106
        Me.Label6.Text = "Qualify"
        '
        'TxtEmail
        '
        Me.TxtEmail.AcceptsReturn = True
        Me.TxtEmail.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtEmail.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtEmail.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtEmail.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtEmail.Location = New System.Drawing.Point(101, 333)
        Me.TxtEmail.MaxLength = 0
        Me.TxtEmail.Name = "TxtEmail"
        Me.TxtEmail.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtEmail.Size = New System.Drawing.Size(313, 22)
        Me.TxtEmail.TabIndex = 96
        '
        'LblEmail
        '
        Me.LblEmail.AutoSize = True
        Me.LblEmail.BackColor = System.Drawing.Color.Transparent
        Me.LblEmail.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblEmail.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblEmail.ForeColor = System.Drawing.Color.Blue
        Me.LblEmail.Location = New System.Drawing.Point(16, 338)
        Me.LblEmail.Name = "LblEmail"
        Me.LblEmail.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblEmail.Size = New System.Drawing.Size(32, 13)
        Me.LblEmail.TabIndex = 105
        Me.LblEmail.Text = "Email"
        '
        'TxtAddress3
        '
        Me.TxtAddress3.AcceptsReturn = True
        Me.TxtAddress3.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtAddress3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtAddress3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAddress3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtAddress3.Location = New System.Drawing.Point(101, 179)
        Me.TxtAddress3.MaxLength = 0
        Me.TxtAddress3.Name = "TxtAddress3"
        Me.TxtAddress3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtAddress3.Size = New System.Drawing.Size(487, 22)
        Me.TxtAddress3.TabIndex = 91
        '
        'TxtAddress2
        '
        Me.TxtAddress2.AcceptsReturn = True
        Me.TxtAddress2.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtAddress2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtAddress2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAddress2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtAddress2.Location = New System.Drawing.Point(101, 149)
        Me.TxtAddress2.MaxLength = 0
        Me.TxtAddress2.Name = "TxtAddress2"
        Me.TxtAddress2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtAddress2.Size = New System.Drawing.Size(487, 22)
        Me.TxtAddress2.TabIndex = 90
        '
        'CboCity
        '
        Me.CboCity.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboCity.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboCity.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboCity.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CboCity.Location = New System.Drawing.Point(101, 241)
        Me.CboCity.Name = "CboCity"
        Me.CboCity.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboCity.Size = New System.Drawing.Size(313, 24)
        Me.CboCity.TabIndex = 94
        '
        'CboArea
        '
        Me.CboArea.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboArea.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboArea.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboArea.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CboArea.Location = New System.Drawing.Point(101, 209)
        Me.CboArea.Name = "CboArea"
        Me.CboArea.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboArea.Size = New System.Drawing.Size(487, 24)
        Me.CboArea.TabIndex = 93
        '
        'TxtAddress1
        '
        Me.TxtAddress1.AcceptsReturn = True
        Me.TxtAddress1.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtAddress1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtAddress1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAddress1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtAddress1.Location = New System.Drawing.Point(191, 119)
        Me.TxtAddress1.MaxLength = 0
        Me.TxtAddress1.Name = "TxtAddress1"
        Me.TxtAddress1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtAddress1.Size = New System.Drawing.Size(397, 22)
        Me.TxtAddress1.TabIndex = 89
        '
        'TxtDoorNo
        '
        Me.TxtDoorNo.AcceptsReturn = True
        Me.TxtDoorNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtDoorNo.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtDoorNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDoorNo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtDoorNo.Location = New System.Drawing.Point(101, 119)
        Me.TxtDoorNo.MaxLength = 0
        Me.TxtDoorNo.Name = "TxtDoorNo"
        Me.TxtDoorNo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtDoorNo.Size = New System.Drawing.Size(84, 22)
        Me.TxtDoorNo.TabIndex = 88
        '
        'TxtCo
        '
        Me.TxtCo.AcceptsReturn = True
        Me.TxtCo.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtCo.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtCo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtCo.Location = New System.Drawing.Point(101, 89)
        Me.TxtCo.MaxLength = 0
        Me.TxtCo.Name = "TxtCo"
        Me.TxtCo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtCo.Size = New System.Drawing.Size(487, 22)
        Me.TxtCo.TabIndex = 87
        '
        'TxtSo
        '
        Me.TxtSo.AcceptsReturn = True
        Me.TxtSo.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtSo.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtSo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtSo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtSo.Location = New System.Drawing.Point(101, 59)
        Me.TxtSo.MaxLength = 0
        Me.TxtSo.Name = "TxtSo"
        Me.TxtSo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtSo.Size = New System.Drawing.Size(487, 22)
        Me.TxtSo.TabIndex = 86
        '
        'TxtPincode
        '
        Me.TxtPincode.AcceptsReturn = True
        Me.TxtPincode.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtPincode.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtPincode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPincode.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtPincode.Location = New System.Drawing.Point(486, 242)
        Me.TxtPincode.MaxLength = 0
        Me.TxtPincode.Name = "TxtPincode"
        Me.TxtPincode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtPincode.Size = New System.Drawing.Size(102, 22)
        Me.TxtPincode.TabIndex = 95
        '
        'TxtCellNo
        '
        Me.TxtCellNo.AcceptsReturn = True
        Me.TxtCellNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtCellNo.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtCellNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCellNo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtCellNo.Location = New System.Drawing.Point(101, 303)
        Me.TxtCellNo.MaxLength = 0
        Me.TxtCellNo.Name = "TxtCellNo"
        Me.TxtCellNo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtCellNo.Size = New System.Drawing.Size(154, 22)
        Me.TxtCellNo.TabIndex = 92
        '
        'LblCellNo
        '
        Me.LblCellNo.AutoSize = True
        Me.LblCellNo.BackColor = System.Drawing.Color.Transparent
        Me.LblCellNo.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblCellNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblCellNo.ForeColor = System.Drawing.Color.Blue
        Me.LblCellNo.Location = New System.Drawing.Point(16, 308)
        Me.LblCellNo.Name = "LblCellNo"
        Me.LblCellNo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblCellNo.Size = New System.Drawing.Size(41, 13)
        Me.LblCellNo.TabIndex = 104
        Me.LblCellNo.Text = "Cell No"
        '
        'LblPincode
        '
        Me.LblPincode.AutoSize = True
        Me.LblPincode.BackColor = System.Drawing.Color.Transparent
        Me.LblPincode.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblPincode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblPincode.ForeColor = System.Drawing.Color.Blue
        Me.LblPincode.Location = New System.Drawing.Point(429, 247)
        Me.LblPincode.Name = "LblPincode"
        Me.LblPincode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblPincode.Size = New System.Drawing.Size(46, 13)
        Me.LblPincode.TabIndex = 103
        Me.LblPincode.Text = "Pincode"
        '
        'LblCity
        '
        Me.LblCity.AutoSize = True
        Me.LblCity.BackColor = System.Drawing.Color.Transparent
        Me.LblCity.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblCity.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblCity.ForeColor = System.Drawing.Color.Blue
        Me.LblCity.Location = New System.Drawing.Point(16, 247)
        Me.LblCity.Name = "LblCity"
        Me.LblCity.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblCity.Size = New System.Drawing.Size(24, 13)
        Me.LblCity.TabIndex = 102
        Me.LblCity.Text = "City"
        '
        'LblArea
        '
        Me.LblArea.AutoSize = True
        Me.LblArea.BackColor = System.Drawing.Color.Transparent
        Me.LblArea.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblArea.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblArea.ForeColor = System.Drawing.Color.Blue
        Me.LblArea.Location = New System.Drawing.Point(16, 215)
        Me.LblArea.Name = "LblArea"
        Me.LblArea.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblArea.Size = New System.Drawing.Size(29, 13)
        Me.LblArea.TabIndex = 101
        Me.LblArea.Text = "Area"
        '
        'LblDoorNo
        '
        Me.LblDoorNo.AutoSize = True
        Me.LblDoorNo.BackColor = System.Drawing.Color.Transparent
        Me.LblDoorNo.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblDoorNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblDoorNo.ForeColor = System.Drawing.Color.Blue
        Me.LblDoorNo.Location = New System.Drawing.Point(16, 124)
        Me.LblDoorNo.Name = "LblDoorNo"
        Me.LblDoorNo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblDoorNo.Size = New System.Drawing.Size(47, 13)
        Me.LblDoorNo.TabIndex = 100
        Me.LblDoorNo.Text = "Door No"
        '
        'LblAddress
        '
        Me.LblAddress.AutoSize = True
        Me.LblAddress.BackColor = System.Drawing.Color.Transparent
        Me.LblAddress.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblAddress.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblAddress.ForeColor = System.Drawing.Color.Blue
        Me.LblAddress.Location = New System.Drawing.Point(16, 154)
        Me.LblAddress.Name = "LblAddress"
        Me.LblAddress.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblAddress.Size = New System.Drawing.Size(45, 13)
        Me.LblAddress.TabIndex = 99
        Me.LblAddress.Text = "Address"
        '
        'LblSo
        '
        Me.LblSo.AutoSize = True
        Me.LblSo.BackColor = System.Drawing.Color.Transparent
        Me.LblSo.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblSo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblSo.ForeColor = System.Drawing.Color.Blue
        Me.LblSo.Location = New System.Drawing.Point(16, 64)
        Me.LblSo.Name = "LblSo"
        Me.LblSo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblSo.Size = New System.Drawing.Size(67, 13)
        Me.LblSo.TabIndex = 98
        Me.LblSo.Text = "S/D/H/W/o"
        '
        'LblCo
        '
        Me.LblCo.AutoSize = True
        Me.LblCo.BackColor = System.Drawing.Color.Transparent
        Me.LblCo.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblCo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblCo.ForeColor = System.Drawing.Color.Blue
        Me.LblCo.Location = New System.Drawing.Point(16, 94)
        Me.LblCo.Name = "LblCo"
        Me.LblCo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblCo.Size = New System.Drawing.Size(25, 13)
        Me.LblCo.TabIndex = 97
        Me.LblCo.Text = "C/o"
        '
        'TxtUser_Pass
        '
        Me.TxtUser_Pass.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtUser_Pass.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtUser_Pass.Location = New System.Drawing.Point(474, 608)
        Me.TxtUser_Pass.Name = "TxtUser_Pass"
        Me.TxtUser_Pass.PasswordChar = Global.Microsoft.VisualBasic.ChrW(35)
        Me.TxtUser_Pass.Size = New System.Drawing.Size(114, 22)
        Me.TxtUser_Pass.TabIndex = 8
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(419, 613)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(56, 13)
        Me.Label5.TabIndex = 7
        Me.Label5.Text = "User_Pwd"
        '
        'TxtOper_Pass
        '
        Me.TxtOper_Pass.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtOper_Pass.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtOper_Pass.Location = New System.Drawing.Point(260, 363)
        Me.TxtOper_Pass.Name = "TxtOper_Pass"
        Me.TxtOper_Pass.PasswordChar = Global.Microsoft.VisualBasic.ChrW(35)
        Me.TxtOper_Pass.Size = New System.Drawing.Size(154, 22)
        Me.TxtOper_Pass.TabIndex = 6
        '
        'TxtOper_Name
        '
        Me.TxtOper_Name.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtOper_Name.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtOper_Name.Location = New System.Drawing.Point(101, 29)
        Me.TxtOper_Name.Name = "TxtOper_Name"
        Me.TxtOper_Name.Size = New System.Drawing.Size(487, 22)
        Me.TxtOper_Name.TabIndex = 5
        '
        'TxtOper_Code
        '
        Me.TxtOper_Code.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtOper_Code.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtOper_Code.Location = New System.Drawing.Point(101, 363)
        Me.TxtOper_Code.Name = "TxtOper_Code"
        Me.TxtOper_Code.Size = New System.Drawing.Size(102, 22)
        Me.TxtOper_Code.TabIndex = 9
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(204, 368)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(53, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Password"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(16, 34)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(35, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Name"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(16, 368)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(58, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Oper Code"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Blue
        Me.Label9.Location = New System.Drawing.Point(419, 459)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(56, 13)
        Me.Label9.TabIndex = 112
        Me.Label9.Text = "Retd Date"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.Blue
        Me.Label17.Location = New System.Drawing.Point(16, 613)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(66, 13)
        Me.Label17.TabIndex = 133
        Me.Label17.Text = "Short_Name"
        '
        'TxtAttnCode
        '
        Me.TxtAttnCode.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtAttnCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAttnCode.Location = New System.Drawing.Point(312, 608)
        Me.TxtAttnCode.Name = "TxtAttnCode"
        Me.TxtAttnCode.Size = New System.Drawing.Size(102, 22)
        Me.TxtAttnCode.TabIndex = 135
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.Color.Blue
        Me.Label20.Location = New System.Drawing.Point(259, 613)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(51, 13)
        Me.Label20.TabIndex = 134
        Me.Label20.Text = "AttnCode"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.Color.Blue
        Me.Label21.Location = New System.Drawing.Point(419, 520)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(42, 13)
        Me.Label21.TabIndex = 136
        Me.Label21.Text = "Gender"
        '
        'cboGender
        '
        Me.cboGender.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cboGender.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboGender.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cboGender.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboGender.FormattingEnabled = True
        Me.cboGender.Location = New System.Drawing.Point(474, 514)
        Me.cboGender.Name = "cboGender"
        Me.cboGender.Size = New System.Drawing.Size(114, 24)
        Me.cboGender.TabIndex = 137
        '
        'CboDesignation
        '
        Me.CboDesignation.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboDesignation.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboDesignation.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboDesignation.FormattingEnabled = True
        Me.CboDesignation.Location = New System.Drawing.Point(101, 485)
        Me.CboDesignation.Name = "CboDesignation"
        Me.CboDesignation.Size = New System.Drawing.Size(313, 21)
        Me.CboDesignation.TabIndex = 139
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.ForeColor = System.Drawing.Color.Blue
        Me.Label22.Location = New System.Drawing.Point(16, 489)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(63, 13)
        Me.Label22.TabIndex = 138
        Me.Label22.Text = "Designation"
        '
        'TxtIFSCCode
        '
        Me.TxtIFSCCode.AcceptsReturn = True
        Me.TxtIFSCCode.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtIFSCCode.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtIFSCCode.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtIFSCCode.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtIFSCCode.Location = New System.Drawing.Point(474, 578)
        Me.TxtIFSCCode.MaxLength = 0
        Me.TxtIFSCCode.Name = "TxtIFSCCode"
        Me.TxtIFSCCode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtIFSCCode.Size = New System.Drawing.Size(114, 22)
        Me.TxtIFSCCode.TabIndex = 298
        '
        'TxtBankAcNo
        '
        Me.TxtBankAcNo.AcceptsReturn = True
        Me.TxtBankAcNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtBankAcNo.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtBankAcNo.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtBankAcNo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtBankAcNo.Location = New System.Drawing.Point(101, 578)
        Me.TxtBankAcNo.MaxLength = 0
        Me.TxtBankAcNo.Name = "TxtBankAcNo"
        Me.TxtBankAcNo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtBankAcNo.Size = New System.Drawing.Size(312, 22)
        Me.TxtBankAcNo.TabIndex = 296
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.BackColor = System.Drawing.Color.Transparent
        Me.Label23.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.ForeColor = System.Drawing.Color.Blue
        Me.Label23.Location = New System.Drawing.Point(16, 583)
        Me.Label23.Name = "Label23"
        Me.Label23.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label23.Size = New System.Drawing.Size(71, 13)
        Me.Label23.TabIndex = 297
        Me.Label23.Text = "Bank A/C No"
        '
        'CboBank
        '
        Me.CboBank.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboBank.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboBank.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboBank.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CboBank.Location = New System.Drawing.Point(101, 546)
        Me.CboBank.Name = "CboBank"
        Me.CboBank.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboBank.Size = New System.Drawing.Size(313, 24)
        Me.CboBank.TabIndex = 294
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.BackColor = System.Drawing.Color.Transparent
        Me.Label24.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.ForeColor = System.Drawing.Color.Blue
        Me.Label24.Location = New System.Drawing.Point(16, 552)
        Me.Label24.Name = "Label24"
        Me.Label24.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label24.Size = New System.Drawing.Size(63, 13)
        Me.Label24.TabIndex = 295
        Me.Label24.Text = "Bank Name"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.BackColor = System.Drawing.Color.Transparent
        Me.Label25.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label25.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.ForeColor = System.Drawing.Color.Blue
        Me.Label25.Location = New System.Drawing.Point(419, 583)
        Me.Label25.Name = "Label25"
        Me.Label25.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label25.Size = New System.Drawing.Size(58, 13)
        Me.Label25.TabIndex = 299
        Me.Label25.Text = "IFSC Code"
        '
        'CboBankBranch
        '
        Me.CboBankBranch.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboBankBranch.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboBankBranch.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboBankBranch.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CboBankBranch.Location = New System.Drawing.Point(474, 546)
        Me.CboBankBranch.Name = "CboBankBranch"
        Me.CboBankBranch.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboBankBranch.Size = New System.Drawing.Size(114, 24)
        Me.CboBankBranch.TabIndex = 300
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.BackColor = System.Drawing.Color.Transparent
        Me.Label45.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label45.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label45.ForeColor = System.Drawing.Color.Blue
        Me.Label45.Location = New System.Drawing.Point(419, 552)
        Me.Label45.Name = "Label45"
        Me.Label45.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label45.Size = New System.Drawing.Size(41, 13)
        Me.Label45.TabIndex = 301
        Me.Label45.Text = "Branch"
        '
        'PanMain
        '
        Me.PanMain.BackColor = System.Drawing.Color.Transparent
        Me.PanMain.Controls.Add(Me.CmdReport)
        Me.PanMain.Controls.Add(Me.CmdView)
        Me.PanMain.Controls.Add(Me.CmdSave)
        Me.PanMain.Controls.Add(Me.CmdExit)
        Me.PanMain.Controls.Add(Me.CmdAdd)
        Me.PanMain.Controls.Add(Me.lblnew)
        Me.PanMain.Controls.Add(Me.lblExit)
        Me.PanMain.Controls.Add(Me.lblView)
        Me.PanMain.Controls.Add(Me.lblSave)
        Me.PanMain.Controls.Add(Me.imgexit)
        Me.PanMain.Controls.Add(Me.imgview)
        Me.PanMain.Controls.Add(Me.imgsave)
        Me.PanMain.Controls.Add(Me.imgadd)
        Me.PanMain.Location = New System.Drawing.Point(93, 27)
        Me.PanMain.Name = "PanMain"
        Me.PanMain.Size = New System.Drawing.Size(506, 30)
        Me.PanMain.TabIndex = 0
        '
        'CmdReport
        '
        Me.CmdReport.BackColor = System.Drawing.Color.Transparent
        Me.CmdReport.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdReport.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdReport.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdReport.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdReport.ForeColor = System.Drawing.Color.Blue
        Me.CmdReport.Location = New System.Drawing.Point(383, 2)
        Me.CmdReport.Name = "CmdReport"
        Me.CmdReport.Size = New System.Drawing.Size(90, 25)
        Me.CmdReport.TabIndex = 21
        Me.CmdReport.Text = "&REPORT"
        Me.CmdReport.UseVisualStyleBackColor = False
        '
        'CmdView
        '
        Me.CmdView.BackColor = System.Drawing.Color.Transparent
        Me.CmdView.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdView.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdView.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdView.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdView.ForeColor = System.Drawing.Color.Blue
        Me.CmdView.Location = New System.Drawing.Point(197, 2)
        Me.CmdView.Name = "CmdView"
        Me.CmdView.Size = New System.Drawing.Size(90, 25)
        Me.CmdView.TabIndex = 3
        Me.CmdView.Text = "&VIEW"
        Me.CmdView.UseVisualStyleBackColor = False
        '
        'CmdSave
        '
        Me.CmdSave.BackColor = System.Drawing.Color.Transparent
        Me.CmdSave.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdSave.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdSave.ForeColor = System.Drawing.Color.Blue
        Me.CmdSave.Location = New System.Drawing.Point(104, 2)
        Me.CmdSave.Name = "CmdSave"
        Me.CmdSave.Size = New System.Drawing.Size(90, 25)
        Me.CmdSave.TabIndex = 2
        Me.CmdSave.Text = "&SAVE"
        Me.CmdSave.UseVisualStyleBackColor = False
        '
        'CmdExit
        '
        Me.CmdExit.BackColor = System.Drawing.Color.Transparent
        Me.CmdExit.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdExit.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdExit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdExit.ForeColor = System.Drawing.Color.Blue
        Me.CmdExit.Location = New System.Drawing.Point(290, 2)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.Size = New System.Drawing.Size(90, 25)
        Me.CmdExit.TabIndex = 4
        Me.CmdExit.Text = "E&XIT"
        Me.CmdExit.UseVisualStyleBackColor = False
        '
        'CmdAdd
        '
        Me.CmdAdd.BackColor = System.Drawing.Color.Transparent
        Me.CmdAdd.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdAdd.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdAdd.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdAdd.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdAdd.ForeColor = System.Drawing.Color.Blue
        Me.CmdAdd.Location = New System.Drawing.Point(11, 2)
        Me.CmdAdd.Name = "CmdAdd"
        Me.CmdAdd.Size = New System.Drawing.Size(90, 25)
        Me.CmdAdd.TabIndex = 1
        Me.CmdAdd.Text = "&ADD"
        Me.CmdAdd.UseVisualStyleBackColor = False
        '
        'lblnew
        '
        Me.lblnew.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblnew.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblnew.ForeColor = System.Drawing.Color.Black
        Me.lblnew.Image = CType(resources.GetObject("lblnew.Image"), System.Drawing.Image)
        Me.lblnew.Location = New System.Drawing.Point(13, 9)
        Me.lblnew.Name = "lblnew"
        Me.lblnew.Size = New System.Drawing.Size(31, 20)
        Me.lblnew.TabIndex = 14
        Me.lblnew.Text = "&New"
        Me.lblnew.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblExit
        '
        Me.lblExit.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblExit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblExit.ForeColor = System.Drawing.Color.Black
        Me.lblExit.Image = CType(resources.GetObject("lblExit.Image"), System.Drawing.Image)
        Me.lblExit.Location = New System.Drawing.Point(303, 9)
        Me.lblExit.Name = "lblExit"
        Me.lblExit.Size = New System.Drawing.Size(17, 20)
        Me.lblExit.TabIndex = 20
        Me.lblExit.Text = "E&xit"
        Me.lblExit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblView
        '
        Me.lblView.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblView.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblView.ForeColor = System.Drawing.Color.Black
        Me.lblView.Image = CType(resources.GetObject("lblView.Image"), System.Drawing.Image)
        Me.lblView.Location = New System.Drawing.Point(204, 9)
        Me.lblView.Name = "lblView"
        Me.lblView.Size = New System.Drawing.Size(32, 20)
        Me.lblView.TabIndex = 18
        Me.lblView.Text = "&View"
        Me.lblView.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSave
        '
        Me.lblSave.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSave.ForeColor = System.Drawing.Color.Black
        Me.lblSave.Image = CType(resources.GetObject("lblSave.Image"), System.Drawing.Image)
        Me.lblSave.Location = New System.Drawing.Point(105, 9)
        Me.lblSave.Name = "lblSave"
        Me.lblSave.Size = New System.Drawing.Size(47, 20)
        Me.lblSave.TabIndex = 16
        Me.lblSave.Text = "&Save"
        Me.lblSave.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'imgexit
        '
        Me.imgexit.BackColor = System.Drawing.Color.Transparent
        Me.imgexit.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.imgexit.Location = New System.Drawing.Point(199, 3)
        Me.imgexit.Name = "imgexit"
        Me.imgexit.Size = New System.Drawing.Size(67, 33)
        Me.imgexit.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.imgexit.TabIndex = 19
        Me.imgexit.TabStop = False
        Me.imgexit.Visible = False
        '
        'imgview
        '
        Me.imgview.BackColor = System.Drawing.Color.Transparent
        Me.imgview.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.imgview.Location = New System.Drawing.Point(135, 3)
        Me.imgview.Name = "imgview"
        Me.imgview.Size = New System.Drawing.Size(67, 33)
        Me.imgview.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.imgview.TabIndex = 17
        Me.imgview.TabStop = False
        Me.imgview.Visible = False
        '
        'imgsave
        '
        Me.imgsave.BackColor = System.Drawing.Color.Transparent
        Me.imgsave.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.imgsave.Location = New System.Drawing.Point(66, 3)
        Me.imgsave.Name = "imgsave"
        Me.imgsave.Size = New System.Drawing.Size(67, 33)
        Me.imgsave.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.imgsave.TabIndex = 15
        Me.imgsave.TabStop = False
        Me.imgsave.Visible = False
        '
        'imgadd
        '
        Me.imgadd.BackColor = System.Drawing.Color.Transparent
        Me.imgadd.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.imgadd.Location = New System.Drawing.Point(7, 4)
        Me.imgadd.Name = "imgadd"
        Me.imgadd.Size = New System.Drawing.Size(67, 33)
        Me.imgadd.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.imgadd.TabIndex = 13
        Me.imgadd.TabStop = False
        Me.imgadd.Visible = False
        '
        'PhotoPicture1
        '
        Me.PhotoPicture1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PhotoPicture1.Image = CType(resources.GetObject("PhotoPicture1.Image"), System.Drawing.Image)
        Me.PhotoPicture1.Location = New System.Drawing.Point(610, 5)
        Me.PhotoPicture1.Name = "PhotoPicture1"
        Me.PhotoPicture1.Size = New System.Drawing.Size(132, 148)
        Me.PhotoPicture1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PhotoPicture1.TabIndex = 291
        Me.PhotoPicture1.TabStop = False
        Me.PhotoPicture1.Visible = False
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.Panel2.Controls.Add(Me.cmdFile)
        Me.Panel2.Controls.Add(Me.cmdSnap)
        Me.Panel2.Controls.Add(Me.cmdphotoclear)
        Me.Panel2.Controls.Add(Me.cmdCamara)
        Me.Panel2.Controls.Add(Me.cmdCloseCamara)
        Me.Panel2.Location = New System.Drawing.Point(748, 106)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(141, 45)
        Me.Panel2.TabIndex = 290
        '
        'cmdFile
        '
        Me.cmdFile.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdFile.AutoEllipsis = True
        Me.cmdFile.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdFile.BackColor = System.Drawing.Color.LightGray
        Me.cmdFile.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdFile.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdFile.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.cmdFile.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.cmdFile.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdFile.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFile.ForeColor = System.Drawing.Color.Blue
        Me.cmdFile.Image = CType(resources.GetObject("cmdFile.Image"), System.Drawing.Image)
        Me.cmdFile.Location = New System.Drawing.Point(5, 1)
        Me.cmdFile.Name = "cmdFile"
        Me.cmdFile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdFile.Size = New System.Drawing.Size(65, 22)
        Me.cmdFile.TabIndex = 250
        Me.cmdFile.Text = "File"
        Me.cmdFile.UseVisualStyleBackColor = False
        '
        'cmdSnap
        '
        Me.cmdSnap.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdSnap.AutoEllipsis = True
        Me.cmdSnap.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdSnap.BackColor = System.Drawing.Color.LightGray
        Me.cmdSnap.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdSnap.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdSnap.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.cmdSnap.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.cmdSnap.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSnap.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSnap.ForeColor = System.Drawing.Color.Blue
        Me.cmdSnap.Image = CType(resources.GetObject("cmdSnap.Image"), System.Drawing.Image)
        Me.cmdSnap.Location = New System.Drawing.Point(5, 22)
        Me.cmdSnap.Name = "cmdSnap"
        Me.cmdSnap.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSnap.Size = New System.Drawing.Size(65, 22)
        Me.cmdSnap.TabIndex = 241
        Me.cmdSnap.Text = "Snap"
        Me.cmdSnap.UseVisualStyleBackColor = False
        '
        'cmdphotoclear
        '
        Me.cmdphotoclear.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdphotoclear.AutoEllipsis = True
        Me.cmdphotoclear.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdphotoclear.BackColor = System.Drawing.Color.LightGray
        Me.cmdphotoclear.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdphotoclear.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdphotoclear.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.cmdphotoclear.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.cmdphotoclear.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdphotoclear.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdphotoclear.ForeColor = System.Drawing.Color.Blue
        Me.cmdphotoclear.Image = CType(resources.GetObject("cmdphotoclear.Image"), System.Drawing.Image)
        Me.cmdphotoclear.Location = New System.Drawing.Point(72, 22)
        Me.cmdphotoclear.Name = "cmdphotoclear"
        Me.cmdphotoclear.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdphotoclear.Size = New System.Drawing.Size(65, 22)
        Me.cmdphotoclear.TabIndex = 242
        Me.cmdphotoclear.Text = "Clear"
        Me.cmdphotoclear.UseVisualStyleBackColor = False
        '
        'cmdCamara
        '
        Me.cmdCamara.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCamara.AutoEllipsis = True
        Me.cmdCamara.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdCamara.BackColor = System.Drawing.Color.LightGray
        Me.cmdCamara.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdCamara.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdCamara.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.cmdCamara.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.cmdCamara.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCamara.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCamara.ForeColor = System.Drawing.Color.Blue
        Me.cmdCamara.Image = CType(resources.GetObject("cmdCamara.Image"), System.Drawing.Image)
        Me.cmdCamara.Location = New System.Drawing.Point(72, 1)
        Me.cmdCamara.Name = "cmdCamara"
        Me.cmdCamara.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCamara.Size = New System.Drawing.Size(65, 22)
        Me.cmdCamara.TabIndex = 240
        Me.cmdCamara.Text = "Camara"
        Me.cmdCamara.UseVisualStyleBackColor = False
        '
        'cmdCloseCamara
        '
        Me.cmdCloseCamara.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCloseCamara.AutoEllipsis = True
        Me.cmdCloseCamara.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdCloseCamara.BackColor = System.Drawing.Color.LightGray
        Me.cmdCloseCamara.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdCloseCamara.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdCloseCamara.FlatAppearance.BorderColor = System.Drawing.Color.Red
        Me.cmdCloseCamara.FlatAppearance.BorderSize = 0
        Me.cmdCloseCamara.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.cmdCloseCamara.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCloseCamara.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCloseCamara.Location = New System.Drawing.Point(73, 1)
        Me.cmdCloseCamara.Name = "cmdCloseCamara"
        Me.cmdCloseCamara.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCloseCamara.Size = New System.Drawing.Size(60, 22)
        Me.cmdCloseCamara.TabIndex = 248
        Me.cmdCloseCamara.Text = "Stop"
        Me.cmdCloseCamara.UseVisualStyleBackColor = False
        '
        'PhotoPicture
        '
        Me.PhotoPicture.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PhotoPicture.Image = CType(resources.GetObject("PhotoPicture.Image"), System.Drawing.Image)
        Me.PhotoPicture.Location = New System.Drawing.Point(610, 5)
        Me.PhotoPicture.Name = "PhotoPicture"
        Me.PhotoPicture.Size = New System.Drawing.Size(132, 148)
        Me.PhotoPicture.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PhotoPicture.TabIndex = 289
        Me.PhotoPicture.TabStop = False
        '
        'TxtPictPath
        '
        Me.TxtPictPath.Location = New System.Drawing.Point(347, 3)
        Me.TxtPictPath.Name = "TxtPictPath"
        Me.TxtPictPath.Size = New System.Drawing.Size(252, 20)
        Me.TxtPictPath.TabIndex = 292
        '
        'SKOpenFileDialog
        '
        Me.SKOpenFileDialog.FileName = "OpenFileDialog1"
        '
        'FrameTimeSoftware
        '
        Me.FrameTimeSoftware.BackColor = System.Drawing.Color.Transparent
        Me.FrameTimeSoftware.Controls.Add(Me.CboStaffTime)
        Me.FrameTimeSoftware.Controls.Add(Me.Label19)
        Me.FrameTimeSoftware.Controls.Add(Me.Label18)
        Me.FrameTimeSoftware.Location = New System.Drawing.Point(610, 157)
        Me.FrameTimeSoftware.Name = "FrameTimeSoftware"
        Me.FrameTimeSoftware.Size = New System.Drawing.Size(397, 61)
        Me.FrameTimeSoftware.TabIndex = 293
        Me.FrameTimeSoftware.Visible = False
        '
        'CboStaffTime
        '
        Me.CboStaffTime.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboStaffTime.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboStaffTime.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboStaffTime.FormattingEnabled = True
        Me.CboStaffTime.Location = New System.Drawing.Point(76, 29)
        Me.CboStaffTime.Name = "CboStaffTime"
        Me.CboStaffTime.Size = New System.Drawing.Size(313, 24)
        Me.CboStaffTime.TabIndex = 126
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.Color.Blue
        Me.Label19.Location = New System.Drawing.Point(6, 33)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(60, 13)
        Me.Label19.TabIndex = 125
        Me.Label19.Text = "Staff Name"
        '
        'Label18
        '
        Me.Label18.BackColor = System.Drawing.Color.Transparent
        Me.Label18.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.Color.Blue
        Me.Label18.Location = New System.Drawing.Point(3, -1)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(394, 31)
        Me.Label18.TabIndex = 14
        Me.Label18.Text = "TIME SOFTWARE MAP"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'FrameAttnd
        '
        Me.FrameAttnd.BackColor = System.Drawing.Color.Transparent
        Me.FrameAttnd.Controls.Add(Me.CmdMaster)
        Me.FrameAttnd.Controls.Add(Me.Label33)
        Me.FrameAttnd.Controls.Add(Me.cboWeekOff)
        Me.FrameAttnd.Controls.Add(Me.Label32)
        Me.FrameAttnd.Controls.Add(Me.LblHrs)
        Me.FrameAttnd.Controls.Add(Me.Label30)
        Me.FrameAttnd.Controls.Add(Me.TxtLunchHrs)
        Me.FrameAttnd.Controls.Add(Me.DtpSOutTime)
        Me.FrameAttnd.Controls.Add(Me.DtpSInTime)
        Me.FrameAttnd.Controls.Add(Me.DtpFOutTime)
        Me.FrameAttnd.Controls.Add(Me.DtpFInTime)
        Me.FrameAttnd.Controls.Add(Me.Label27)
        Me.FrameAttnd.Controls.Add(Me.Label26)
        Me.FrameAttnd.Controls.Add(Me.Label29)
        Me.FrameAttnd.Controls.Add(Me.Label28)
        Me.FrameAttnd.Controls.Add(Me.Label31)
        Me.FrameAttnd.Location = New System.Drawing.Point(606, 532)
        Me.FrameAttnd.Name = "FrameAttnd"
        Me.FrameAttnd.Size = New System.Drawing.Size(397, 137)
        Me.FrameAttnd.TabIndex = 294
        Me.FrameAttnd.Visible = False
        '
        'CmdMaster
        '
        Me.CmdMaster.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdMaster.AutoEllipsis = True
        Me.CmdMaster.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdMaster.BackColor = System.Drawing.Color.LightGray
        Me.CmdMaster.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdMaster.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdMaster.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdMaster.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdMaster.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdMaster.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdMaster.ForeColor = System.Drawing.Color.Blue
        Me.CmdMaster.Image = CType(resources.GetObject("CmdMaster.Image"), System.Drawing.Image)
        Me.CmdMaster.Location = New System.Drawing.Point(325, 78)
        Me.CmdMaster.Name = "CmdMaster"
        Me.CmdMaster.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdMaster.Size = New System.Drawing.Size(65, 25)
        Me.CmdMaster.TabIndex = 685
        Me.CmdMaster.Text = "Master"
        Me.CmdMaster.UseVisualStyleBackColor = False
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.ForeColor = System.Drawing.Color.Blue
        Me.Label33.Location = New System.Drawing.Point(195, 84)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(123, 13)
        Me.Label33.TabIndex = 684
        Me.Label33.Text = "Lunch Hours Calculation"
        '
        'cboWeekOff
        '
        Me.cboWeekOff.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cboWeekOff.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboWeekOff.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cboWeekOff.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboWeekOff.FormattingEnabled = True
        Me.cboWeekOff.Location = New System.Drawing.Point(72, 106)
        Me.cboWeekOff.Name = "cboWeekOff"
        Me.cboWeekOff.Size = New System.Drawing.Size(317, 24)
        Me.cboWeekOff.TabIndex = 683
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.ForeColor = System.Drawing.Color.Blue
        Me.Label32.Location = New System.Drawing.Point(2, 112)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(59, 13)
        Me.Label32.TabIndex = 682
        Me.Label32.Text = "Week OFF"
        '
        'LblHrs
        '
        Me.LblHrs.AutoSize = True
        Me.LblHrs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblHrs.ForeColor = System.Drawing.Color.Blue
        Me.LblHrs.Location = New System.Drawing.Point(195, 105)
        Me.LblHrs.Name = "LblHrs"
        Me.LblHrs.Size = New System.Drawing.Size(0, 13)
        Me.LblHrs.TabIndex = 681
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.ForeColor = System.Drawing.Color.Blue
        Me.Label30.Location = New System.Drawing.Point(191, 30)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(73, 13)
        Me.Label30.TabIndex = 679
        Me.Label30.Text = "1 st Out_Time"
        '
        'TxtLunchHrs
        '
        Me.TxtLunchHrs.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtLunchHrs.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtLunchHrs.Location = New System.Drawing.Point(72, 79)
        Me.TxtLunchHrs.Name = "TxtLunchHrs"
        Me.TxtLunchHrs.Size = New System.Drawing.Size(119, 22)
        Me.TxtLunchHrs.TabIndex = 676
        '
        'DtpSOutTime
        '
        Me.DtpSOutTime.CustomFormat = "hh:mm tt"
        Me.DtpSOutTime.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpSOutTime.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpSOutTime.Location = New System.Drawing.Point(271, 52)
        Me.DtpSOutTime.Name = "DtpSOutTime"
        Me.DtpSOutTime.ShowCheckBox = True
        Me.DtpSOutTime.Size = New System.Drawing.Size(119, 22)
        Me.DtpSOutTime.TabIndex = 674
        '
        'DtpSInTime
        '
        Me.DtpSInTime.CustomFormat = "hh:mm tt"
        Me.DtpSInTime.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpSInTime.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpSInTime.Location = New System.Drawing.Point(72, 52)
        Me.DtpSInTime.Name = "DtpSInTime"
        Me.DtpSInTime.ShowCheckBox = True
        Me.DtpSInTime.Size = New System.Drawing.Size(119, 22)
        Me.DtpSInTime.TabIndex = 673
        '
        'DtpFOutTime
        '
        Me.DtpFOutTime.CustomFormat = "hh:mm tt"
        Me.DtpFOutTime.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpFOutTime.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpFOutTime.Location = New System.Drawing.Point(271, 25)
        Me.DtpFOutTime.Name = "DtpFOutTime"
        Me.DtpFOutTime.ShowCheckBox = True
        Me.DtpFOutTime.Size = New System.Drawing.Size(119, 22)
        Me.DtpFOutTime.TabIndex = 672
        '
        'DtpFInTime
        '
        Me.DtpFInTime.CustomFormat = "hh:mm tt"
        Me.DtpFInTime.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpFInTime.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpFInTime.Location = New System.Drawing.Point(72, 25)
        Me.DtpFInTime.Name = "DtpFInTime"
        Me.DtpFInTime.ShowCheckBox = True
        Me.DtpFInTime.Size = New System.Drawing.Size(119, 22)
        Me.DtpFInTime.TabIndex = 671
        '
        'Label27
        '
        Me.Label27.BackColor = System.Drawing.Color.Transparent
        Me.Label27.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.ForeColor = System.Drawing.Color.Blue
        Me.Label27.Location = New System.Drawing.Point(3, 3)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(394, 18)
        Me.Label27.TabIndex = 14
        Me.Label27.Text = "ATTENDENCE DETAILS"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.ForeColor = System.Drawing.Color.Blue
        Me.Label26.Location = New System.Drawing.Point(0, 84)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(77, 13)
        Me.Label26.TabIndex = 675
        Me.Label26.Text = "Lunch Minutes"
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.ForeColor = System.Drawing.Color.Blue
        Me.Label29.Location = New System.Drawing.Point(0, 57)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(66, 13)
        Me.Label29.TabIndex = 678
        Me.Label29.Text = "2nd In_Time"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.ForeColor = System.Drawing.Color.Blue
        Me.Label28.Location = New System.Drawing.Point(0, 30)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(65, 13)
        Me.Label28.TabIndex = 677
        Me.Label28.Text = "1 st In_Time"
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.ForeColor = System.Drawing.Color.Blue
        Me.Label31.Location = New System.Drawing.Point(195, 57)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(77, 13)
        Me.Label31.TabIndex = 680
        Me.Label31.Text = "2 nd Out_Time"
        '
        'DtpDate
        '
        Me.DtpDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpDate.Location = New System.Drawing.Point(753, 58)
        Me.DtpDate.Name = "DtpDate"
        Me.DtpDate.Size = New System.Drawing.Size(229, 22)
        Me.DtpDate.TabIndex = 304
        Me.DtpDate.Visible = False
        '
        'Msf
        '
        Me.Msf.AllowEditing = False
        Me.Msf.AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.Both
        Me.Msf.BackColor = System.Drawing.Color.White
        Me.Msf.ColumnInfo = "7,1,0,0,0,95,Columns:"
        Me.Msf.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.Msf.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Msf.Location = New System.Drawing.Point(13, 62)
        Me.Msf.Name = "Msf"
        Me.Msf.Rows.DefaultSize = 19
        Me.Msf.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Cell
        Me.Msf.Size = New System.Drawing.Size(60, 32)
        Me.Msf.StyleInfo = resources.GetString("Msf.StyleInfo")
        Me.Msf.TabIndex = 388
        Me.Msf.Visible = False
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.BackColor = System.Drawing.Color.Transparent
        Me.Label34.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.ForeColor = System.Drawing.Color.Blue
        Me.Label34.Location = New System.Drawing.Point(607, 330)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(56, 13)
        Me.Label34.TabIndex = 389
        Me.Label34.Text = "Nationality"
        '
        'CboNationality
        '
        Me.CboNationality.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboNationality.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboNationality.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboNationality.FormattingEnabled = True
        Me.CboNationality.Location = New System.Drawing.Point(734, 324)
        Me.CboNationality.Name = "CboNationality"
        Me.CboNationality.Size = New System.Drawing.Size(269, 24)
        Me.CboNationality.TabIndex = 390
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.BackColor = System.Drawing.Color.Transparent
        Me.Label35.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.ForeColor = System.Drawing.Color.Blue
        Me.Label35.Location = New System.Drawing.Point(607, 355)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(66, 13)
        Me.Label35.TabIndex = 391
        Me.Label35.Text = "Blood Group"
        '
        'CboBloodGroup
        '
        Me.CboBloodGroup.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboBloodGroup.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboBloodGroup.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboBloodGroup.FormattingEnabled = True
        Me.CboBloodGroup.Location = New System.Drawing.Point(734, 349)
        Me.CboBloodGroup.Name = "CboBloodGroup"
        Me.CboBloodGroup.Size = New System.Drawing.Size(269, 24)
        Me.CboBloodGroup.TabIndex = 392
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.BackColor = System.Drawing.Color.Transparent
        Me.Label36.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.ForeColor = System.Drawing.Color.Blue
        Me.Label36.Location = New System.Drawing.Point(607, 380)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(115, 13)
        Me.Label36.TabIndex = 393
        Me.Label36.Text = "Technical Qualification"
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.BackColor = System.Drawing.Color.Transparent
        Me.Label37.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label37.ForeColor = System.Drawing.Color.Blue
        Me.Label37.Location = New System.Drawing.Point(607, 405)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(91, 13)
        Me.Label37.TabIndex = 395
        Me.Label37.Text = "Language Known"
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.BackColor = System.Drawing.Color.Transparent
        Me.Label38.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.ForeColor = System.Drawing.Color.Blue
        Me.Label38.Location = New System.Drawing.Point(607, 430)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(103, 13)
        Me.Label38.TabIndex = 397
        Me.Label38.Text = "Working Experience"
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.BackColor = System.Drawing.Color.Transparent
        Me.Label39.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label39.ForeColor = System.Drawing.Color.Blue
        Me.Label39.Location = New System.Drawing.Point(607, 455)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(46, 13)
        Me.Label39.TabIndex = 399
        Me.Label39.Text = "ID Proof"
        '
        'TxtAadharNo
        '
        Me.TxtAadharNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtAadharNo.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TxtAadharNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAadharNo.Location = New System.Drawing.Point(734, 474)
        Me.TxtAadharNo.Name = "TxtAadharNo"
        Me.TxtAadharNo.Size = New System.Drawing.Size(269, 25)
        Me.TxtAadharNo.TabIndex = 402
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.BackColor = System.Drawing.Color.Transparent
        Me.Label40.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label40.ForeColor = System.Drawing.Color.Blue
        Me.Label40.Location = New System.Drawing.Point(607, 506)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(57, 13)
        Me.Label40.TabIndex = 401
        Me.Label40.Text = "Reference"
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.BackColor = System.Drawing.Color.Transparent
        Me.Label41.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label41.ForeColor = System.Drawing.Color.Blue
        Me.Label41.Location = New System.Drawing.Point(607, 480)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(55, 13)
        Me.Label41.TabIndex = 403
        Me.Label41.Text = "AadharNo"
        '
        'TxtTechnicalQualification
        '
        Me.TxtTechnicalQualification.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTechnicalQualification.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.TxtTechnicalQualification.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTechnicalQualification.FormattingEnabled = True
        Me.TxtTechnicalQualification.Location = New System.Drawing.Point(734, 374)
        Me.TxtTechnicalQualification.Name = "TxtTechnicalQualification"
        Me.TxtTechnicalQualification.Size = New System.Drawing.Size(269, 24)
        Me.TxtTechnicalQualification.TabIndex = 405
        '
        'TxtLanguageKnown
        '
        Me.TxtLanguageKnown.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtLanguageKnown.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.TxtLanguageKnown.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtLanguageKnown.FormattingEnabled = True
        Me.TxtLanguageKnown.Location = New System.Drawing.Point(734, 399)
        Me.TxtLanguageKnown.Name = "TxtLanguageKnown"
        Me.TxtLanguageKnown.Size = New System.Drawing.Size(269, 24)
        Me.TxtLanguageKnown.TabIndex = 406
        '
        'TxtWorkingExperience
        '
        Me.TxtWorkingExperience.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtWorkingExperience.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.TxtWorkingExperience.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtWorkingExperience.FormattingEnabled = True
        Me.TxtWorkingExperience.Location = New System.Drawing.Point(734, 424)
        Me.TxtWorkingExperience.Name = "TxtWorkingExperience"
        Me.TxtWorkingExperience.Size = New System.Drawing.Size(269, 24)
        Me.TxtWorkingExperience.TabIndex = 407
        '
        'TxtIDProof
        '
        Me.TxtIDProof.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtIDProof.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.TxtIDProof.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtIDProof.FormattingEnabled = True
        Me.TxtIDProof.Location = New System.Drawing.Point(734, 449)
        Me.TxtIDProof.Name = "TxtIDProof"
        Me.TxtIDProof.Size = New System.Drawing.Size(269, 24)
        Me.TxtIDProof.TabIndex = 408
        '
        'TxtReference
        '
        Me.TxtReference.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtReference.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.TxtReference.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtReference.FormattingEnabled = True
        Me.TxtReference.Location = New System.Drawing.Point(734, 500)
        Me.TxtReference.Name = "TxtReference"
        Me.TxtReference.Size = New System.Drawing.Size(269, 24)
        Me.TxtReference.TabIndex = 409
        '
        'TxtUANNo
        '
        Me.TxtUANNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtUANNo.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TxtUANNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtUANNo.Location = New System.Drawing.Point(734, 221)
        Me.TxtUANNo.Name = "TxtUANNo"
        Me.TxtUANNo.Size = New System.Drawing.Size(269, 25)
        Me.TxtUANNo.TabIndex = 410
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.BackColor = System.Drawing.Color.Transparent
        Me.Label42.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label42.ForeColor = System.Drawing.Color.Blue
        Me.Label42.Location = New System.Drawing.Point(607, 227)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(70, 13)
        Me.Label42.TabIndex = 411
        Me.Label42.Text = "UAN Number"
        '
        'TxtEPFNo
        '
        Me.TxtEPFNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtEPFNo.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TxtEPFNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtEPFNo.Location = New System.Drawing.Point(734, 272)
        Me.TxtEPFNo.Name = "TxtEPFNo"
        Me.TxtEPFNo.Size = New System.Drawing.Size(269, 25)
        Me.TxtEPFNo.TabIndex = 412
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.BackColor = System.Drawing.Color.Transparent
        Me.Label43.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label43.ForeColor = System.Drawing.Color.Blue
        Me.Label43.Location = New System.Drawing.Point(607, 278)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(67, 13)
        Me.Label43.TabIndex = 413
        Me.Label43.Text = "EPF Number"
        '
        'TxtESINo
        '
        Me.TxtESINo.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtESINo.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TxtESINo.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtESINo.Location = New System.Drawing.Point(734, 298)
        Me.TxtESINo.Name = "TxtESINo"
        Me.TxtESINo.Size = New System.Drawing.Size(269, 25)
        Me.TxtESINo.TabIndex = 414
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.BackColor = System.Drawing.Color.Transparent
        Me.Label44.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label44.ForeColor = System.Drawing.Color.Blue
        Me.Label44.Location = New System.Drawing.Point(607, 304)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(64, 13)
        Me.Label44.TabIndex = 415
        Me.Label44.Text = "ESI Number"
        '
        'DtpEPFJoinDate
        '
        Me.DtpEPFJoinDate.CalendarMonthBackground = System.Drawing.Color.LightCyan
        Me.DtpEPFJoinDate.CalendarTitleForeColor = System.Drawing.Color.LightCyan
        Me.DtpEPFJoinDate.Checked = False
        Me.DtpEPFJoinDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpEPFJoinDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpEPFJoinDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpEPFJoinDate.Location = New System.Drawing.Point(734, 247)
        Me.DtpEPFJoinDate.Name = "DtpEPFJoinDate"
        Me.DtpEPFJoinDate.ShowCheckBox = True
        Me.DtpEPFJoinDate.Size = New System.Drawing.Size(269, 24)
        Me.DtpEPFJoinDate.TabIndex = 417
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.BackColor = System.Drawing.Color.Transparent
        Me.Label46.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label46.ForeColor = System.Drawing.Color.Blue
        Me.Label46.Location = New System.Drawing.Point(607, 253)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(75, 13)
        Me.Label46.TabIndex = 418
        Me.Label46.Text = "EPF Join Date"
        '
        'frmOperator
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources._30
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1008, 730)
        Me.Controls.Add(Me.Msf)
        Me.Controls.Add(Me.DtpDate)
        Me.Controls.Add(Me.FrameAttnd)
        Me.Controls.Add(Me.PhotoPicture1)
        Me.Controls.Add(Me.PhotoPicture)
        Me.Controls.Add(Me.FrameTimeSoftware)
        Me.Controls.Add(Me.PanMain)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.TxtPictPath)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.LblTrans)
        Me.Controls.Add(Me.TxtReference)
        Me.Controls.Add(Me.TxtIDProof)
        Me.Controls.Add(Me.TxtWorkingExperience)
        Me.Controls.Add(Me.TxtLanguageKnown)
        Me.Controls.Add(Me.TxtTechnicalQualification)
        Me.Controls.Add(Me.TxtAadharNo)
        Me.Controls.Add(Me.Label40)
        Me.Controls.Add(Me.Label39)
        Me.Controls.Add(Me.Label38)
        Me.Controls.Add(Me.Label37)
        Me.Controls.Add(Me.Label36)
        Me.Controls.Add(Me.Label35)
        Me.Controls.Add(Me.CboBloodGroup)
        Me.Controls.Add(Me.Label34)
        Me.Controls.Add(Me.CboNationality)
        Me.Controls.Add(Me.Label41)
        Me.Controls.Add(Me.TxtESINo)
        Me.Controls.Add(Me.Label44)
        Me.Controls.Add(Me.TxtEPFNo)
        Me.Controls.Add(Me.Label43)
        Me.Controls.Add(Me.TxtUANNo)
        Me.Controls.Add(Me.Label42)
        Me.Controls.Add(Me.DtpEPFJoinDate)
        Me.Controls.Add(Me.Label46)
        Me.DoubleBuffered = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmOperator"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "OPERATOR / STAFF MASTER"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.PanMain.ResumeLayout(False)
        Me.PanMain.PerformLayout()
        CType(Me.imgexit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgview, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgsave, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgadd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PhotoPicture1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        CType(Me.PhotoPicture, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FrameTimeSoftware.ResumeLayout(False)
        Me.FrameTimeSoftware.PerformLayout()
        Me.FrameAttnd.ResumeLayout(False)
        Me.FrameAttnd.PerformLayout()
        CType(Me.Msf, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
