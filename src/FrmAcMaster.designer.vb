Partial Class FrmAcMaster
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmAcMaster))
        Me.Label3 = New System.Windows.Forms.Label
        Me.TxtContactPerson = New System.Windows.Forms.TextBox
        Me.CboSubGroup = New System.Windows.Forms.ComboBox
        Me.TxtIFSCCode = New System.Windows.Forms.TextBox
        Me.fraCustomer = New System.Windows.Forms.GroupBox
        Me.FrameYear = New System.Windows.Forms.GroupBox
        Me.LSTYEAR = New System.Windows.Forms.ListView
        Me.TxtCreditAmtLimit = New System.Windows.Forms.TextBox
        Me.Label37 = New System.Windows.Forms.Label
        Me.CusFrame = New System.Windows.Forms.GroupBox
        Me.LstAlpha = New System.Windows.Forms.ListView
        Me.cusflx = New System.Windows.Forms.ListView
        Me.Label36 = New System.Windows.Forms.Label
        Me.LstBranch = New System.Windows.Forms.ListView
        Me.TxtSealSearch = New System.Windows.Forms.TextBox
        Me.CboState = New System.Windows.Forms.ComboBox
        Me.CboOpeningType = New System.Windows.Forms.ComboBox
        Me.TxtOpening = New System.Windows.Forms.TextBox
        Me.Label33 = New System.Windows.Forms.Label
        Me.CboSubLedger = New System.Windows.Forms.ComboBox
        Me.CboAreaMaster = New System.Windows.Forms.ComboBox
        Me.Label20 = New System.Windows.Forms.Label
        Me.TxtContactNo = New System.Windows.Forms.TextBox
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.CboProject = New System.Windows.Forms.ListView
        Me.Label16 = New System.Windows.Forms.Label
        Me.TxtBankAcNo = New System.Windows.Forms.TextBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.CboBank = New System.Windows.Forms.ComboBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.CboCategory = New System.Windows.Forms.ComboBox
        Me.LblCategory = New System.Windows.Forms.Label
        Me.TxtCSTNo = New System.Windows.Forms.TextBox
        Me.TxtServiceTaxNo = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.TxtTinNo = New System.Windows.Forms.TextBox
        Me.TxtCreditDays = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.cboAgent = New System.Windows.Forms.ComboBox
        Me.CboSalutation = New System.Windows.Forms.ComboBox
        Me.TxtDealerSeal = New System.Windows.Forms.TextBox
        Me.LblDealearSeal = New System.Windows.Forms.Label
        Me.CboGroup = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.CmdCopy = New System.Windows.Forms.Button
        Me.CmdSave = New System.Windows.Forms.Button
        Me.CmdView = New System.Windows.Forms.Button
        Me.CmdAdd = New System.Windows.Forms.Button
        Me.CmdEdit = New System.Windows.Forms.Button
        Me.CmdDelete = New System.Windows.Forms.Button
        Me.CmdExit = New System.Windows.Forms.Button
        Me.cmdMain = New System.Windows.Forms.Button
        Me.TxtEmail = New System.Windows.Forms.TextBox
        Me.TxtAddress3 = New System.Windows.Forms.TextBox
        Me.TxtAddress2 = New System.Windows.Forms.TextBox
        Me.CboCity = New System.Windows.Forms.ComboBox
        Me.CboArea = New System.Windows.Forms.ComboBox
        Me.TxtAddress1 = New System.Windows.Forms.TextBox
        Me.TxtDoorNo = New System.Windows.Forms.TextBox
        Me.TxtCo = New System.Windows.Forms.TextBox
        Me.TxtName = New System.Windows.Forms.TextBox
        Me.TxtPincode = New System.Windows.Forms.TextBox
        Me.TxtPhone = New System.Windows.Forms.TextBox
        Me.TxtCellNo = New System.Windows.Forms.TextBox
        Me.LblPhone = New System.Windows.Forms.Label
        Me.LblCellNo = New System.Windows.Forms.Label
        Me.LblPincode = New System.Windows.Forms.Label
        Me.LblCity = New System.Windows.Forms.Label
        Me.LblArea = New System.Windows.Forms.Label
        Me.LblDoorNo = New System.Windows.Forms.Label
        Me.LblAddress = New System.Windows.Forms.Label
        Me.LblName = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.LblCo = New System.Windows.Forms.Label
        Me.TxtPurity = New System.Windows.Forms.TextBox
        Me.TxtPanNo = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.LblEmail = New System.Windows.Forms.Label
        Me.ChkGroupFilter = New System.Windows.Forms.CheckBox
        Me.chkBadDebts = New System.Windows.Forms.CheckBox
        Me.ChkDelete = New System.Windows.Forms.CheckBox
        Me.Label32 = New System.Windows.Forms.Label
        Me.Label35 = New System.Windows.Forms.Label
        Me.Label38 = New System.Windows.Forms.Label
        Me.TxtTamilName = New System.Windows.Forms.TextBox
        Me.CmdTamil = New System.Windows.Forms.Button
        Me.TxtAreaOrder = New System.Windows.Forms.TextBox
        Me.Label39 = New System.Windows.Forms.Label
        Me.TxtGSTNo = New System.Windows.Forms.TextBox
        Me.TxtAdharNo = New System.Windows.Forms.TextBox
        Me.Label40 = New System.Windows.Forms.Label
        Me.TxtITCPercentage = New System.Windows.Forms.TextBox
        Me.ChkITC = New System.Windows.Forms.CheckBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label41 = New System.Windows.Forms.Label
        Me.Label34 = New System.Windows.Forms.Label
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.ChkAllParty = New System.Windows.Forms.CheckBox
        Me.Button1 = New System.Windows.Forms.Button
        Me.ChkWOActive = New System.Windows.Forms.CheckBox
        Me.MsfBankDetails = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.Label42 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.DtpLicDate6 = New System.Windows.Forms.DateTimePicker
        Me.DtpLicDate5 = New System.Windows.Forms.DateTimePicker
        Me.DtpLicDate4 = New System.Windows.Forms.DateTimePicker
        Me.DtpLicDate3 = New System.Windows.Forms.DateTimePicker
        Me.DtpLicDate2 = New System.Windows.Forms.DateTimePicker
        Me.DtpLicDate1 = New System.Windows.Forms.DateTimePicker
        Me.TxtLicenseNo5 = New System.Windows.Forms.TextBox
        Me.TxtLicenseNo6 = New System.Windows.Forms.TextBox
        Me.Label31 = New System.Windows.Forms.Label
        Me.Label30 = New System.Windows.Forms.Label
        Me.TxtLicenseNo4 = New System.Windows.Forms.TextBox
        Me.Label29 = New System.Windows.Forms.Label
        Me.TxtLicenseNo3 = New System.Windows.Forms.TextBox
        Me.Label28 = New System.Windows.Forms.Label
        Me.TxtLicenseNo2 = New System.Windows.Forms.TextBox
        Me.Label27 = New System.Windows.Forms.Label
        Me.TxtLicenseNo1 = New System.Windows.Forms.TextBox
        Me.Label26 = New System.Windows.Forms.Label
        Me.TxtLicenseName2 = New System.Windows.Forms.TextBox
        Me.Label25 = New System.Windows.Forms.Label
        Me.TxtLicenseName1 = New System.Windows.Forms.TextBox
        Me.Label24 = New System.Windows.Forms.Label
        Me.TxtTnGstNo = New System.Windows.Forms.TextBox
        Me.Label23 = New System.Windows.Forms.Label
        Me.CboLocal = New System.Windows.Forms.ComboBox
        Me.Label22 = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.GBPersonal = New System.Windows.Forms.GroupBox
        Me.cbomember = New System.Windows.Forms.ComboBox
        Me.lblMember = New System.Windows.Forms.Label
        Me.ChildBirth = New System.Windows.Forms.ListView
        Me.CboOccupation = New System.Windows.Forms.ComboBox
        Me.CboBloodGroup = New System.Windows.Forms.ComboBox
        Me.LblBloodGroup = New System.Windows.Forms.Label
        Me.LblOccupation = New System.Windows.Forms.Label
        Me.DtpChildDob = New System.Windows.Forms.MaskedTextBox
        Me.DtpWeddingDate = New System.Windows.Forms.MaskedTextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.TxtChildName = New System.Windows.Forms.TextBox
        Me.LblChildName = New System.Windows.Forms.Label
        Me.LblChildBirthDate = New System.Windows.Forms.Label
        Me.LblWeddingDate = New System.Windows.Forms.Label
        Me.fraCustomer.SuspendLayout()
        Me.FrameYear.SuspendLayout()
        Me.CusFrame.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.MsfBankDetails, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.GBPersonal.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label3
        '
        Me.Label3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(110, 25)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(200, 16)
        Me.Label3.TabIndex = 98
        Me.Label3.Text = "Press Escape to Save"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TxtContactPerson
        '
        Me.TxtContactPerson.AcceptsReturn = True
        Me.TxtContactPerson.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtContactPerson.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtContactPerson.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtContactPerson.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtContactPerson.Location = New System.Drawing.Point(126, 380)
        Me.TxtContactPerson.MaxLength = 0
        Me.TxtContactPerson.Name = "TxtContactPerson"
        Me.TxtContactPerson.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtContactPerson.Size = New System.Drawing.Size(171, 22)
        Me.TxtContactPerson.TabIndex = 28
        '
        'CboSubGroup
        '
        Me.CboSubGroup.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboSubGroup.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboSubGroup.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboSubGroup.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CboSubGroup.Location = New System.Drawing.Point(332, 38)
        Me.CboSubGroup.Name = "CboSubGroup"
        Me.CboSubGroup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboSubGroup.Size = New System.Drawing.Size(248, 24)
        Me.CboSubGroup.TabIndex = 8
        '
        'TxtIFSCCode
        '
        Me.TxtIFSCCode.AcceptsReturn = True
        Me.TxtIFSCCode.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtIFSCCode.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtIFSCCode.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtIFSCCode.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtIFSCCode.Location = New System.Drawing.Point(360, 567)
        Me.TxtIFSCCode.MaxLength = 0
        Me.TxtIFSCCode.Name = "TxtIFSCCode"
        Me.TxtIFSCCode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtIFSCCode.Size = New System.Drawing.Size(222, 22)
        Me.TxtIFSCCode.TabIndex = 41
        '
        'fraCustomer
        '
        Me.fraCustomer.BackColor = System.Drawing.Color.Transparent
        Me.fraCustomer.Controls.Add(Me.FrameYear)
        Me.fraCustomer.Controls.Add(Me.TxtCreditAmtLimit)
        Me.fraCustomer.Controls.Add(Me.Label37)
        Me.fraCustomer.Controls.Add(Me.CusFrame)
        Me.fraCustomer.Controls.Add(Me.Label36)
        Me.fraCustomer.Controls.Add(Me.LstBranch)
        Me.fraCustomer.Controls.Add(Me.TxtSealSearch)
        Me.fraCustomer.Controls.Add(Me.CboState)
        Me.fraCustomer.Controls.Add(Me.CboOpeningType)
        Me.fraCustomer.Controls.Add(Me.TxtOpening)
        Me.fraCustomer.Controls.Add(Me.Label33)
        Me.fraCustomer.Controls.Add(Me.CboSubLedger)
        Me.fraCustomer.Controls.Add(Me.CboAreaMaster)
        Me.fraCustomer.Controls.Add(Me.Label20)
        Me.fraCustomer.Controls.Add(Me.TxtContactNo)
        Me.fraCustomer.Controls.Add(Me.TxtContactPerson)
        Me.fraCustomer.Controls.Add(Me.Label19)
        Me.fraCustomer.Controls.Add(Me.CboSubGroup)
        Me.fraCustomer.Controls.Add(Me.Label17)
        Me.fraCustomer.Controls.Add(Me.CboProject)
        Me.fraCustomer.Controls.Add(Me.Label16)
        Me.fraCustomer.Controls.Add(Me.TxtIFSCCode)
        Me.fraCustomer.Controls.Add(Me.TxtBankAcNo)
        Me.fraCustomer.Controls.Add(Me.Label14)
        Me.fraCustomer.Controls.Add(Me.CboBank)
        Me.fraCustomer.Controls.Add(Me.Label12)
        Me.fraCustomer.Controls.Add(Me.CboCategory)
        Me.fraCustomer.Controls.Add(Me.LblCategory)
        Me.fraCustomer.Controls.Add(Me.TxtCSTNo)
        Me.fraCustomer.Controls.Add(Me.TxtServiceTaxNo)
        Me.fraCustomer.Controls.Add(Me.Label10)
        Me.fraCustomer.Controls.Add(Me.TxtTinNo)
        Me.fraCustomer.Controls.Add(Me.TxtCreditDays)
        Me.fraCustomer.Controls.Add(Me.Label8)
        Me.fraCustomer.Controls.Add(Me.Label7)
        Me.fraCustomer.Controls.Add(Me.cboAgent)
        Me.fraCustomer.Controls.Add(Me.CboSalutation)
        Me.fraCustomer.Controls.Add(Me.TxtDealerSeal)
        Me.fraCustomer.Controls.Add(Me.LblDealearSeal)
        Me.fraCustomer.Controls.Add(Me.CboGroup)
        Me.fraCustomer.Controls.Add(Me.Label4)
        Me.fraCustomer.Controls.Add(Me.GroupBox1)
        Me.fraCustomer.Controls.Add(Me.TxtEmail)
        Me.fraCustomer.Controls.Add(Me.TxtAddress3)
        Me.fraCustomer.Controls.Add(Me.TxtAddress2)
        Me.fraCustomer.Controls.Add(Me.CboCity)
        Me.fraCustomer.Controls.Add(Me.CboArea)
        Me.fraCustomer.Controls.Add(Me.TxtAddress1)
        Me.fraCustomer.Controls.Add(Me.TxtDoorNo)
        Me.fraCustomer.Controls.Add(Me.TxtCo)
        Me.fraCustomer.Controls.Add(Me.TxtName)
        Me.fraCustomer.Controls.Add(Me.TxtPincode)
        Me.fraCustomer.Controls.Add(Me.TxtPhone)
        Me.fraCustomer.Controls.Add(Me.TxtCellNo)
        Me.fraCustomer.Controls.Add(Me.LblPhone)
        Me.fraCustomer.Controls.Add(Me.LblCellNo)
        Me.fraCustomer.Controls.Add(Me.LblPincode)
        Me.fraCustomer.Controls.Add(Me.LblCity)
        Me.fraCustomer.Controls.Add(Me.LblArea)
        Me.fraCustomer.Controls.Add(Me.LblDoorNo)
        Me.fraCustomer.Controls.Add(Me.LblAddress)
        Me.fraCustomer.Controls.Add(Me.LblName)
        Me.fraCustomer.Controls.Add(Me.Label15)
        Me.fraCustomer.Controls.Add(Me.LblCo)
        Me.fraCustomer.Controls.Add(Me.TxtPurity)
        Me.fraCustomer.Controls.Add(Me.TxtPanNo)
        Me.fraCustomer.Controls.Add(Me.Label6)
        Me.fraCustomer.Controls.Add(Me.Label11)
        Me.fraCustomer.Controls.Add(Me.Label13)
        Me.fraCustomer.Controls.Add(Me.Label18)
        Me.fraCustomer.Controls.Add(Me.Label9)
        Me.fraCustomer.Controls.Add(Me.LblEmail)
        Me.fraCustomer.Controls.Add(Me.ChkGroupFilter)
        Me.fraCustomer.Controls.Add(Me.chkBadDebts)
        Me.fraCustomer.Controls.Add(Me.ChkDelete)
        Me.fraCustomer.Controls.Add(Me.Label32)
        Me.fraCustomer.Controls.Add(Me.Label35)
        Me.fraCustomer.Controls.Add(Me.Label38)
        Me.fraCustomer.Controls.Add(Me.TxtTamilName)
        Me.fraCustomer.Controls.Add(Me.CmdTamil)
        Me.fraCustomer.Controls.Add(Me.TxtAreaOrder)
        Me.fraCustomer.Controls.Add(Me.Label39)
        Me.fraCustomer.Controls.Add(Me.TxtGSTNo)
        Me.fraCustomer.Controls.Add(Me.TxtAdharNo)
        Me.fraCustomer.Controls.Add(Me.Label40)
        Me.fraCustomer.Controls.Add(Me.TxtITCPercentage)
        Me.fraCustomer.Controls.Add(Me.ChkITC)
        Me.fraCustomer.Controls.Add(Me.Label5)
        Me.fraCustomer.Controls.Add(Me.Label41)
        Me.fraCustomer.Controls.Add(Me.Label34)
        Me.fraCustomer.Controls.Add(Me.GroupBox3)
        Me.fraCustomer.Controls.Add(Me.GroupBox2)
        Me.fraCustomer.Controls.Add(Me.GBPersonal)
        Me.fraCustomer.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraCustomer.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraCustomer.Location = New System.Drawing.Point(8, -2)
        Me.fraCustomer.Name = "fraCustomer"
        Me.fraCustomer.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraCustomer.Size = New System.Drawing.Size(1019, 688)
        Me.fraCustomer.TabIndex = 18
        Me.fraCustomer.TabStop = False
        '
        'FrameYear
        '
        Me.FrameYear.BackColor = System.Drawing.Color.Transparent
        Me.FrameYear.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.FrameYear.Controls.Add(Me.LSTYEAR)
        Me.FrameYear.Font = New System.Drawing.Font("Arial", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FrameYear.ForeColor = System.Drawing.Color.Black
        Me.FrameYear.Location = New System.Drawing.Point(0, 39)
        Me.FrameYear.Name = "FrameYear"
        Me.FrameYear.Size = New System.Drawing.Size(44, 81)
        Me.FrameYear.TabIndex = 321
        Me.FrameYear.TabStop = False
        Me.FrameYear.Visible = False
        '
        'LSTYEAR
        '
        Me.LSTYEAR.AllowColumnReorder = True
        Me.LSTYEAR.AllowDrop = True
        Me.LSTYEAR.AutoArrange = False
        Me.LSTYEAR.BackColor = System.Drawing.Color.White
        Me.LSTYEAR.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LSTYEAR.ForeColor = System.Drawing.Color.Black
        Me.LSTYEAR.FullRowSelect = True
        Me.LSTYEAR.GridLines = True
        Me.LSTYEAR.LabelEdit = True
        Me.LSTYEAR.Location = New System.Drawing.Point(8, 21)
        Me.LSTYEAR.MultiSelect = False
        Me.LSTYEAR.Name = "LSTYEAR"
        Me.LSTYEAR.Size = New System.Drawing.Size(569, 127)
        Me.LSTYEAR.TabIndex = 30
        Me.LSTYEAR.UseCompatibleStateImageBehavior = False
        Me.LSTYEAR.View = System.Windows.Forms.View.Details
        '
        'TxtCreditAmtLimit
        '
        Me.TxtCreditAmtLimit.AcceptsReturn = True
        Me.TxtCreditAmtLimit.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtCreditAmtLimit.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtCreditAmtLimit.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCreditAmtLimit.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtCreditAmtLimit.Location = New System.Drawing.Point(126, 621)
        Me.TxtCreditAmtLimit.MaxLength = 0
        Me.TxtCreditAmtLimit.Name = "TxtCreditAmtLimit"
        Me.TxtCreditAmtLimit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtCreditAmtLimit.Size = New System.Drawing.Size(171, 22)
        Me.TxtCreditAmtLimit.TabIndex = 46
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.BackColor = System.Drawing.Color.Transparent
        Me.Label37.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label37.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label37.ForeColor = System.Drawing.Color.Blue
        Me.Label37.Location = New System.Drawing.Point(-1, 624)
        Me.Label37.Name = "Label37"
        Me.Label37.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label37.Size = New System.Drawing.Size(126, 16)
        Me.Label37.TabIndex = 314
        Me.Label37.Text = "CREDIT AMT LIMIT"
        '
        'CusFrame
        '
        Me.CusFrame.BackColor = System.Drawing.Color.Transparent
        Me.CusFrame.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CusFrame.Controls.Add(Me.LstAlpha)
        Me.CusFrame.Controls.Add(Me.cusflx)
        Me.CusFrame.Font = New System.Drawing.Font("Arial", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CusFrame.ForeColor = System.Drawing.Color.Black
        Me.CusFrame.Location = New System.Drawing.Point(57, 100)
        Me.CusFrame.Name = "CusFrame"
        Me.CusFrame.Size = New System.Drawing.Size(60, 140)
        Me.CusFrame.TabIndex = 242
        Me.CusFrame.TabStop = False
        '
        'LstAlpha
        '
        Me.LstAlpha.AllowColumnReorder = True
        Me.LstAlpha.AllowDrop = True
        Me.LstAlpha.AutoArrange = False
        Me.LstAlpha.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LstAlpha.BackgroundImageTiled = True
        Me.LstAlpha.Enabled = False
        Me.LstAlpha.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LstAlpha.ForeColor = System.Drawing.Color.Black
        Me.LstAlpha.FullRowSelect = True
        Me.LstAlpha.GridLines = True
        Me.LstAlpha.LabelEdit = True
        Me.LstAlpha.Location = New System.Drawing.Point(2, 9)
        Me.LstAlpha.MultiSelect = False
        Me.LstAlpha.Name = "LstAlpha"
        Me.LstAlpha.Size = New System.Drawing.Size(29, 475)
        Me.LstAlpha.TabIndex = 36
        Me.LstAlpha.UseCompatibleStateImageBehavior = False
        Me.LstAlpha.View = System.Windows.Forms.View.Details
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
        Me.cusflx.Location = New System.Drawing.Point(30, 9)
        Me.cusflx.MultiSelect = False
        Me.cusflx.Name = "cusflx"
        Me.cusflx.Size = New System.Drawing.Size(900, 475)
        Me.cusflx.TabIndex = 35
        Me.cusflx.UseCompatibleStateImageBehavior = False
        Me.cusflx.View = System.Windows.Forms.View.Details
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.ForeColor = System.Drawing.Color.Blue
        Me.Label36.Location = New System.Drawing.Point(721, 176)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(122, 16)
        Me.Label36.TabIndex = 241
        Me.Label36.Text = "PROJECT NAMES"
        '
        'LstBranch
        '
        Me.LstBranch.AllowColumnReorder = True
        Me.LstBranch.AllowDrop = True
        Me.LstBranch.AutoArrange = False
        Me.LstBranch.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LstBranch.BackgroundImageTiled = True
        Me.LstBranch.CheckBoxes = True
        Me.LstBranch.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LstBranch.ForeColor = System.Drawing.Color.Black
        Me.LstBranch.FullRowSelect = True
        Me.LstBranch.GridLines = True
        Me.LstBranch.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.LstBranch.LabelEdit = True
        Me.LstBranch.Location = New System.Drawing.Point(589, 65)
        Me.LstBranch.Name = "LstBranch"
        Me.LstBranch.Size = New System.Drawing.Size(365, 110)
        Me.LstBranch.TabIndex = 52
        Me.LstBranch.UseCompatibleStateImageBehavior = False
        Me.LstBranch.View = System.Windows.Forms.View.Details
        '
        'TxtSealSearch
        '
        Me.TxtSealSearch.AcceptsReturn = True
        Me.TxtSealSearch.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtSealSearch.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtSealSearch.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtSealSearch.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtSealSearch.Location = New System.Drawing.Point(685, 38)
        Me.TxtSealSearch.MaxLength = 0
        Me.TxtSealSearch.Name = "TxtSealSearch"
        Me.TxtSealSearch.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtSealSearch.Size = New System.Drawing.Size(273, 25)
        Me.TxtSealSearch.TabIndex = 49
        '
        'CboState
        '
        Me.CboState.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboState.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboState.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboState.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CboState.Location = New System.Drawing.Point(360, 300)
        Me.CboState.Name = "CboState"
        Me.CboState.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboState.Size = New System.Drawing.Size(223, 24)
        Me.CboState.TabIndex = 23
        '
        'CboOpeningType
        '
        Me.CboOpeningType.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboOpeningType.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboOpeningType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboOpeningType.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboOpeningType.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboOpeningType.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CboOpeningType.Location = New System.Drawing.Point(852, 11)
        Me.CboOpeningType.Name = "CboOpeningType"
        Me.CboOpeningType.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboOpeningType.Size = New System.Drawing.Size(106, 24)
        Me.CboOpeningType.TabIndex = 48
        '
        'TxtOpening
        '
        Me.TxtOpening.AcceptsReturn = True
        Me.TxtOpening.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtOpening.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtOpening.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtOpening.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtOpening.Location = New System.Drawing.Point(685, 10)
        Me.TxtOpening.MaxLength = 0
        Me.TxtOpening.Name = "TxtOpening"
        Me.TxtOpening.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtOpening.Size = New System.Drawing.Size(166, 25)
        Me.TxtOpening.TabIndex = 47
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.BackColor = System.Drawing.Color.Transparent
        Me.Label33.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label33.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.ForeColor = System.Drawing.Color.Blue
        Me.Label33.Location = New System.Drawing.Point(586, 14)
        Me.Label33.Name = "Label33"
        Me.Label33.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label33.Size = New System.Drawing.Size(101, 16)
        Me.Label33.TabIndex = 230
        Me.Label33.Text = "OPENING AMT"
        '
        'CboSubLedger
        '
        Me.CboSubLedger.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboSubLedger.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboSubLedger.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboSubLedger.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CboSubLedger.Location = New System.Drawing.Point(126, 65)
        Me.CboSubLedger.Name = "CboSubLedger"
        Me.CboSubLedger.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboSubLedger.Size = New System.Drawing.Size(456, 24)
        Me.CboSubLedger.TabIndex = 9
        '
        'CboAreaMaster
        '
        Me.CboAreaMaster.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboAreaMaster.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboAreaMaster.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboAreaMaster.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CboAreaMaster.Location = New System.Drawing.Point(126, 511)
        Me.CboAreaMaster.Name = "CboAreaMaster"
        Me.CboAreaMaster.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboAreaMaster.Size = New System.Drawing.Size(305, 24)
        Me.CboAreaMaster.TabIndex = 37
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.BackColor = System.Drawing.Color.Transparent
        Me.Label20.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label20.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.Color.Blue
        Me.Label20.Location = New System.Drawing.Point(-1, 515)
        Me.Label20.Name = "Label20"
        Me.Label20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label20.Size = New System.Drawing.Size(84, 16)
        Me.Label20.TabIndex = 222
        Me.Label20.Text = "AREA CODE"
        '
        'TxtContactNo
        '
        Me.TxtContactNo.AcceptsReturn = True
        Me.TxtContactNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtContactNo.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtContactNo.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtContactNo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtContactNo.Location = New System.Drawing.Point(360, 380)
        Me.TxtContactNo.MaxLength = 0
        Me.TxtContactNo.Name = "TxtContactNo"
        Me.TxtContactNo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtContactNo.Size = New System.Drawing.Size(223, 22)
        Me.TxtContactNo.TabIndex = 29
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.Color.Blue
        Me.Label19.Location = New System.Drawing.Point(-1, 383)
        Me.Label19.Name = "Label19"
        Me.Label19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label19.Size = New System.Drawing.Size(133, 16)
        Me.Label19.TabIndex = 215
        Me.Label19.Text = "CONTACT PERSON"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.Blue
        Me.Label17.Location = New System.Drawing.Point(-1, 68)
        Me.Label17.Name = "Label17"
        Me.Label17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label17.Size = New System.Drawing.Size(88, 16)
        Me.Label17.TabIndex = 212
        Me.Label17.Text = "SUB GROUP"
        '
        'CboProject
        '
        Me.CboProject.AllowColumnReorder = True
        Me.CboProject.AllowDrop = True
        Me.CboProject.AutoArrange = False
        Me.CboProject.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboProject.BackgroundImageTiled = True
        Me.CboProject.CheckBoxes = True
        Me.CboProject.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboProject.ForeColor = System.Drawing.Color.Black
        Me.CboProject.FullRowSelect = True
        Me.CboProject.GridLines = True
        Me.CboProject.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.CboProject.LabelEdit = True
        Me.CboProject.Location = New System.Drawing.Point(589, 192)
        Me.CboProject.Name = "CboProject"
        Me.CboProject.Size = New System.Drawing.Size(365, 90)
        Me.CboProject.TabIndex = 53
        Me.CboProject.UseCompatibleStateImageBehavior = False
        Me.CboProject.View = System.Windows.Forms.View.Details
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.Blue
        Me.Label16.Location = New System.Drawing.Point(865, 44)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(65, 16)
        Me.Label16.TabIndex = 209
        Me.Label16.Text = "BRANCH"
        Me.Label16.Visible = False
        '
        'TxtBankAcNo
        '
        Me.TxtBankAcNo.AcceptsReturn = True
        Me.TxtBankAcNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtBankAcNo.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtBankAcNo.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtBankAcNo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtBankAcNo.Location = New System.Drawing.Point(126, 567)
        Me.TxtBankAcNo.MaxLength = 0
        Me.TxtBankAcNo.Name = "TxtBankAcNo"
        Me.TxtBankAcNo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtBankAcNo.Size = New System.Drawing.Size(171, 22)
        Me.TxtBankAcNo.TabIndex = 40
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.Blue
        Me.Label14.Location = New System.Drawing.Point(-1, 570)
        Me.Label14.Name = "Label14"
        Me.Label14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label14.Size = New System.Drawing.Size(88, 16)
        Me.Label14.TabIndex = 206
        Me.Label14.Text = "BANK AC NO"
        '
        'CboBank
        '
        Me.CboBank.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboBank.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboBank.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboBank.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CboBank.Location = New System.Drawing.Point(127, 539)
        Me.CboBank.MaxLength = 50
        Me.CboBank.Name = "CboBank"
        Me.CboBank.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboBank.Size = New System.Drawing.Size(456, 24)
        Me.CboBank.TabIndex = 39
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Blue
        Me.Label12.Location = New System.Drawing.Point(-1, 543)
        Me.Label12.Name = "Label12"
        Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label12.Size = New System.Drawing.Size(86, 16)
        Me.Label12.TabIndex = 204
        Me.Label12.Text = "BANK NAME"
        '
        'CboCategory
        '
        Me.CboCategory.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboCategory.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboCategory.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboCategory.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CboCategory.Location = New System.Drawing.Point(126, 593)
        Me.CboCategory.Name = "CboCategory"
        Me.CboCategory.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboCategory.Size = New System.Drawing.Size(171, 24)
        Me.CboCategory.TabIndex = 42
        '
        'LblCategory
        '
        Me.LblCategory.AutoSize = True
        Me.LblCategory.BackColor = System.Drawing.Color.Transparent
        Me.LblCategory.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblCategory.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblCategory.ForeColor = System.Drawing.Color.Blue
        Me.LblCategory.Location = New System.Drawing.Point(-1, 597)
        Me.LblCategory.Name = "LblCategory"
        Me.LblCategory.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblCategory.Size = New System.Drawing.Size(83, 16)
        Me.LblCategory.TabIndex = 202
        Me.LblCategory.Text = "CATEGORY"
        '
        'TxtCSTNo
        '
        Me.TxtCSTNo.AcceptsReturn = True
        Me.TxtCSTNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtCSTNo.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtCSTNo.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCSTNo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtCSTNo.Location = New System.Drawing.Point(360, 432)
        Me.TxtCSTNo.MaxLength = 0
        Me.TxtCSTNo.Name = "TxtCSTNo"
        Me.TxtCSTNo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtCSTNo.Size = New System.Drawing.Size(222, 22)
        Me.TxtCSTNo.TabIndex = 33
        '
        'TxtServiceTaxNo
        '
        Me.TxtServiceTaxNo.AcceptsReturn = True
        Me.TxtServiceTaxNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtServiceTaxNo.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtServiceTaxNo.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtServiceTaxNo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtServiceTaxNo.Location = New System.Drawing.Point(126, 432)
        Me.TxtServiceTaxNo.MaxLength = 0
        Me.TxtServiceTaxNo.Name = "TxtServiceTaxNo"
        Me.TxtServiceTaxNo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtServiceTaxNo.Size = New System.Drawing.Size(171, 22)
        Me.TxtServiceTaxNo.TabIndex = 32
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Blue
        Me.Label10.Location = New System.Drawing.Point(-1, 435)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(115, 16)
        Me.Label10.TabIndex = 198
        Me.Label10.Text = "SERVICETAX NO"
        '
        'TxtTinNo
        '
        Me.TxtTinNo.AcceptsReturn = True
        Me.TxtTinNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTinNo.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtTinNo.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTinNo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtTinNo.Location = New System.Drawing.Point(360, 406)
        Me.TxtTinNo.MaxLength = 0
        Me.TxtTinNo.Name = "TxtTinNo"
        Me.TxtTinNo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtTinNo.Size = New System.Drawing.Size(222, 22)
        Me.TxtTinNo.TabIndex = 31
        '
        'TxtCreditDays
        '
        Me.TxtCreditDays.AcceptsReturn = True
        Me.TxtCreditDays.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtCreditDays.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtCreditDays.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCreditDays.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtCreditDays.Location = New System.Drawing.Point(360, 621)
        Me.TxtCreditDays.MaxLength = 0
        Me.TxtCreditDays.Name = "TxtCreditDays"
        Me.TxtCreditDays.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtCreditDays.Size = New System.Drawing.Size(71, 22)
        Me.TxtCreditDays.TabIndex = 48
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Blue
        Me.Label8.Location = New System.Drawing.Point(296, 624)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(71, 16)
        Me.Label8.TabIndex = 194
        Me.Label8.Text = "CR_DAYS"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Blue
        Me.Label7.Location = New System.Drawing.Point(-1, 487)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(97, 16)
        Me.Label7.TabIndex = 192
        Me.Label7.Text = "AGENT NAME"
        '
        'cboAgent
        '
        Me.cboAgent.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cboAgent.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboAgent.FormattingEnabled = True
        Me.cboAgent.Location = New System.Drawing.Point(126, 484)
        Me.cboAgent.Name = "cboAgent"
        Me.cboAgent.Size = New System.Drawing.Size(456, 23)
        Me.cboAgent.TabIndex = 36
        '
        'CboSalutation
        '
        Me.CboSalutation.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboSalutation.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboSalutation.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboSalutation.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CboSalutation.Location = New System.Drawing.Point(126, 92)
        Me.CboSalutation.Name = "CboSalutation"
        Me.CboSalutation.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboSalutation.Size = New System.Drawing.Size(87, 24)
        Me.CboSalutation.TabIndex = 10
        '
        'TxtDealerSeal
        '
        Me.TxtDealerSeal.AcceptsReturn = True
        Me.TxtDealerSeal.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtDealerSeal.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtDealerSeal.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDealerSeal.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtDealerSeal.Location = New System.Drawing.Point(490, 621)
        Me.TxtDealerSeal.MaxLength = 10
        Me.TxtDealerSeal.Name = "TxtDealerSeal"
        Me.TxtDealerSeal.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtDealerSeal.Size = New System.Drawing.Size(92, 22)
        Me.TxtDealerSeal.TabIndex = 50
        '
        'LblDealearSeal
        '
        Me.LblDealearSeal.AutoSize = True
        Me.LblDealearSeal.BackColor = System.Drawing.Color.Transparent
        Me.LblDealearSeal.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblDealearSeal.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblDealearSeal.ForeColor = System.Drawing.Color.Blue
        Me.LblDealearSeal.Location = New System.Drawing.Point(432, 624)
        Me.LblDealearSeal.Name = "LblDealearSeal"
        Me.LblDealearSeal.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblDealearSeal.Size = New System.Drawing.Size(42, 16)
        Me.LblDealearSeal.TabIndex = 101
        Me.LblDealearSeal.Text = "SEAL"
        '
        'CboGroup
        '
        Me.CboGroup.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboGroup.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboGroup.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboGroup.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboGroup.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboGroup.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CboGroup.Location = New System.Drawing.Point(126, 38)
        Me.CboGroup.Name = "CboGroup"
        Me.CboGroup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboGroup.Size = New System.Drawing.Size(154, 24)
        Me.CboGroup.TabIndex = 7
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(-1, 40)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(93, 16)
        Me.Label4.TabIndex = 99
        Me.Label4.Text = "MAIN GROUP"
        '
        'GroupBox1
        '
        Me.GroupBox1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.GroupBox1.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(197, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.GroupBox1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.GroupBox1.Controls.Add(Me.CmdCopy)
        Me.GroupBox1.Controls.Add(Me.CmdSave)
        Me.GroupBox1.Controls.Add(Me.CmdView)
        Me.GroupBox1.Controls.Add(Me.CmdAdd)
        Me.GroupBox1.Controls.Add(Me.CmdEdit)
        Me.GroupBox1.Controls.Add(Me.CmdDelete)
        Me.GroupBox1.Controls.Add(Me.CmdExit)
        Me.GroupBox1.Controls.Add(Me.cmdMain)
        Me.GroupBox1.Location = New System.Drawing.Point(2, 7)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(578, 28)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'CmdCopy
        '
        Me.CmdCopy.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.CmdCopy.AutoEllipsis = True
        Me.CmdCopy.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdCopy.BackColor = System.Drawing.Color.Transparent
        Me.CmdCopy.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdCopy.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdCopy.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdCopy.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdCopy.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdCopy.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdCopy.ForeColor = System.Drawing.Color.Blue
        Me.CmdCopy.Image = CType(resources.GetObject("CmdCopy.Image"), System.Drawing.Image)
        Me.CmdCopy.Location = New System.Drawing.Point(493, 1)
        Me.CmdCopy.Name = "CmdCopy"
        Me.CmdCopy.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdCopy.Size = New System.Drawing.Size(82, 25)
        Me.CmdCopy.TabIndex = 6
        Me.CmdCopy.Text = "COPY"
        Me.CmdCopy.UseVisualStyleBackColor = False
        '
        'CmdSave
        '
        Me.CmdSave.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.CmdSave.AutoEllipsis = True
        Me.CmdSave.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdSave.BackColor = System.Drawing.Color.Transparent
        Me.CmdSave.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdSave.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdSave.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdSave.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdSave.ForeColor = System.Drawing.Color.Blue
        Me.CmdSave.Image = CType(resources.GetObject("CmdSave.Image"), System.Drawing.Image)
        Me.CmdSave.Location = New System.Drawing.Point(83, 1)
        Me.CmdSave.Name = "CmdSave"
        Me.CmdSave.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdSave.Size = New System.Drawing.Size(82, 25)
        Me.CmdSave.TabIndex = 1
        Me.CmdSave.Text = "&SAVE"
        Me.CmdSave.UseVisualStyleBackColor = False
        '
        'CmdView
        '
        Me.CmdView.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.CmdView.AutoEllipsis = True
        Me.CmdView.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdView.BackColor = System.Drawing.Color.Transparent
        Me.CmdView.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdView.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdView.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdView.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdView.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdView.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdView.ForeColor = System.Drawing.Color.Blue
        Me.CmdView.Image = CType(resources.GetObject("CmdView.Image"), System.Drawing.Image)
        Me.CmdView.Location = New System.Drawing.Point(329, 1)
        Me.CmdView.Name = "CmdView"
        Me.CmdView.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdView.Size = New System.Drawing.Size(82, 25)
        Me.CmdView.TabIndex = 4
        Me.CmdView.Text = "&VIEW"
        Me.CmdView.UseVisualStyleBackColor = False
        '
        'CmdAdd
        '
        Me.CmdAdd.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.CmdAdd.AutoEllipsis = True
        Me.CmdAdd.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdAdd.BackColor = System.Drawing.Color.Transparent
        Me.CmdAdd.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdAdd.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdAdd.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdAdd.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdAdd.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdAdd.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdAdd.ForeColor = System.Drawing.Color.Blue
        Me.CmdAdd.Image = CType(resources.GetObject("CmdAdd.Image"), System.Drawing.Image)
        Me.CmdAdd.Location = New System.Drawing.Point(1, 1)
        Me.CmdAdd.Name = "CmdAdd"
        Me.CmdAdd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdAdd.Size = New System.Drawing.Size(82, 25)
        Me.CmdAdd.TabIndex = 0
        Me.CmdAdd.Text = "&ADD"
        Me.CmdAdd.UseVisualStyleBackColor = False
        '
        'CmdEdit
        '
        Me.CmdEdit.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.CmdEdit.AutoEllipsis = True
        Me.CmdEdit.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdEdit.BackColor = System.Drawing.Color.Transparent
        Me.CmdEdit.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdEdit.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdEdit.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdEdit.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdEdit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdEdit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdEdit.ForeColor = System.Drawing.Color.Blue
        Me.CmdEdit.Image = CType(resources.GetObject("CmdEdit.Image"), System.Drawing.Image)
        Me.CmdEdit.Location = New System.Drawing.Point(165, 1)
        Me.CmdEdit.Name = "CmdEdit"
        Me.CmdEdit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdEdit.Size = New System.Drawing.Size(82, 25)
        Me.CmdEdit.TabIndex = 2
        Me.CmdEdit.Text = "&EDIT"
        Me.CmdEdit.UseVisualStyleBackColor = False
        '
        'CmdDelete
        '
        Me.CmdDelete.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.CmdDelete.AutoEllipsis = True
        Me.CmdDelete.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdDelete.BackColor = System.Drawing.Color.Transparent
        Me.CmdDelete.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdDelete.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdDelete.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdDelete.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdDelete.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdDelete.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdDelete.ForeColor = System.Drawing.Color.Blue
        Me.CmdDelete.Image = CType(resources.GetObject("CmdDelete.Image"), System.Drawing.Image)
        Me.CmdDelete.Location = New System.Drawing.Point(247, 1)
        Me.CmdDelete.Name = "CmdDelete"
        Me.CmdDelete.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdDelete.Size = New System.Drawing.Size(82, 25)
        Me.CmdDelete.TabIndex = 3
        Me.CmdDelete.Text = "&DELETE"
        Me.CmdDelete.UseVisualStyleBackColor = False
        '
        'CmdExit
        '
        Me.CmdExit.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.CmdExit.AutoEllipsis = True
        Me.CmdExit.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdExit.BackColor = System.Drawing.Color.Transparent
        Me.CmdExit.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdExit.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdExit.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdExit.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdExit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdExit.ForeColor = System.Drawing.Color.Blue
        Me.CmdExit.Image = CType(resources.GetObject("CmdExit.Image"), System.Drawing.Image)
        Me.CmdExit.Location = New System.Drawing.Point(411, 1)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdExit.Size = New System.Drawing.Size(82, 25)
        Me.CmdExit.TabIndex = 5
        Me.CmdExit.Text = "E&XIT"
        Me.CmdExit.UseVisualStyleBackColor = False
        '
        'cmdMain
        '
        Me.cmdMain.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.cmdMain.AutoEllipsis = True
        Me.cmdMain.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdMain.BackColor = System.Drawing.Color.Transparent
        Me.cmdMain.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdMain.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdMain.FlatAppearance.BorderColor = System.Drawing.Color.Red
        Me.cmdMain.FlatAppearance.BorderSize = 0
        Me.cmdMain.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.cmdMain.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.World, CType(0, Byte), True)
        Me.cmdMain.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmdMain.Location = New System.Drawing.Point(53, 8)
        Me.cmdMain.Name = "cmdMain"
        Me.cmdMain.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdMain.Size = New System.Drawing.Size(21, 10)
        Me.cmdMain.TabIndex = 98
        Me.cmdMain.Text = "Main"
        Me.cmdMain.UseVisualStyleBackColor = False
        '
        'TxtEmail
        '
        Me.TxtEmail.AcceptsReturn = True
        Me.TxtEmail.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtEmail.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtEmail.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtEmail.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtEmail.Location = New System.Drawing.Point(360, 354)
        Me.TxtEmail.MaxLength = 0
        Me.TxtEmail.Name = "TxtEmail"
        Me.TxtEmail.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtEmail.Size = New System.Drawing.Size(223, 22)
        Me.TxtEmail.TabIndex = 27
        '
        'TxtAddress3
        '
        Me.TxtAddress3.AcceptsReturn = True
        Me.TxtAddress3.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtAddress3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtAddress3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAddress3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtAddress3.Location = New System.Drawing.Point(126, 245)
        Me.TxtAddress3.MaxLength = 0
        Me.TxtAddress3.Name = "TxtAddress3"
        Me.TxtAddress3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtAddress3.Size = New System.Drawing.Size(456, 22)
        Me.TxtAddress3.TabIndex = 20
        '
        'TxtAddress2
        '
        Me.TxtAddress2.AcceptsReturn = True
        Me.TxtAddress2.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtAddress2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtAddress2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAddress2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtAddress2.Location = New System.Drawing.Point(126, 222)
        Me.TxtAddress2.MaxLength = 0
        Me.TxtAddress2.Name = "TxtAddress2"
        Me.TxtAddress2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtAddress2.Size = New System.Drawing.Size(456, 22)
        Me.TxtAddress2.TabIndex = 19
        '
        'CboCity
        '
        Me.CboCity.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboCity.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboCity.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboCity.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CboCity.Location = New System.Drawing.Point(126, 300)
        Me.CboCity.Name = "CboCity"
        Me.CboCity.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboCity.Size = New System.Drawing.Size(171, 24)
        Me.CboCity.TabIndex = 22
        '
        'CboArea
        '
        Me.CboArea.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboArea.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboArea.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboArea.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CboArea.Location = New System.Drawing.Point(126, 272)
        Me.CboArea.Name = "CboArea"
        Me.CboArea.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboArea.Size = New System.Drawing.Size(456, 24)
        Me.CboArea.TabIndex = 21
        '
        'TxtAddress1
        '
        Me.TxtAddress1.AcceptsReturn = True
        Me.TxtAddress1.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtAddress1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtAddress1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAddress1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtAddress1.Location = New System.Drawing.Point(126, 199)
        Me.TxtAddress1.MaxLength = 0
        Me.TxtAddress1.Name = "TxtAddress1"
        Me.TxtAddress1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtAddress1.Size = New System.Drawing.Size(456, 22)
        Me.TxtAddress1.TabIndex = 18
        '
        'TxtDoorNo
        '
        Me.TxtDoorNo.AcceptsReturn = True
        Me.TxtDoorNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtDoorNo.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtDoorNo.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDoorNo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtDoorNo.Location = New System.Drawing.Point(126, 174)
        Me.TxtDoorNo.MaxLength = 0
        Me.TxtDoorNo.Name = "TxtDoorNo"
        Me.TxtDoorNo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtDoorNo.Size = New System.Drawing.Size(171, 22)
        Me.TxtDoorNo.TabIndex = 14
        '
        'TxtCo
        '
        Me.TxtCo.AcceptsReturn = True
        Me.TxtCo.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtCo.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtCo.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtCo.Location = New System.Drawing.Point(126, 149)
        Me.TxtCo.MaxLength = 0
        Me.TxtCo.Name = "TxtCo"
        Me.TxtCo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtCo.Size = New System.Drawing.Size(456, 22)
        Me.TxtCo.TabIndex = 13
        '
        'TxtName
        '
        Me.TxtName.AcceptsReturn = True
        Me.TxtName.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtName.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtName.Location = New System.Drawing.Point(213, 92)
        Me.TxtName.MaxLength = 0
        Me.TxtName.Name = "TxtName"
        Me.TxtName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtName.Size = New System.Drawing.Size(367, 25)
        Me.TxtName.TabIndex = 11
        '
        'TxtPincode
        '
        Me.TxtPincode.AcceptsReturn = True
        Me.TxtPincode.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtPincode.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtPincode.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPincode.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtPincode.Location = New System.Drawing.Point(126, 328)
        Me.TxtPincode.MaxLength = 0
        Me.TxtPincode.Name = "TxtPincode"
        Me.TxtPincode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtPincode.Size = New System.Drawing.Size(171, 22)
        Me.TxtPincode.TabIndex = 24
        '
        'TxtPhone
        '
        Me.TxtPhone.AcceptsReturn = True
        Me.TxtPhone.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtPhone.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtPhone.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPhone.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtPhone.Location = New System.Drawing.Point(360, 328)
        Me.TxtPhone.MaxLength = 0
        Me.TxtPhone.Name = "TxtPhone"
        Me.TxtPhone.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtPhone.Size = New System.Drawing.Size(223, 22)
        Me.TxtPhone.TabIndex = 25
        '
        'TxtCellNo
        '
        Me.TxtCellNo.AcceptsReturn = True
        Me.TxtCellNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtCellNo.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtCellNo.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCellNo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtCellNo.Location = New System.Drawing.Point(126, 354)
        Me.TxtCellNo.MaxLength = 0
        Me.TxtCellNo.Name = "TxtCellNo"
        Me.TxtCellNo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtCellNo.Size = New System.Drawing.Size(171, 22)
        Me.TxtCellNo.TabIndex = 26
        '
        'LblPhone
        '
        Me.LblPhone.AutoSize = True
        Me.LblPhone.BackColor = System.Drawing.Color.Transparent
        Me.LblPhone.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblPhone.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblPhone.ForeColor = System.Drawing.Color.Blue
        Me.LblPhone.Location = New System.Drawing.Point(296, 331)
        Me.LblPhone.Name = "LblPhone"
        Me.LblPhone.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblPhone.Size = New System.Drawing.Size(56, 16)
        Me.LblPhone.TabIndex = 30
        Me.LblPhone.Text = "PHONE"
        '
        'LblCellNo
        '
        Me.LblCellNo.AutoSize = True
        Me.LblCellNo.BackColor = System.Drawing.Color.Transparent
        Me.LblCellNo.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblCellNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblCellNo.ForeColor = System.Drawing.Color.Blue
        Me.LblCellNo.Location = New System.Drawing.Point(-1, 357)
        Me.LblCellNo.Name = "LblCellNo"
        Me.LblCellNo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblCellNo.Size = New System.Drawing.Size(60, 16)
        Me.LblCellNo.TabIndex = 29
        Me.LblCellNo.Text = "CELLNO"
        '
        'LblPincode
        '
        Me.LblPincode.AutoSize = True
        Me.LblPincode.BackColor = System.Drawing.Color.Transparent
        Me.LblPincode.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblPincode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblPincode.ForeColor = System.Drawing.Color.Blue
        Me.LblPincode.Location = New System.Drawing.Point(-1, 331)
        Me.LblPincode.Name = "LblPincode"
        Me.LblPincode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblPincode.Size = New System.Drawing.Size(68, 16)
        Me.LblPincode.TabIndex = 28
        Me.LblPincode.Text = "PINCODE"
        '
        'LblCity
        '
        Me.LblCity.AutoSize = True
        Me.LblCity.BackColor = System.Drawing.Color.Transparent
        Me.LblCity.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblCity.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblCity.ForeColor = System.Drawing.Color.Blue
        Me.LblCity.Location = New System.Drawing.Point(-1, 304)
        Me.LblCity.Name = "LblCity"
        Me.LblCity.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblCity.Size = New System.Drawing.Size(38, 16)
        Me.LblCity.TabIndex = 27
        Me.LblCity.Text = "CITY"
        '
        'LblArea
        '
        Me.LblArea.AutoSize = True
        Me.LblArea.BackColor = System.Drawing.Color.Transparent
        Me.LblArea.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblArea.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblArea.ForeColor = System.Drawing.Color.Blue
        Me.LblArea.Location = New System.Drawing.Point(-1, 276)
        Me.LblArea.Name = "LblArea"
        Me.LblArea.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblArea.Size = New System.Drawing.Size(45, 16)
        Me.LblArea.TabIndex = 26
        Me.LblArea.Text = "AREA"
        '
        'LblDoorNo
        '
        Me.LblDoorNo.AutoSize = True
        Me.LblDoorNo.BackColor = System.Drawing.Color.Transparent
        Me.LblDoorNo.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblDoorNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblDoorNo.ForeColor = System.Drawing.Color.Blue
        Me.LblDoorNo.Location = New System.Drawing.Point(-1, 177)
        Me.LblDoorNo.Name = "LblDoorNo"
        Me.LblDoorNo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblDoorNo.Size = New System.Drawing.Size(71, 16)
        Me.LblDoorNo.TabIndex = 25
        Me.LblDoorNo.Text = "DOOR NO"
        '
        'LblAddress
        '
        Me.LblAddress.AutoSize = True
        Me.LblAddress.BackColor = System.Drawing.Color.Transparent
        Me.LblAddress.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblAddress.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblAddress.ForeColor = System.Drawing.Color.Blue
        Me.LblAddress.Location = New System.Drawing.Point(-1, 202)
        Me.LblAddress.Name = "LblAddress"
        Me.LblAddress.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblAddress.Size = New System.Drawing.Size(74, 16)
        Me.LblAddress.TabIndex = 24
        Me.LblAddress.Text = "ADDRESS"
        '
        'LblName
        '
        Me.LblName.AutoSize = True
        Me.LblName.BackColor = System.Drawing.Color.Transparent
        Me.LblName.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblName.ForeColor = System.Drawing.Color.Blue
        Me.LblName.Location = New System.Drawing.Point(-1, 96)
        Me.LblName.Name = "LblName"
        Me.LblName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblName.Size = New System.Drawing.Size(47, 16)
        Me.LblName.TabIndex = 22
        Me.LblName.Text = "NAME"
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.Aquamarine
        Me.Label15.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label15.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label15.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.Blue
        Me.Label15.Location = New System.Drawing.Point(10, 691)
        Me.Label15.Name = "Label15"
        Me.Label15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label15.Size = New System.Drawing.Size(762, 29)
        Me.Label15.TabIndex = 20
        Me.Label15.Text = "Created by Northwind Software Contact : Cellno 55501 00001, 55501 00002"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Label15.Visible = False
        '
        'LblCo
        '
        Me.LblCo.AutoSize = True
        Me.LblCo.BackColor = System.Drawing.Color.Transparent
        Me.LblCo.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblCo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblCo.ForeColor = System.Drawing.Color.Blue
        Me.LblCo.Location = New System.Drawing.Point(-1, 152)
        Me.LblCo.Name = "LblCo"
        Me.LblCo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblCo.Size = New System.Drawing.Size(31, 16)
        Me.LblCo.TabIndex = 19
        Me.LblCo.Text = "C/O"
        '
        'TxtPurity
        '
        Me.TxtPurity.AcceptsReturn = True
        Me.TxtPurity.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtPurity.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtPurity.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPurity.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtPurity.Location = New System.Drawing.Point(490, 594)
        Me.TxtPurity.MaxLength = 0
        Me.TxtPurity.Name = "TxtPurity"
        Me.TxtPurity.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtPurity.Size = New System.Drawing.Size(92, 22)
        Me.TxtPurity.TabIndex = 45
        '
        'TxtPanNo
        '
        Me.TxtPanNo.AcceptsReturn = True
        Me.TxtPanNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtPanNo.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtPanNo.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPanNo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtPanNo.Location = New System.Drawing.Point(126, 406)
        Me.TxtPanNo.MaxLength = 0
        Me.TxtPanNo.Name = "TxtPanNo"
        Me.TxtPanNo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtPanNo.Size = New System.Drawing.Size(171, 22)
        Me.TxtPanNo.TabIndex = 30
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Location = New System.Drawing.Point(-1, 409)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(98, 16)
        Me.Label6.TabIndex = 106
        Me.Label6.Text = "PAN NUMBER"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Blue
        Me.Label11.Location = New System.Drawing.Point(296, 435)
        Me.Label11.Name = "Label11"
        Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label11.Size = New System.Drawing.Size(58, 16)
        Me.Label11.TabIndex = 200
        Me.Label11.Text = "CST NO"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Blue
        Me.Label13.Location = New System.Drawing.Point(296, 570)
        Me.Label13.Name = "Label13"
        Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label13.Size = New System.Drawing.Size(60, 16)
        Me.Label13.TabIndex = 208
        Me.Label13.Text = "IFSC NO"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.BackColor = System.Drawing.Color.Transparent
        Me.Label18.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.Color.Blue
        Me.Label18.Location = New System.Drawing.Point(296, 383)
        Me.Label18.Name = "Label18"
        Me.Label18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label18.Size = New System.Drawing.Size(64, 16)
        Me.Label18.TabIndex = 216
        Me.Label18.Text = "CON_NO"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Blue
        Me.Label9.Location = New System.Drawing.Point(296, 409)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(53, 16)
        Me.Label9.TabIndex = 196
        Me.Label9.Text = "TIN NO"
        '
        'LblEmail
        '
        Me.LblEmail.AutoSize = True
        Me.LblEmail.BackColor = System.Drawing.Color.Transparent
        Me.LblEmail.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblEmail.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblEmail.ForeColor = System.Drawing.Color.Blue
        Me.LblEmail.Location = New System.Drawing.Point(296, 357)
        Me.LblEmail.Name = "LblEmail"
        Me.LblEmail.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblEmail.Size = New System.Drawing.Size(47, 16)
        Me.LblEmail.TabIndex = 58
        Me.LblEmail.Text = "EMAIL"
        '
        'ChkGroupFilter
        '
        Me.ChkGroupFilter.BackColor = System.Drawing.Color.Transparent
        Me.ChkGroupFilter.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkGroupFilter.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkGroupFilter.ForeColor = System.Drawing.Color.Blue
        Me.ChkGroupFilter.Location = New System.Drawing.Point(488, 169)
        Me.ChkGroupFilter.Name = "ChkGroupFilter"
        Me.ChkGroupFilter.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkGroupFilter.Size = New System.Drawing.Size(105, 33)
        Me.ChkGroupFilter.TabIndex = 17
        Me.ChkGroupFilter.Text = "GROUPFILTER"
        Me.ChkGroupFilter.UseVisualStyleBackColor = False
        '
        'chkBadDebts
        '
        Me.chkBadDebts.BackColor = System.Drawing.Color.Transparent
        Me.chkBadDebts.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkBadDebts.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkBadDebts.ForeColor = System.Drawing.Color.Blue
        Me.chkBadDebts.Location = New System.Drawing.Point(407, 169)
        Me.chkBadDebts.Name = "chkBadDebts"
        Me.chkBadDebts.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkBadDebts.Size = New System.Drawing.Size(84, 33)
        Me.chkBadDebts.TabIndex = 16
        Me.chkBadDebts.Text = "BADDEBTS"
        Me.chkBadDebts.UseVisualStyleBackColor = False
        '
        'ChkDelete
        '
        Me.ChkDelete.BackColor = System.Drawing.Color.Transparent
        Me.ChkDelete.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkDelete.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkDelete.ForeColor = System.Drawing.Color.Blue
        Me.ChkDelete.Location = New System.Drawing.Point(301, 169)
        Me.ChkDelete.Name = "ChkDelete"
        Me.ChkDelete.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkDelete.Size = New System.Drawing.Size(105, 33)
        Me.ChkDelete.TabIndex = 15
        Me.ChkDelete.Text = "WITHDELETED"
        Me.ChkDelete.UseVisualStyleBackColor = False
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.BackColor = System.Drawing.Color.Transparent
        Me.Label32.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label32.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.ForeColor = System.Drawing.Color.Blue
        Me.Label32.Location = New System.Drawing.Point(279, 41)
        Me.Label32.Name = "Label32"
        Me.Label32.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label32.Size = New System.Drawing.Size(57, 16)
        Me.Label32.TabIndex = 224
        Me.Label32.Text = "GROUP"
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.BackColor = System.Drawing.Color.Transparent
        Me.Label35.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label35.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.ForeColor = System.Drawing.Color.Blue
        Me.Label35.Location = New System.Drawing.Point(587, 41)
        Me.Label35.Name = "Label35"
        Me.Label35.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label35.Size = New System.Drawing.Size(101, 16)
        Me.Label35.TabIndex = 239
        Me.Label35.Text = "SEAL SEARCH"
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.BackColor = System.Drawing.Color.Transparent
        Me.Label38.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label38.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.ForeColor = System.Drawing.Color.Blue
        Me.Label38.Location = New System.Drawing.Point(-1, 123)
        Me.Label38.Name = "Label38"
        Me.Label38.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label38.Size = New System.Drawing.Size(89, 20)
        Me.Label38.TabIndex = 317
        Me.Label38.Text = "தமிழ் பெயர்"
        '
        'TxtTamilName
        '
        Me.TxtTamilName.AcceptsReturn = True
        Me.TxtTamilName.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTamilName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtTamilName.Font = New System.Drawing.Font("Arial Unicode MS", 10.0!)
        Me.TxtTamilName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtTamilName.Location = New System.Drawing.Point(126, 121)
        Me.TxtTamilName.MaxLength = 0
        Me.TxtTamilName.Name = "TxtTamilName"
        Me.TxtTamilName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtTamilName.Size = New System.Drawing.Size(358, 25)
        Me.TxtTamilName.TabIndex = 12
        '
        'CmdTamil
        '
        Me.CmdTamil.Font = New System.Drawing.Font("Arial Unicode MS", 9.0!)
        Me.CmdTamil.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.CmdTamil.Image = My.Resources.Resources.GodLostFocusButtonNew
        Me.CmdTamil.Location = New System.Drawing.Point(484, 121)
        Me.CmdTamil.Name = "CmdTamil"
        Me.CmdTamil.Size = New System.Drawing.Size(96, 25)
        Me.CmdTamil.TabIndex = 318
        Me.CmdTamil.Text = "தமிழ் கீபோர்டு"
        Me.CmdTamil.UseVisualStyleBackColor = False
        '
        'TxtAreaOrder
        '
        Me.TxtAreaOrder.AcceptsReturn = True
        Me.TxtAreaOrder.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtAreaOrder.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtAreaOrder.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAreaOrder.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtAreaOrder.Location = New System.Drawing.Point(490, 512)
        Me.TxtAreaOrder.MaxLength = 0
        Me.TxtAreaOrder.Name = "TxtAreaOrder"
        Me.TxtAreaOrder.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtAreaOrder.Size = New System.Drawing.Size(92, 22)
        Me.TxtAreaOrder.TabIndex = 38
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.BackColor = System.Drawing.Color.Transparent
        Me.Label39.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label39.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label39.ForeColor = System.Drawing.Color.Blue
        Me.Label39.Location = New System.Drawing.Point(427, 515)
        Me.Label39.Name = "Label39"
        Me.Label39.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label39.Size = New System.Drawing.Size(57, 16)
        Me.Label39.TabIndex = 320
        Me.Label39.Text = "ORDER"
        '
        'TxtGSTNo
        '
        Me.TxtGSTNo.AcceptsReturn = True
        Me.TxtGSTNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtGSTNo.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtGSTNo.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtGSTNo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtGSTNo.Location = New System.Drawing.Point(361, 458)
        Me.TxtGSTNo.MaxLength = 0
        Me.TxtGSTNo.Name = "TxtGSTNo"
        Me.TxtGSTNo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtGSTNo.Size = New System.Drawing.Size(222, 22)
        Me.TxtGSTNo.TabIndex = 35
        '
        'TxtAdharNo
        '
        Me.TxtAdharNo.AcceptsReturn = True
        Me.TxtAdharNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtAdharNo.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtAdharNo.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAdharNo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtAdharNo.Location = New System.Drawing.Point(127, 458)
        Me.TxtAdharNo.MaxLength = 0
        Me.TxtAdharNo.Name = "TxtAdharNo"
        Me.TxtAdharNo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtAdharNo.Size = New System.Drawing.Size(171, 22)
        Me.TxtAdharNo.TabIndex = 34
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.BackColor = System.Drawing.Color.Transparent
        Me.Label40.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label40.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label40.ForeColor = System.Drawing.Color.Blue
        Me.Label40.Location = New System.Drawing.Point(0, 461)
        Me.Label40.Name = "Label40"
        Me.Label40.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label40.Size = New System.Drawing.Size(88, 16)
        Me.Label40.TabIndex = 323
        Me.Label40.Text = "AADHAR NO"
        '
        'TxtITCPercentage
        '
        Me.TxtITCPercentage.AcceptsReturn = True
        Me.TxtITCPercentage.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtITCPercentage.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtITCPercentage.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtITCPercentage.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtITCPercentage.Location = New System.Drawing.Point(360, 594)
        Me.TxtITCPercentage.MaxLength = 0
        Me.TxtITCPercentage.Name = "TxtITCPercentage"
        Me.TxtITCPercentage.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtITCPercentage.Size = New System.Drawing.Size(71, 22)
        Me.TxtITCPercentage.TabIndex = 44
        '
        'ChkITC
        '
        Me.ChkITC.AutoSize = True
        Me.ChkITC.BackColor = System.Drawing.Color.Transparent
        Me.ChkITC.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkITC.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.ChkITC.ForeColor = System.Drawing.Color.Blue
        Me.ChkITC.Location = New System.Drawing.Point(300, 595)
        Me.ChkITC.Name = "ChkITC"
        Me.ChkITC.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkITC.Size = New System.Drawing.Size(66, 20)
        Me.ChkITC.TabIndex = 43
        Me.ChkITC.Text = "ITC  %"
        Me.ChkITC.UseVisualStyleBackColor = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(431, 597)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(58, 16)
        Me.Label5.TabIndex = 103
        Me.Label5.Text = "PURITY"
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.BackColor = System.Drawing.Color.Transparent
        Me.Label41.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label41.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label41.ForeColor = System.Drawing.Color.Blue
        Me.Label41.Location = New System.Drawing.Point(297, 461)
        Me.Label41.Name = "Label41"
        Me.Label41.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label41.Size = New System.Drawing.Size(59, 16)
        Me.Label41.TabIndex = 325
        Me.Label41.Text = "GST NO"
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.BackColor = System.Drawing.Color.Transparent
        Me.Label34.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label34.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.ForeColor = System.Drawing.Color.Blue
        Me.Label34.Location = New System.Drawing.Point(296, 304)
        Me.Label34.Name = "Label34"
        Me.Label34.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label34.Size = New System.Drawing.Size(53, 16)
        Me.Label34.TabIndex = 237
        Me.Label34.Text = "STATE"
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.GroupBox3.Controls.Add(Me.ChkAllParty)
        Me.GroupBox3.Controls.Add(Me.Button1)
        Me.GroupBox3.Controls.Add(Me.ChkWOActive)
        Me.GroupBox3.Controls.Add(Me.MsfBankDetails)
        Me.GroupBox3.Controls.Add(Me.Label42)
        Me.GroupBox3.Font = New System.Drawing.Font("Arial", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.ForeColor = System.Drawing.Color.Black
        Me.GroupBox3.Location = New System.Drawing.Point(589, 286)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(411, 356)
        Me.GroupBox3.TabIndex = 326
        Me.GroupBox3.TabStop = False
        '
        'ChkAllParty
        '
        Me.ChkAllParty.BackColor = System.Drawing.Color.Transparent
        Me.ChkAllParty.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkAllParty.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkAllParty.ForeColor = System.Drawing.Color.Blue
        Me.ChkAllParty.Location = New System.Drawing.Point(234, 10)
        Me.ChkAllParty.Name = "ChkAllParty"
        Me.ChkAllParty.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkAllParty.Size = New System.Drawing.Size(73, 33)
        Me.ChkAllParty.TabIndex = 352
        Me.ChkAllParty.Text = "ALL Party"
        Me.ChkAllParty.UseVisualStyleBackColor = False
        '
        'Button1
        '
        Me.Button1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.Button1.AutoEllipsis = True
        Me.Button1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Button1.BackColor = System.Drawing.Color.Transparent
        Me.Button1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button1.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.Button1.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.ForeColor = System.Drawing.Color.Blue
        Me.Button1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Me.Button1.Location = New System.Drawing.Point(317, 12)
        Me.Button1.Name = "Button1"
        Me.Button1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button1.Size = New System.Drawing.Size(82, 28)
        Me.Button1.TabIndex = 351
        Me.Button1.Text = "VIEW"
        Me.Button1.UseVisualStyleBackColor = False
        '
        'ChkWOActive
        '
        Me.ChkWOActive.BackColor = System.Drawing.Color.Transparent
        Me.ChkWOActive.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkWOActive.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkWOActive.ForeColor = System.Drawing.Color.Blue
        Me.ChkWOActive.Location = New System.Drawing.Point(119, 10)
        Me.ChkWOActive.Name = "ChkWOActive"
        Me.ChkWOActive.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkWOActive.Size = New System.Drawing.Size(105, 33)
        Me.ChkWOActive.TabIndex = 350
        Me.ChkWOActive.Text = "With Out Active"
        Me.ChkWOActive.UseVisualStyleBackColor = False
        '
        'MsfBankDetails
        '
        Me.MsfBankDetails.BackColor = System.Drawing.Color.White
        Me.MsfBankDetails.ColumnInfo = "11,0,0,0,0,90,Columns:"
        Me.MsfBankDetails.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.MsfBankDetails.Font = New System.Drawing.Font("Times New Roman", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MsfBankDetails.Location = New System.Drawing.Point(6, 46)
        Me.MsfBankDetails.Name = "MsfBankDetails"
        Me.MsfBankDetails.Rows.DefaultSize = 18
        Me.MsfBankDetails.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Cell
        Me.MsfBankDetails.Size = New System.Drawing.Size(392, 300)
        Me.MsfBankDetails.StyleInfo = resources.GetString("MsfBankDetails.StyleInfo")
        Me.MsfBankDetails.TabIndex = 349
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.BackColor = System.Drawing.Color.Transparent
        Me.Label42.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label42.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label42.ForeColor = System.Drawing.Color.Blue
        Me.Label42.Location = New System.Drawing.Point(6, 18)
        Me.Label42.Name = "Label42"
        Me.Label42.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label42.Size = New System.Drawing.Size(103, 16)
        Me.Label42.TabIndex = 240
        Me.Label42.Text = "BANK DETAILS"
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.GroupBox2.Controls.Add(Me.DtpLicDate6)
        Me.GroupBox2.Controls.Add(Me.DtpLicDate5)
        Me.GroupBox2.Controls.Add(Me.DtpLicDate4)
        Me.GroupBox2.Controls.Add(Me.DtpLicDate3)
        Me.GroupBox2.Controls.Add(Me.DtpLicDate2)
        Me.GroupBox2.Controls.Add(Me.DtpLicDate1)
        Me.GroupBox2.Controls.Add(Me.TxtLicenseNo5)
        Me.GroupBox2.Controls.Add(Me.TxtLicenseNo6)
        Me.GroupBox2.Controls.Add(Me.Label31)
        Me.GroupBox2.Controls.Add(Me.Label30)
        Me.GroupBox2.Controls.Add(Me.TxtLicenseNo4)
        Me.GroupBox2.Controls.Add(Me.Label29)
        Me.GroupBox2.Controls.Add(Me.TxtLicenseNo3)
        Me.GroupBox2.Controls.Add(Me.Label28)
        Me.GroupBox2.Controls.Add(Me.TxtLicenseNo2)
        Me.GroupBox2.Controls.Add(Me.Label27)
        Me.GroupBox2.Controls.Add(Me.TxtLicenseNo1)
        Me.GroupBox2.Controls.Add(Me.Label26)
        Me.GroupBox2.Controls.Add(Me.TxtLicenseName2)
        Me.GroupBox2.Controls.Add(Me.Label25)
        Me.GroupBox2.Controls.Add(Me.TxtLicenseName1)
        Me.GroupBox2.Controls.Add(Me.Label24)
        Me.GroupBox2.Controls.Add(Me.TxtTnGstNo)
        Me.GroupBox2.Controls.Add(Me.Label23)
        Me.GroupBox2.Controls.Add(Me.CboLocal)
        Me.GroupBox2.Controls.Add(Me.Label22)
        Me.GroupBox2.Controls.Add(Me.Label21)
        Me.GroupBox2.Font = New System.Drawing.Font("Arial", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.ForeColor = System.Drawing.Color.Black
        Me.GroupBox2.Location = New System.Drawing.Point(584, 280)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(372, 375)
        Me.GroupBox2.TabIndex = 223
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Visible = False
        '
        'DtpLicDate6
        '
        Me.DtpLicDate6.CustomFormat = "dd/MMM/yyyy"
        Me.DtpLicDate6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpLicDate6.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpLicDate6.Location = New System.Drawing.Point(258, 301)
        Me.DtpLicDate6.Name = "DtpLicDate6"
        Me.DtpLicDate6.Size = New System.Drawing.Size(103, 22)
        Me.DtpLicDate6.TabIndex = 68
        '
        'DtpLicDate5
        '
        Me.DtpLicDate5.CustomFormat = "dd/MMM/yyyy"
        Me.DtpLicDate5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpLicDate5.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpLicDate5.Location = New System.Drawing.Point(258, 265)
        Me.DtpLicDate5.Name = "DtpLicDate5"
        Me.DtpLicDate5.Size = New System.Drawing.Size(103, 22)
        Me.DtpLicDate5.TabIndex = 66
        '
        'DtpLicDate4
        '
        Me.DtpLicDate4.CustomFormat = "dd/MMM/yyyy"
        Me.DtpLicDate4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpLicDate4.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpLicDate4.Location = New System.Drawing.Point(258, 229)
        Me.DtpLicDate4.Name = "DtpLicDate4"
        Me.DtpLicDate4.Size = New System.Drawing.Size(103, 22)
        Me.DtpLicDate4.TabIndex = 64
        '
        'DtpLicDate3
        '
        Me.DtpLicDate3.CustomFormat = "dd/MMM/yyyy"
        Me.DtpLicDate3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpLicDate3.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpLicDate3.Location = New System.Drawing.Point(258, 193)
        Me.DtpLicDate3.Name = "DtpLicDate3"
        Me.DtpLicDate3.Size = New System.Drawing.Size(103, 22)
        Me.DtpLicDate3.TabIndex = 62
        '
        'DtpLicDate2
        '
        Me.DtpLicDate2.CustomFormat = "dd/MMM/yyyy"
        Me.DtpLicDate2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpLicDate2.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpLicDate2.Location = New System.Drawing.Point(258, 157)
        Me.DtpLicDate2.Name = "DtpLicDate2"
        Me.DtpLicDate2.Size = New System.Drawing.Size(103, 22)
        Me.DtpLicDate2.TabIndex = 60
        '
        'DtpLicDate1
        '
        Me.DtpLicDate1.CustomFormat = "dd/MMM/yyyy"
        Me.DtpLicDate1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpLicDate1.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpLicDate1.Location = New System.Drawing.Point(258, 121)
        Me.DtpLicDate1.Name = "DtpLicDate1"
        Me.DtpLicDate1.Size = New System.Drawing.Size(103, 22)
        Me.DtpLicDate1.TabIndex = 58
        '
        'TxtLicenseNo5
        '
        Me.TxtLicenseNo5.AcceptsReturn = True
        Me.TxtLicenseNo5.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtLicenseNo5.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtLicenseNo5.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtLicenseNo5.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtLicenseNo5.Location = New System.Drawing.Point(131, 265)
        Me.TxtLicenseNo5.MaxLength = 0
        Me.TxtLicenseNo5.Name = "TxtLicenseNo5"
        Me.TxtLicenseNo5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtLicenseNo5.Size = New System.Drawing.Size(126, 22)
        Me.TxtLicenseNo5.TabIndex = 65
        '
        'TxtLicenseNo6
        '
        Me.TxtLicenseNo6.AcceptsReturn = True
        Me.TxtLicenseNo6.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtLicenseNo6.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtLicenseNo6.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtLicenseNo6.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtLicenseNo6.Location = New System.Drawing.Point(131, 301)
        Me.TxtLicenseNo6.MaxLength = 0
        Me.TxtLicenseNo6.Name = "TxtLicenseNo6"
        Me.TxtLicenseNo6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtLicenseNo6.Size = New System.Drawing.Size(126, 22)
        Me.TxtLicenseNo6.TabIndex = 67
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.BackColor = System.Drawing.Color.Transparent
        Me.Label31.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label31.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.ForeColor = System.Drawing.Color.Blue
        Me.Label31.Location = New System.Drawing.Point(4, 304)
        Me.Label31.Name = "Label31"
        Me.Label31.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label31.Size = New System.Drawing.Size(94, 16)
        Me.Label31.TabIndex = 224
        Me.Label31.Text = "LICENSE NO6"
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.BackColor = System.Drawing.Color.Transparent
        Me.Label30.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label30.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.ForeColor = System.Drawing.Color.Blue
        Me.Label30.Location = New System.Drawing.Point(4, 268)
        Me.Label30.Name = "Label30"
        Me.Label30.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label30.Size = New System.Drawing.Size(94, 16)
        Me.Label30.TabIndex = 222
        Me.Label30.Text = "LICENSE NO5"
        '
        'TxtLicenseNo4
        '
        Me.TxtLicenseNo4.AcceptsReturn = True
        Me.TxtLicenseNo4.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtLicenseNo4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtLicenseNo4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtLicenseNo4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtLicenseNo4.Location = New System.Drawing.Point(131, 229)
        Me.TxtLicenseNo4.MaxLength = 0
        Me.TxtLicenseNo4.Name = "TxtLicenseNo4"
        Me.TxtLicenseNo4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtLicenseNo4.Size = New System.Drawing.Size(126, 22)
        Me.TxtLicenseNo4.TabIndex = 63
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.BackColor = System.Drawing.Color.Transparent
        Me.Label29.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label29.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.ForeColor = System.Drawing.Color.Blue
        Me.Label29.Location = New System.Drawing.Point(4, 232)
        Me.Label29.Name = "Label29"
        Me.Label29.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label29.Size = New System.Drawing.Size(94, 16)
        Me.Label29.TabIndex = 220
        Me.Label29.Text = "LICENSE NO4"
        '
        'TxtLicenseNo3
        '
        Me.TxtLicenseNo3.AcceptsReturn = True
        Me.TxtLicenseNo3.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtLicenseNo3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtLicenseNo3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtLicenseNo3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtLicenseNo3.Location = New System.Drawing.Point(131, 193)
        Me.TxtLicenseNo3.MaxLength = 0
        Me.TxtLicenseNo3.Name = "TxtLicenseNo3"
        Me.TxtLicenseNo3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtLicenseNo3.Size = New System.Drawing.Size(126, 22)
        Me.TxtLicenseNo3.TabIndex = 61
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.BackColor = System.Drawing.Color.Transparent
        Me.Label28.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label28.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.ForeColor = System.Drawing.Color.Blue
        Me.Label28.Location = New System.Drawing.Point(4, 196)
        Me.Label28.Name = "Label28"
        Me.Label28.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label28.Size = New System.Drawing.Size(94, 16)
        Me.Label28.TabIndex = 218
        Me.Label28.Text = "LICENSE NO3"
        '
        'TxtLicenseNo2
        '
        Me.TxtLicenseNo2.AcceptsReturn = True
        Me.TxtLicenseNo2.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtLicenseNo2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtLicenseNo2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtLicenseNo2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtLicenseNo2.Location = New System.Drawing.Point(131, 157)
        Me.TxtLicenseNo2.MaxLength = 0
        Me.TxtLicenseNo2.Name = "TxtLicenseNo2"
        Me.TxtLicenseNo2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtLicenseNo2.Size = New System.Drawing.Size(126, 22)
        Me.TxtLicenseNo2.TabIndex = 59
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.BackColor = System.Drawing.Color.Transparent
        Me.Label27.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label27.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.ForeColor = System.Drawing.Color.Blue
        Me.Label27.Location = New System.Drawing.Point(4, 160)
        Me.Label27.Name = "Label27"
        Me.Label27.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label27.Size = New System.Drawing.Size(94, 16)
        Me.Label27.TabIndex = 216
        Me.Label27.Text = "LICENSE NO2"
        '
        'TxtLicenseNo1
        '
        Me.TxtLicenseNo1.AcceptsReturn = True
        Me.TxtLicenseNo1.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtLicenseNo1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtLicenseNo1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtLicenseNo1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtLicenseNo1.Location = New System.Drawing.Point(131, 121)
        Me.TxtLicenseNo1.MaxLength = 0
        Me.TxtLicenseNo1.Name = "TxtLicenseNo1"
        Me.TxtLicenseNo1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtLicenseNo1.Size = New System.Drawing.Size(126, 22)
        Me.TxtLicenseNo1.TabIndex = 57
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.BackColor = System.Drawing.Color.Transparent
        Me.Label26.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label26.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.ForeColor = System.Drawing.Color.Blue
        Me.Label26.Location = New System.Drawing.Point(4, 124)
        Me.Label26.Name = "Label26"
        Me.Label26.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label26.Size = New System.Drawing.Size(94, 16)
        Me.Label26.TabIndex = 214
        Me.Label26.Text = "LICENSE NO1"
        '
        'TxtLicenseName2
        '
        Me.TxtLicenseName2.AcceptsReturn = True
        Me.TxtLicenseName2.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtLicenseName2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtLicenseName2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtLicenseName2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtLicenseName2.Location = New System.Drawing.Point(131, 85)
        Me.TxtLicenseName2.MaxLength = 0
        Me.TxtLicenseName2.Name = "TxtLicenseName2"
        Me.TxtLicenseName2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtLicenseName2.Size = New System.Drawing.Size(231, 22)
        Me.TxtLicenseName2.TabIndex = 56
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.BackColor = System.Drawing.Color.Transparent
        Me.Label25.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label25.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.ForeColor = System.Drawing.Color.Blue
        Me.Label25.Location = New System.Drawing.Point(4, 88)
        Me.Label25.Name = "Label25"
        Me.Label25.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label25.Size = New System.Drawing.Size(113, 16)
        Me.Label25.TabIndex = 212
        Me.Label25.Text = "LICENSE NAME2"
        '
        'TxtLicenseName1
        '
        Me.TxtLicenseName1.AcceptsReturn = True
        Me.TxtLicenseName1.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtLicenseName1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtLicenseName1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtLicenseName1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtLicenseName1.Location = New System.Drawing.Point(131, 49)
        Me.TxtLicenseName1.MaxLength = 0
        Me.TxtLicenseName1.Name = "TxtLicenseName1"
        Me.TxtLicenseName1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtLicenseName1.Size = New System.Drawing.Size(231, 22)
        Me.TxtLicenseName1.TabIndex = 55
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.BackColor = System.Drawing.Color.Transparent
        Me.Label24.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.ForeColor = System.Drawing.Color.Blue
        Me.Label24.Location = New System.Drawing.Point(4, 52)
        Me.Label24.Name = "Label24"
        Me.Label24.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label24.Size = New System.Drawing.Size(113, 16)
        Me.Label24.TabIndex = 210
        Me.Label24.Text = "LICENSE NAME1"
        '
        'TxtTnGstNo
        '
        Me.TxtTnGstNo.AcceptsReturn = True
        Me.TxtTnGstNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTnGstNo.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtTnGstNo.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTnGstNo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtTnGstNo.Location = New System.Drawing.Point(131, 13)
        Me.TxtTnGstNo.MaxLength = 0
        Me.TxtTnGstNo.Name = "TxtTnGstNo"
        Me.TxtTnGstNo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtTnGstNo.Size = New System.Drawing.Size(231, 22)
        Me.TxtTnGstNo.TabIndex = 54
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.BackColor = System.Drawing.Color.Transparent
        Me.Label23.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.ForeColor = System.Drawing.Color.Blue
        Me.Label23.Location = New System.Drawing.Point(4, 16)
        Me.Label23.Name = "Label23"
        Me.Label23.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label23.Size = New System.Drawing.Size(75, 16)
        Me.Label23.TabIndex = 208
        Me.Label23.Text = "TNGSTNO"
        '
        'CboLocal
        '
        Me.CboLocal.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboLocal.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboLocal.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboLocal.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CboLocal.Location = New System.Drawing.Point(131, 337)
        Me.CboLocal.Name = "CboLocal"
        Me.CboLocal.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboLocal.Size = New System.Drawing.Size(231, 24)
        Me.CboLocal.TabIndex = 69
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.BackColor = System.Drawing.Color.Transparent
        Me.Label22.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.ForeColor = System.Drawing.Color.Blue
        Me.Label22.Location = New System.Drawing.Point(4, 340)
        Me.Label22.Name = "Label22"
        Me.Label22.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label22.Size = New System.Drawing.Size(131, 16)
        Me.Label22.TabIndex = 206
        Me.Label22.Text = "LOCAL/OUT STATE"
        '
        'Label21
        '
        Me.Label21.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.Label21.BackColor = System.Drawing.Color.Transparent
        Me.Label21.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label21.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.Color.Black
        Me.Label21.Location = New System.Drawing.Point(110, 25)
        Me.Label21.Name = "Label21"
        Me.Label21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label21.Size = New System.Drawing.Size(240, 0)
        Me.Label21.TabIndex = 98
        Me.Label21.Text = "Press Escape to Save"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GBPersonal
        '
        Me.GBPersonal.BackColor = System.Drawing.Color.Transparent
        Me.GBPersonal.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.GBPersonal.Controls.Add(Me.Label3)
        Me.GBPersonal.Controls.Add(Me.cbomember)
        Me.GBPersonal.Controls.Add(Me.lblMember)
        Me.GBPersonal.Controls.Add(Me.ChildBirth)
        Me.GBPersonal.Controls.Add(Me.CboOccupation)
        Me.GBPersonal.Controls.Add(Me.CboBloodGroup)
        Me.GBPersonal.Controls.Add(Me.LblBloodGroup)
        Me.GBPersonal.Controls.Add(Me.LblOccupation)
        Me.GBPersonal.Controls.Add(Me.DtpChildDob)
        Me.GBPersonal.Controls.Add(Me.DtpWeddingDate)
        Me.GBPersonal.Controls.Add(Me.Label2)
        Me.GBPersonal.Controls.Add(Me.Label1)
        Me.GBPersonal.Controls.Add(Me.TxtChildName)
        Me.GBPersonal.Controls.Add(Me.LblChildName)
        Me.GBPersonal.Controls.Add(Me.LblChildBirthDate)
        Me.GBPersonal.Controls.Add(Me.LblWeddingDate)
        Me.GBPersonal.Font = New System.Drawing.Font("Arial", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GBPersonal.ForeColor = System.Drawing.Color.Black
        Me.GBPersonal.Location = New System.Drawing.Point(588, 207)
        Me.GBPersonal.Name = "GBPersonal"
        Me.GBPersonal.Size = New System.Drawing.Size(332, 432)
        Me.GBPersonal.TabIndex = 97
        Me.GBPersonal.TabStop = False
        Me.GBPersonal.Text = "******************  Personal Details  ****************** ***********************************************************"
        Me.GBPersonal.Visible = False
        '
        'cbomember
        '
        Me.cbomember.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cbomember.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbomember.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbomember.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cbomember.Location = New System.Drawing.Point(111, 44)
        Me.cbomember.Name = "cbomember"
        Me.cbomember.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cbomember.Size = New System.Drawing.Size(202, 24)
        Me.cbomember.TabIndex = 96
        '
        'lblMember
        '
        Me.lblMember.AutoSize = True
        Me.lblMember.BackColor = System.Drawing.Color.Transparent
        Me.lblMember.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMember.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMember.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMember.Location = New System.Drawing.Point(14, 47)
        Me.lblMember.Name = "lblMember"
        Me.lblMember.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMember.Size = New System.Drawing.Size(60, 16)
        Me.lblMember.TabIndex = 97
        Me.lblMember.Text = "Member"
        '
        'ChildBirth
        '
        Me.ChildBirth.AllowColumnReorder = True
        Me.ChildBirth.AllowDrop = True
        Me.ChildBirth.AutoArrange = False
        Me.ChildBirth.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ChildBirth.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChildBirth.ForeColor = System.Drawing.Color.Black
        Me.ChildBirth.FullRowSelect = True
        Me.ChildBirth.GridLines = True
        Me.ChildBirth.LabelEdit = True
        Me.ChildBirth.Location = New System.Drawing.Point(11, 240)
        Me.ChildBirth.MultiSelect = False
        Me.ChildBirth.Name = "ChildBirth"
        Me.ChildBirth.Size = New System.Drawing.Size(301, 95)
        Me.ChildBirth.TabIndex = 95
        Me.ChildBirth.UseCompatibleStateImageBehavior = False
        Me.ChildBirth.View = System.Windows.Forms.View.Details
        '
        'CboOccupation
        '
        Me.CboOccupation.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboOccupation.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboOccupation.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboOccupation.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CboOccupation.Location = New System.Drawing.Point(111, 172)
        Me.CboOccupation.Name = "CboOccupation"
        Me.CboOccupation.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboOccupation.Size = New System.Drawing.Size(202, 24)
        Me.CboOccupation.TabIndex = 90
        '
        'CboBloodGroup
        '
        Me.CboBloodGroup.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboBloodGroup.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboBloodGroup.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboBloodGroup.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CboBloodGroup.Location = New System.Drawing.Point(111, 139)
        Me.CboBloodGroup.Name = "CboBloodGroup"
        Me.CboBloodGroup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboBloodGroup.Size = New System.Drawing.Size(202, 24)
        Me.CboBloodGroup.TabIndex = 89
        '
        'LblBloodGroup
        '
        Me.LblBloodGroup.AutoSize = True
        Me.LblBloodGroup.BackColor = System.Drawing.Color.Transparent
        Me.LblBloodGroup.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblBloodGroup.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblBloodGroup.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LblBloodGroup.Location = New System.Drawing.Point(9, 141)
        Me.LblBloodGroup.Name = "LblBloodGroup"
        Me.LblBloodGroup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblBloodGroup.Size = New System.Drawing.Size(84, 16)
        Me.LblBloodGroup.TabIndex = 94
        Me.LblBloodGroup.Text = "BloodGroup"
        '
        'LblOccupation
        '
        Me.LblOccupation.AutoSize = True
        Me.LblOccupation.BackColor = System.Drawing.Color.Transparent
        Me.LblOccupation.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblOccupation.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblOccupation.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LblOccupation.Location = New System.Drawing.Point(9, 174)
        Me.LblOccupation.Name = "LblOccupation"
        Me.LblOccupation.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblOccupation.Size = New System.Drawing.Size(80, 16)
        Me.LblOccupation.TabIndex = 91
        Me.LblOccupation.Text = "Occupation"
        '
        'DtpChildDob
        '
        Me.DtpChildDob.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.DtpChildDob.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpChildDob.Location = New System.Drawing.Point(111, 108)
        Me.DtpChildDob.Mask = "##-##-####"
        Me.DtpChildDob.Name = "DtpChildDob"
        Me.DtpChildDob.Size = New System.Drawing.Size(85, 22)
        Me.DtpChildDob.TabIndex = 28
        Me.DtpChildDob.ValidatingType = GetType(Date)
        '
        'DtpWeddingDate
        '
        Me.DtpWeddingDate.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.DtpWeddingDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpWeddingDate.Location = New System.Drawing.Point(110, 205)
        Me.DtpWeddingDate.Mask = "##-##-####"
        Me.DtpWeddingDate.Name = "DtpWeddingDate"
        Me.DtpWeddingDate.Size = New System.Drawing.Size(85, 22)
        Me.DtpWeddingDate.TabIndex = 24
        Me.DtpWeddingDate.ValidatingType = GetType(Date)
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(223, 110)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(88, 16)
        Me.Label2.TabIndex = 80
        Me.Label2.Text = "DD/MM/YYYY"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(223, 208)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(88, 16)
        Me.Label1.TabIndex = 79
        Me.Label1.Text = "DD/MM/YYYY"
        '
        'TxtChildName
        '
        Me.TxtChildName.AcceptsReturn = True
        Me.TxtChildName.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtChildName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtChildName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtChildName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtChildName.Location = New System.Drawing.Point(111, 77)
        Me.TxtChildName.MaxLength = 0
        Me.TxtChildName.Name = "TxtChildName"
        Me.TxtChildName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtChildName.Size = New System.Drawing.Size(200, 22)
        Me.TxtChildName.TabIndex = 27
        '
        'LblChildName
        '
        Me.LblChildName.AutoSize = True
        Me.LblChildName.BackColor = System.Drawing.Color.Transparent
        Me.LblChildName.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblChildName.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblChildName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LblChildName.Location = New System.Drawing.Point(8, 79)
        Me.LblChildName.Name = "LblChildName"
        Me.LblChildName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblChildName.Size = New System.Drawing.Size(101, 16)
        Me.LblChildName.TabIndex = 65
        Me.LblChildName.Text = "Member Name"
        '
        'LblChildBirthDate
        '
        Me.LblChildBirthDate.AutoSize = True
        Me.LblChildBirthDate.BackColor = System.Drawing.Color.Transparent
        Me.LblChildBirthDate.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblChildBirthDate.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblChildBirthDate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LblChildBirthDate.Location = New System.Drawing.Point(8, 110)
        Me.LblChildBirthDate.Name = "LblChildBirthDate"
        Me.LblChildBirthDate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblChildBirthDate.Size = New System.Drawing.Size(92, 16)
        Me.LblChildBirthDate.TabIndex = 64
        Me.LblChildBirthDate.Text = "Member DOB"
        '
        'LblWeddingDate
        '
        Me.LblWeddingDate.AutoSize = True
        Me.LblWeddingDate.BackColor = System.Drawing.Color.Transparent
        Me.LblWeddingDate.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblWeddingDate.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblWeddingDate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LblWeddingDate.Location = New System.Drawing.Point(8, 208)
        Me.LblWeddingDate.Name = "LblWeddingDate"
        Me.LblWeddingDate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblWeddingDate.Size = New System.Drawing.Size(98, 16)
        Me.LblWeddingDate.TabIndex = 63
        Me.LblWeddingDate.Text = "Wedding Date"
        '
        'FrmAcMaster
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources._30
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1020, 685)
        Me.Controls.Add(Me.fraCustomer)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "FrmAcMaster"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ACCOUNT HEAD MASTER"
        Me.fraCustomer.ResumeLayout(False)
        Me.fraCustomer.PerformLayout()
        Me.FrameYear.ResumeLayout(False)
        Me.CusFrame.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.MsfBankDetails, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GBPersonal.ResumeLayout(False)
        Me.GBPersonal.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
