Partial Class FrmStaffAdvanceReport
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmStaffAdvanceReport))
        Me.LblHelp = New System.Windows.Forms.Label()
        Me.FrameView = New System.Windows.Forms.Panel()
        Me.PanelFind = New System.Windows.Forms.Panel()
        Me.CboFind = New System.Windows.Forms.ComboBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.DataBal = New System.Windows.Forms.DataGridView()
        Me.DataAll = New System.Windows.Forms.DataGridView()
        Me.LstName = New System.Windows.Forms.ListView()
        Me.CmdExit = New System.Windows.Forms.Button()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.CboBranchV = New System.Windows.Forms.ComboBox()
        Me.MsfReport = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.cmdSummary = New System.Windows.Forms.Button()
        Me.CmbParty1 = New System.Windows.Forms.ComboBox()
        Me.TxtSearchBillNoTo = New System.Windows.Forms.TextBox()
        Me.DtpViewTo = New System.Windows.Forms.DateTimePicker()
        Me.TxtToAmt = New System.Windows.Forms.TextBox()
        Me.TxtFrAmt = New System.Windows.Forms.TextBox()
        Me.TxtSearchBillNo = New System.Windows.Forms.TextBox()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.Label60 = New System.Windows.Forms.Label()
        Me.Label61 = New System.Windows.Forms.Label()
        Me.cbouser = New System.Windows.Forms.ComboBox()
        Me.Label62 = New System.Windows.Forms.Label()
        Me.CboNode = New System.Windows.Forms.ComboBox()
        Me.Label63 = New System.Windows.Forms.Label()
        Me.DtpView = New System.Windows.Forms.DateTimePicker()
        Me.Label59 = New System.Windows.Forms.Label()
        Me.ChkSummary = New System.Windows.Forms.CheckBox()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.RadioJewelView = New System.Windows.Forms.RadioButton()
        Me.RadioPBView = New System.Windows.Forms.RadioButton()
        Me.RadioAllView = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.LblTrans = New System.Windows.Forms.Label()
        Me.ChkNil = New System.Windows.Forms.CheckBox()
        Me.SkTimer = New System.Windows.Forms.Timer(Me.components)
        Me.FrameView.SuspendLayout()
        Me.PanelFind.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.DataBal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataAll, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MsfReport, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'LblHelp
        '
        Me.LblHelp.BackColor = System.Drawing.Color.Transparent
        Me.LblHelp.Font = New System.Drawing.Font("Times New Roman", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblHelp.ForeColor = System.Drawing.Color.Blue
        Me.LblHelp.Location = New System.Drawing.Point(5, 668)
        Me.LblHelp.Name = "LblHelp"
        Me.LblHelp.Size = New System.Drawing.Size(988, 23)
        Me.LblHelp.TabIndex = 212
        Me.LblHelp.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'FrameView
        '
        Me.FrameView.BackColor = System.Drawing.Color.Transparent
        Me.FrameView.Controls.Add(Me.PanelFind)
        Me.FrameView.Controls.Add(Me.GroupBox1)
        Me.FrameView.Controls.Add(Me.CmdExit)
        Me.FrameView.Controls.Add(Me.Label18)
        Me.FrameView.Controls.Add(Me.CboBranchV)
        Me.FrameView.Controls.Add(Me.MsfReport)
        Me.FrameView.Controls.Add(Me.cmdSummary)
        Me.FrameView.Controls.Add(Me.CmbParty1)
        Me.FrameView.Controls.Add(Me.TxtSearchBillNoTo)
        Me.FrameView.Controls.Add(Me.DtpViewTo)
        Me.FrameView.Controls.Add(Me.TxtToAmt)
        Me.FrameView.Controls.Add(Me.TxtFrAmt)
        Me.FrameView.Controls.Add(Me.TxtSearchBillNo)
        Me.FrameView.Controls.Add(Me.Label58)
        Me.FrameView.Controls.Add(Me.Label57)
        Me.FrameView.Controls.Add(Me.Label60)
        Me.FrameView.Controls.Add(Me.Label61)
        Me.FrameView.Controls.Add(Me.cbouser)
        Me.FrameView.Controls.Add(Me.Label62)
        Me.FrameView.Controls.Add(Me.CboNode)
        Me.FrameView.Controls.Add(Me.Label63)
        Me.FrameView.Controls.Add(Me.DtpView)
        Me.FrameView.Controls.Add(Me.Label59)
        Me.FrameView.Controls.Add(Me.ChkSummary)
        Me.FrameView.Controls.Add(Me.Panel3)
        Me.FrameView.Controls.Add(Me.Label1)
        Me.FrameView.Controls.Add(Me.LblTrans)
        Me.FrameView.Controls.Add(Me.ChkNil)
        Me.FrameView.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FrameView.Location = New System.Drawing.Point(12, 12)
        Me.FrameView.Name = "FrameView"
        Me.FrameView.Size = New System.Drawing.Size(968, 653)
        Me.FrameView.TabIndex = 211
        Me.FrameView.Visible = False
        '
        'PanelFind
        '
        Me.PanelFind.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.PanelFind.Controls.Add(Me.CboFind)
        Me.PanelFind.Location = New System.Drawing.Point(444, 178)
        Me.PanelFind.Name = "PanelFind"
        Me.PanelFind.Size = New System.Drawing.Size(80, 33)
        Me.PanelFind.TabIndex = 626
        Me.PanelFind.Visible = False
        '
        'CboFind
        '
        Me.CboFind.BackColor = System.Drawing.Color.WhiteSmoke
        Me.CboFind.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboFind.FormattingEnabled = True
        Me.CboFind.Location = New System.Drawing.Point(2, 0)
        Me.CboFind.Name = "CboFind"
        Me.CboFind.Size = New System.Drawing.Size(521, 23)
        Me.CboFind.TabIndex = 11
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.DataBal)
        Me.GroupBox1.Controls.Add(Me.DataAll)
        Me.GroupBox1.Controls.Add(Me.LstName)
        Me.GroupBox1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(8, Byte), Integer))
        Me.GroupBox1.Location = New System.Drawing.Point(569, -15)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(387, 192)
        Me.GroupBox1.TabIndex = 631
        Me.GroupBox1.TabStop = False
        '
        'DataBal
        '
        Me.DataBal.AllowUserToDeleteRows = False
        Me.DataBal.BackgroundColor = System.Drawing.Color.WhiteSmoke
        Me.DataBal.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataBal.Location = New System.Drawing.Point(794, 16)
        Me.DataBal.Name = "DataBal"
        Me.DataBal.ReadOnly = True
        Me.DataBal.RowHeadersVisible = False
        Me.DataBal.Size = New System.Drawing.Size(193, 281)
        Me.DataBal.TabIndex = 168
        Me.DataBal.Visible = False
        '
        'DataAll
        '
        Me.DataAll.AllowUserToDeleteRows = False
        Me.DataAll.BackgroundColor = System.Drawing.Color.WhiteSmoke
        Me.DataAll.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataAll.Location = New System.Drawing.Point(794, 16)
        Me.DataAll.Name = "DataAll"
        Me.DataAll.ReadOnly = True
        Me.DataAll.RowHeadersVisible = False
        Me.DataAll.Size = New System.Drawing.Size(193, 281)
        Me.DataAll.TabIndex = 162
        Me.DataAll.Visible = False
        '
        'LstName
        '
        Me.LstName.AllowColumnReorder = True
        Me.LstName.AllowDrop = True
        Me.LstName.AutoArrange = False
        Me.LstName.BackColor = System.Drawing.Color.White
        Me.LstName.BackgroundImageTiled = True
        Me.LstName.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LstName.ForeColor = System.Drawing.Color.Black
        Me.LstName.FullRowSelect = True
        Me.LstName.GridLines = True
        Me.LstName.LabelEdit = True
        Me.LstName.Location = New System.Drawing.Point(6, 15)
        Me.LstName.MultiSelect = False
        Me.LstName.Name = "LstName"
        Me.LstName.Size = New System.Drawing.Size(375, 174)
        Me.LstName.TabIndex = 139
        Me.LstName.UseCompatibleStateImageBehavior = False
        Me.LstName.View = System.Windows.Forms.View.Details
        '
        'CmdExit
        '
        Me.CmdExit.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.CmdExit.AutoEllipsis = True
        Me.CmdExit.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdExit.BackColor = System.Drawing.Color.Transparent
        Me.CmdExit.BackgroundImage = CType(resources.GetObject("CmdExit.BackgroundImage"), System.Drawing.Image)
        Me.CmdExit.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdExit.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdExit.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdExit.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdExit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdExit.ForeColor = System.Drawing.Color.Blue
        Me.CmdExit.Image = CType(resources.GetObject("CmdExit.Image"), System.Drawing.Image)
        Me.CmdExit.Location = New System.Drawing.Point(499, 148)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdExit.Size = New System.Drawing.Size(64, 25)
        Me.CmdExit.TabIndex = 13
        Me.CmdExit.Text = "E&XIT"
        Me.CmdExit.UseVisualStyleBackColor = False
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.Color.Blue
        Me.Label18.Location = New System.Drawing.Point(4, 10)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(65, 16)
        Me.Label18.TabIndex = 312
        Me.Label18.Text = "BRANCH"
        '
        'CboBranchV
        '
        Me.CboBranchV.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboBranchV.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboBranchV.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboBranchV.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboBranchV.FormattingEnabled = True
        Me.CboBranchV.Location = New System.Drawing.Point(73, 7)
        Me.CboBranchV.Name = "CboBranchV"
        Me.CboBranchV.Size = New System.Drawing.Size(490, 23)
        Me.CboBranchV.TabIndex = 0
        '
        'MsfReport
        '
        Me.MsfReport.AllowEditing = False
        Me.MsfReport.BackColor = System.Drawing.Color.White
        Me.MsfReport.ColumnInfo = "15,0,0,0,0,85,Columns:"
        Me.MsfReport.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.MsfReport.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MsfReport.Location = New System.Drawing.Point(3, 182)
        Me.MsfReport.Name = "MsfReport"
        Me.MsfReport.Rows.DefaultSize = 17
        Me.MsfReport.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.MsfReport.Size = New System.Drawing.Size(962, 467)
        Me.MsfReport.StyleInfo = resources.GetString("MsfReport.StyleInfo")
        Me.MsfReport.TabIndex = 14
        Me.MsfReport.Visible = False
        '
        'cmdSummary
        '
        Me.cmdSummary.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.cmdSummary.AutoEllipsis = True
        Me.cmdSummary.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdSummary.BackColor = System.Drawing.Color.Transparent
        Me.cmdSummary.BackgroundImage = CType(resources.GetObject("cmdSummary.BackgroundImage"), System.Drawing.Image)
        Me.cmdSummary.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdSummary.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdSummary.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.cmdSummary.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.cmdSummary.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSummary.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSummary.ForeColor = System.Drawing.Color.Blue
        Me.cmdSummary.Image = CType(resources.GetObject("cmdSummary.Image"), System.Drawing.Image)
        Me.cmdSummary.Location = New System.Drawing.Point(433, 148)
        Me.cmdSummary.Name = "cmdSummary"
        Me.cmdSummary.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSummary.Size = New System.Drawing.Size(64, 25)
        Me.cmdSummary.TabIndex = 12
        Me.cmdSummary.Text = "&RUN"
        Me.cmdSummary.UseVisualStyleBackColor = False
        '
        'CmbParty1
        '
        Me.CmbParty1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbParty1.FormattingEnabled = True
        Me.CmbParty1.Location = New System.Drawing.Point(73, 42)
        Me.CmbParty1.Name = "CmbParty1"
        Me.CmbParty1.Size = New System.Drawing.Size(490, 24)
        Me.CmbParty1.TabIndex = 1
        '
        'TxtSearchBillNoTo
        '
        Me.TxtSearchBillNoTo.Location = New System.Drawing.Point(178, 114)
        Me.TxtSearchBillNoTo.Name = "TxtSearchBillNoTo"
        Me.TxtSearchBillNoTo.Size = New System.Drawing.Size(105, 22)
        Me.TxtSearchBillNoTo.TabIndex = 5
        '
        'DtpViewTo
        '
        Me.DtpViewTo.CustomFormat = "dd/MMM/yyyy"
        Me.DtpViewTo.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpViewTo.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpViewTo.Location = New System.Drawing.Point(353, 78)
        Me.DtpViewTo.Name = "DtpViewTo"
        Me.DtpViewTo.Size = New System.Drawing.Size(210, 24)
        Me.DtpViewTo.TabIndex = 3
        '
        'TxtToAmt
        '
        Me.TxtToAmt.Location = New System.Drawing.Point(458, 114)
        Me.TxtToAmt.Name = "TxtToAmt"
        Me.TxtToAmt.Size = New System.Drawing.Size(105, 22)
        Me.TxtToAmt.TabIndex = 7
        '
        'TxtFrAmt
        '
        Me.TxtFrAmt.Location = New System.Drawing.Point(353, 114)
        Me.TxtFrAmt.Name = "TxtFrAmt"
        Me.TxtFrAmt.Size = New System.Drawing.Size(105, 22)
        Me.TxtFrAmt.TabIndex = 6
        '
        'TxtSearchBillNo
        '
        Me.TxtSearchBillNo.Location = New System.Drawing.Point(73, 114)
        Me.TxtSearchBillNo.Name = "TxtSearchBillNo"
        Me.TxtSearchBillNo.Size = New System.Drawing.Size(104, 22)
        Me.TxtSearchBillNo.TabIndex = 4
        '
        'Label58
        '
        Me.Label58.AutoSize = True
        Me.Label58.ForeColor = System.Drawing.Color.Blue
        Me.Label58.Location = New System.Drawing.Point(4, 46)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(47, 16)
        Me.Label58.TabIndex = 199
        Me.Label58.Text = "NAME"
        '
        'Label57
        '
        Me.Label57.AutoSize = True
        Me.Label57.ForeColor = System.Drawing.Color.Blue
        Me.Label57.Location = New System.Drawing.Point(581, 114)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(27, 16)
        Me.Label57.TabIndex = 98
        Me.Label57.Text = "TO"
        '
        'Label60
        '
        Me.Label60.AutoSize = True
        Me.Label60.ForeColor = System.Drawing.Color.Blue
        Me.Label60.Location = New System.Drawing.Point(282, 117)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(62, 16)
        Me.Label60.TabIndex = 96
        Me.Label60.Text = "FR_AMT"
        '
        'Label61
        '
        Me.Label61.AutoSize = True
        Me.Label61.ForeColor = System.Drawing.Color.Blue
        Me.Label61.Location = New System.Drawing.Point(4, 117)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(54, 16)
        Me.Label61.TabIndex = 94
        Me.Label61.Text = "BILLNO"
        '
        'cbouser
        '
        Me.cbouser.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbouser.FormattingEnabled = True
        Me.cbouser.Location = New System.Drawing.Point(787, 204)
        Me.cbouser.Name = "cbouser"
        Me.cbouser.Size = New System.Drawing.Size(145, 24)
        Me.cbouser.TabIndex = 91
        Me.cbouser.Visible = False
        '
        'Label62
        '
        Me.Label62.AutoSize = True
        Me.Label62.ForeColor = System.Drawing.Color.Blue
        Me.Label62.Location = New System.Drawing.Point(744, 209)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(37, 16)
        Me.Label62.TabIndex = 90
        Me.Label62.Text = "User"
        Me.Label62.Visible = False
        '
        'CboNode
        '
        Me.CboNode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboNode.FormattingEnabled = True
        Me.CboNode.Location = New System.Drawing.Point(595, 204)
        Me.CboNode.Name = "CboNode"
        Me.CboNode.Size = New System.Drawing.Size(145, 24)
        Me.CboNode.TabIndex = 89
        Me.CboNode.Visible = False
        '
        'Label63
        '
        Me.Label63.AutoSize = True
        Me.Label63.ForeColor = System.Drawing.Color.Blue
        Me.Label63.Location = New System.Drawing.Point(553, 206)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(42, 16)
        Me.Label63.TabIndex = 88
        Me.Label63.Text = "Node"
        Me.Label63.Visible = False
        '
        'DtpView
        '
        Me.DtpView.CustomFormat = "dd/MMM/yyyy"
        Me.DtpView.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpView.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpView.Location = New System.Drawing.Point(73, 78)
        Me.DtpView.Name = "DtpView"
        Me.DtpView.Size = New System.Drawing.Size(210, 24)
        Me.DtpView.TabIndex = 2
        '
        'Label59
        '
        Me.Label59.AutoSize = True
        Me.Label59.ForeColor = System.Drawing.Color.Blue
        Me.Label59.Location = New System.Drawing.Point(4, 82)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(70, 16)
        Me.Label59.TabIndex = 206
        Me.Label59.Text = "FR_DATE"
        '
        'ChkSummary
        '
        Me.ChkSummary.AutoSize = True
        Me.ChkSummary.Checked = True
        Me.ChkSummary.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkSummary.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkSummary.ForeColor = System.Drawing.Color.Blue
        Me.ChkSummary.Location = New System.Drawing.Point(353, 150)
        Me.ChkSummary.Name = "ChkSummary"
        Me.ChkSummary.Size = New System.Drawing.Size(84, 20)
        Me.ChkSummary.TabIndex = 11
        Me.ChkSummary.Text = "Summary"
        Me.ChkSummary.UseVisualStyleBackColor = True
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.RadioJewelView)
        Me.Panel3.Controls.Add(Me.RadioPBView)
        Me.Panel3.Controls.Add(Me.RadioAllView)
        Me.Panel3.Location = New System.Drawing.Point(7, 148)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(267, 25)
        Me.Panel3.TabIndex = 627
        '
        'RadioJewelView
        '
        Me.RadioJewelView.AutoSize = True
        Me.RadioJewelView.ForeColor = System.Drawing.Color.Blue
        Me.RadioJewelView.Location = New System.Drawing.Point(129, 3)
        Me.RadioJewelView.Name = "RadioJewelView"
        Me.RadioJewelView.Size = New System.Drawing.Size(136, 20)
        Me.RadioJewelView.TabIndex = 10
        Me.RadioJewelView.Text = "JEWEL BALANCE"
        Me.RadioJewelView.UseVisualStyleBackColor = True
        '
        'RadioPBView
        '
        Me.RadioPBView.AutoSize = True
        Me.RadioPBView.ForeColor = System.Drawing.Color.Blue
        Me.RadioPBView.Location = New System.Drawing.Point(69, 3)
        Me.RadioPBView.Name = "RadioPBView"
        Me.RadioPBView.Size = New System.Drawing.Size(44, 20)
        Me.RadioPBView.TabIndex = 9
        Me.RadioPBView.Text = "PB"
        Me.RadioPBView.UseVisualStyleBackColor = True
        '
        'RadioAllView
        '
        Me.RadioAllView.AutoSize = True
        Me.RadioAllView.Checked = True
        Me.RadioAllView.ForeColor = System.Drawing.Color.Blue
        Me.RadioAllView.Location = New System.Drawing.Point(4, 3)
        Me.RadioAllView.Name = "RadioAllView"
        Me.RadioAllView.Size = New System.Drawing.Size(49, 20)
        Me.RadioAllView.TabIndex = 8
        Me.RadioAllView.TabStop = True
        Me.RadioAllView.Text = "ALL"
        Me.RadioAllView.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(282, 82)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(71, 16)
        Me.Label1.TabIndex = 628
        Me.Label1.Text = "TO_DATE"
        '
        'LblTrans
        '
        Me.LblTrans.BackColor = System.Drawing.Color.Transparent
        Me.LblTrans.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblTrans.ForeColor = System.Drawing.Color.Blue
        Me.LblTrans.Location = New System.Drawing.Point(485, 2)
        Me.LblTrans.Name = "LblTrans"
        Me.LblTrans.Size = New System.Drawing.Size(480, 32)
        Me.LblTrans.TabIndex = 630
        Me.LblTrans.Text = "STAFF ADVANCE REPORT"
        Me.LblTrans.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ChkNil
        '
        Me.ChkNil.AutoSize = True
        Me.ChkNil.Checked = True
        Me.ChkNil.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkNil.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkNil.ForeColor = System.Drawing.Color.Blue
        Me.ChkNil.Location = New System.Drawing.Point(282, 151)
        Me.ChkNil.Name = "ChkNil"
        Me.ChkNil.Size = New System.Drawing.Size(46, 20)
        Me.ChkNil.TabIndex = 632
        Me.ChkNil.Text = "Nill"
        Me.ChkNil.UseVisualStyleBackColor = True
        '
        'SkTimer
        '
        Me.SkTimer.Interval = 1000
        '
        'FrmStaffAdvanceReport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources._30
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1008, 730)
        Me.Controls.Add(Me.LblHelp)
        Me.Controls.Add(Me.FrameView)
        Me.DoubleBuffered = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FrmStaffAdvanceReport"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "STAFF ADVANCE REPORT"
        Me.FrameView.ResumeLayout(False)
        Me.FrameView.PerformLayout()
        Me.PanelFind.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.DataBal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataAll, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MsfReport, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
