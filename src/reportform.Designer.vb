Partial Class reportform
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(reportform))
        Me.cmdemail = New System.Windows.Forms.Button
        Me.Label8 = New System.Windows.Forms.Label
        Me.LblFrDate = New System.Windows.Forms.Label
        Me.FrameDate = New System.Windows.Forms.Panel
        Me.DtpToDate = New System.Windows.Forms.DateTimePicker
        Me.DtpFrDate = New System.Windows.Forms.DateTimePicker
        Me.LblToDate = New System.Windows.Forms.Label
        Me.LstName = New System.Windows.Forms.ListView
        Me.ComboBox2 = New System.Windows.Forms.ComboBox
        Me.imgfish = New System.Windows.Forms.PictureBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.PanelPrgBar = New System.Windows.Forms.Panel
        Me.TxtPageLines = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.LblMain = New System.Windows.Forms.Label
        Me.LstAll = New System.Windows.Forms.ListView
        Me.BindingSource1 = New System.Windows.Forms.BindingSource(Me.components)
        Me.SKPrintDialog = New System.Windows.Forms.PrintDialog
        Me.SKPrint = New System.Drawing.Printing.PrintDocument : PrintInPlace(Me.SKPrint)
        Me.SkTimer = New System.Windows.Forms.Timer(Me.components)
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.cmdExit = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.TxtSMSmsg = New System.Windows.Forms.TextBox
        Me.cmdSMS = New System.Windows.Forms.Button
        Me.TXTEMAIL = New System.Windows.Forms.TextBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.TxtPortNo = New System.Windows.Forms.TextBox
        Me.TxtNodeNo = New System.Windows.Forms.TextBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.LstSticker = New System.Windows.Forms.ListView
        Me.TxtWedMsg = New System.Windows.Forms.TextBox
        Me.TxtFont = New System.Windows.Forms.TextBox
        Me.cmdClose = New System.Windows.Forms.Button
        Me.CmdStickerPrint = New System.Windows.Forms.Button
        Me.TxtNoLinesPrintPerPageH = New System.Windows.Forms.TextBox
        Me.TxtNoLettersPerLblV = New System.Windows.Forms.TextBox
        Me.TxtNoSpacePerLblV = New System.Windows.Forms.TextBox
        Me.Label20 = New System.Windows.Forms.Label
        Me.H = New System.Windows.Forms.Panel
        Me.LstPrint = New System.Windows.Forms.ListView
        Me.CboEmpty = New System.Windows.Forms.ComboBox
        Me.CboLineSpace = New System.Windows.Forms.ComboBox
        Me.CboSize = New System.Windows.Forms.ComboBox
        Me.CboHead = New System.Windows.Forms.ComboBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.TxtNoSpacePerLblH = New System.Windows.Forms.TextBox
        Me.TxtNoLinesPerLblH = New System.Windows.Forms.TextBox
        Me.TxtNoLinesPerPageH = New System.Windows.Forms.TextBox
        Me.TxtNoLblPerPageH = New System.Windows.Forms.TextBox
        Me.Frame2 = New System.Windows.Forms.Panel
        Me.cusflx = New System.Windows.Forms.ListView
        Me.Frame4 = New System.Windows.Forms.Panel
        Me.PanelStickerPrint = New System.Windows.Forms.Panel
        Me.TxtFont1 = New System.Windows.Forms.TextBox
        Me.Label23 = New System.Windows.Forms.Label
        Me.TxtFontSize = New System.Windows.Forms.TextBox
        Me.TxtLeft = New System.Windows.Forms.TextBox
        Me.TxtTop = New System.Windows.Forms.TextBox
        Me.Label21 = New System.Windows.Forms.Label
        Me.TxtNoLblPerPageV = New System.Windows.Forms.TextBox
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Msf = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.SKPrint1 = New System.Drawing.Printing.PrintDocument : PrintInPlace(Me.SKPrint1)
        Me.FrameDate.SuspendLayout()
        CType(Me.imgfish, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelPrgBar.SuspendLayout()
        CType(Me.BindingSource1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.H.SuspendLayout()
        Me.Frame4.SuspendLayout()
        Me.PanelStickerPrint.SuspendLayout()
        CType(Me.Msf, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdemail
        '
        Me.cmdemail.BackColor = System.Drawing.Color.Transparent
        Me.cmdemail.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.cmdemail.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdemail.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdemail.ForeColor = System.Drawing.Color.Blue
        Me.cmdemail.Location = New System.Drawing.Point(937, 2)
        Me.cmdemail.Name = "cmdemail"
        Me.cmdemail.Size = New System.Drawing.Size(62, 23)
        Me.cmdemail.TabIndex = 53
        Me.cmdemail.Text = "EMAIL"
        Me.cmdemail.UseVisualStyleBackColor = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(456, 30)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(33, 14)
        Me.Label8.TabIndex = 47
        Me.Label8.Text = "Char"
        '
        'LblFrDate
        '
        Me.LblFrDate.AutoSize = True
        Me.LblFrDate.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblFrDate.ForeColor = System.Drawing.Color.Blue
        Me.LblFrDate.Location = New System.Drawing.Point(6, 8)
        Me.LblFrDate.Name = "LblFrDate"
        Me.LblFrDate.Size = New System.Drawing.Size(31, 14)
        Me.LblFrDate.TabIndex = 45
        Me.LblFrDate.Text = "From"
        '
        'FrameDate
        '
        Me.FrameDate.BackColor = System.Drawing.Color.Transparent
        Me.FrameDate.Controls.Add(Me.LblFrDate)
        Me.FrameDate.Controls.Add(Me.DtpToDate)
        Me.FrameDate.Controls.Add(Me.DtpFrDate)
        Me.FrameDate.Controls.Add(Me.LblToDate)
        Me.FrameDate.Location = New System.Drawing.Point(683, 27)
        Me.FrameDate.Name = "FrameDate"
        Me.FrameDate.Size = New System.Drawing.Size(317, 31)
        Me.FrameDate.TabIndex = 44
        Me.FrameDate.Visible = False
        '
        'DtpToDate
        '
        Me.DtpToDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpToDate.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpToDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpToDate.Location = New System.Drawing.Point(185, 2)
        Me.DtpToDate.Name = "DtpToDate"
        Me.DtpToDate.Size = New System.Drawing.Size(131, 26)
        Me.DtpToDate.TabIndex = 1
        '
        'DtpFrDate
        '
        Me.DtpFrDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpFrDate.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpFrDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpFrDate.Location = New System.Drawing.Point(38, 2)
        Me.DtpFrDate.Name = "DtpFrDate"
        Me.DtpFrDate.Size = New System.Drawing.Size(127, 26)
        Me.DtpFrDate.TabIndex = 0
        '
        'LblToDate
        '
        Me.LblToDate.AutoSize = True
        Me.LblToDate.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblToDate.ForeColor = System.Drawing.Color.Blue
        Me.LblToDate.Location = New System.Drawing.Point(165, 8)
        Me.LblToDate.Name = "LblToDate"
        Me.LblToDate.Size = New System.Drawing.Size(18, 14)
        Me.LblToDate.TabIndex = 44
        Me.LblToDate.Text = "To"
        '
        'LstName
        '
        Me.LstName.AllowColumnReorder = True
        Me.LstName.AllowDrop = True
        Me.LstName.AutoArrange = False
        Me.LstName.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LstName.BackgroundImageTiled = True
        Me.LstName.CheckBoxes = True
        Me.LstName.Font = New System.Drawing.Font("Lucida Console", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LstName.ForeColor = System.Drawing.Color.Black
        Me.LstName.FullRowSelect = True
        Me.LstName.GridLines = True
        Me.LstName.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.LstName.LabelEdit = True
        Me.LstName.Location = New System.Drawing.Point(8, 3)
        Me.LstName.Name = "LstName"
        Me.LstName.Size = New System.Drawing.Size(673, 93)
        Me.LstName.TabIndex = 0
        Me.LstName.UseCompatibleStateImageBehavior = False
        Me.LstName.View = System.Windows.Forms.View.Details
        Me.LstName.Visible = False
        '
        'ComboBox2
        '
        Me.ComboBox2.FormattingEnabled = True
        Me.ComboBox2.Location = New System.Drawing.Point(514, 49)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(62, 22)
        Me.ComboBox2.TabIndex = 50
        '
        'imgfish
        '
        Me.imgfish.BackColor = System.Drawing.Color.Transparent
        Me.imgfish.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.imgfish.Image = CType(resources.GetObject("imgfish.Image"), System.Drawing.Image)
        Me.imgfish.Location = New System.Drawing.Point(531, -17)
        Me.imgfish.Name = "imgfish"
        Me.imgfish.Size = New System.Drawing.Size(113, 110)
        Me.imgfish.TabIndex = 1
        Me.imgfish.TabStop = False
        Me.imgfish.Visible = False
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Location = New System.Drawing.Point(516, 30)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(64, 14)
        Me.Label9.TabIndex = 49
        Me.Label9.Text = "Alignment"
        '
        'ComboBox1
        '
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Location = New System.Drawing.Point(447, 49)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(62, 22)
        Me.ComboBox1.TabIndex = 48
        '
        'PanelPrgBar
        '
        Me.PanelPrgBar.BackColor = System.Drawing.Color.Tomato
        Me.PanelPrgBar.BackgroundImage = CType(resources.GetObject("PanelPrgBar.BackgroundImage"), System.Drawing.Image)
        Me.PanelPrgBar.Controls.Add(Me.imgfish)
        Me.PanelPrgBar.Location = New System.Drawing.Point(12, 547)
        Me.PanelPrgBar.Name = "PanelPrgBar"
        Me.PanelPrgBar.Size = New System.Drawing.Size(573, 115)
        Me.PanelPrgBar.TabIndex = 49
        Me.PanelPrgBar.Visible = False
        '
        'TxtPageLines
        '
        Me.TxtPageLines.Location = New System.Drawing.Point(475, 7)
        Me.TxtPageLines.Name = "TxtPageLines"
        Me.TxtPageLines.Size = New System.Drawing.Size(81, 20)
        Me.TxtPageLines.TabIndex = 45
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(398, 10)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(65, 14)
        Me.Label7.TabIndex = 44
        Me.Label7.Text = "PageLines"
        '
        'LblMain
        '
        Me.LblMain.AutoSize = True
        Me.LblMain.BackColor = System.Drawing.Color.Transparent
        Me.LblMain.Location = New System.Drawing.Point(5, 1)
        Me.LblMain.Name = "LblMain"
        Me.LblMain.Size = New System.Drawing.Size(39, 14)
        Me.LblMain.TabIndex = 42
        Me.LblMain.Text = "Label1"
        Me.LblMain.Visible = False
        '
        'LstAll
        '
        Me.LstAll.AllowColumnReorder = True
        Me.LstAll.AllowDrop = True
        Me.LstAll.AutoArrange = False
        Me.LstAll.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LstAll.BackgroundImageTiled = True
        Me.LstAll.CheckBoxes = True
        Me.LstAll.Font = New System.Drawing.Font("Lucida Console", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LstAll.ForeColor = System.Drawing.Color.Black
        Me.LstAll.FullRowSelect = True
        Me.LstAll.GridLines = True
        Me.LstAll.LabelEdit = True
        Me.LstAll.Location = New System.Drawing.Point(8, 102)
        Me.LstAll.MultiSelect = False
        Me.LstAll.Name = "LstAll"
        Me.LstAll.Size = New System.Drawing.Size(997, 336)
        Me.LstAll.TabIndex = 41
        Me.LstAll.UseCompatibleStateImageBehavior = False
        Me.LstAll.View = System.Windows.Forms.View.Details
        '
        'SKPrintDialog
        '
        Me.SKPrintDialog.UseEXDialog = True
        '
        'SkTimer
        '
        Me.SkTimer.Interval = 1000
        '
        'TextBox1
        '
        Me.TextBox1.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TextBox1.Location = New System.Drawing.Point(58, 7)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(334, 20)
        Me.TextBox1.TabIndex = 46
        '
        'cmdExit
        '
        Me.cmdExit.Location = New System.Drawing.Point(12, 328)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.Size = New System.Drawing.Size(8, 16)
        Me.cmdExit.TabIndex = 45
        Me.cmdExit.Text = "E&xit"
        Me.cmdExit.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(683, 63)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(28, 13)
        Me.Label1.TabIndex = 48
        Me.Label1.Text = "Birth"
        '
        'TxtSMSmsg
        '
        Me.TxtSMSmsg.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtSMSmsg.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtSMSmsg.Location = New System.Drawing.Point(721, 59)
        Me.TxtSMSmsg.Name = "TxtSMSmsg"
        Me.TxtSMSmsg.Size = New System.Drawing.Size(279, 20)
        Me.TxtSMSmsg.TabIndex = 47
        '
        'cmdSMS
        '
        Me.cmdSMS.BackColor = System.Drawing.Color.Transparent
        Me.cmdSMS.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.cmdSMS.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSMS.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSMS.ForeColor = System.Drawing.Color.Blue
        Me.cmdSMS.Location = New System.Drawing.Point(874, 2)
        Me.cmdSMS.Name = "cmdSMS"
        Me.cmdSMS.Size = New System.Drawing.Size(62, 23)
        Me.cmdSMS.TabIndex = 46
        Me.cmdSMS.Text = "SMS"
        Me.cmdSMS.UseVisualStyleBackColor = False
        '
        'TXTEMAIL
        '
        Me.TXTEMAIL.Location = New System.Drawing.Point(885, 123)
        Me.TXTEMAIL.Name = "TXTEMAIL"
        Me.TXTEMAIL.Size = New System.Drawing.Size(75, 20)
        Me.TXTEMAIL.TabIndex = 52
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.Blue
        Me.Label17.Location = New System.Drawing.Point(683, 7)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(53, 13)
        Me.Label17.TabIndex = 160
        Me.Label17.Text = "SmsNode"
        '
        'TxtPortNo
        '
        Me.TxtPortNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtPortNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPortNo.Location = New System.Drawing.Point(830, 3)
        Me.TxtPortNo.Name = "TxtPortNo"
        Me.TxtPortNo.Size = New System.Drawing.Size(43, 20)
        Me.TxtPortNo.TabIndex = 159
        '
        'TxtNodeNo
        '
        Me.TxtNodeNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtNodeNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtNodeNo.Location = New System.Drawing.Point(737, 3)
        Me.TxtNodeNo.Name = "TxtNodeNo"
        Me.TxtNodeNo.Size = New System.Drawing.Size(50, 20)
        Me.TxtNodeNo.TabIndex = 158
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.Blue
        Me.Label16.Location = New System.Drawing.Point(786, 7)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(46, 13)
        Me.Label16.TabIndex = 161
        Me.Label16.Text = "SmsPort"
        '
        'LstSticker
        '
        Me.LstSticker.AllowColumnReorder = True
        Me.LstSticker.AllowDrop = True
        Me.LstSticker.AutoArrange = False
        Me.LstSticker.BackColor = System.Drawing.Color.WhiteSmoke
        Me.LstSticker.BackgroundImageTiled = True
        Me.LstSticker.Font = New System.Drawing.Font("Lucida Console", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LstSticker.ForeColor = System.Drawing.Color.Black
        Me.LstSticker.FullRowSelect = True
        Me.LstSticker.GridLines = True
        Me.LstSticker.LabelEdit = True
        Me.LstSticker.Location = New System.Drawing.Point(61, 248)
        Me.LstSticker.MultiSelect = False
        Me.LstSticker.Name = "LstSticker"
        Me.LstSticker.Size = New System.Drawing.Size(52, 90)
        Me.LstSticker.TabIndex = 163
        Me.LstSticker.UseCompatibleStateImageBehavior = False
        Me.LstSticker.View = System.Windows.Forms.View.Details
        Me.LstSticker.Visible = False
        '
        'TxtWedMsg
        '
        Me.TxtWedMsg.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtWedMsg.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtWedMsg.Location = New System.Drawing.Point(721, 80)
        Me.TxtWedMsg.Name = "TxtWedMsg"
        Me.TxtWedMsg.Size = New System.Drawing.Size(279, 20)
        Me.TxtWedMsg.TabIndex = 164
        '
        'TxtFont
        '
        Me.TxtFont.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtFont.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtFont.Location = New System.Drawing.Point(3, 61)
        Me.TxtFont.Name = "TxtFont"
        Me.TxtFont.Size = New System.Drawing.Size(54, 31)
        Me.TxtFont.TabIndex = 182
        Me.TxtFont.Text = "8"
        Me.TxtFont.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtFont.Visible = False
        '
        'cmdClose
        '
        Me.cmdClose.BackColor = System.Drawing.Color.Transparent
        Me.cmdClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdClose.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdClose.ForeColor = System.Drawing.Color.Blue
        Me.cmdClose.Location = New System.Drawing.Point(520, 140)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(60, 23)
        Me.cmdClose.TabIndex = 181
        Me.cmdClose.Text = "Close"
        Me.cmdClose.UseVisualStyleBackColor = False
        '
        'CmdStickerPrint
        '
        Me.CmdStickerPrint.BackColor = System.Drawing.Color.Transparent
        Me.CmdStickerPrint.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdStickerPrint.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdStickerPrint.ForeColor = System.Drawing.Color.Blue
        Me.CmdStickerPrint.Location = New System.Drawing.Point(520, 108)
        Me.CmdStickerPrint.Name = "CmdStickerPrint"
        Me.CmdStickerPrint.Size = New System.Drawing.Size(60, 23)
        Me.CmdStickerPrint.TabIndex = 180
        Me.CmdStickerPrint.Text = "Print"
        Me.CmdStickerPrint.UseVisualStyleBackColor = False
        '
        'TxtNoLinesPrintPerPageH
        '
        Me.TxtNoLinesPrintPerPageH.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtNoLinesPrintPerPageH.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtNoLinesPrintPerPageH.Location = New System.Drawing.Point(465, 76)
        Me.TxtNoLinesPrintPerPageH.Name = "TxtNoLinesPrintPerPageH"
        Me.TxtNoLinesPrintPerPageH.Size = New System.Drawing.Size(54, 20)
        Me.TxtNoLinesPrintPerPageH.TabIndex = 179
        Me.TxtNoLinesPrintPerPageH.Text = "64"
        Me.TxtNoLinesPrintPerPageH.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtNoLettersPerLblV
        '
        Me.TxtNoLettersPerLblV.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtNoLettersPerLblV.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtNoLettersPerLblV.Location = New System.Drawing.Point(465, 109)
        Me.TxtNoLettersPerLblV.Name = "TxtNoLettersPerLblV"
        Me.TxtNoLettersPerLblV.Size = New System.Drawing.Size(54, 20)
        Me.TxtNoLettersPerLblV.TabIndex = 176
        Me.TxtNoLettersPerLblV.Text = "40"
        Me.TxtNoLettersPerLblV.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtNoSpacePerLblV
        '
        Me.TxtNoSpacePerLblV.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtNoSpacePerLblV.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtNoSpacePerLblV.Location = New System.Drawing.Point(464, 142)
        Me.TxtNoSpacePerLblV.Name = "TxtNoSpacePerLblV"
        Me.TxtNoSpacePerLblV.Size = New System.Drawing.Size(54, 20)
        Me.TxtNoSpacePerLblV.TabIndex = 175
        Me.TxtNoSpacePerLblV.Text = "6"
        Me.TxtNoSpacePerLblV.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.Color.Blue
        Me.Label20.Location = New System.Drawing.Point(290, 79)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(135, 13)
        Me.Label20.TabIndex = 178
        Me.Label20.Text = "( V ) No of Lines Print Page"
        '
        'H
        '
        Me.H.BackColor = System.Drawing.Color.Transparent
        Me.H.Controls.Add(Me.ComboBox2)
        Me.H.Controls.Add(Me.Label9)
        Me.H.Controls.Add(Me.ComboBox1)
        Me.H.Controls.Add(Me.Label8)
        Me.H.Controls.Add(Me.TextBox1)
        Me.H.Controls.Add(Me.TxtPageLines)
        Me.H.Controls.Add(Me.Label7)
        Me.H.Controls.Add(Me.LstPrint)
        Me.H.Controls.Add(Me.CboEmpty)
        Me.H.Controls.Add(Me.CboLineSpace)
        Me.H.Controls.Add(Me.CboSize)
        Me.H.Controls.Add(Me.CboHead)
        Me.H.Controls.Add(Me.Label5)
        Me.H.Controls.Add(Me.Label3)
        Me.H.Controls.Add(Me.Label4)
        Me.H.Controls.Add(Me.Label2)
        Me.H.Location = New System.Drawing.Point(451, 200)
        Me.H.Name = "H"
        Me.H.Size = New System.Drawing.Size(98, 267)
        Me.H.TabIndex = 50
        Me.H.Visible = False
        '
        'LstPrint
        '
        Me.LstPrint.AllowColumnReorder = True
        Me.LstPrint.AllowDrop = True
        Me.LstPrint.AutoArrange = False
        Me.LstPrint.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LstPrint.BackgroundImageTiled = True
        Me.LstPrint.Font = New System.Drawing.Font("Lucida Console", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LstPrint.ForeColor = System.Drawing.Color.Black
        Me.LstPrint.FullRowSelect = True
        Me.LstPrint.GridLines = True
        Me.LstPrint.LabelEdit = True
        Me.LstPrint.Location = New System.Drawing.Point(12, 79)
        Me.LstPrint.MultiSelect = False
        Me.LstPrint.Name = "LstPrint"
        Me.LstPrint.Size = New System.Drawing.Size(562, 455)
        Me.LstPrint.TabIndex = 42
        Me.LstPrint.UseCompatibleStateImageBehavior = False
        Me.LstPrint.View = System.Windows.Forms.View.Details
        '
        'CboEmpty
        '
        Me.CboEmpty.FormattingEnabled = True
        Me.CboEmpty.Location = New System.Drawing.Point(370, 48)
        Me.CboEmpty.Name = "CboEmpty"
        Me.CboEmpty.Size = New System.Drawing.Size(62, 22)
        Me.CboEmpty.TabIndex = 8
        '
        'CboLineSpace
        '
        Me.CboLineSpace.FormattingEnabled = True
        Me.CboLineSpace.Location = New System.Drawing.Point(288, 51)
        Me.CboLineSpace.Name = "CboLineSpace"
        Me.CboLineSpace.Size = New System.Drawing.Size(61, 22)
        Me.CboLineSpace.TabIndex = 7
        '
        'CboSize
        '
        Me.CboSize.FormattingEnabled = True
        Me.CboSize.Location = New System.Drawing.Point(219, 52)
        Me.CboSize.Name = "CboSize"
        Me.CboSize.Size = New System.Drawing.Size(63, 22)
        Me.CboSize.TabIndex = 6
        '
        'CboHead
        '
        Me.CboHead.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboHead.FormattingEnabled = True
        Me.CboHead.Location = New System.Drawing.Point(12, 54)
        Me.CboHead.Name = "CboHead"
        Me.CboHead.Size = New System.Drawing.Size(201, 22)
        Me.CboHead.TabIndex = 5
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(379, 29)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(41, 14)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "Empty"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(285, 29)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(64, 14)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "LineSpace"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(227, 29)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(30, 14)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "Size"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(18, 10)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(34, 14)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Head"
        '
        'TxtNoSpacePerLblH
        '
        Me.TxtNoSpacePerLblH.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtNoSpacePerLblH.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtNoSpacePerLblH.Location = New System.Drawing.Point(220, 142)
        Me.TxtNoSpacePerLblH.Name = "TxtNoSpacePerLblH"
        Me.TxtNoSpacePerLblH.Size = New System.Drawing.Size(54, 20)
        Me.TxtNoSpacePerLblH.TabIndex = 174
        Me.TxtNoSpacePerLblH.Text = "1"
        Me.TxtNoSpacePerLblH.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtNoLinesPerLblH
        '
        Me.TxtNoLinesPerLblH.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtNoLinesPerLblH.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtNoLinesPerLblH.Location = New System.Drawing.Point(220, 109)
        Me.TxtNoLinesPerLblH.Name = "TxtNoLinesPerLblH"
        Me.TxtNoLinesPerLblH.Size = New System.Drawing.Size(54, 20)
        Me.TxtNoLinesPerLblH.TabIndex = 173
        Me.TxtNoLinesPerLblH.Text = "7"
        Me.TxtNoLinesPerLblH.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtNoLinesPerPageH
        '
        Me.TxtNoLinesPerPageH.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtNoLinesPerPageH.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtNoLinesPerPageH.Location = New System.Drawing.Point(220, 76)
        Me.TxtNoLinesPerPageH.Name = "TxtNoLinesPerPageH"
        Me.TxtNoLinesPerPageH.Size = New System.Drawing.Size(54, 20)
        Me.TxtNoLinesPerPageH.TabIndex = 172
        Me.TxtNoLinesPerPageH.Text = "72"
        Me.TxtNoLinesPerPageH.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtNoLblPerPageH
        '
        Me.TxtNoLblPerPageH.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtNoLblPerPageH.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtNoLblPerPageH.Location = New System.Drawing.Point(220, 43)
        Me.TxtNoLblPerPageH.Name = "TxtNoLblPerPageH"
        Me.TxtNoLblPerPageH.Size = New System.Drawing.Size(54, 20)
        Me.TxtNoLblPerPageH.TabIndex = 171
        Me.TxtNoLblPerPageH.Text = "8"
        Me.TxtNoLblPerPageH.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.Color.Transparent
        Me.Frame2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Frame2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(-11, 4)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(10, 33)
        Me.Frame2.TabIndex = 0
        Me.Frame2.Text = "Frame2"
        Me.Frame2.Visible = False
        '
        'cusflx
        '
        Me.cusflx.AllowColumnReorder = True
        Me.cusflx.AllowDrop = True
        Me.cusflx.AutoArrange = False
        Me.cusflx.BackColor = System.Drawing.Color.WhiteSmoke
        Me.cusflx.BackgroundImageTiled = True
        Me.cusflx.CheckBoxes = True
        Me.cusflx.Font = New System.Drawing.Font("Lucida Console", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cusflx.ForeColor = System.Drawing.Color.Black
        Me.cusflx.FullRowSelect = True
        Me.cusflx.GridLines = True
        Me.cusflx.LabelEdit = True
        Me.cusflx.Location = New System.Drawing.Point(8, 444)
        Me.cusflx.MultiSelect = False
        Me.cusflx.Name = "cusflx"
        Me.cusflx.Size = New System.Drawing.Size(997, 222)
        Me.cusflx.TabIndex = 43
        Me.ToolTip1.SetToolTip(Me.cusflx, "Press  D  for  Fill  Details")
        Me.cusflx.UseCompatibleStateImageBehavior = False
        Me.cusflx.View = System.Windows.Forms.View.Details
        '
        'Frame4
        '
        Me.Frame4.BackColor = System.Drawing.Color.Transparent
        Me.Frame4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Frame4.Controls.Add(Me.cmdemail)
        Me.Frame4.Controls.Add(Me.PanelStickerPrint)
        Me.Frame4.Controls.Add(Me.H)
        Me.Frame4.Controls.Add(Me.PanelPrgBar)
        Me.Frame4.Controls.Add(Me.LstName)
        Me.Frame4.Controls.Add(Me.FrameDate)
        Me.Frame4.Controls.Add(Me.LblMain)
        Me.Frame4.Controls.Add(Me.LstAll)
        Me.Frame4.Controls.Add(Me.Frame2)
        Me.Frame4.Controls.Add(Me.cusflx)
        Me.Frame4.Controls.Add(Me.cmdExit)
        Me.Frame4.Controls.Add(Me.Label1)
        Me.Frame4.Controls.Add(Me.TxtSMSmsg)
        Me.Frame4.Controls.Add(Me.cmdSMS)
        Me.Frame4.Controls.Add(Me.Label17)
        Me.Frame4.Controls.Add(Me.TxtPortNo)
        Me.Frame4.Controls.Add(Me.TxtNodeNo)
        Me.Frame4.Controls.Add(Me.Label16)
        Me.Frame4.Controls.Add(Me.LstSticker)
        Me.Frame4.Controls.Add(Me.TxtWedMsg)
        Me.Frame4.Controls.Add(Me.Label10)
        Me.Frame4.Controls.Add(Me.Msf)
        Me.Frame4.Controls.Add(Me.TXTEMAIL)
        Me.Frame4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Frame4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame4.Location = New System.Drawing.Point(6, 1)
        Me.Frame4.Name = "Frame4"
        Me.Frame4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame4.Size = New System.Drawing.Size(1008, 672)
        Me.Frame4.TabIndex = 3
        '
        'PanelStickerPrint
        '
        Me.PanelStickerPrint.BackColor = System.Drawing.Color.Transparent
        Me.PanelStickerPrint.Controls.Add(Me.TxtFont1)
        Me.PanelStickerPrint.Controls.Add(Me.Label23)
        Me.PanelStickerPrint.Controls.Add(Me.TxtFontSize)
        Me.PanelStickerPrint.Controls.Add(Me.TxtLeft)
        Me.PanelStickerPrint.Controls.Add(Me.TxtTop)
        Me.PanelStickerPrint.Controls.Add(Me.Label21)
        Me.PanelStickerPrint.Controls.Add(Me.TxtFont)
        Me.PanelStickerPrint.Controls.Add(Me.cmdClose)
        Me.PanelStickerPrint.Controls.Add(Me.CmdStickerPrint)
        Me.PanelStickerPrint.Controls.Add(Me.TxtNoLinesPrintPerPageH)
        Me.PanelStickerPrint.Controls.Add(Me.Label20)
        Me.PanelStickerPrint.Controls.Add(Me.TxtNoLettersPerLblV)
        Me.PanelStickerPrint.Controls.Add(Me.TxtNoSpacePerLblV)
        Me.PanelStickerPrint.Controls.Add(Me.TxtNoSpacePerLblH)
        Me.PanelStickerPrint.Controls.Add(Me.TxtNoLinesPerLblH)
        Me.PanelStickerPrint.Controls.Add(Me.TxtNoLinesPerPageH)
        Me.PanelStickerPrint.Controls.Add(Me.TxtNoLblPerPageH)
        Me.PanelStickerPrint.Controls.Add(Me.TxtNoLblPerPageV)
        Me.PanelStickerPrint.Controls.Add(Me.Label19)
        Me.PanelStickerPrint.Controls.Add(Me.Label18)
        Me.PanelStickerPrint.Controls.Add(Me.Label15)
        Me.PanelStickerPrint.Controls.Add(Me.Label14)
        Me.PanelStickerPrint.Controls.Add(Me.Label13)
        Me.PanelStickerPrint.Controls.Add(Me.Label12)
        Me.PanelStickerPrint.Controls.Add(Me.Label11)
        Me.PanelStickerPrint.Controls.Add(Me.Label6)
        Me.PanelStickerPrint.Controls.Add(Me.Label22)
        Me.PanelStickerPrint.Location = New System.Drawing.Point(217, 468)
        Me.PanelStickerPrint.Name = "PanelStickerPrint"
        Me.PanelStickerPrint.Size = New System.Drawing.Size(583, 172)
        Me.PanelStickerPrint.TabIndex = 162
        Me.PanelStickerPrint.Visible = False
        '
        'TxtFont1
        '
        Me.TxtFont1.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtFont1.Font = New System.Drawing.Font("Monotype Corsiva", 14.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtFont1.Location = New System.Drawing.Point(264, 71)
        Me.TxtFont1.Name = "TxtFont1"
        Me.TxtFont1.Size = New System.Drawing.Size(54, 29)
        Me.TxtFont1.TabIndex = 189
        Me.TxtFont1.Text = "8"
        Me.TxtFont1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtFont1.Visible = False
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.ForeColor = System.Drawing.Color.Blue
        Me.Label23.Location = New System.Drawing.Point(466, 12)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(51, 13)
        Me.Label23.TabIndex = 188
        Me.Label23.Text = "Font Size"
        '
        'TxtFontSize
        '
        Me.TxtFontSize.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtFontSize.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtFontSize.Location = New System.Drawing.Point(520, 9)
        Me.TxtFontSize.Name = "TxtFontSize"
        Me.TxtFontSize.Size = New System.Drawing.Size(60, 20)
        Me.TxtFontSize.TabIndex = 187
        Me.TxtFontSize.Text = "10"
        Me.TxtFontSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtLeft
        '
        Me.TxtLeft.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtLeft.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtLeft.Location = New System.Drawing.Point(520, 76)
        Me.TxtLeft.Name = "TxtLeft"
        Me.TxtLeft.Size = New System.Drawing.Size(60, 20)
        Me.TxtLeft.TabIndex = 186
        Me.TxtLeft.Text = "0"
        Me.TxtLeft.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtTop
        '
        Me.TxtTop.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTop.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTop.Location = New System.Drawing.Point(520, 43)
        Me.TxtTop.Name = "TxtTop"
        Me.TxtTop.Size = New System.Drawing.Size(60, 20)
        Me.TxtTop.TabIndex = 184
        Me.TxtTop.Text = "0"
        Me.TxtTop.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.Color.Blue
        Me.Label21.Location = New System.Drawing.Point(535, 29)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(26, 13)
        Me.Label21.TabIndex = 183
        Me.Label21.Text = "Top"
        '
        'TxtNoLblPerPageV
        '
        Me.TxtNoLblPerPageV.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtNoLblPerPageV.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtNoLblPerPageV.Location = New System.Drawing.Point(464, 43)
        Me.TxtNoLblPerPageV.Name = "TxtNoLblPerPageV"
        Me.TxtNoLblPerPageV.Size = New System.Drawing.Size(54, 20)
        Me.TxtNoLblPerPageV.TabIndex = 170
        Me.TxtNoLblPerPageV.Text = "2"
        Me.TxtNoLblPerPageV.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.Color.Blue
        Me.Label19.Location = New System.Drawing.Point(289, 145)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(136, 13)
        Me.Label19.TabIndex = 169
        Me.Label19.Text = "( H ) No of Space  in  Label"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.Color.Blue
        Me.Label18.Location = New System.Drawing.Point(290, 112)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(134, 13)
        Me.Label18.TabIndex = 168
        Me.Label18.Text = "( H ) No of Letters in  Label"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.Blue
        Me.Label15.Location = New System.Drawing.Point(50, 145)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(135, 13)
        Me.Label15.TabIndex = 167
        Me.Label15.Text = "( V ) No of Space  in  Label"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.Blue
        Me.Label14.Location = New System.Drawing.Point(50, 112)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(132, 13)
        Me.Label14.TabIndex = 166
        Me.Label14.Text = "( V ) No of Lines   in  Label"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Blue
        Me.Label13.Location = New System.Drawing.Point(50, 79)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(134, 13)
        Me.Label13.TabIndex = 165
        Me.Label13.Text = "( V ) No of Lines   in   Page"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Blue
        Me.Label12.Location = New System.Drawing.Point(50, 45)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(135, 13)
        Me.Label12.TabIndex = 164
        Me.Label12.Text = "( V ) No of Labels Per  Side"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Blue
        Me.Label11.Location = New System.Drawing.Point(289, 45)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(137, 13)
        Me.Label11.TabIndex = 163
        Me.Label11.Text = "( H ) No of Labels Per Page"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Location = New System.Drawing.Point(143, 10)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(263, 16)
        Me.Label6.TabIndex = 161
        Me.Label6.Text = "Page SetUp ( H ) - Horizontal  ( V ) - Vertical"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.ForeColor = System.Drawing.Color.Blue
        Me.Label22.Location = New System.Drawing.Point(536, 63)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(25, 13)
        Me.Label22.TabIndex = 185
        Me.Label22.Text = "Left"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Blue
        Me.Label10.Location = New System.Drawing.Point(683, 84)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(30, 13)
        Me.Label10.TabIndex = 165
        Me.Label10.Text = "Wed"
        '
        'Msf
        '
        Me.Msf.AllowEditing = False
        Me.Msf.BackColor = System.Drawing.Color.White
        Me.Msf.ColumnInfo = "15,0,0,0,0,105,Columns:"
        Me.Msf.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.Msf.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Msf.Location = New System.Drawing.Point(0, 109)
        Me.Msf.Name = "Msf"
        Me.Msf.Rows.DefaultSize = 21
        Me.Msf.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.Msf.Size = New System.Drawing.Size(1008, 455)
        Me.Msf.StyleInfo = resources.GetString("Msf.StyleInfo")
        Me.Msf.TabIndex = 166
        Me.Msf.Visible = False
        '
        'reportform
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = Global.ALLABEX.My.Resources.Resources._30
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1008, 729)
        Me.Controls.Add(Me.Frame4)
        Me.DoubleBuffered = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "reportform"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "REPORT"
        Me.FrameDate.ResumeLayout(False)
        Me.FrameDate.PerformLayout()
        CType(Me.imgfish, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelPrgBar.ResumeLayout(False)
        CType(Me.BindingSource1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.H.ResumeLayout(False)
        Me.H.PerformLayout()
        Me.Frame4.ResumeLayout(False)
        Me.Frame4.PerformLayout()
        Me.PanelStickerPrint.ResumeLayout(False)
        Me.PanelStickerPrint.PerformLayout()
        CType(Me.Msf, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
