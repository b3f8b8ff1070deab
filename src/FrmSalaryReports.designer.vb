Partial Class FrmSalaryReports
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmSalaryReports))
        Me.TxtBlue = New System.Windows.Forms.TextBox()
        Me.TxtRed8U = New System.Windows.Forms.TextBox()
        Me.TxtRed8 = New System.Windows.Forms.TextBox()
        Me.TxtAmount2 = New System.Windows.Forms.TextBox()
        Me.TxtAmount1 = New System.Windows.Forms.TextBox()
        Me.TxtAmount = New System.Windows.Forms.TextBox()
        Me.DtpTmpDate = New System.Windows.Forms.DateTimePicker()
        Me.CmdSalarySlip = New System.Windows.Forms.Button()
        Me.MsfReport1 = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.cmdBank = New System.Windows.Forms.Button()
        Me.LblHelp = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.CboDepartment = New System.Windows.Forms.ComboBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.MsfReport = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.CmdExit = New System.Windows.Forms.Button()
        Me.CboBranch = New System.Windows.Forms.ComboBox()
        Me.CmdView = New System.Windows.Forms.Button()
        Me.CmdPerfomance = New System.Windows.Forms.Button()
        Me.cmdSummary = New System.Windows.Forms.Button()
        Me.CmdESIPF = New System.Windows.Forms.Button()
        Me.TxtName = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TxtBasic = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TxtHRA = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TxtDA = New System.Windows.Forms.TextBox()
        Me.SKPrintDialog = New System.Windows.Forms.PrintDialog()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.DtpToDate = New System.Windows.Forms.DateTimePicker()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.TxtPictPath = New System.Windows.Forms.TextBox()
        Me.CmdAdd = New System.Windows.Forms.Button()
        Me.cmdPwdClear = New System.Windows.Forms.Button()
        Me.CmdBack = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.SKTimer = New System.Windows.Forms.Timer(Me.components)
        Me.SKOpenFileDialog = New System.Windows.Forms.OpenFileDialog()
        Me.SKSaveFileDialog = New System.Windows.Forms.SaveFileDialog()
        Me.SKPrint = New System.Drawing.Printing.PrintDocument() : PrintInPlace(Me.SKPrint)
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.DtpFrDate = New System.Windows.Forms.DateTimePicker()
        Me.cboProject = New System.Windows.Forms.ComboBox()
        Me.CboCashCounter = New System.Windows.Forms.ComboBox()
        Me.cboStaff = New System.Windows.Forms.ComboBox()
        Me.cboPost = New System.Windows.Forms.ComboBox()
        Me.TxtOper_Pass = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Msf = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.DtpTranDate = New System.Windows.Forms.DateTimePicker()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmdBataList = New System.Windows.Forms.Button()
        Me.MsfBata = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.MsfBetaAbstruct = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.comboPaperSource = New System.Windows.Forms.ComboBox()
        Me.comboPrintResolution = New System.Windows.Forms.ComboBox()
        Me.comboPaperSize = New System.Windows.Forms.ComboBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.cmdPrintSettings = New System.Windows.Forms.Button()
        Me.ChkBlackPrint = New System.Windows.Forms.CheckBox()
        Me.TxtLeft = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.TxtTop = New System.Windows.Forms.TextBox()
        Me.cmdReport = New System.Windows.Forms.Button()
        Me.PhotoPictureJewels = New SKPictureBox()
        CType(Me.MsfReport1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MsfReport, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox4.SuspendLayout()
        CType(Me.Msf, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MsfBata, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MsfBetaAbstruct, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PhotoPictureJewels, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TxtBlue
        '
        Me.TxtBlue.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtBlue.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtBlue.Font = New System.Drawing.Font("Lucida Console", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtBlue.ForeColor = System.Drawing.Color.Blue
        Me.TxtBlue.Location = New System.Drawing.Point(466, 378)
        Me.TxtBlue.Name = "TxtBlue"
        Me.TxtBlue.Size = New System.Drawing.Size(125, 18)
        Me.TxtBlue.TabIndex = 417
        Me.TxtBlue.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtBlue.Visible = False
        '
        'TxtRed8U
        '
        Me.TxtRed8U.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtRed8U.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtRed8U.Font = New System.Drawing.Font("Lucida Console", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtRed8U.ForeColor = System.Drawing.Color.Red
        Me.TxtRed8U.Location = New System.Drawing.Point(458, 370)
        Me.TxtRed8U.Name = "TxtRed8U"
        Me.TxtRed8U.Size = New System.Drawing.Size(125, 18)
        Me.TxtRed8U.TabIndex = 416
        Me.TxtRed8U.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtRed8U.Visible = False
        '
        'TxtRed8
        '
        Me.TxtRed8.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtRed8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtRed8.Font = New System.Drawing.Font("Lucida Console", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtRed8.ForeColor = System.Drawing.Color.Red
        Me.TxtRed8.Location = New System.Drawing.Point(450, 362)
        Me.TxtRed8.Name = "TxtRed8"
        Me.TxtRed8.Size = New System.Drawing.Size(125, 18)
        Me.TxtRed8.TabIndex = 415
        Me.TxtRed8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtRed8.Visible = False
        '
        'TxtAmount2
        '
        Me.TxtAmount2.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtAmount2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtAmount2.Font = New System.Drawing.Font("Lucida Console", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAmount2.Location = New System.Drawing.Point(442, 354)
        Me.TxtAmount2.Name = "TxtAmount2"
        Me.TxtAmount2.Size = New System.Drawing.Size(125, 19)
        Me.TxtAmount2.TabIndex = 414
        Me.TxtAmount2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtAmount2.Visible = False
        '
        'TxtAmount1
        '
        Me.TxtAmount1.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtAmount1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtAmount1.Font = New System.Drawing.Font("Lucida Console", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAmount1.Location = New System.Drawing.Point(442, 353)
        Me.TxtAmount1.Name = "TxtAmount1"
        Me.TxtAmount1.Size = New System.Drawing.Size(125, 20)
        Me.TxtAmount1.TabIndex = 413
        Me.TxtAmount1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtAmount1.Visible = False
        '
        'TxtAmount
        '
        Me.TxtAmount.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtAmount.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtAmount.Font = New System.Drawing.Font("Lucida Console", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAmount.Location = New System.Drawing.Point(442, 354)
        Me.TxtAmount.Name = "TxtAmount"
        Me.TxtAmount.Size = New System.Drawing.Size(125, 18)
        Me.TxtAmount.TabIndex = 412
        Me.TxtAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtAmount.Visible = False
        '
        'DtpTmpDate
        '
        Me.DtpTmpDate.CalendarMonthBackground = System.Drawing.Color.LightCyan
        Me.DtpTmpDate.CalendarTitleForeColor = System.Drawing.Color.LightCyan
        Me.DtpTmpDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpTmpDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpTmpDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpTmpDate.Location = New System.Drawing.Point(434, 350)
        Me.DtpTmpDate.Name = "DtpTmpDate"
        Me.DtpTmpDate.Size = New System.Drawing.Size(140, 26)
        Me.DtpTmpDate.TabIndex = 411
        Me.DtpTmpDate.Visible = False
        '
        'CmdSalarySlip
        '
        Me.CmdSalarySlip.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdSalarySlip.AutoEllipsis = True
        Me.CmdSalarySlip.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdSalarySlip.BackColor = System.Drawing.Color.Transparent
        Me.CmdSalarySlip.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdSalarySlip.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdSalarySlip.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdSalarySlip.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdSalarySlip.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdSalarySlip.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdSalarySlip.ForeColor = System.Drawing.Color.Blue
        Me.CmdSalarySlip.Image = CType(resources.GetObject("CmdSalarySlip.Image"), System.Drawing.Image)
        Me.CmdSalarySlip.Location = New System.Drawing.Point(483, 123)
        Me.CmdSalarySlip.Name = "CmdSalarySlip"
        Me.CmdSalarySlip.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdSalarySlip.Size = New System.Drawing.Size(86, 28)
        Me.CmdSalarySlip.TabIndex = 410
        Me.CmdSalarySlip.Text = "SALARY SLIP"
        Me.CmdSalarySlip.UseVisualStyleBackColor = False
        '
        'MsfReport1
        '
        Me.MsfReport1.AllowEditing = False
        Me.MsfReport1.AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.Both
        Me.MsfReport1.BackColor = System.Drawing.Color.White
        Me.MsfReport1.ColumnInfo = "7,1,0,0,0,95,Columns:"
        Me.MsfReport1.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.MsfReport1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MsfReport1.Location = New System.Drawing.Point(13, 159)
        Me.MsfReport1.Name = "MsfReport1"
        Me.MsfReport1.Rows.DefaultSize = 19
        Me.MsfReport1.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Cell
        Me.MsfReport1.Size = New System.Drawing.Size(982, 474)
        Me.MsfReport1.StyleInfo = resources.GetString("MsfReport1.StyleInfo")
        Me.MsfReport1.TabIndex = 409
        Me.MsfReport1.Visible = False
        '
        'cmdBank
        '
        Me.cmdBank.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdBank.AutoEllipsis = True
        Me.cmdBank.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdBank.BackColor = System.Drawing.Color.Transparent
        Me.cmdBank.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdBank.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdBank.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.cmdBank.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.cmdBank.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdBank.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBank.ForeColor = System.Drawing.Color.Blue
        Me.cmdBank.Image = CType(resources.GetObject("cmdBank.Image"), System.Drawing.Image)
        Me.cmdBank.Location = New System.Drawing.Point(742, 183)
        Me.cmdBank.Name = "cmdBank"
        Me.cmdBank.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdBank.Size = New System.Drawing.Size(84, 28)
        Me.cmdBank.TabIndex = 408
        Me.cmdBank.Text = "BANK"
        Me.cmdBank.UseVisualStyleBackColor = False
        Me.cmdBank.Visible = False
        '
        'LblHelp
        '
        Me.LblHelp.BackColor = System.Drawing.Color.Transparent
        Me.LblHelp.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblHelp.ForeColor = System.Drawing.Color.Blue
        Me.LblHelp.Location = New System.Drawing.Point(15, 638)
        Me.LblHelp.Name = "LblHelp"
        Me.LblHelp.Size = New System.Drawing.Size(971, 23)
        Me.LblHelp.TabIndex = 407
        Me.LblHelp.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Blue
        Me.Label11.Location = New System.Drawing.Point(3, 93)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(82, 13)
        Me.Label11.TabIndex = 406
        Me.Label11.Text = "DEPARTMENT"
        '
        'CboDepartment
        '
        Me.CboDepartment.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboDepartment.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboDepartment.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboDepartment.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboDepartment.FormattingEnabled = True
        Me.CboDepartment.Location = New System.Drawing.Point(89, 88)
        Me.CboDepartment.Name = "CboDepartment"
        Me.CboDepartment.Size = New System.Drawing.Size(300, 23)
        Me.CboDepartment.TabIndex = 405
        '
        'Button1
        '
        Me.Button1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.AutoEllipsis = True
        Me.Button1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Button1.BackColor = System.Drawing.Color.Transparent
        Me.Button1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button1.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.Button1.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.ForeColor = System.Drawing.Color.Blue
        Me.Button1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Me.Button1.Location = New System.Drawing.Point(746, 123)
        Me.Button1.Name = "Button1"
        Me.Button1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button1.Size = New System.Drawing.Size(88, 28)
        Me.Button1.TabIndex = 404
        Me.Button1.Text = "GENERATE"
        Me.Button1.UseVisualStyleBackColor = False
        '
        'MsfReport
        '
        Me.MsfReport.AllowEditing = False
        Me.MsfReport.AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.Both
        Me.MsfReport.BackColor = System.Drawing.Color.White
        Me.MsfReport.ColumnInfo = "7,1,0,0,0,95,Columns:"
        Me.MsfReport.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.MsfReport.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MsfReport.Location = New System.Drawing.Point(13, 158)
        Me.MsfReport.Name = "MsfReport"
        Me.MsfReport.Rows.DefaultSize = 19
        Me.MsfReport.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Cell
        Me.MsfReport.Size = New System.Drawing.Size(982, 474)
        Me.MsfReport.StyleInfo = resources.GetString("MsfReport.StyleInfo")
        Me.MsfReport.TabIndex = 403
        Me.MsfReport.Visible = False
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Blue
        Me.Label10.Location = New System.Drawing.Point(3, 56)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(52, 13)
        Me.Label10.TabIndex = 402
        Me.Label10.Text = "BRANCH"
        '
        'CmdExit
        '
        Me.CmdExit.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdExit.AutoEllipsis = True
        Me.CmdExit.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdExit.BackColor = System.Drawing.Color.Transparent
        Me.CmdExit.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdExit.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdExit.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdExit.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdExit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdExit.ForeColor = System.Drawing.Color.Blue
        Me.CmdExit.Image = CType(resources.GetObject("CmdExit.Image"), System.Drawing.Image)
        Me.CmdExit.Location = New System.Drawing.Point(659, 123)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdExit.Size = New System.Drawing.Size(84, 28)
        Me.CmdExit.TabIndex = 386
        Me.CmdExit.Text = "EXIT"
        Me.CmdExit.UseVisualStyleBackColor = False
        '
        'CboBranch
        '
        Me.CboBranch.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboBranch.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboBranch.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboBranch.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboBranch.FormattingEnabled = True
        Me.CboBranch.Location = New System.Drawing.Point(89, 53)
        Me.CboBranch.Name = "CboBranch"
        Me.CboBranch.Size = New System.Drawing.Size(300, 23)
        Me.CboBranch.TabIndex = 373
        '
        'CmdView
        '
        Me.CmdView.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdView.AutoEllipsis = True
        Me.CmdView.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdView.BackColor = System.Drawing.Color.Transparent
        Me.CmdView.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdView.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdView.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdView.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdView.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdView.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdView.ForeColor = System.Drawing.Color.Blue
        Me.CmdView.Image = CType(resources.GetObject("CmdView.Image"), System.Drawing.Image)
        Me.CmdView.Location = New System.Drawing.Point(587, 24)
        Me.CmdView.Name = "CmdView"
        Me.CmdView.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdView.Size = New System.Drawing.Size(94, 28)
        Me.CmdView.TabIndex = 385
        Me.CmdView.Text = "VIEW"
        Me.CmdView.UseVisualStyleBackColor = False
        Me.CmdView.Visible = False
        '
        'CmdPerfomance
        '
        Me.CmdPerfomance.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdPerfomance.AutoEllipsis = True
        Me.CmdPerfomance.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdPerfomance.BackColor = System.Drawing.Color.Transparent
        Me.CmdPerfomance.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdPerfomance.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdPerfomance.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdPerfomance.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdPerfomance.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdPerfomance.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdPerfomance.ForeColor = System.Drawing.Color.Blue
        Me.CmdPerfomance.Image = CType(resources.GetObject("CmdPerfomance.Image"), System.Drawing.Image)
        Me.CmdPerfomance.Location = New System.Drawing.Point(392, 169)
        Me.CmdPerfomance.Name = "CmdPerfomance"
        Me.CmdPerfomance.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdPerfomance.Size = New System.Drawing.Size(94, 28)
        Me.CmdPerfomance.TabIndex = 382
        Me.CmdPerfomance.Text = "PERFOMANCE"
        Me.CmdPerfomance.UseVisualStyleBackColor = False
        Me.CmdPerfomance.Visible = False
        '
        'cmdSummary
        '
        Me.cmdSummary.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdSummary.AutoEllipsis = True
        Me.cmdSummary.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdSummary.BackColor = System.Drawing.Color.Transparent
        Me.cmdSummary.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdSummary.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdSummary.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.cmdSummary.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.cmdSummary.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSummary.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSummary.ForeColor = System.Drawing.Color.Blue
        Me.cmdSummary.Image = CType(resources.GetObject("cmdSummary.Image"), System.Drawing.Image)
        Me.cmdSummary.Location = New System.Drawing.Point(572, 174)
        Me.cmdSummary.Name = "cmdSummary"
        Me.cmdSummary.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSummary.Size = New System.Drawing.Size(84, 28)
        Me.cmdSummary.TabIndex = 384
        Me.cmdSummary.Text = "SUMMARY"
        Me.cmdSummary.UseVisualStyleBackColor = False
        Me.cmdSummary.Visible = False
        '
        'CmdESIPF
        '
        Me.CmdESIPF.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdESIPF.AutoEllipsis = True
        Me.CmdESIPF.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdESIPF.BackColor = System.Drawing.Color.Transparent
        Me.CmdESIPF.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdESIPF.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdESIPF.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdESIPF.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdESIPF.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdESIPF.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdESIPF.ForeColor = System.Drawing.Color.Blue
        Me.CmdESIPF.Image = CType(resources.GetObject("CmdESIPF.Image"), System.Drawing.Image)
        Me.CmdESIPF.Location = New System.Drawing.Point(487, 177)
        Me.CmdESIPF.Name = "CmdESIPF"
        Me.CmdESIPF.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdESIPF.Size = New System.Drawing.Size(84, 28)
        Me.CmdESIPF.TabIndex = 383
        Me.CmdESIPF.Text = "ESI - PF"
        Me.CmdESIPF.UseVisualStyleBackColor = False
        Me.CmdESIPF.Visible = False
        '
        'TxtName
        '
        Me.TxtName.AcceptsReturn = True
        Me.TxtName.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtName.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtName.Location = New System.Drawing.Point(468, 85)
        Me.TxtName.MaxLength = 0
        Me.TxtName.Name = "TxtName"
        Me.TxtName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtName.Size = New System.Drawing.Size(155, 26)
        Me.TxtName.TabIndex = 378
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Blue
        Me.Label9.Location = New System.Drawing.Point(388, 92)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(85, 13)
        Me.Label9.TabIndex = 401
        Me.Label9.Text = "SEARCH NAME"
        '
        'TxtBasic
        '
        Me.TxtBasic.AcceptsReturn = True
        Me.TxtBasic.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtBasic.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtBasic.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtBasic.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtBasic.Location = New System.Drawing.Point(660, 85)
        Me.TxtBasic.MaxLength = 0
        Me.TxtBasic.Name = "TxtBasic"
        Me.TxtBasic.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtBasic.Size = New System.Drawing.Size(94, 26)
        Me.TxtBasic.TabIndex = 379
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Blue
        Me.Label8.Location = New System.Drawing.Point(623, 92)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(38, 13)
        Me.Label8.TabIndex = 400
        Me.Label8.Text = "BASIC"
        '
        'TxtHRA
        '
        Me.TxtHRA.AcceptsReturn = True
        Me.TxtHRA.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtHRA.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtHRA.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtHRA.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtHRA.Location = New System.Drawing.Point(788, 85)
        Me.TxtHRA.MaxLength = 0
        Me.TxtHRA.Name = "TxtHRA"
        Me.TxtHRA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtHRA.Size = New System.Drawing.Size(94, 26)
        Me.TxtHRA.TabIndex = 380
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Blue
        Me.Label7.Location = New System.Drawing.Point(753, 92)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(30, 13)
        Me.Label7.TabIndex = 399
        Me.Label7.Text = "HRA"
        '
        'TxtDA
        '
        Me.TxtDA.AcceptsReturn = True
        Me.TxtDA.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtDA.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtDA.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDA.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtDA.Location = New System.Drawing.Point(927, 85)
        Me.TxtDA.MaxLength = 0
        Me.TxtDA.Name = "TxtDA"
        Me.TxtDA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtDA.Size = New System.Drawing.Size(76, 26)
        Me.TxtDA.TabIndex = 381
        '
        'SKPrintDialog
        '
        Me.SKPrintDialog.UseEXDialog = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Location = New System.Drawing.Point(885, 92)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(22, 13)
        Me.Label6.TabIndex = 398
        Me.Label6.Text = "DA"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(3, 129)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(70, 13)
        Me.Label1.TabIndex = 396
        Me.Label1.Text = "FROM DATE"
        '
        'DtpToDate
        '
        Me.DtpToDate.CalendarMonthBackground = System.Drawing.Color.LightCyan
        Me.DtpToDate.CalendarTitleForeColor = System.Drawing.Color.LightCyan
        Me.DtpToDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpToDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpToDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpToDate.Location = New System.Drawing.Point(250, 124)
        Me.DtpToDate.Name = "DtpToDate"
        Me.DtpToDate.Size = New System.Drawing.Size(140, 26)
        Me.DtpToDate.TabIndex = 377
        '
        'GroupBox4
        '
        Me.GroupBox4.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.GroupBox4.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.GroupBox4.Controls.Add(Me.TxtPictPath)
        Me.GroupBox4.Controls.Add(Me.CmdAdd)
        Me.GroupBox4.Controls.Add(Me.cmdPwdClear)
        Me.GroupBox4.Controls.Add(Me.CmdBack)
        Me.GroupBox4.Location = New System.Drawing.Point(100, 6)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(16, 31)
        Me.GroupBox4.TabIndex = 388
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Visible = False
        '
        'TxtPictPath
        '
        Me.TxtPictPath.Location = New System.Drawing.Point(737, 5)
        Me.TxtPictPath.Name = "TxtPictPath"
        Me.TxtPictPath.Size = New System.Drawing.Size(135, 20)
        Me.TxtPictPath.TabIndex = 293
        '
        'CmdAdd
        '
        Me.CmdAdd.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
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
        Me.CmdAdd.Location = New System.Drawing.Point(69, 0)
        Me.CmdAdd.Name = "CmdAdd"
        Me.CmdAdd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdAdd.Size = New System.Drawing.Size(0, 28)
        Me.CmdAdd.TabIndex = 0
        Me.CmdAdd.Text = "&Add"
        Me.CmdAdd.UseVisualStyleBackColor = False
        Me.CmdAdd.Visible = False
        '
        'cmdPwdClear
        '
        Me.cmdPwdClear.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdPwdClear.AutoEllipsis = True
        Me.cmdPwdClear.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdPwdClear.BackColor = System.Drawing.Color.Transparent
        Me.cmdPwdClear.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdPwdClear.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdPwdClear.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.cmdPwdClear.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.cmdPwdClear.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdPwdClear.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPwdClear.ForeColor = System.Drawing.Color.Blue
        Me.cmdPwdClear.Image = CType(resources.GetObject("cmdPwdClear.Image"), System.Drawing.Image)
        Me.cmdPwdClear.Location = New System.Drawing.Point(547, 0)
        Me.cmdPwdClear.Name = "cmdPwdClear"
        Me.cmdPwdClear.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdPwdClear.Size = New System.Drawing.Size(0, 28)
        Me.cmdPwdClear.TabIndex = 205
        Me.cmdPwdClear.Text = "CLEAR PWD"
        Me.cmdPwdClear.UseVisualStyleBackColor = False
        '
        'CmdBack
        '
        Me.CmdBack.Location = New System.Drawing.Point(128, 8)
        Me.CmdBack.Name = "CmdBack"
        Me.CmdBack.Size = New System.Drawing.Size(23, 17)
        Me.CmdBack.TabIndex = 99
        Me.CmdBack.Text = "&Back"
        Me.CmdBack.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(223, 130)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(67, 16)
        Me.Label4.TabIndex = 397
        Me.Label4.Text = "TO DATE"
        '
        'SKOpenFileDialog
        '
        Me.SKOpenFileDialog.FileName = "OpenFileDialog1"
        '
        'SKSaveFileDialog
        '
        Me.SKSaveFileDialog.Filter = "(*.mst)|*.mst"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'PrintDialog1
        '
        Me.PrintDialog1.UseEXDialog = True
        '
        'DtpFrDate
        '
        Me.DtpFrDate.CalendarFont = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpFrDate.CalendarMonthBackground = System.Drawing.Color.LightCyan
        Me.DtpFrDate.CalendarTitleForeColor = System.Drawing.Color.LightCyan
        Me.DtpFrDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpFrDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpFrDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpFrDate.Location = New System.Drawing.Point(89, 124)
        Me.DtpFrDate.Name = "DtpFrDate"
        Me.DtpFrDate.Size = New System.Drawing.Size(134, 26)
        Me.DtpFrDate.TabIndex = 376
        '
        'cboProject
        '
        Me.cboProject.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cboProject.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        Me.cboProject.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cboProject.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboProject.ForeColor = System.Drawing.Color.White
        Me.cboProject.FormattingEnabled = True
        Me.cboProject.Location = New System.Drawing.Point(387, 8)
        Me.cboProject.Name = "cboProject"
        Me.cboProject.Size = New System.Drawing.Size(215, 23)
        Me.cboProject.TabIndex = 395
        '
        'CboCashCounter
        '
        Me.CboCashCounter.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboCashCounter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboCashCounter.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboCashCounter.FormattingEnabled = True
        Me.CboCashCounter.Location = New System.Drawing.Point(18, -21)
        Me.CboCashCounter.Name = "CboCashCounter"
        Me.CboCashCounter.Size = New System.Drawing.Size(247, 21)
        Me.CboCashCounter.TabIndex = 394
        Me.CboCashCounter.Visible = False
        '
        'cboStaff
        '
        Me.cboStaff.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cboStaff.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboStaff.FormattingEnabled = True
        Me.cboStaff.Location = New System.Drawing.Point(468, 52)
        Me.cboStaff.Name = "cboStaff"
        Me.cboStaff.Size = New System.Drawing.Size(286, 24)
        Me.cboStaff.TabIndex = 374
        '
        'cboPost
        '
        Me.cboPost.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cboPost.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboPost.FormattingEnabled = True
        Me.cboPost.Location = New System.Drawing.Point(788, 52)
        Me.cboPost.Name = "cboPost"
        Me.cboPost.Size = New System.Drawing.Size(215, 24)
        Me.cboPost.TabIndex = 375
        '
        'TxtOper_Pass
        '
        Me.TxtOper_Pass.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtOper_Pass.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtOper_Pass.Location = New System.Drawing.Point(86, 174)
        Me.TxtOper_Pass.Name = "TxtOper_Pass"
        Me.TxtOper_Pass.PasswordChar = Global.Microsoft.VisualBasic.ChrW(43)
        Me.TxtOper_Pass.Size = New System.Drawing.Size(73, 22)
        Me.TxtOper_Pass.TabIndex = 390
        Me.TxtOper_Pass.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtOper_Pass.Visible = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(15, 175)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(68, 16)
        Me.Label5.TabIndex = 389
        Me.Label5.Text = "Password"
        Me.Label5.Visible = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(388, 56)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(74, 13)
        Me.Label2.TabIndex = 391
        Me.Label2.Text = "STAFF NAME"
        '
        'Msf
        '
        Me.Msf.AllowEditing = False
        Me.Msf.AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.Both
        Me.Msf.BackColor = System.Drawing.Color.White
        Me.Msf.ColumnInfo = "7,1,0,0,0,95,Columns:"
        Me.Msf.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.Msf.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Msf.Location = New System.Drawing.Point(13, 158)
        Me.Msf.Name = "Msf"
        Me.Msf.Rows.DefaultSize = 19
        Me.Msf.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Cell
        Me.Msf.Size = New System.Drawing.Size(982, 474)
        Me.Msf.StyleInfo = resources.GetString("Msf.StyleInfo")
        Me.Msf.TabIndex = 387
        '
        'DtpTranDate
        '
        Me.DtpTranDate.CalendarMonthBackground = System.Drawing.Color.LightCyan
        Me.DtpTranDate.CalendarTitleForeColor = System.Drawing.Color.LightCyan
        Me.DtpTranDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpTranDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpTranDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpTranDate.Location = New System.Drawing.Point(869, 187)
        Me.DtpTranDate.Name = "DtpTranDate"
        Me.DtpTranDate.ShowCheckBox = True
        Me.DtpTranDate.Size = New System.Drawing.Size(129, 22)
        Me.DtpTranDate.TabIndex = 393
        Me.DtpTranDate.Visible = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(753, 57)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(37, 13)
        Me.Label3.TabIndex = 392
        Me.Label3.Text = "DESG"
        '
        'cmdBataList
        '
        Me.cmdBataList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdBataList.AutoEllipsis = True
        Me.cmdBataList.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdBataList.BackColor = System.Drawing.Color.Transparent
        Me.cmdBataList.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdBataList.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdBataList.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.cmdBataList.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.cmdBataList.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdBataList.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBataList.ForeColor = System.Drawing.Color.Blue
        Me.cmdBataList.Image = CType(resources.GetObject("cmdBataList.Image"), System.Drawing.Image)
        Me.cmdBataList.Location = New System.Drawing.Point(572, 123)
        Me.cmdBataList.Name = "cmdBataList"
        Me.cmdBataList.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdBataList.Size = New System.Drawing.Size(84, 28)
        Me.cmdBataList.TabIndex = 418
        Me.cmdBataList.Text = "BETA LIST"
        Me.cmdBataList.UseVisualStyleBackColor = False
        '
        'MsfBata
        '
        Me.MsfBata.AllowEditing = False
        Me.MsfBata.AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.Both
        Me.MsfBata.BackColor = System.Drawing.Color.White
        Me.MsfBata.ColumnInfo = "7,0,0,0,0,95,Columns:"
        Me.MsfBata.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.MsfBata.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MsfBata.Location = New System.Drawing.Point(13, 157)
        Me.MsfBata.Name = "MsfBata"
        Me.MsfBata.Rows.DefaultSize = 19
        Me.MsfBata.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Cell
        Me.MsfBata.Size = New System.Drawing.Size(982, 474)
        Me.MsfBata.StyleInfo = resources.GetString("MsfBata.StyleInfo")
        Me.MsfBata.TabIndex = 419
        Me.MsfBata.Visible = False
        '
        'MsfBetaAbstruct
        '
        Me.MsfBetaAbstruct.AllowEditing = False
        Me.MsfBetaAbstruct.AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.Both
        Me.MsfBetaAbstruct.BackColor = System.Drawing.Color.White
        Me.MsfBetaAbstruct.ColumnInfo = "7,0,0,0,0,95,Columns:"
        Me.MsfBetaAbstruct.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.MsfBetaAbstruct.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MsfBetaAbstruct.Location = New System.Drawing.Point(13, 157)
        Me.MsfBetaAbstruct.Name = "MsfBetaAbstruct"
        Me.MsfBetaAbstruct.Rows.DefaultSize = 19
        Me.MsfBetaAbstruct.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Cell
        Me.MsfBetaAbstruct.Size = New System.Drawing.Size(982, 474)
        Me.MsfBetaAbstruct.StyleInfo = resources.GetString("MsfBetaAbstruct.StyleInfo")
        Me.MsfBetaAbstruct.TabIndex = 420
        Me.MsfBetaAbstruct.Visible = False
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Blue
        Me.Label12.Location = New System.Drawing.Point(690, 8)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(46, 15)
        Me.Label12.TabIndex = 426
        Me.Label12.Text = "Source"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Blue
        Me.Label13.Location = New System.Drawing.Point(376, 7)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(67, 15)
        Me.Label13.TabIndex = 424
        Me.Label13.Text = "Paper Size"
        '
        'comboPaperSource
        '
        Me.comboPaperSource.FormattingEnabled = True
        Me.comboPaperSource.Location = New System.Drawing.Point(762, 6)
        Me.comboPaperSource.Name = "comboPaperSource"
        Me.comboPaperSource.Size = New System.Drawing.Size(241, 21)
        Me.comboPaperSource.TabIndex = 423
        '
        'comboPrintResolution
        '
        Me.comboPrintResolution.FormattingEnabled = True
        Me.comboPrintResolution.Location = New System.Drawing.Point(446, 29)
        Me.comboPrintResolution.Name = "comboPrintResolution"
        Me.comboPrintResolution.Size = New System.Drawing.Size(241, 21)
        Me.comboPrintResolution.TabIndex = 422
        '
        'comboPaperSize
        '
        Me.comboPaperSize.FormattingEnabled = True
        Me.comboPaperSize.Location = New System.Drawing.Point(446, 6)
        Me.comboPaperSize.Name = "comboPaperSize"
        Me.comboPaperSize.Size = New System.Drawing.Size(241, 21)
        Me.comboPaperSize.TabIndex = 421
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.Blue
        Me.Label14.Location = New System.Drawing.Point(375, 31)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(68, 15)
        Me.Label14.TabIndex = 425
        Me.Label14.Text = "ReSolution"
        '
        'cmdPrintSettings
        '
        Me.cmdPrintSettings.BackColor = System.Drawing.Color.Transparent
        Me.cmdPrintSettings.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.cmdPrintSettings.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdPrintSettings.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPrintSettings.ForeColor = System.Drawing.Color.Blue
        Me.cmdPrintSettings.Image = Global.ALLABEX.My.Resources.Resources.GodLostFocusButtonNew
        Me.cmdPrintSettings.Location = New System.Drawing.Point(762, 29)
        Me.cmdPrintSettings.Name = "cmdPrintSettings"
        Me.cmdPrintSettings.Size = New System.Drawing.Size(71, 21)
        Me.cmdPrintSettings.TabIndex = 427
        Me.cmdPrintSettings.Text = "SETTINGS"
        Me.cmdPrintSettings.UseVisualStyleBackColor = False
        '
        'ChkBlackPrint
        '
        Me.ChkBlackPrint.AutoSize = True
        Me.ChkBlackPrint.BackColor = System.Drawing.Color.Transparent
        Me.ChkBlackPrint.ForeColor = System.Drawing.Color.Blue
        Me.ChkBlackPrint.Location = New System.Drawing.Point(885, 129)
        Me.ChkBlackPrint.Name = "ChkBlackPrint"
        Me.ChkBlackPrint.Size = New System.Drawing.Size(96, 17)
        Me.ChkBlackPrint.TabIndex = 428
        Me.ChkBlackPrint.Text = "BLACK PRINT"
        Me.ChkBlackPrint.UseVisualStyleBackColor = False
        '
        'TxtLeft
        '
        Me.TxtLeft.AcceptsReturn = True
        Me.TxtLeft.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtLeft.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtLeft.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtLeft.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtLeft.Location = New System.Drawing.Point(949, 28)
        Me.TxtLeft.MaxLength = 0
        Me.TxtLeft.Name = "TxtLeft"
        Me.TxtLeft.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtLeft.Size = New System.Drawing.Size(54, 23)
        Me.TxtLeft.TabIndex = 429
        Me.TxtLeft.Text = "100"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.Blue
        Me.Label15.Location = New System.Drawing.Point(915, 33)
        Me.Label15.Name = "Label15"
        Me.Label15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label15.Size = New System.Drawing.Size(33, 13)
        Me.Label15.TabIndex = 430
        Me.Label15.Text = "LEFT"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.Blue
        Me.Label16.Location = New System.Drawing.Point(833, 33)
        Me.Label16.Name = "Label16"
        Me.Label16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label16.Size = New System.Drawing.Size(29, 13)
        Me.Label16.TabIndex = 432
        Me.Label16.Text = "TOP"
        '
        'TxtTop
        '
        Me.TxtTop.AcceptsReturn = True
        Me.TxtTop.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTop.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtTop.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTop.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtTop.Location = New System.Drawing.Point(860, 28)
        Me.TxtTop.MaxLength = 0
        Me.TxtTop.Name = "TxtTop"
        Me.TxtTop.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtTop.Size = New System.Drawing.Size(54, 23)
        Me.TxtTop.TabIndex = 431
        Me.TxtTop.Text = "100"
        '
        'cmdReport
        '
        Me.cmdReport.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdReport.AutoEllipsis = True
        Me.cmdReport.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdReport.BackColor = System.Drawing.Color.Transparent
        Me.cmdReport.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdReport.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdReport.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.cmdReport.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.cmdReport.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdReport.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdReport.ForeColor = System.Drawing.Color.Blue
        Me.cmdReport.Image = CType(resources.GetObject("cmdReport.Image"), System.Drawing.Image)
        Me.cmdReport.Location = New System.Drawing.Point(392, 123)
        Me.cmdReport.Name = "cmdReport"
        Me.cmdReport.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdReport.Size = New System.Drawing.Size(88, 28)
        Me.cmdReport.TabIndex = 433
        Me.cmdReport.Text = "REPORT"
        Me.cmdReport.UseVisualStyleBackColor = False
        '
        'PhotoPictureJewels
        '
        Me.PhotoPictureJewels.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PhotoPictureJewels.Image = CType(resources.GetObject("PhotoPictureJewels.Image"), System.Drawing.Image)
        Me.PhotoPictureJewels.Location = New System.Drawing.Point(438, 300)
        Me.PhotoPictureJewels.Name = "PhotoPictureJewels"
        Me.PhotoPictureJewels.Size = New System.Drawing.Size(132, 131)
        Me.PhotoPictureJewels.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PhotoPictureJewels.TabIndex = 434
        Me.PhotoPictureJewels.TabStop = False
        Me.PhotoPictureJewels.Visible = False
        '
        'FrmSalaryReports
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = Global.ALLABEX.My.Resources.Resources._30
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1008, 730)
        Me.Controls.Add(Me.cmdReport)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.TxtTop)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.TxtLeft)
        Me.Controls.Add(Me.cmdPrintSettings)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.comboPaperSource)
        Me.Controls.Add(Me.comboPrintResolution)
        Me.Controls.Add(Me.comboPaperSize)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.MsfBetaAbstruct)
        Me.Controls.Add(Me.MsfBata)
        Me.Controls.Add(Me.cmdBataList)
        Me.Controls.Add(Me.TxtBlue)
        Me.Controls.Add(Me.TxtRed8U)
        Me.Controls.Add(Me.TxtRed8)
        Me.Controls.Add(Me.TxtAmount2)
        Me.Controls.Add(Me.TxtAmount1)
        Me.Controls.Add(Me.TxtAmount)
        Me.Controls.Add(Me.DtpTmpDate)
        Me.Controls.Add(Me.CmdSalarySlip)
        Me.Controls.Add(Me.MsfReport1)
        Me.Controls.Add(Me.cmdBank)
        Me.Controls.Add(Me.LblHelp)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.CboDepartment)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.MsfReport)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.CmdExit)
        Me.Controls.Add(Me.CboBranch)
        Me.Controls.Add(Me.CmdView)
        Me.Controls.Add(Me.CmdPerfomance)
        Me.Controls.Add(Me.cmdSummary)
        Me.Controls.Add(Me.CmdESIPF)
        Me.Controls.Add(Me.TxtName)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.TxtBasic)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.TxtHRA)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.TxtDA)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.DtpToDate)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.DtpFrDate)
        Me.Controls.Add(Me.cboProject)
        Me.Controls.Add(Me.CboCashCounter)
        Me.Controls.Add(Me.cboStaff)
        Me.Controls.Add(Me.cboPost)
        Me.Controls.Add(Me.TxtOper_Pass)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Msf)
        Me.Controls.Add(Me.DtpTranDate)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.ChkBlackPrint)
        Me.Controls.Add(Me.PhotoPictureJewels)
        Me.DoubleBuffered = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FrmSalaryReports"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "SALARY"
        CType(Me.MsfReport1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MsfReport, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        CType(Me.Msf, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MsfBata, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MsfBetaAbstruct, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PhotoPictureJewels, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
