Partial Class FrmAttendance
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmAttendance))
        Me.ChkInOut = New System.Windows.Forms.CheckBox()
        Me.chkRetdEmp = New System.Windows.Forms.CheckBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.RadioDate = New System.Windows.Forms.RadioButton()
        Me.RadioCode = New System.Windows.Forms.RadioButton()
        Me.RadioName = New System.Windows.Forms.RadioButton()
        Me.cmdMattdImport = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.MsfWorking = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.LblResult = New System.Windows.Forms.Label()
        Me.LblHelp = New System.Windows.Forms.Label()
        Me.MsfAttnd = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.C1FlexGrid1 = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.DtpTmpDate = New System.Windows.Forms.DateTimePicker()
        Me.cboStaff = New System.Windows.Forms.ListView()
        Me.SKPrintDialog = New System.Windows.Forms.PrintDialog()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TxtAmount = New System.Windows.Forms.TextBox()
        Me.SKPrint = New System.Drawing.Printing.PrintDocument() : PrintInPlace(Me.SKPrint)
        Me.RadioLate = New System.Windows.Forms.RadioButton()
        Me.RadioAbsent = New System.Windows.Forms.RadioButton()
        Me.RadioWork = New System.Windows.Forms.RadioButton()
        Me.CmdOk = New System.Windows.Forms.Button()
        Me.cmdAttndImport = New System.Windows.Forms.Button()
        Me.RadioPresentofweekoff = New System.Windows.Forms.RadioButton()
        Me.CmdExit = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.RadioWeekOff = New System.Windows.Forms.RadioButton()
        Me.CmdAll = New System.Windows.Forms.Button()
        Me.MsfLateCommers = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.MsfPresentWeekOff = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.MsfAbsentList = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.ChkGrace = New System.Windows.Forms.CheckBox()
        Me.TxtExTime = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.DtpExDate = New System.Windows.Forms.DateTimePicker()
        Me.ChkExDaysAllStaff = New System.Windows.Forms.CheckBox()
        Me.TxtExDays = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TxtName = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.CboDepartment = New System.Windows.Forms.ComboBox()
        Me.ChkFemaleTime = New System.Windows.Forms.CheckBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.CboBranch = New System.Windows.Forms.ComboBox()
        Me.ChkNewFormat = New System.Windows.Forms.CheckBox()
        Me.CmdNew = New System.Windows.Forms.Button()
        Me.DtpToDate = New System.Windows.Forms.DateTimePicker()
        Me.DtpFrDate = New System.Windows.Forms.DateTimePicker()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.SkTimer = New System.Windows.Forms.Timer(Me.components)
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Panel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.MsfWorking, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MsfAttnd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.C1FlexGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        CType(Me.MsfLateCommers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MsfPresentWeekOff, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MsfAbsentList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ChkInOut
        '
        Me.ChkInOut.AutoSize = True
        Me.ChkInOut.ForeColor = System.Drawing.Color.Blue
        Me.ChkInOut.Location = New System.Drawing.Point(95, 169)
        Me.ChkInOut.Name = "ChkInOut"
        Me.ChkInOut.Size = New System.Drawing.Size(81, 17)
        Me.ChkInOut.TabIndex = 45
        Me.ChkInOut.Text = "Attendance"
        Me.ChkInOut.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkInOut.UseVisualStyleBackColor = True
        '
        'chkRetdEmp
        '
        Me.chkRetdEmp.AutoSize = True
        Me.chkRetdEmp.ForeColor = System.Drawing.Color.Blue
        Me.chkRetdEmp.Location = New System.Drawing.Point(95, 151)
        Me.chkRetdEmp.Name = "chkRetdEmp"
        Me.chkRetdEmp.Size = New System.Drawing.Size(99, 17)
        Me.chkRetdEmp.TabIndex = 44
        Me.chkRetdEmp.Text = "With Retd Staff"
        Me.chkRetdEmp.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkRetdEmp.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.RadioDate)
        Me.Panel1.Controls.Add(Me.RadioCode)
        Me.Panel1.Controls.Add(Me.RadioName)
        Me.Panel1.Location = New System.Drawing.Point(7, 132)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(88, 69)
        Me.Panel1.TabIndex = 38
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(15, 2)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(48, 13)
        Me.Label1.TabIndex = 17
        Me.Label1.Text = "Order By"
        '
        'RadioDate
        '
        Me.RadioDate.AutoSize = True
        Me.RadioDate.ForeColor = System.Drawing.Color.Blue
        Me.RadioDate.Location = New System.Drawing.Point(6, 51)
        Me.RadioDate.Name = "RadioDate"
        Me.RadioDate.Size = New System.Drawing.Size(75, 17)
        Me.RadioDate.TabIndex = 16
        Me.RadioDate.Text = "Date Wise"
        Me.RadioDate.UseVisualStyleBackColor = True
        '
        'RadioCode
        '
        Me.RadioCode.AutoSize = True
        Me.RadioCode.ForeColor = System.Drawing.Color.Blue
        Me.RadioCode.Location = New System.Drawing.Point(6, 33)
        Me.RadioCode.Name = "RadioCode"
        Me.RadioCode.Size = New System.Drawing.Size(77, 17)
        Me.RadioCode.TabIndex = 15
        Me.RadioCode.Text = "Code Wise"
        Me.RadioCode.UseVisualStyleBackColor = True
        '
        'RadioName
        '
        Me.RadioName.AutoSize = True
        Me.RadioName.Checked = True
        Me.RadioName.ForeColor = System.Drawing.Color.Blue
        Me.RadioName.Location = New System.Drawing.Point(6, 16)
        Me.RadioName.Name = "RadioName"
        Me.RadioName.Size = New System.Drawing.Size(80, 17)
        Me.RadioName.TabIndex = 14
        Me.RadioName.TabStop = True
        Me.RadioName.Text = "Name Wise"
        Me.RadioName.UseVisualStyleBackColor = True
        '
        'cmdMattdImport
        '
        Me.cmdMattdImport.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.cmdMattdImport.AutoEllipsis = True
        Me.cmdMattdImport.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdMattdImport.BackColor = System.Drawing.Color.Transparent
        Me.cmdMattdImport.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdMattdImport.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdMattdImport.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.cmdMattdImport.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.cmdMattdImport.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdMattdImport.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.World, CType(0, Byte), True)
        Me.cmdMattdImport.ForeColor = System.Drawing.Color.Blue
        Me.cmdMattdImport.Image = CType(resources.GetObject("cmdMattdImport.Image"), System.Drawing.Image)
        Me.cmdMattdImport.Location = New System.Drawing.Point(194, 126)
        Me.cmdMattdImport.Name = "cmdMattdImport"
        Me.cmdMattdImport.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdMattdImport.Size = New System.Drawing.Size(91, 25)
        Me.cmdMattdImport.TabIndex = 17
        Me.cmdMattdImport.Text = "Mattd Import"
        Me.cmdMattdImport.UseVisualStyleBackColor = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.MsfWorking)
        Me.GroupBox1.Controls.Add(Me.LblResult)
        Me.GroupBox1.Controls.Add(Me.LblHelp)
        Me.GroupBox1.Controls.Add(Me.MsfAttnd)
        Me.GroupBox1.Controls.Add(Me.C1FlexGrid1)
        Me.GroupBox1.Controls.Add(Me.DtpTmpDate)
        Me.GroupBox1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(8, Byte), Integer))
        Me.GroupBox1.Location = New System.Drawing.Point(12, 214)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(995, 424)
        Me.GroupBox1.TabIndex = 145
        Me.GroupBox1.TabStop = False
        '
        'MsfWorking
        '
        Me.MsfWorking.ColumnInfo = "10,1,0,0,0,85,Columns:"
        Me.MsfWorking.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Solid
        Me.MsfWorking.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MsfWorking.Location = New System.Drawing.Point(29, 19)
        Me.MsfWorking.Name = "MsfWorking"
        Me.MsfWorking.Rows.DefaultSize = 17
        Me.MsfWorking.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.MsfWorking.Size = New System.Drawing.Size(98, 26)
        Me.MsfWorking.StyleInfo = resources.GetString("MsfWorking.StyleInfo")
        Me.MsfWorking.TabIndex = 378
        Me.MsfWorking.Visible = False
        '
        'LblResult
        '
        Me.LblResult.BackColor = System.Drawing.Color.Transparent
        Me.LblResult.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblResult.ForeColor = System.Drawing.Color.Red
        Me.LblResult.Location = New System.Drawing.Point(6, 368)
        Me.LblResult.Name = "LblResult"
        Me.LblResult.Size = New System.Drawing.Size(971, 23)
        Me.LblResult.TabIndex = 364
        Me.LblResult.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LblHelp
        '
        Me.LblHelp.BackColor = System.Drawing.Color.Transparent
        Me.LblHelp.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblHelp.ForeColor = System.Drawing.Color.Blue
        Me.LblHelp.Location = New System.Drawing.Point(8, 400)
        Me.LblHelp.Name = "LblHelp"
        Me.LblHelp.Size = New System.Drawing.Size(971, 23)
        Me.LblHelp.TabIndex = 363
        Me.LblHelp.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'MsfAttnd
        '
        Me.MsfAttnd.AllowEditing = False
        Me.MsfAttnd.ColumnInfo = "10,1,0,0,0,85,Columns:"
        Me.MsfAttnd.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Solid
        Me.MsfAttnd.Location = New System.Drawing.Point(4, 6)
        Me.MsfAttnd.Name = "MsfAttnd"
        Me.MsfAttnd.Rows.DefaultSize = 17
        Me.MsfAttnd.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.MsfAttnd.Size = New System.Drawing.Size(986, 357)
        Me.MsfAttnd.StyleInfo = resources.GetString("MsfAttnd.StyleInfo")
        Me.MsfAttnd.TabIndex = 19
        Me.MsfAttnd.Visible = False
        '
        'C1FlexGrid1
        '
        Me.C1FlexGrid1.ColumnInfo = "10,1,0,0,0,85,Columns:"
        Me.C1FlexGrid1.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Solid
        Me.C1FlexGrid1.Location = New System.Drawing.Point(3, 6)
        Me.C1FlexGrid1.Name = "C1FlexGrid1"
        Me.C1FlexGrid1.Rows.DefaultSize = 17
        Me.C1FlexGrid1.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.C1FlexGrid1.Size = New System.Drawing.Size(986, 358)
        Me.C1FlexGrid1.StyleInfo = resources.GetString("C1FlexGrid1.StyleInfo")
        Me.C1FlexGrid1.TabIndex = 0
        '
        'DtpTmpDate
        '
        Me.DtpTmpDate.CalendarTitleForeColor = System.Drawing.SystemColors.Window
        Me.DtpTmpDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpTmpDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpTmpDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpTmpDate.Location = New System.Drawing.Point(414, 43)
        Me.DtpTmpDate.Name = "DtpTmpDate"
        Me.DtpTmpDate.Size = New System.Drawing.Size(128, 26)
        Me.DtpTmpDate.TabIndex = 18
        Me.DtpTmpDate.Visible = False
        '
        'cboStaff
        '
        Me.cboStaff.AllowColumnReorder = True
        Me.cboStaff.AllowDrop = True
        Me.cboStaff.AutoArrange = False
        Me.cboStaff.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cboStaff.BackgroundImageTiled = True
        Me.cboStaff.CheckBoxes = True
        Me.cboStaff.Font = New System.Drawing.Font("Lucida Console", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboStaff.ForeColor = System.Drawing.Color.Blue
        Me.cboStaff.FullRowSelect = True
        Me.cboStaff.GridLines = True
        Me.cboStaff.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.cboStaff.LabelEdit = True
        Me.cboStaff.Location = New System.Drawing.Point(412, -3)
        Me.cboStaff.Name = "cboStaff"
        Me.cboStaff.Size = New System.Drawing.Size(574, 180)
        Me.cboStaff.TabIndex = 43
        Me.cboStaff.UseCompatibleStateImageBehavior = False
        Me.cboStaff.View = System.Windows.Forms.View.Details
        '
        'SKPrintDialog
        '
        Me.SKPrintDialog.UseEXDialog = True
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Font = New System.Drawing.Font("Times New Roman", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Blue
        Me.Label9.Location = New System.Drawing.Point(116, 285)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(561, 24)
        Me.Label9.TabIndex = 146
        Me.Label9.Text = "DayBook"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label9.Visible = False
        '
        'TxtAmount
        '
        Me.TxtAmount.BackColor = System.Drawing.Color.WhiteSmoke
        Me.TxtAmount.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtAmount.Font = New System.Drawing.Font("Lucida Console", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAmount.Location = New System.Drawing.Point(354, 288)
        Me.TxtAmount.Name = "TxtAmount"
        Me.TxtAmount.Size = New System.Drawing.Size(84, 18)
        Me.TxtAmount.TabIndex = 147
        Me.TxtAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtAmount.Visible = False
        '
        'RadioLate
        '
        Me.RadioLate.AutoSize = True
        Me.RadioLate.ForeColor = System.Drawing.Color.Blue
        Me.RadioLate.Location = New System.Drawing.Point(292, 66)
        Me.RadioLate.Name = "RadioLate"
        Me.RadioLate.Size = New System.Drawing.Size(111, 17)
        Me.RadioLate.TabIndex = 14
        Me.RadioLate.Text = "Late Commers List"
        Me.RadioLate.UseVisualStyleBackColor = True
        '
        'RadioAbsent
        '
        Me.RadioAbsent.AutoSize = True
        Me.RadioAbsent.ForeColor = System.Drawing.Color.Blue
        Me.RadioAbsent.Location = New System.Drawing.Point(194, 85)
        Me.RadioAbsent.Name = "RadioAbsent"
        Me.RadioAbsent.Size = New System.Drawing.Size(72, 17)
        Me.RadioAbsent.TabIndex = 13
        Me.RadioAbsent.Text = "Abent List"
        Me.RadioAbsent.UseVisualStyleBackColor = True
        '
        'RadioWork
        '
        Me.RadioWork.AutoSize = True
        Me.RadioWork.Checked = True
        Me.RadioWork.ForeColor = System.Drawing.Color.Blue
        Me.RadioWork.Location = New System.Drawing.Point(194, 66)
        Me.RadioWork.Name = "RadioWork"
        Me.RadioWork.Size = New System.Drawing.Size(92, 17)
        Me.RadioWork.TabIndex = 12
        Me.RadioWork.TabStop = True
        Me.RadioWork.Text = "Working Days"
        Me.RadioWork.UseVisualStyleBackColor = True
        '
        'CmdOk
        '
        Me.CmdOk.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.CmdOk.AutoEllipsis = True
        Me.CmdOk.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdOk.BackColor = System.Drawing.Color.Transparent
        Me.CmdOk.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdOk.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdOk.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdOk.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdOk.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdOk.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.World, CType(0, Byte), True)
        Me.CmdOk.ForeColor = System.Drawing.Color.Blue
        Me.CmdOk.Image = CType(resources.GetObject("CmdOk.Image"), System.Drawing.Image)
        Me.CmdOk.Location = New System.Drawing.Point(352, 126)
        Me.CmdOk.Name = "CmdOk"
        Me.CmdOk.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdOk.Size = New System.Drawing.Size(59, 25)
        Me.CmdOk.TabIndex = 11
        Me.CmdOk.Text = "&Run"
        Me.CmdOk.UseVisualStyleBackColor = False
        '
        'cmdAttndImport
        '
        Me.cmdAttndImport.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.cmdAttndImport.AutoEllipsis = True
        Me.cmdAttndImport.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdAttndImport.BackColor = System.Drawing.Color.Transparent
        Me.cmdAttndImport.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdAttndImport.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdAttndImport.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.cmdAttndImport.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.cmdAttndImport.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdAttndImport.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.World, CType(0, Byte), True)
        Me.cmdAttndImport.ForeColor = System.Drawing.Color.Blue
        Me.cmdAttndImport.Image = CType(resources.GetObject("cmdAttndImport.Image"), System.Drawing.Image)
        Me.cmdAttndImport.Location = New System.Drawing.Point(194, 152)
        Me.cmdAttndImport.Name = "cmdAttndImport"
        Me.cmdAttndImport.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAttndImport.Size = New System.Drawing.Size(91, 25)
        Me.cmdAttndImport.TabIndex = 16
        Me.cmdAttndImport.Text = "Attnd Import"
        Me.cmdAttndImport.UseVisualStyleBackColor = False
        '
        'RadioPresentofweekoff
        '
        Me.RadioPresentofweekoff.AutoSize = True
        Me.RadioPresentofweekoff.ForeColor = System.Drawing.Color.Blue
        Me.RadioPresentofweekoff.Location = New System.Drawing.Point(292, 85)
        Me.RadioPresentofweekoff.Name = "RadioPresentofweekoff"
        Me.RadioPresentofweekoff.Size = New System.Drawing.Size(119, 17)
        Me.RadioPresentofweekoff.TabIndex = 15
        Me.RadioPresentofweekoff.Text = "Present of WeekOff"
        Me.RadioPresentofweekoff.UseVisualStyleBackColor = True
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
        Me.CmdExit.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.World, CType(0, Byte), True)
        Me.CmdExit.ForeColor = System.Drawing.Color.Blue
        Me.CmdExit.Image = CType(resources.GetObject("CmdExit.Image"), System.Drawing.Image)
        Me.CmdExit.Location = New System.Drawing.Point(352, 152)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdExit.Size = New System.Drawing.Size(59, 25)
        Me.CmdExit.TabIndex = 10
        Me.CmdExit.Text = "E&xit"
        Me.CmdExit.UseVisualStyleBackColor = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(4, 108)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(46, 13)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "To Date"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(3, 78)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(56, 13)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "From Date"
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.GroupBox2.Controls.Add(Me.RadioWeekOff)
        Me.GroupBox2.Controls.Add(Me.CmdAll)
        Me.GroupBox2.Controls.Add(Me.MsfLateCommers)
        Me.GroupBox2.Controls.Add(Me.MsfPresentWeekOff)
        Me.GroupBox2.Controls.Add(Me.MsfAbsentList)
        Me.GroupBox2.Controls.Add(Me.ChkGrace)
        Me.GroupBox2.Controls.Add(Me.TxtExTime)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.DtpExDate)
        Me.GroupBox2.Controls.Add(Me.ChkExDaysAllStaff)
        Me.GroupBox2.Controls.Add(Me.TxtExDays)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.TxtName)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.CboDepartment)
        Me.GroupBox2.Controls.Add(Me.ChkFemaleTime)
        Me.GroupBox2.Controls.Add(Me.Label26)
        Me.GroupBox2.Controls.Add(Me.CboBranch)
        Me.GroupBox2.Controls.Add(Me.ChkNewFormat)
        Me.GroupBox2.Controls.Add(Me.CmdNew)
        Me.GroupBox2.Controls.Add(Me.ChkInOut)
        Me.GroupBox2.Controls.Add(Me.Panel1)
        Me.GroupBox2.Controls.Add(Me.cboStaff)
        Me.GroupBox2.Controls.Add(Me.cmdMattdImport)
        Me.GroupBox2.Controls.Add(Me.cmdAttndImport)
        Me.GroupBox2.Controls.Add(Me.RadioPresentofweekoff)
        Me.GroupBox2.Controls.Add(Me.RadioLate)
        Me.GroupBox2.Controls.Add(Me.RadioAbsent)
        Me.GroupBox2.Controls.Add(Me.RadioWork)
        Me.GroupBox2.Controls.Add(Me.CmdOk)
        Me.GroupBox2.Controls.Add(Me.CmdExit)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.DtpToDate)
        Me.GroupBox2.Controls.Add(Me.DtpFrDate)
        Me.GroupBox2.Controls.Add(Me.chkRetdEmp)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.Button1)
        Me.GroupBox2.Location = New System.Drawing.Point(16, 6)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(993, 208)
        Me.GroupBox2.TabIndex = 144
        Me.GroupBox2.TabStop = False
        '
        'RadioWeekOff
        '
        Me.RadioWeekOff.AutoSize = True
        Me.RadioWeekOff.ForeColor = System.Drawing.Color.Blue
        Me.RadioWeekOff.Location = New System.Drawing.Point(194, 104)
        Me.RadioWeekOff.Name = "RadioWeekOff"
        Me.RadioWeekOff.Size = New System.Drawing.Size(68, 17)
        Me.RadioWeekOff.TabIndex = 379
        Me.RadioWeekOff.Text = "WeekOff"
        Me.RadioWeekOff.UseVisualStyleBackColor = True
        '
        'CmdAll
        '
        Me.CmdAll.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.CmdAll.AutoEllipsis = True
        Me.CmdAll.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdAll.BackColor = System.Drawing.Color.Transparent
        Me.CmdAll.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdAll.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdAll.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdAll.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdAll.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdAll.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.World, CType(0, Byte), True)
        Me.CmdAll.ForeColor = System.Drawing.Color.Blue
        Me.CmdAll.Image = CType(resources.GetObject("CmdAll.Image"), System.Drawing.Image)
        Me.CmdAll.Location = New System.Drawing.Point(286, 126)
        Me.CmdAll.Name = "CmdAll"
        Me.CmdAll.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdAll.Size = New System.Drawing.Size(65, 25)
        Me.CmdAll.TabIndex = 378
        Me.CmdAll.Text = "ALL"
        Me.CmdAll.UseVisualStyleBackColor = False
        '
        'MsfLateCommers
        '
        Me.MsfLateCommers.ColumnInfo = "10,1,0,0,0,85,Columns:"
        Me.MsfLateCommers.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Solid
        Me.MsfLateCommers.Location = New System.Drawing.Point(484, 90)
        Me.MsfLateCommers.Name = "MsfLateCommers"
        Me.MsfLateCommers.Rows.DefaultSize = 17
        Me.MsfLateCommers.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.MsfLateCommers.Size = New System.Drawing.Size(41, 45)
        Me.MsfLateCommers.StyleInfo = resources.GetString("MsfLateCommers.StyleInfo")
        Me.MsfLateCommers.TabIndex = 376
        Me.MsfLateCommers.Visible = False
        '
        'MsfPresentWeekOff
        '
        Me.MsfPresentWeekOff.ColumnInfo = "10,1,0,0,0,85,Columns:"
        Me.MsfPresentWeekOff.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Solid
        Me.MsfPresentWeekOff.Location = New System.Drawing.Point(476, 82)
        Me.MsfPresentWeekOff.Name = "MsfPresentWeekOff"
        Me.MsfPresentWeekOff.Rows.DefaultSize = 17
        Me.MsfPresentWeekOff.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.MsfPresentWeekOff.Size = New System.Drawing.Size(41, 45)
        Me.MsfPresentWeekOff.StyleInfo = resources.GetString("MsfPresentWeekOff.StyleInfo")
        Me.MsfPresentWeekOff.TabIndex = 375
        Me.MsfPresentWeekOff.Visible = False
        '
        'MsfAbsentList
        '
        Me.MsfAbsentList.ColumnInfo = "10,1,0,0,0,85,Columns:"
        Me.MsfAbsentList.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Solid
        Me.MsfAbsentList.Location = New System.Drawing.Point(476, 31)
        Me.MsfAbsentList.Name = "MsfAbsentList"
        Me.MsfAbsentList.Rows.DefaultSize = 17
        Me.MsfAbsentList.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.MsfAbsentList.Size = New System.Drawing.Size(41, 45)
        Me.MsfAbsentList.StyleInfo = resources.GetString("MsfAbsentList.StyleInfo")
        Me.MsfAbsentList.TabIndex = 374
        Me.MsfAbsentList.Visible = False
        '
        'ChkGrace
        '
        Me.ChkGrace.AutoSize = True
        Me.ChkGrace.ForeColor = System.Drawing.Color.Blue
        Me.ChkGrace.Location = New System.Drawing.Point(903, 184)
        Me.ChkGrace.Name = "ChkGrace"
        Me.ChkGrace.Size = New System.Drawing.Size(92, 17)
        Me.ChkGrace.TabIndex = 372
        Me.ChkGrace.Text = "GRACE TIME"
        Me.ChkGrace.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkGrace.UseVisualStyleBackColor = True
        Me.ChkGrace.Visible = False
        '
        'TxtExTime
        '
        Me.TxtExTime.AcceptsReturn = True
        Me.TxtExTime.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtExTime.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtExTime.Enabled = False
        Me.TxtExTime.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtExTime.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtExTime.Location = New System.Drawing.Point(824, 179)
        Me.TxtExTime.MaxLength = 0
        Me.TxtExTime.Name = "TxtExTime"
        Me.TxtExTime.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtExTime.Size = New System.Drawing.Size(74, 26)
        Me.TxtExTime.TabIndex = 370
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Blue
        Me.Label7.Location = New System.Drawing.Point(765, 186)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(53, 13)
        Me.Label7.TabIndex = 371
        Me.Label7.Text = "EX_TIME"
        '
        'DtpExDate
        '
        Me.DtpExDate.CalendarTitleForeColor = System.Drawing.SystemColors.Window
        Me.DtpExDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpExDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpExDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpExDate.Location = New System.Drawing.Point(632, 179)
        Me.DtpExDate.Name = "DtpExDate"
        Me.DtpExDate.Size = New System.Drawing.Size(128, 26)
        Me.DtpExDate.TabIndex = 369
        '
        'ChkExDaysAllStaff
        '
        Me.ChkExDaysAllStaff.AutoSize = True
        Me.ChkExDaysAllStaff.ForeColor = System.Drawing.Color.Blue
        Me.ChkExDaysAllStaff.Location = New System.Drawing.Point(551, 184)
        Me.ChkExDaysAllStaff.Name = "ChkExDaysAllStaff"
        Me.ChkExDaysAllStaff.Size = New System.Drawing.Size(81, 17)
        Me.ChkExDaysAllStaff.TabIndex = 368
        Me.ChkExDaysAllStaff.Text = "ALL STAFF"
        Me.ChkExDaysAllStaff.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkExDaysAllStaff.UseVisualStyleBackColor = True
        '
        'TxtExDays
        '
        Me.TxtExDays.AcceptsReturn = True
        Me.TxtExDays.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtExDays.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtExDays.Enabled = False
        Me.TxtExDays.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtExDays.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtExDays.Location = New System.Drawing.Point(470, 178)
        Me.TxtExDays.MaxLength = 0
        Me.TxtExDays.Name = "TxtExDays"
        Me.TxtExDays.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtExDays.Size = New System.Drawing.Size(74, 26)
        Me.TxtExDays.TabIndex = 366
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Location = New System.Drawing.Point(411, 185)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(56, 13)
        Me.Label6.TabIndex = 367
        Me.Label6.Text = "EX_DAYS"
        '
        'TxtName
        '
        Me.TxtName.AcceptsReturn = True
        Me.TxtName.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtName.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtName.Location = New System.Drawing.Point(281, 178)
        Me.TxtName.MaxLength = 0
        Me.TxtName.Name = "TxtName"
        Me.TxtName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtName.Size = New System.Drawing.Size(122, 26)
        Me.TxtName.TabIndex = 364
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(201, 185)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(85, 13)
        Me.Label5.TabIndex = 365
        Me.Label5.Text = "SEARCH NAME"
        '
        'CboDepartment
        '
        Me.CboDepartment.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboDepartment.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboDepartment.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboDepartment.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboDepartment.FormattingEnabled = True
        Me.CboDepartment.Location = New System.Drawing.Point(60, 38)
        Me.CboDepartment.Name = "CboDepartment"
        Me.CboDepartment.Size = New System.Drawing.Size(349, 23)
        Me.CboDepartment.TabIndex = 362
        '
        'ChkFemaleTime
        '
        Me.ChkFemaleTime.AutoSize = True
        Me.ChkFemaleTime.ForeColor = System.Drawing.Color.Blue
        Me.ChkFemaleTime.Location = New System.Drawing.Point(94, 187)
        Me.ChkFemaleTime.Name = "ChkFemaleTime"
        Me.ChkFemaleTime.Size = New System.Drawing.Size(86, 17)
        Me.ChkFemaleTime.TabIndex = 50
        Me.ChkFemaleTime.Text = "Female Time"
        Me.ChkFemaleTime.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkFemaleTime.UseVisualStyleBackColor = True
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.ForeColor = System.Drawing.Color.Blue
        Me.Label26.Location = New System.Drawing.Point(3, 9)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(41, 13)
        Me.Label26.TabIndex = 49
        Me.Label26.Text = "Branch"
        '
        'CboBranch
        '
        Me.CboBranch.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboBranch.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboBranch.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboBranch.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboBranch.FormattingEnabled = True
        Me.CboBranch.Location = New System.Drawing.Point(60, 4)
        Me.CboBranch.Name = "CboBranch"
        Me.CboBranch.Size = New System.Drawing.Size(349, 23)
        Me.CboBranch.TabIndex = 0
        '
        'ChkNewFormat
        '
        Me.ChkNewFormat.AutoSize = True
        Me.ChkNewFormat.Checked = True
        Me.ChkNewFormat.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkNewFormat.ForeColor = System.Drawing.Color.Blue
        Me.ChkNewFormat.Location = New System.Drawing.Point(95, 133)
        Me.ChkNewFormat.Name = "ChkNewFormat"
        Me.ChkNewFormat.Size = New System.Drawing.Size(83, 17)
        Me.ChkNewFormat.TabIndex = 47
        Me.ChkNewFormat.Text = "New Format"
        Me.ChkNewFormat.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkNewFormat.UseVisualStyleBackColor = True
        '
        'CmdNew
        '
        Me.CmdNew.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.CmdNew.AutoEllipsis = True
        Me.CmdNew.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdNew.BackColor = System.Drawing.Color.Transparent
        Me.CmdNew.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdNew.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdNew.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdNew.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdNew.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdNew.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.World, CType(0, Byte), True)
        Me.CmdNew.ForeColor = System.Drawing.Color.Blue
        Me.CmdNew.Image = CType(resources.GetObject("CmdNew.Image"), System.Drawing.Image)
        Me.CmdNew.Location = New System.Drawing.Point(554, 62)
        Me.CmdNew.Name = "CmdNew"
        Me.CmdNew.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdNew.Size = New System.Drawing.Size(94, 62)
        Me.CmdNew.TabIndex = 46
        Me.CmdNew.Text = "New"
        Me.CmdNew.UseVisualStyleBackColor = False
        Me.CmdNew.Visible = False
        '
        'DtpToDate
        '
        Me.DtpToDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpToDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpToDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpToDate.Location = New System.Drawing.Point(60, 100)
        Me.DtpToDate.Name = "DtpToDate"
        Me.DtpToDate.Size = New System.Drawing.Size(128, 26)
        Me.DtpToDate.TabIndex = 3
        '
        'DtpFrDate
        '
        Me.DtpFrDate.CalendarTitleForeColor = System.Drawing.SystemColors.Window
        Me.DtpFrDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpFrDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpFrDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpFrDate.Location = New System.Drawing.Point(60, 70)
        Me.DtpFrDate.Name = "DtpFrDate"
        Me.DtpFrDate.Size = New System.Drawing.Size(128, 26)
        Me.DtpFrDate.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(3, 43)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(62, 13)
        Me.Label2.TabIndex = 363
        Me.Label2.Text = "Department"
        '
        'SkTimer
        '
        Me.SkTimer.Interval = 1000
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
        Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.World, CType(0, Byte), True)
        Me.Button1.ForeColor = System.Drawing.Color.Blue
        Me.Button1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Me.Button1.Location = New System.Drawing.Point(286, 152)
        Me.Button1.Name = "Button1"
        Me.Button1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button1.Size = New System.Drawing.Size(65, 25)
        Me.Button1.TabIndex = 380
        Me.Button1.Text = "Clear"
        Me.Button1.UseVisualStyleBackColor = False
        '
        'FrmAttendance
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources._30
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1020, 685)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.TxtAmount)
        Me.Controls.Add(Me.GroupBox2)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "FrmAttendance"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ATTENDANCE"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.MsfWorking, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MsfAttnd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.C1FlexGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.MsfLateCommers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MsfPresentWeekOff, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MsfAbsentList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
