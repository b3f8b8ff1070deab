Partial Class FrmSalaryMasters
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmSalaryMasters))
        Me.Msf = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.SKSaveFileDialog = New System.Windows.Forms.SaveFileDialog()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.SKPrint = New System.Drawing.Printing.PrintDocument() : PrintInPlace(Me.SKPrint)
        Me.SKOpenFileDialog = New System.Windows.Forms.OpenFileDialog()
        Me.SKTimer = New System.Windows.Forms.Timer(Me.components)
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.TxtPictPath = New System.Windows.Forms.TextBox()
        Me.CmdAdd = New System.Windows.Forms.Button()
        Me.cmdPwdClear = New System.Windows.Forms.Button()
        Me.CmdBack = New System.Windows.Forms.Button()
        Me.CboBranch = New System.Windows.Forms.ComboBox()
        Me.CmdExit = New System.Windows.Forms.Button()
        Me.CmdPerfomance = New System.Windows.Forms.Button()
        Me.CmdView = New System.Windows.Forms.Button()
        Me.CmdESIPF = New System.Windows.Forms.Button()
        Me.cmdSummary = New System.Windows.Forms.Button()
        Me.DtpTranDate = New System.Windows.Forms.DateTimePicker()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cboStaff = New System.Windows.Forms.ComboBox()
        Me.cboPost = New System.Windows.Forms.ComboBox()
        Me.TxtOper_Pass = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.CboCashCounter = New System.Windows.Forms.ComboBox()
        Me.cboProject = New System.Windows.Forms.ComboBox()
        Me.DtpFrDate = New System.Windows.Forms.DateTimePicker()
        Me.DtpToDate = New System.Windows.Forms.DateTimePicker()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TxtDA = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TxtHRA = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TxtBasic = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TxtName = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.MsfReport = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.CboDepartment = New System.Windows.Forms.ComboBox()
        Me.LblHelp = New System.Windows.Forms.Label()
        Me.cmdBank = New System.Windows.Forms.Button()
        Me.MsfReport1 = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.CmdSalarySlip = New System.Windows.Forms.Button()
        Me.DtpTmpDate = New System.Windows.Forms.DateTimePicker()
        Me.TxtAmount = New System.Windows.Forms.TextBox()
        Me.TxtAmount1 = New System.Windows.Forms.TextBox()
        Me.TxtAmount2 = New System.Windows.Forms.TextBox()
        Me.SKPrintDialog = New System.Windows.Forms.PrintDialog()
        Me.TxtRed8 = New System.Windows.Forms.TextBox()
        Me.TxtRed8U = New System.Windows.Forms.TextBox()
        Me.TxtBlue = New System.Windows.Forms.TextBox()
        Me.ChkLadiesBata = New System.Windows.Forms.CheckBox()
        Me.ChkGentsBata = New System.Windows.Forms.CheckBox()
        CType(Me.Msf, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox4.SuspendLayout()
        CType(Me.MsfReport, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MsfReport1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Msf
        '
        Me.Msf.AllowEditing = False
        Me.Msf.AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.Both
        Me.Msf.BackColor = System.Drawing.Color.White
        Me.Msf.ColumnInfo = "7,1,0,0,0,95,Columns:"
        Me.Msf.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.Msf.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Msf.Location = New System.Drawing.Point(13, 160)
        Me.Msf.Name = "Msf"
        Me.Msf.Rows.DefaultSize = 19
        Me.Msf.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Cell
        Me.Msf.Size = New System.Drawing.Size(982, 474)
        Me.Msf.StyleInfo = resources.GetString("Msf.StyleInfo")
        Me.Msf.TabIndex = 196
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
        'SKOpenFileDialog
        '
        Me.SKOpenFileDialog.FileName = "OpenFileDialog1"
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
        Me.GroupBox4.Location = New System.Drawing.Point(100, 8)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(809, 31)
        Me.GroupBox4.TabIndex = 244
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Visible = False
        '
        'TxtPictPath
        '
        Me.TxtPictPath.Location = New System.Drawing.Point(669, 5)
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
        Me.CmdAdd.Location = New System.Drawing.Point(1, 0)
        Me.CmdAdd.Name = "CmdAdd"
        Me.CmdAdd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdAdd.Size = New System.Drawing.Size(87, 28)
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
        Me.cmdPwdClear.Location = New System.Drawing.Point(479, 0)
        Me.cmdPwdClear.Name = "cmdPwdClear"
        Me.cmdPwdClear.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdPwdClear.Size = New System.Drawing.Size(94, 28)
        Me.cmdPwdClear.TabIndex = 205
        Me.cmdPwdClear.Text = "CLEAR PWD"
        Me.cmdPwdClear.UseVisualStyleBackColor = False
        '
        'CmdBack
        '
        Me.CmdBack.Location = New System.Drawing.Point(60, 8)
        Me.CmdBack.Name = "CmdBack"
        Me.CmdBack.Size = New System.Drawing.Size(23, 17)
        Me.CmdBack.TabIndex = 99
        Me.CmdBack.Text = "&Back"
        Me.CmdBack.UseVisualStyleBackColor = True
        '
        'CboBranch
        '
        Me.CboBranch.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboBranch.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboBranch.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboBranch.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboBranch.FormattingEnabled = True
        Me.CboBranch.Location = New System.Drawing.Point(89, 55)
        Me.CboBranch.Name = "CboBranch"
        Me.CboBranch.Size = New System.Drawing.Size(300, 23)
        Me.CboBranch.TabIndex = 0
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
        Me.CmdExit.Location = New System.Drawing.Point(657, 127)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdExit.Size = New System.Drawing.Size(84, 28)
        Me.CmdExit.TabIndex = 13
        Me.CmdExit.Text = "EXIT"
        Me.CmdExit.UseVisualStyleBackColor = False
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
        Me.CmdPerfomance.Location = New System.Drawing.Point(392, 127)
        Me.CmdPerfomance.Name = "CmdPerfomance"
        Me.CmdPerfomance.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdPerfomance.Size = New System.Drawing.Size(94, 28)
        Me.CmdPerfomance.TabIndex = 9
        Me.CmdPerfomance.Text = "PERFOMANCE"
        Me.CmdPerfomance.UseVisualStyleBackColor = False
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
        Me.CmdView.Location = New System.Drawing.Point(587, 26)
        Me.CmdView.Name = "CmdView"
        Me.CmdView.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdView.Size = New System.Drawing.Size(94, 28)
        Me.CmdView.TabIndex = 12
        Me.CmdView.Text = "VIEW"
        Me.CmdView.UseVisualStyleBackColor = False
        Me.CmdView.Visible = False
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
        Me.CmdESIPF.Location = New System.Drawing.Point(487, 127)
        Me.CmdESIPF.Name = "CmdESIPF"
        Me.CmdESIPF.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdESIPF.Size = New System.Drawing.Size(84, 28)
        Me.CmdESIPF.TabIndex = 10
        Me.CmdESIPF.Text = "ESI - PF"
        Me.CmdESIPF.UseVisualStyleBackColor = False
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
        Me.cmdSummary.Location = New System.Drawing.Point(572, 127)
        Me.cmdSummary.Name = "cmdSummary"
        Me.cmdSummary.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSummary.Size = New System.Drawing.Size(84, 28)
        Me.cmdSummary.TabIndex = 11
        Me.cmdSummary.Text = "SUMMARY"
        Me.cmdSummary.UseVisualStyleBackColor = False
        '
        'DtpTranDate
        '
        Me.DtpTranDate.CalendarMonthBackground = System.Drawing.Color.LightCyan
        Me.DtpTranDate.CalendarTitleForeColor = System.Drawing.Color.LightCyan
        Me.DtpTranDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpTranDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpTranDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpTranDate.Location = New System.Drawing.Point(869, 189)
        Me.DtpTranDate.Name = "DtpTranDate"
        Me.DtpTranDate.ShowCheckBox = True
        Me.DtpTranDate.Size = New System.Drawing.Size(129, 22)
        Me.DtpTranDate.TabIndex = 261
        Me.DtpTranDate.Visible = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(753, 60)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(37, 13)
        Me.Label3.TabIndex = 259
        Me.Label3.Text = "DESG"
        '
        'cboStaff
        '
        Me.cboStaff.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cboStaff.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboStaff.FormattingEnabled = True
        Me.cboStaff.Location = New System.Drawing.Point(468, 54)
        Me.cboStaff.Name = "cboStaff"
        Me.cboStaff.Size = New System.Drawing.Size(286, 24)
        Me.cboStaff.TabIndex = 1
        '
        'cboPost
        '
        Me.cboPost.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cboPost.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboPost.FormattingEnabled = True
        Me.cboPost.Location = New System.Drawing.Point(788, 54)
        Me.cboPost.Name = "cboPost"
        Me.cboPost.Size = New System.Drawing.Size(215, 24)
        Me.cboPost.TabIndex = 2
        '
        'TxtOper_Pass
        '
        Me.TxtOper_Pass.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtOper_Pass.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtOper_Pass.Location = New System.Drawing.Point(86, 176)
        Me.TxtOper_Pass.Name = "TxtOper_Pass"
        Me.TxtOper_Pass.PasswordChar = Global.Microsoft.VisualBasic.ChrW(43)
        Me.TxtOper_Pass.Size = New System.Drawing.Size(73, 22)
        Me.TxtOper_Pass.TabIndex = 256
        Me.TxtOper_Pass.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtOper_Pass.Visible = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(15, 177)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(68, 16)
        Me.Label5.TabIndex = 255
        Me.Label5.Text = "Password"
        Me.Label5.Visible = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(388, 60)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(74, 13)
        Me.Label2.TabIndex = 258
        Me.Label2.Text = "STAFF NAME"
        '
        'CboCashCounter
        '
        Me.CboCashCounter.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboCashCounter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboCashCounter.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboCashCounter.FormattingEnabled = True
        Me.CboCashCounter.Location = New System.Drawing.Point(18, -19)
        Me.CboCashCounter.Name = "CboCashCounter"
        Me.CboCashCounter.Size = New System.Drawing.Size(247, 21)
        Me.CboCashCounter.TabIndex = 262
        Me.CboCashCounter.Visible = False
        '
        'cboProject
        '
        Me.cboProject.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cboProject.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboProject.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cboProject.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboProject.FormattingEnabled = True
        Me.cboProject.Location = New System.Drawing.Point(926, 10)
        Me.cboProject.Name = "cboProject"
        Me.cboProject.Size = New System.Drawing.Size(215, 23)
        Me.cboProject.TabIndex = 263
        '
        'DtpFrDate
        '
        Me.DtpFrDate.CalendarFont = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpFrDate.CalendarMonthBackground = System.Drawing.Color.LightCyan
        Me.DtpFrDate.CalendarTitleForeColor = System.Drawing.Color.LightCyan
        Me.DtpFrDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpFrDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpFrDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpFrDate.Location = New System.Drawing.Point(89, 128)
        Me.DtpFrDate.Name = "DtpFrDate"
        Me.DtpFrDate.Size = New System.Drawing.Size(134, 26)
        Me.DtpFrDate.TabIndex = 3
        '
        'DtpToDate
        '
        Me.DtpToDate.CalendarMonthBackground = System.Drawing.Color.LightCyan
        Me.DtpToDate.CalendarTitleForeColor = System.Drawing.Color.LightCyan
        Me.DtpToDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpToDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpToDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpToDate.Location = New System.Drawing.Point(250, 128)
        Me.DtpToDate.Name = "DtpToDate"
        Me.DtpToDate.Size = New System.Drawing.Size(140, 26)
        Me.DtpToDate.TabIndex = 4
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(3, 135)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(70, 13)
        Me.Label1.TabIndex = 266
        Me.Label1.Text = "FROM DATE"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(223, 133)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(67, 16)
        Me.Label4.TabIndex = 267
        Me.Label4.Text = "TO DATE"
        '
        'TxtDA
        '
        Me.TxtDA.AcceptsReturn = True
        Me.TxtDA.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtDA.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtDA.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDA.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtDA.Location = New System.Drawing.Point(909, 80)
        Me.TxtDA.MaxLength = 0
        Me.TxtDA.Name = "TxtDA"
        Me.TxtDA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtDA.Size = New System.Drawing.Size(94, 26)
        Me.TxtDA.TabIndex = 8
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Location = New System.Drawing.Point(885, 87)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(22, 13)
        Me.Label6.TabIndex = 349
        Me.Label6.Text = "DA"
        '
        'TxtHRA
        '
        Me.TxtHRA.AcceptsReturn = True
        Me.TxtHRA.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtHRA.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtHRA.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtHRA.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtHRA.Location = New System.Drawing.Point(788, 80)
        Me.TxtHRA.MaxLength = 0
        Me.TxtHRA.Name = "TxtHRA"
        Me.TxtHRA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtHRA.Size = New System.Drawing.Size(94, 26)
        Me.TxtHRA.TabIndex = 7
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Blue
        Me.Label7.Location = New System.Drawing.Point(753, 87)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(30, 13)
        Me.Label7.TabIndex = 351
        Me.Label7.Text = "HRA"
        '
        'TxtBasic
        '
        Me.TxtBasic.AcceptsReturn = True
        Me.TxtBasic.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtBasic.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtBasic.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtBasic.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtBasic.Location = New System.Drawing.Point(660, 80)
        Me.TxtBasic.MaxLength = 0
        Me.TxtBasic.Name = "TxtBasic"
        Me.TxtBasic.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtBasic.Size = New System.Drawing.Size(94, 26)
        Me.TxtBasic.TabIndex = 6
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Blue
        Me.Label8.Location = New System.Drawing.Point(623, 87)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(38, 13)
        Me.Label8.TabIndex = 353
        Me.Label8.Text = "BASIC"
        '
        'TxtName
        '
        Me.TxtName.AcceptsReturn = True
        Me.TxtName.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtName.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtName.Location = New System.Drawing.Point(468, 80)
        Me.TxtName.MaxLength = 0
        Me.TxtName.Name = "TxtName"
        Me.TxtName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtName.Size = New System.Drawing.Size(155, 26)
        Me.TxtName.TabIndex = 5
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Blue
        Me.Label9.Location = New System.Drawing.Point(388, 87)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(85, 13)
        Me.Label9.TabIndex = 355
        Me.Label9.Text = "SEARCH NAME"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Blue
        Me.Label10.Location = New System.Drawing.Point(3, 60)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(52, 13)
        Me.Label10.TabIndex = 357
        Me.Label10.Text = "BRANCH"
        '
        'MsfReport
        '
        Me.MsfReport.AllowEditing = False
        Me.MsfReport.AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.Both
        Me.MsfReport.BackColor = System.Drawing.Color.White
        Me.MsfReport.ColumnInfo = "7,1,0,0,0,95,Columns:"
        Me.MsfReport.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.MsfReport.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MsfReport.Location = New System.Drawing.Point(13, 160)
        Me.MsfReport.Name = "MsfReport"
        Me.MsfReport.Rows.DefaultSize = 19
        Me.MsfReport.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Cell
        Me.MsfReport.Size = New System.Drawing.Size(982, 474)
        Me.MsfReport.StyleInfo = resources.GetString("MsfReport.StyleInfo")
        Me.MsfReport.TabIndex = 358
        Me.MsfReport.Visible = False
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
        Me.Button1.Location = New System.Drawing.Point(915, 127)
        Me.Button1.Name = "Button1"
        Me.Button1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button1.Size = New System.Drawing.Size(88, 28)
        Me.Button1.TabIndex = 359
        Me.Button1.Text = "GENERATE"
        Me.Button1.UseVisualStyleBackColor = False
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Blue
        Me.Label11.Location = New System.Drawing.Point(3, 87)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(82, 13)
        Me.Label11.TabIndex = 361
        Me.Label11.Text = "DEPARTMENT"
        '
        'CboDepartment
        '
        Me.CboDepartment.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboDepartment.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboDepartment.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboDepartment.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboDepartment.FormattingEnabled = True
        Me.CboDepartment.Location = New System.Drawing.Point(89, 82)
        Me.CboDepartment.Name = "CboDepartment"
        Me.CboDepartment.Size = New System.Drawing.Size(300, 23)
        Me.CboDepartment.TabIndex = 360
        '
        'LblHelp
        '
        Me.LblHelp.BackColor = System.Drawing.Color.Transparent
        Me.LblHelp.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblHelp.ForeColor = System.Drawing.Color.Blue
        Me.LblHelp.Location = New System.Drawing.Point(15, 640)
        Me.LblHelp.Name = "LblHelp"
        Me.LblHelp.Size = New System.Drawing.Size(971, 23)
        Me.LblHelp.TabIndex = 362
        Me.LblHelp.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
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
        Me.cmdBank.Location = New System.Drawing.Point(742, 127)
        Me.cmdBank.Name = "cmdBank"
        Me.cmdBank.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdBank.Size = New System.Drawing.Size(84, 28)
        Me.cmdBank.TabIndex = 363
        Me.cmdBank.Text = "BANK"
        Me.cmdBank.UseVisualStyleBackColor = False
        '
        'MsfReport1
        '
        Me.MsfReport1.AllowEditing = False
        Me.MsfReport1.AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.Both
        Me.MsfReport1.BackColor = System.Drawing.Color.White
        Me.MsfReport1.ColumnInfo = "7,1,0,0,0,95,Columns:"
        Me.MsfReport1.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.MsfReport1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MsfReport1.Location = New System.Drawing.Point(13, 161)
        Me.MsfReport1.Name = "MsfReport1"
        Me.MsfReport1.Rows.DefaultSize = 19
        Me.MsfReport1.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Cell
        Me.MsfReport1.Size = New System.Drawing.Size(982, 474)
        Me.MsfReport1.StyleInfo = resources.GetString("MsfReport1.StyleInfo")
        Me.MsfReport1.TabIndex = 364
        Me.MsfReport1.Visible = False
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
        Me.CmdSalarySlip.Location = New System.Drawing.Point(828, 127)
        Me.CmdSalarySlip.Name = "CmdSalarySlip"
        Me.CmdSalarySlip.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdSalarySlip.Size = New System.Drawing.Size(86, 28)
        Me.CmdSalarySlip.TabIndex = 365
        Me.CmdSalarySlip.Text = "SALARY SLIP"
        Me.CmdSalarySlip.UseVisualStyleBackColor = False
        '
        'DtpTmpDate
        '
        Me.DtpTmpDate.CalendarMonthBackground = System.Drawing.Color.LightCyan
        Me.DtpTmpDate.CalendarTitleForeColor = System.Drawing.Color.LightCyan
        Me.DtpTmpDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpTmpDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpTmpDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpTmpDate.Location = New System.Drawing.Point(434, 352)
        Me.DtpTmpDate.Name = "DtpTmpDate"
        Me.DtpTmpDate.Size = New System.Drawing.Size(140, 26)
        Me.DtpTmpDate.TabIndex = 366
        Me.DtpTmpDate.Visible = False
        '
        'TxtAmount
        '
        Me.TxtAmount.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtAmount.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtAmount.Font = New System.Drawing.Font("Lucida Console", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAmount.Location = New System.Drawing.Point(442, 356)
        Me.TxtAmount.Name = "TxtAmount"
        Me.TxtAmount.Size = New System.Drawing.Size(125, 18)
        Me.TxtAmount.TabIndex = 367
        Me.TxtAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtAmount.Visible = False
        '
        'TxtAmount1
        '
        Me.TxtAmount1.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtAmount1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtAmount1.Font = New System.Drawing.Font("Lucida Console", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAmount1.Location = New System.Drawing.Point(442, 355)
        Me.TxtAmount1.Name = "TxtAmount1"
        Me.TxtAmount1.Size = New System.Drawing.Size(125, 20)
        Me.TxtAmount1.TabIndex = 368
        Me.TxtAmount1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtAmount1.Visible = False
        '
        'TxtAmount2
        '
        Me.TxtAmount2.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtAmount2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtAmount2.Font = New System.Drawing.Font("Lucida Console", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAmount2.Location = New System.Drawing.Point(442, 356)
        Me.TxtAmount2.Name = "TxtAmount2"
        Me.TxtAmount2.Size = New System.Drawing.Size(125, 19)
        Me.TxtAmount2.TabIndex = 369
        Me.TxtAmount2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtAmount2.Visible = False
        '
        'SKPrintDialog
        '
        Me.SKPrintDialog.UseEXDialog = True
        '
        'TxtRed8
        '
        Me.TxtRed8.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtRed8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtRed8.Font = New System.Drawing.Font("Lucida Console", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtRed8.ForeColor = System.Drawing.Color.Red
        Me.TxtRed8.Location = New System.Drawing.Point(450, 364)
        Me.TxtRed8.Name = "TxtRed8"
        Me.TxtRed8.Size = New System.Drawing.Size(125, 18)
        Me.TxtRed8.TabIndex = 370
        Me.TxtRed8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtRed8.Visible = False
        '
        'TxtRed8U
        '
        Me.TxtRed8U.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtRed8U.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtRed8U.Font = New System.Drawing.Font("Lucida Console", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtRed8U.ForeColor = System.Drawing.Color.Red
        Me.TxtRed8U.Location = New System.Drawing.Point(458, 372)
        Me.TxtRed8U.Name = "TxtRed8U"
        Me.TxtRed8U.Size = New System.Drawing.Size(125, 18)
        Me.TxtRed8U.TabIndex = 371
        Me.TxtRed8U.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtRed8U.Visible = False
        '
        'TxtBlue
        '
        Me.TxtBlue.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtBlue.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtBlue.Font = New System.Drawing.Font("Lucida Console", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtBlue.ForeColor = System.Drawing.Color.Blue
        Me.TxtBlue.Location = New System.Drawing.Point(466, 380)
        Me.TxtBlue.Name = "TxtBlue"
        Me.TxtBlue.Size = New System.Drawing.Size(125, 18)
        Me.TxtBlue.TabIndex = 372
        Me.TxtBlue.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtBlue.Visible = False
        '
        'ChkLadiesBata
        '
        Me.ChkLadiesBata.AutoSize = True
        Me.ChkLadiesBata.BackColor = System.Drawing.Color.Transparent
        Me.ChkLadiesBata.ForeColor = System.Drawing.Color.Blue
        Me.ChkLadiesBata.Location = New System.Drawing.Point(909, 108)
        Me.ChkLadiesBata.Name = "ChkLadiesBata"
        Me.ChkLadiesBata.Size = New System.Drawing.Size(104, 17)
        Me.ChkLadiesBata.TabIndex = 373
        Me.ChkLadiesBata.Text = "LadiesNightBata"
        Me.ChkLadiesBata.UseVisualStyleBackColor = False
        '
        'ChkGentsBata
        '
        Me.ChkGentsBata.AutoSize = True
        Me.ChkGentsBata.BackColor = System.Drawing.Color.Transparent
        Me.ChkGentsBata.ForeColor = System.Drawing.Color.Blue
        Me.ChkGentsBata.Location = New System.Drawing.Point(788, 108)
        Me.ChkGentsBata.Name = "ChkGentsBata"
        Me.ChkGentsBata.Size = New System.Drawing.Size(101, 17)
        Me.ChkGentsBata.TabIndex = 374
        Me.ChkGentsBata.Text = "GentsNightBata"
        Me.ChkGentsBata.UseVisualStyleBackColor = False
        '
        'FrmSalaryMasters
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources._30
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1008, 730)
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
        Me.Controls.Add(Me.DtpFrDate)
        Me.Controls.Add(Me.cboProject)
        Me.Controls.Add(Me.CboCashCounter)
        Me.Controls.Add(Me.cboStaff)
        Me.Controls.Add(Me.cboPost)
        Me.Controls.Add(Me.TxtOper_Pass)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.Msf)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.DtpTranDate)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.ChkLadiesBata)
        Me.Controls.Add(Me.ChkGentsBata)
        Me.DoubleBuffered = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FrmSalaryMasters"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "SALARY MASTER"
        CType(Me.Msf, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        CType(Me.MsfReport, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MsfReport1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
