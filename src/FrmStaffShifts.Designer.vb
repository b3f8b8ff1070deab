Partial Class FrmStaffShifts
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmStaffShifts))
        Me.cmdBulkAttnd = New System.Windows.Forms.Button
        Me.Label9 = New System.Windows.Forms.Label
        Me.CboInOut = New System.Windows.Forms.ComboBox
        Me.CboBranch1 = New System.Windows.Forms.ComboBox
        Me.CboVehicle = New System.Windows.Forms.ComboBox
        Me.TxtRemarks = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.CmdExit = New System.Windows.Forms.Button
        Me.DtpToDate = New System.Windows.Forms.DateTimePicker
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.CmdSave = New System.Windows.Forms.Button
        Me.CmdView = New System.Windows.Forms.Button
        Me.CmdEdit = New System.Windows.Forms.Button
        Me.CmdDelete = New System.Windows.Forms.Button
        Me.CmdAdd = New System.Windows.Forms.Button
        Me.CmdBack = New System.Windows.Forms.Button
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label23 = New System.Windows.Forms.Label
        Me.DtpDate = New System.Windows.Forms.DateTimePicker
        Me.cmdCloseCamara = New System.Windows.Forms.Button
        Me.TxtStartHrs = New System.Windows.Forms.TextBox
        Me.TxtEndHrs = New System.Windows.Forms.TextBox
        Me.Label19 = New System.Windows.Forms.Label
        Me.PhotoPictureEmp = New SKPictureBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.cmdPwdClear = New System.Windows.Forms.Button
        Me.Label26 = New System.Windows.Forms.Label
        Me.cboStaff = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.cboPost = New System.Windows.Forms.ComboBox
        Me.LblProcess = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.DtpOutTime = New System.Windows.Forms.DateTimePicker
        Me.DtpOut = New System.Windows.Forms.DateTimePicker
        Me.DtpInTime = New System.Windows.Forms.DateTimePicker
        Me.DtpIn = New System.Windows.Forms.DateTimePicker
        Me.MsfBulk = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.DtpRecDate = New System.Windows.Forms.DateTimePicker
        Me.cboDepartment = New System.Windows.Forms.ComboBox
        Me.DataGrid = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.DtpCapFile = New System.Windows.Forms.DateTimePicker
        Me.CboStaff1 = New System.Windows.Forms.ComboBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.DtpDate1 = New System.Windows.Forms.DateTimePicker
        Me.DtpChkDate = New System.Windows.Forms.DateTimePicker
        Me.Label6 = New System.Windows.Forms.Label
        Me.DtpFrDate = New System.Windows.Forms.DateTimePicker
        Me.Label4 = New System.Windows.Forms.Label
        Me.SKTimer = New System.Windows.Forms.Timer(Me.components)
        Me.SKOpenFileDialog = New System.Windows.Forms.OpenFileDialog
        Me.SKPrint = New System.Drawing.Printing.PrintDocument
        Me.SKPrintDialog = New System.Windows.Forms.PrintDialog
        Me.PhotoPicture = New SKPictureBox
        Me.dtpprintdate = New System.Windows.Forms.DateTimePicker
        Me.TxtOper_Pass = New System.Windows.Forms.TextBox
        Me.cmdfocus = New System.Windows.Forms.Button
        Me.PanelSavMast = New System.Windows.Forms.Panel
        Me.MsfStaff = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.PanelColMode = New System.Windows.Forms.Panel
        Me.CmdMulty = New System.Windows.Forms.Button
        Me.Label8 = New System.Windows.Forms.Label
        Me.CboShift = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.CboDepart = New System.Windows.Forms.ComboBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.lblUserCode = New System.Windows.Forms.Label
        Me.LstAdd = New System.Windows.Forms.ListView
        Me.PhotoPicture1 = New System.Windows.Forms.PictureBox
        Me.cmdlostfocus = New System.Windows.Forms.Button
        Me.lblUserName = New System.Windows.Forms.Label
        Me.cmdphotoclear = New System.Windows.Forms.Button
        Me.cmdSnap = New System.Windows.Forms.Button
        Me.cmdCamara = New System.Windows.Forms.Button
        Me.cmdFile = New System.Windows.Forms.Button
        Me.LblHelp = New System.Windows.Forms.Label
        Me.GroupBox4.SuspendLayout()
        CType(Me.PhotoPictureEmp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MsfBulk, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.PhotoPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelSavMast.SuspendLayout()
        CType(Me.MsfStaff, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelColMode.SuspendLayout()
        CType(Me.PhotoPicture1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        'cmdBulkAttnd
        Me.cmdBulkAttnd.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.cmdBulkAttnd.AutoEllipsis = True
        Me.cmdBulkAttnd.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdBulkAttnd.BackColor = System.Drawing.Color.Transparent
        Me.cmdBulkAttnd.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdBulkAttnd.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdBulkAttnd.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.cmdBulkAttnd.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.cmdBulkAttnd.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdBulkAttnd.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBulkAttnd.ForeColor = System.Drawing.Color.Blue
        Me.cmdBulkAttnd.Image = CType(resources.GetObject("cmdBulkAttnd.Image"), System.Drawing.Image)
        Me.cmdBulkAttnd.Location = New System.Drawing.Point(230, 234)
        Me.cmdBulkAttnd.Name = "cmdBulkAttnd"
        Me.cmdBulkAttnd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdBulkAttnd.Size = New System.Drawing.Size(142, 0)
        Me.cmdBulkAttnd.TabIndex = 355
        Me.cmdBulkAttnd.Text = "Bulk Attnd"
        Me.cmdBulkAttnd.UseVisualStyleBackColor = False
        Me.cmdBulkAttnd.Visible = False
        'Label9
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Blue
        Me.Label9.Location = New System.Drawing.Point(13, 242)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(52, 13)
        Me.Label9.TabIndex = 351
        Me.Label9.Text = "IN / OUT"
        Me.Label9.Visible = False
        'CboInOut
        Me.CboInOut.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboInOut.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboInOut.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboInOut.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboInOut.FormattingEnabled = True
        Me.CboInOut.Location = New System.Drawing.Point(92, 236)
        Me.CboInOut.Name = "CboInOut"
        Me.CboInOut.Size = New System.Drawing.Size(132, 24)
        Me.CboInOut.TabIndex = 350
        Me.CboInOut.Visible = False
        'CboBranch1
        Me.CboBranch1.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboBranch1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboBranch1.FormattingEnabled = True
        Me.CboBranch1.Location = New System.Drawing.Point(92, 5)
        Me.CboBranch1.Name = "CboBranch1"
        Me.CboBranch1.Size = New System.Drawing.Size(287, 23)
        Me.CboBranch1.TabIndex = 332
        'CboVehicle
        Me.CboVehicle.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboVehicle.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboVehicle.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboVehicle.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CboVehicle.Location = New System.Drawing.Point(588, 346)
        Me.CboVehicle.Name = "CboVehicle"
        Me.CboVehicle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboVehicle.Size = New System.Drawing.Size(199, 24)
        Me.CboVehicle.TabIndex = 680
        Me.CboVehicle.Visible = False
        'TxtRemarks
        Me.TxtRemarks.AcceptsReturn = True
        Me.TxtRemarks.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtRemarks.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtRemarks.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtRemarks.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtRemarks.Location = New System.Drawing.Point(92, 165)
        Me.TxtRemarks.MaxLength = 0
        Me.TxtRemarks.Name = "TxtRemarks"
        Me.TxtRemarks.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtRemarks.Size = New System.Drawing.Size(231, 26)
        Me.TxtRemarks.TabIndex = 348
        'Label7
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Blue
        Me.Label7.Location = New System.Drawing.Point(475, 351)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(52, 13)
        Me.Label7.TabIndex = 681
        Me.Label7.Text = "VEHICLE"
        Me.Label7.Visible = False
        'Label1
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(13, 172)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(60, 13)
        Me.Label1.TabIndex = 329
        Me.Label1.Text = "REMARKS"
        'CmdExit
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
        Me.CmdExit.Location = New System.Drawing.Point(437, 6)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdExit.Size = New System.Drawing.Size(87, 28)
        Me.CmdExit.TabIndex = 5
        Me.CmdExit.Text = "E&xit"
        Me.CmdExit.UseVisualStyleBackColor = False
        'DtpToDate
        Me.DtpToDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpToDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpToDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpToDate.Location = New System.Drawing.Point(850, 17)
        Me.DtpToDate.Name = "DtpToDate"
        Me.DtpToDate.Size = New System.Drawing.Size(119, 22)
        Me.DtpToDate.TabIndex = 332
        'GroupBox4
        Me.GroupBox4.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.GroupBox4.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.GroupBox4.Controls.Add(Me.CmdExit)
        Me.GroupBox4.Controls.Add(Me.CmdSave)
        Me.GroupBox4.Controls.Add(Me.CmdView)
        Me.GroupBox4.Controls.Add(Me.CmdEdit)
        Me.GroupBox4.Controls.Add(Me.CmdDelete)
        Me.GroupBox4.Controls.Add(Me.CmdAdd)
        Me.GroupBox4.Controls.Add(Me.CmdBack)
        Me.GroupBox4.Location = New System.Drawing.Point(225, 3)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(525, 34)
        Me.GroupBox4.TabIndex = 675
        Me.GroupBox4.TabStop = False
        'CmdSave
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
        Me.CmdSave.Location = New System.Drawing.Point(88, 6)
        Me.CmdSave.Name = "CmdSave"
        Me.CmdSave.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdSave.Size = New System.Drawing.Size(87, 28)
        Me.CmdSave.TabIndex = 1
        Me.CmdSave.Text = "&Save"
        Me.CmdSave.UseVisualStyleBackColor = False
        'CmdView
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
        Me.CmdView.Location = New System.Drawing.Point(352, 6)
        Me.CmdView.Name = "CmdView"
        Me.CmdView.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdView.Size = New System.Drawing.Size(87, 28)
        Me.CmdView.TabIndex = 4
        Me.CmdView.Text = "&View"
        Me.CmdView.UseVisualStyleBackColor = False
        'CmdEdit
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
        Me.CmdEdit.Location = New System.Drawing.Point(176, 6)
        Me.CmdEdit.Name = "CmdEdit"
        Me.CmdEdit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdEdit.Size = New System.Drawing.Size(87, 28)
        Me.CmdEdit.TabIndex = 2
        Me.CmdEdit.Text = "&Edit"
        Me.CmdEdit.UseVisualStyleBackColor = False
        'CmdDelete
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
        Me.CmdDelete.Location = New System.Drawing.Point(264, 6)
        Me.CmdDelete.Name = "CmdDelete"
        Me.CmdDelete.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdDelete.Size = New System.Drawing.Size(87, 28)
        Me.CmdDelete.TabIndex = 3
        Me.CmdDelete.Text = "&Delete"
        Me.CmdDelete.UseVisualStyleBackColor = False
        'CmdAdd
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
        Me.CmdAdd.Location = New System.Drawing.Point(0, 6)
        Me.CmdAdd.Name = "CmdAdd"
        Me.CmdAdd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdAdd.Size = New System.Drawing.Size(87, 28)
        Me.CmdAdd.TabIndex = 0
        Me.CmdAdd.Text = "&Add"
        Me.CmdAdd.UseVisualStyleBackColor = False
        'CmdBack
        Me.CmdBack.Location = New System.Drawing.Point(121, 8)
        Me.CmdBack.Name = "CmdBack"
        Me.CmdBack.Size = New System.Drawing.Size(0, 0)
        Me.CmdBack.TabIndex = 99
        Me.CmdBack.Text = "&Back"
        Me.CmdBack.UseVisualStyleBackColor = True
        'Label5
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(29, 17)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(70, 13)
        Me.Label5.TabIndex = 676
        Me.Label5.Text = "PASSWORD"
        'Label23
        Me.Label23.AutoSize = True
        Me.Label23.BackColor = System.Drawing.Color.Transparent
        Me.Label23.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.ForeColor = System.Drawing.Color.Blue
        Me.Label23.Location = New System.Drawing.Point(13, 258)
        Me.Label23.Name = "Label23"
        Me.Label23.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label23.Size = New System.Drawing.Size(33, 13)
        Me.Label23.TabIndex = 305
        Me.Label23.Text = "TIME"
        Me.Label23.Visible = False
        'DtpDate
        Me.DtpDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpDate.Location = New System.Drawing.Point(256, 133)
        Me.DtpDate.Name = "DtpDate"
        Me.DtpDate.Size = New System.Drawing.Size(123, 22)
        Me.DtpDate.TabIndex = 303
        'cmdCloseCamara
        Me.cmdCloseCamara.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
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
        Me.cmdCloseCamara.Location = New System.Drawing.Point(895, 686)
        Me.cmdCloseCamara.Name = "cmdCloseCamara"
        Me.cmdCloseCamara.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCloseCamara.Size = New System.Drawing.Size(77, 101)
        Me.cmdCloseCamara.TabIndex = 204
        Me.cmdCloseCamara.Text = "Stop"
        Me.cmdCloseCamara.UseVisualStyleBackColor = False
        'TxtStartHrs
        Me.TxtStartHrs.AcceptsReturn = True
        Me.TxtStartHrs.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtStartHrs.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtStartHrs.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtStartHrs.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtStartHrs.Location = New System.Drawing.Point(759, 349)
        Me.TxtStartHrs.MaxLength = 0
        Me.TxtStartHrs.Name = "TxtStartHrs"
        Me.TxtStartHrs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtStartHrs.Size = New System.Drawing.Size(199, 26)
        Me.TxtStartHrs.TabIndex = 683
        Me.TxtStartHrs.Visible = False
        'TxtEndHrs
        Me.TxtEndHrs.AcceptsReturn = True
        Me.TxtEndHrs.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtEndHrs.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtEndHrs.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtEndHrs.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtEndHrs.Location = New System.Drawing.Point(759, 385)
        Me.TxtEndHrs.MaxLength = 0
        Me.TxtEndHrs.Name = "TxtEndHrs"
        Me.TxtEndHrs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtEndHrs.Size = New System.Drawing.Size(199, 26)
        Me.TxtEndHrs.TabIndex = 685
        Me.TxtEndHrs.Visible = False
        'Label19
        Me.Label19.AutoSize = True
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.Color.Blue
        Me.Label19.Location = New System.Drawing.Point(646, 357)
        Me.Label19.Name = "Label19"
        Me.Label19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label19.Size = New System.Drawing.Size(85, 13)
        Me.Label19.TabIndex = 684
        Me.Label19.Text = "START HOURS"
        Me.Label19.Visible = False
        'PhotoPictureEmp
        Me.PhotoPictureEmp.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PhotoPictureEmp.Image = CType(resources.GetObject("PhotoPictureEmp.Image"), System.Drawing.Image)
        Me.PhotoPictureEmp.Location = New System.Drawing.Point(391, 7)
        Me.PhotoPictureEmp.Name = "PhotoPictureEmp"
        Me.PhotoPictureEmp.Size = New System.Drawing.Size(202, 197)
        Me.PhotoPictureEmp.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PhotoPictureEmp.TabIndex = 176
        Me.PhotoPictureEmp.TabStop = False
        'Label17
        Me.Label17.AutoSize = True
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.Blue
        Me.Label17.Location = New System.Drawing.Point(646, 393)
        Me.Label17.Name = "Label17"
        Me.Label17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label17.Size = New System.Drawing.Size(72, 13)
        Me.Label17.TabIndex = 686
        Me.Label17.Text = "END HOURS"
        Me.Label17.Visible = False
        'cmdPwdClear
        Me.cmdPwdClear.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.cmdPwdClear.AutoEllipsis = True
        Me.cmdPwdClear.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdPwdClear.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdPwdClear.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdPwdClear.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdPwdClear.FlatAppearance.BorderColor = System.Drawing.Color.Red
        Me.cmdPwdClear.FlatAppearance.BorderSize = 0
        Me.cmdPwdClear.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.cmdPwdClear.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdPwdClear.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPwdClear.ForeColor = System.Drawing.Color.Black
        Me.cmdPwdClear.Image = CType(resources.GetObject("cmdPwdClear.Image"), System.Drawing.Image)
        Me.cmdPwdClear.Location = New System.Drawing.Point(127, 126)
        Me.cmdPwdClear.Name = "cmdPwdClear"
        Me.cmdPwdClear.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdPwdClear.Size = New System.Drawing.Size(254, 0)
        Me.cmdPwdClear.TabIndex = 205
        Me.cmdPwdClear.Text = "ClearPwd"
        Me.cmdPwdClear.UseVisualStyleBackColor = False
        'Label26
        Me.Label26.AutoSize = True
        Me.Label26.BackColor = System.Drawing.Color.Transparent
        Me.Label26.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.ForeColor = System.Drawing.Color.Blue
        Me.Label26.Location = New System.Drawing.Point(13, 10)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(52, 13)
        Me.Label26.TabIndex = 333
        Me.Label26.Text = "BRANCH"
        'cboStaff
        Me.cboStaff.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cboStaff.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboStaff.FormattingEnabled = True
        Me.cboStaff.Location = New System.Drawing.Point(92, 38)
        Me.cboStaff.Name = "cboStaff"
        Me.cboStaff.Size = New System.Drawing.Size(287, 21)
        Me.cboStaff.TabIndex = 223
        'Label2
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(13, 42)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(40, 13)
        Me.Label2.TabIndex = 224
        Me.Label2.Text = "STAFF"
        'cboPost
        Me.cboPost.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cboPost.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboPost.FormattingEnabled = True
        Me.cboPost.Location = New System.Drawing.Point(92, 100)
        Me.cboPost.Name = "cboPost"
        Me.cboPost.Size = New System.Drawing.Size(287, 21)
        Me.cboPost.TabIndex = 226
        'LblProcess
        Me.LblProcess.AutoSize = True
        Me.LblProcess.BackColor = System.Drawing.Color.Transparent
        Me.LblProcess.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblProcess.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LblProcess.Location = New System.Drawing.Point(755, 16)
        Me.LblProcess.Name = "LblProcess"
        Me.LblProcess.Size = New System.Drawing.Size(74, 13)
        Me.LblProcess.TabIndex = 693
        Me.LblProcess.Text = "Processing....."
        Me.LblProcess.Visible = False
        'Label11
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Blue
        Me.Label11.Location = New System.Drawing.Point(10, 22)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(82, 13)
        Me.Label11.TabIndex = 358
        Me.Label11.Text = "DEPARTMENT"
        'DtpOutTime
        Me.DtpOutTime.CustomFormat = "hh:mm tt"
        Me.DtpOutTime.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpOutTime.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpOutTime.Location = New System.Drawing.Point(547, -27)
        Me.DtpOutTime.Name = "DtpOutTime"
        Me.DtpOutTime.Size = New System.Drawing.Size(119, 22)
        Me.DtpOutTime.TabIndex = 692
        Me.DtpOutTime.Visible = False
        'DtpOut
        Me.DtpOut.CustomFormat = "dd/MMM/yyyy"
        Me.DtpOut.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpOut.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpOut.Location = New System.Drawing.Point(547, -27)
        Me.DtpOut.Name = "DtpOut"
        Me.DtpOut.Size = New System.Drawing.Size(119, 22)
        Me.DtpOut.TabIndex = 691
        Me.DtpOut.Visible = False
        'DtpInTime
        Me.DtpInTime.CustomFormat = "hh:mm tt"
        Me.DtpInTime.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpInTime.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpInTime.Location = New System.Drawing.Point(547, -27)
        Me.DtpInTime.Name = "DtpInTime"
        Me.DtpInTime.Size = New System.Drawing.Size(119, 22)
        Me.DtpInTime.TabIndex = 690
        Me.DtpInTime.Visible = False
        'DtpIn
        Me.DtpIn.CustomFormat = "dd/MMM/yyyy"
        Me.DtpIn.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpIn.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpIn.Location = New System.Drawing.Point(547, -27)
        Me.DtpIn.Name = "DtpIn"
        Me.DtpIn.Size = New System.Drawing.Size(119, 22)
        Me.DtpIn.TabIndex = 689
        Me.DtpIn.Visible = False
        'MsfBulk
        Me.MsfBulk.BackColor = System.Drawing.Color.White
        Me.MsfBulk.ColumnInfo = "7,0,0,0,0,95,Columns:"
        Me.MsfBulk.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.MsfBulk.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MsfBulk.Location = New System.Drawing.Point(7, 117)
        Me.MsfBulk.Name = "MsfBulk"
        Me.MsfBulk.Rows.DefaultSize = 19
        Me.MsfBulk.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Cell
        Me.MsfBulk.Size = New System.Drawing.Size(11, 553)
        Me.MsfBulk.StyleInfo = resources.GetString("MsfBulk.StyleInfo")
        Me.MsfBulk.TabIndex = 688
        Me.MsfBulk.Visible = False
        'DtpRecDate
        Me.DtpRecDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpRecDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpRecDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpRecDate.Location = New System.Drawing.Point(446, 353)
        Me.DtpRecDate.Name = "DtpRecDate"
        Me.DtpRecDate.Size = New System.Drawing.Size(119, 22)
        Me.DtpRecDate.TabIndex = 682
        Me.DtpRecDate.Visible = False
        'cboDepartment
        Me.cboDepartment.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cboDepartment.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboDepartment.FormattingEnabled = True
        Me.cboDepartment.Location = New System.Drawing.Point(99, 18)
        Me.cboDepartment.Name = "cboDepartment"
        Me.cboDepartment.Size = New System.Drawing.Size(229, 21)
        Me.cboDepartment.TabIndex = 357
        'DataGrid
        Me.DataGrid.AllowEditing = False
        Me.DataGrid.BackColor = System.Drawing.Color.White
        Me.DataGrid.ColumnInfo = "7,0,0,0,0,95,Columns:"
        Me.DataGrid.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Solid
        Me.DataGrid.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataGrid.Location = New System.Drawing.Point(9, 262)
        Me.DataGrid.Name = "DataGrid"
        Me.DataGrid.Rows.DefaultSize = 19
        Me.DataGrid.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.DataGrid.Size = New System.Drawing.Size(959, 369)
        Me.DataGrid.StyleInfo = resources.GetString("DataGrid.StyleInfo")
        Me.DataGrid.TabIndex = 687
        'GroupBox1
        Me.GroupBox1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.GroupBox1.Controls.Add(Me.cboDepartment)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.DtpCapFile)
        Me.GroupBox1.Controls.Add(Me.CboStaff1)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.DtpDate1)
        Me.GroupBox1.Controls.Add(Me.DtpChkDate)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.DtpFrDate)
        Me.GroupBox1.Controls.Add(Me.DtpToDate)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Location = New System.Drawing.Point(3, 209)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(977, 49)
        Me.GroupBox1.TabIndex = 679
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "View Details"
        'DtpCapFile
        Me.DtpCapFile.CustomFormat = "dd/MMM/yyyy   hh : mm tt"
        Me.DtpCapFile.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpCapFile.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpCapFile.Location = New System.Drawing.Point(-11, 213)
        Me.DtpCapFile.Name = "DtpCapFile"
        Me.DtpCapFile.Size = New System.Drawing.Size(229, 22)
        Me.DtpCapFile.TabIndex = 340
        Me.DtpCapFile.Visible = False
        'CboStaff1
        Me.CboStaff1.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboStaff1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboStaff1.FormattingEnabled = True
        Me.CboStaff1.Location = New System.Drawing.Point(382, 18)
        Me.CboStaff1.Name = "CboStaff1"
        Me.CboStaff1.Size = New System.Drawing.Size(229, 21)
        Me.CboStaff1.TabIndex = 338
        'Label10
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Blue
        Me.Label10.Location = New System.Drawing.Point(335, 22)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(40, 13)
        Me.Label10.TabIndex = 339
        Me.Label10.Text = "STAFF"
        'DtpDate1
        Me.DtpDate1.CustomFormat = "dd/MMM/yyyy"
        Me.DtpDate1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpDate1.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpDate1.Location = New System.Drawing.Point(38, -27)
        Me.DtpDate1.Name = "DtpDate1"
        Me.DtpDate1.Size = New System.Drawing.Size(119, 22)
        Me.DtpDate1.TabIndex = 337
        Me.DtpDate1.Visible = False
        'DtpChkDate
        Me.DtpChkDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpChkDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpChkDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpChkDate.Location = New System.Drawing.Point(87, -31)
        Me.DtpChkDate.Name = "DtpChkDate"
        Me.DtpChkDate.Size = New System.Drawing.Size(119, 22)
        Me.DtpChkDate.TabIndex = 334
        Me.DtpChkDate.Visible = False
        'Label6
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Location = New System.Drawing.Point(821, 22)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(22, 13)
        Me.Label6.TabIndex = 333
        Me.Label6.Text = "TO"
        'DtpFrDate
        Me.DtpFrDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpFrDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpFrDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpFrDate.Location = New System.Drawing.Point(695, 17)
        Me.DtpFrDate.Name = "DtpFrDate"
        Me.DtpFrDate.Size = New System.Drawing.Size(119, 22)
        Me.DtpFrDate.TabIndex = 330
        'Label4
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(618, 22)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(70, 13)
        Me.Label4.TabIndex = 331
        Me.Label4.Text = "DATE FROM"
        'SKOpenFileDialog
        Me.SKOpenFileDialog.FileName = "OpenFileDialog1"
        'SKPrintDialog
        Me.SKPrintDialog.UseEXDialog = True
        'PhotoPicture
        Me.PhotoPicture.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PhotoPicture.Image = CType(resources.GetObject("PhotoPicture.Image"), System.Drawing.Image)
        Me.PhotoPicture.Location = New System.Drawing.Point(621, 282)
        Me.PhotoPicture.Name = "PhotoPicture"
        Me.PhotoPicture.Size = New System.Drawing.Size(132, 131)
        Me.PhotoPicture.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PhotoPicture.TabIndex = 203
        Me.PhotoPicture.TabStop = False
        'dtpprintdate
        Me.dtpprintdate.CustomFormat = "dd/MMM/yyyy"
        Me.dtpprintdate.Enabled = False
        Me.dtpprintdate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpprintdate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpprintdate.Location = New System.Drawing.Point(346, 222)
        Me.dtpprintdate.Name = "dtpprintdate"
        Me.dtpprintdate.Size = New System.Drawing.Size(107, 21)
        Me.dtpprintdate.TabIndex = 155
        Me.dtpprintdate.Visible = False
        'TxtOper_Pass
        Me.TxtOper_Pass.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtOper_Pass.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtOper_Pass.Location = New System.Drawing.Point(108, 13)
        Me.TxtOper_Pass.Name = "TxtOper_Pass"
        Me.TxtOper_Pass.PasswordChar = Global.Microsoft.VisualBasic.ChrW(43)
        Me.TxtOper_Pass.Size = New System.Drawing.Size(111, 20)
        Me.TxtOper_Pass.TabIndex = 677
        Me.TxtOper_Pass.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'cmdfocus
        Me.cmdfocus.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.cmdfocus.AutoEllipsis = True
        Me.cmdfocus.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdfocus.BackColor = System.Drawing.Color.Transparent
        Me.cmdfocus.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdfocus.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdfocus.FlatAppearance.BorderColor = System.Drawing.Color.Red
        Me.cmdfocus.FlatAppearance.BorderSize = 0
        Me.cmdfocus.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.cmdfocus.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdfocus.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.World, CType(0, Byte), True)
        Me.cmdfocus.ForeColor = System.Drawing.Color.Red
        Me.cmdfocus.Location = New System.Drawing.Point(623, 48)
        Me.cmdfocus.Name = "cmdfocus"
        Me.cmdfocus.Padding = New System.Windows.Forms.Padding(0, 0, 14, 9)
        Me.cmdfocus.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdfocus.Size = New System.Drawing.Size(348, 401)
        Me.cmdfocus.TabIndex = 174
        Me.cmdfocus.Text = "E&xit"
        Me.cmdfocus.UseVisualStyleBackColor = False
        Me.cmdfocus.Visible = False
        'PanelSavMast
        Me.PanelSavMast.BackColor = System.Drawing.Color.Transparent
        Me.PanelSavMast.Controls.Add(Me.MsfStaff)
        Me.PanelSavMast.Controls.Add(Me.GroupBox1)
        Me.PanelSavMast.Controls.Add(Me.PanelColMode)
        Me.PanelSavMast.Controls.Add(Me.DataGrid)
        Me.PanelSavMast.Controls.Add(Me.lblUserCode)
        Me.PanelSavMast.Controls.Add(Me.LstAdd)
        Me.PanelSavMast.Controls.Add(Me.dtpprintdate)
        Me.PanelSavMast.Controls.Add(Me.PhotoPicture)
        Me.PanelSavMast.Controls.Add(Me.PhotoPictureEmp)
        Me.PanelSavMast.Controls.Add(Me.PhotoPicture1)
        Me.PanelSavMast.Controls.Add(Me.cmdfocus)
        Me.PanelSavMast.Controls.Add(Me.cmdlostfocus)
        Me.PanelSavMast.Controls.Add(Me.lblUserName)
        Me.PanelSavMast.Controls.Add(Me.cmdphotoclear)
        Me.PanelSavMast.Controls.Add(Me.cmdSnap)
        Me.PanelSavMast.Controls.Add(Me.cmdCamara)
        Me.PanelSavMast.Controls.Add(Me.cmdFile)
        Me.PanelSavMast.Controls.Add(Me.cmdCloseCamara)
        Me.PanelSavMast.Enabled = False
        Me.PanelSavMast.Location = New System.Drawing.Point(10, 48)
        Me.PanelSavMast.Name = "PanelSavMast"
        Me.PanelSavMast.Size = New System.Drawing.Size(978, 651)
        Me.PanelSavMast.TabIndex = 678
        'MsfStaff
        Me.MsfStaff.AllowEditing = False
        Me.MsfStaff.BackColor = System.Drawing.Color.White
        Me.MsfStaff.ColumnInfo = "7,0,0,0,0,95,Columns:"
        Me.MsfStaff.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Solid
        Me.MsfStaff.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MsfStaff.Location = New System.Drawing.Point(8, 204)
        Me.MsfStaff.Name = "MsfStaff"
        Me.MsfStaff.Rows.DefaultSize = 19
        Me.MsfStaff.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.MsfStaff.Size = New System.Drawing.Size(97, 43)
        Me.MsfStaff.StyleInfo = resources.GetString("MsfStaff.StyleInfo")
        Me.MsfStaff.TabIndex = 688
        Me.MsfStaff.Visible = False
        'PanelColMode
        Me.PanelColMode.Controls.Add(Me.CmdMulty)
        Me.PanelColMode.Controls.Add(Me.Label8)
        Me.PanelColMode.Controls.Add(Me.cmdBulkAttnd)
        Me.PanelColMode.Controls.Add(Me.Label9)
        Me.PanelColMode.Controls.Add(Me.CboInOut)
        Me.PanelColMode.Controls.Add(Me.CboShift)
        Me.PanelColMode.Controls.Add(Me.CboBranch1)
        Me.PanelColMode.Controls.Add(Me.TxtRemarks)
        Me.PanelColMode.Controls.Add(Me.Label1)
        Me.PanelColMode.Controls.Add(Me.Label23)
        Me.PanelColMode.Controls.Add(Me.DtpDate)
        Me.PanelColMode.Controls.Add(Me.cmdPwdClear)
        Me.PanelColMode.Controls.Add(Me.Label26)
        Me.PanelColMode.Controls.Add(Me.cboStaff)
        Me.PanelColMode.Controls.Add(Me.Label2)
        Me.PanelColMode.Controls.Add(Me.cboPost)
        Me.PanelColMode.Controls.Add(Me.Label3)
        Me.PanelColMode.Controls.Add(Me.CboDepart)
        Me.PanelColMode.Controls.Add(Me.Label16)
        Me.PanelColMode.Location = New System.Drawing.Point(6, 7)
        Me.PanelColMode.Name = "PanelColMode"
        Me.PanelColMode.Size = New System.Drawing.Size(384, 198)
        Me.PanelColMode.TabIndex = 197
        'CmdMulty
        Me.CmdMulty.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.CmdMulty.AutoEllipsis = True
        Me.CmdMulty.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdMulty.BackColor = System.Drawing.Color.Transparent
        Me.CmdMulty.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdMulty.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdMulty.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdMulty.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdMulty.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdMulty.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdMulty.ForeColor = System.Drawing.Color.Blue
        Me.CmdMulty.Image = CType(resources.GetObject("CmdMulty.Image"), System.Drawing.Image)
        Me.CmdMulty.Location = New System.Drawing.Point(325, 165)
        Me.CmdMulty.Name = "CmdMulty"
        Me.CmdMulty.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdMulty.Size = New System.Drawing.Size(54, 26)
        Me.CmdMulty.TabIndex = 361
        Me.CmdMulty.Text = "Multy"
        Me.CmdMulty.UseVisualStyleBackColor = False
        'Label8
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Blue
        Me.Label8.Location = New System.Drawing.Point(13, 137)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(38, 13)
        Me.Label8.TabIndex = 349
        Me.Label8.Text = "SHIFT"
        'CboShift
        Me.CboShift.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboShift.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboShift.FormattingEnabled = True
        Me.CboShift.Location = New System.Drawing.Point(92, 132)
        Me.CboShift.Name = "CboShift"
        Me.CboShift.Size = New System.Drawing.Size(161, 24)
        Me.CboShift.TabIndex = 328
        'Label3
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(13, 104)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(81, 13)
        Me.Label3.TabIndex = 225
        Me.Label3.Text = "DESIGNATION"
        'CboDepart
        Me.CboDepart.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboDepart.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboDepart.FormattingEnabled = True
        Me.CboDepart.Location = New System.Drawing.Point(92, 69)
        Me.CboDepart.Name = "CboDepart"
        Me.CboDepart.Size = New System.Drawing.Size(287, 21)
        Me.CboDepart.TabIndex = 359
        'Label16
        Me.Label16.AutoSize = True
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.Blue
        Me.Label16.Location = New System.Drawing.Point(13, 73)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(82, 13)
        Me.Label16.TabIndex = 360
        Me.Label16.Text = "DEPARTMENT"
        'lblUserCode
        Me.lblUserCode.BackColor = System.Drawing.Color.Transparent
        Me.lblUserCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUserCode.ForeColor = System.Drawing.Color.Black
        Me.lblUserCode.Location = New System.Drawing.Point(286, 424)
        Me.lblUserCode.Name = "lblUserCode"
        Me.lblUserCode.Size = New System.Drawing.Size(52, 20)
        Me.lblUserCode.TabIndex = 135
        Me.lblUserCode.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'LstAdd
        Me.LstAdd.AllowColumnReorder = True
        Me.LstAdd.AllowDrop = True
        Me.LstAdd.AutoArrange = False
        Me.LstAdd.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LstAdd.BackgroundImageTiled = True
        Me.LstAdd.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LstAdd.ForeColor = System.Drawing.Color.Black
        Me.LstAdd.FullRowSelect = True
        Me.LstAdd.GridLines = True
        Me.LstAdd.LabelEdit = True
        Me.LstAdd.Location = New System.Drawing.Point(596, 7)
        Me.LstAdd.MultiSelect = False
        Me.LstAdd.Name = "LstAdd"
        Me.LstAdd.Size = New System.Drawing.Size(376, 197)
        Me.LstAdd.TabIndex = 138
        Me.LstAdd.UseCompatibleStateImageBehavior = False
        Me.LstAdd.View = System.Windows.Forms.View.Details
        'PhotoPicture1
        Me.PhotoPicture1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PhotoPicture1.Image = CType(resources.GetObject("PhotoPicture1.Image"), System.Drawing.Image)
        Me.PhotoPicture1.Location = New System.Drawing.Point(621, 284)
        Me.PhotoPicture1.Name = "PhotoPicture1"
        Me.PhotoPicture1.Size = New System.Drawing.Size(132, 131)
        Me.PhotoPicture1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PhotoPicture1.TabIndex = 202
        Me.PhotoPicture1.TabStop = False
        Me.PhotoPicture1.Visible = False
        'cmdlostfocus
        Me.cmdlostfocus.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.cmdlostfocus.AutoEllipsis = True
        Me.cmdlostfocus.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdlostfocus.BackColor = System.Drawing.Color.Transparent
        Me.cmdlostfocus.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdlostfocus.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdlostfocus.FlatAppearance.BorderColor = System.Drawing.Color.Red
        Me.cmdlostfocus.FlatAppearance.BorderSize = 0
        Me.cmdlostfocus.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.cmdlostfocus.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdlostfocus.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.World, CType(0, Byte), True)
        Me.cmdlostfocus.ForeColor = System.Drawing.Color.Red
        Me.cmdlostfocus.Image = CType(resources.GetObject("cmdlostfocus.Image"), System.Drawing.Image)
        Me.cmdlostfocus.Location = New System.Drawing.Point(627, 13)
        Me.cmdlostfocus.Name = "cmdlostfocus"
        Me.cmdlostfocus.Padding = New System.Windows.Forms.Padding(0, 0, 14, 9)
        Me.cmdlostfocus.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdlostfocus.Size = New System.Drawing.Size(348, 401)
        Me.cmdlostfocus.TabIndex = 173
        Me.cmdlostfocus.Text = "E&xit"
        Me.cmdlostfocus.UseVisualStyleBackColor = False
        Me.cmdlostfocus.Visible = False
        'lblUserName
        Me.lblUserName.BackColor = System.Drawing.Color.Transparent
        Me.lblUserName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUserName.ForeColor = System.Drawing.Color.Black
        Me.lblUserName.Location = New System.Drawing.Point(6, 424)
        Me.lblUserName.Name = "lblUserName"
        Me.lblUserName.Size = New System.Drawing.Size(250, 20)
        Me.lblUserName.TabIndex = 134
        Me.lblUserName.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'cmdphotoclear
        Me.cmdphotoclear.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.cmdphotoclear.AutoEllipsis = True
        Me.cmdphotoclear.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdphotoclear.BackColor = System.Drawing.Color.LightGray
        Me.cmdphotoclear.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdphotoclear.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdphotoclear.FlatAppearance.BorderColor = System.Drawing.Color.Red
        Me.cmdphotoclear.FlatAppearance.BorderSize = 0
        Me.cmdphotoclear.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.cmdphotoclear.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdphotoclear.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdphotoclear.Image = CType(resources.GetObject("cmdphotoclear.Image"), System.Drawing.Image)
        Me.cmdphotoclear.Location = New System.Drawing.Point(962, 647)
        Me.cmdphotoclear.Name = "cmdphotoclear"
        Me.cmdphotoclear.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdphotoclear.Size = New System.Drawing.Size(10, 171)
        Me.cmdphotoclear.TabIndex = 201
        Me.cmdphotoclear.Text = "Clear"
        Me.cmdphotoclear.UseVisualStyleBackColor = False
        'cmdSnap
        Me.cmdSnap.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.cmdSnap.AutoEllipsis = True
        Me.cmdSnap.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdSnap.BackColor = System.Drawing.Color.LightGray
        Me.cmdSnap.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdSnap.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdSnap.FlatAppearance.BorderColor = System.Drawing.Color.Red
        Me.cmdSnap.FlatAppearance.BorderSize = 0
        Me.cmdSnap.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.cmdSnap.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSnap.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSnap.Image = CType(resources.GetObject("cmdSnap.Image"), System.Drawing.Image)
        Me.cmdSnap.Location = New System.Drawing.Point(895, 705)
        Me.cmdSnap.Name = "cmdSnap"
        Me.cmdSnap.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSnap.Size = New System.Drawing.Size(10, 113)
        Me.cmdSnap.TabIndex = 200
        Me.cmdSnap.Text = "Snap"
        Me.cmdSnap.UseVisualStyleBackColor = False
        'cmdCamara
        Me.cmdCamara.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.cmdCamara.AutoEllipsis = True
        Me.cmdCamara.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdCamara.BackColor = System.Drawing.Color.LightGray
        Me.cmdCamara.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdCamara.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdCamara.FlatAppearance.BorderColor = System.Drawing.Color.Red
        Me.cmdCamara.FlatAppearance.BorderSize = 0
        Me.cmdCamara.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.cmdCamara.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCamara.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCamara.Image = CType(resources.GetObject("cmdCamara.Image"), System.Drawing.Image)
        Me.cmdCamara.Location = New System.Drawing.Point(875, 705)
        Me.cmdCamara.Name = "cmdCamara"
        Me.cmdCamara.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCamara.Size = New System.Drawing.Size(98, 82)
        Me.cmdCamara.TabIndex = 199
        Me.cmdCamara.Text = "Camara"
        Me.cmdCamara.UseVisualStyleBackColor = False
        'cmdFile
        Me.cmdFile.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.cmdFile.AutoEllipsis = True
        Me.cmdFile.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdFile.BackColor = System.Drawing.Color.LightGray
        Me.cmdFile.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdFile.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdFile.FlatAppearance.BorderColor = System.Drawing.Color.Red
        Me.cmdFile.FlatAppearance.BorderSize = 0
        Me.cmdFile.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.cmdFile.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFile.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdFile.Image = CType(resources.GetObject("cmdFile.Image"), System.Drawing.Image)
        Me.cmdFile.Location = New System.Drawing.Point(827, 686)
        Me.cmdFile.Name = "cmdFile"
        Me.cmdFile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdFile.Size = New System.Drawing.Size(79, 101)
        Me.cmdFile.TabIndex = 198
        Me.cmdFile.Text = "File"
        Me.cmdFile.UseVisualStyleBackColor = False
        'LblHelp
        Me.LblHelp.BackColor = System.Drawing.Color.Transparent
        Me.LblHelp.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblHelp.ForeColor = System.Drawing.Color.Blue
        Me.LblHelp.Location = New System.Drawing.Point(7, 659)
        Me.LblHelp.Name = "LblHelp"
        Me.LblHelp.Size = New System.Drawing.Size(971, 23)
        Me.LblHelp.TabIndex = 694
        Me.LblHelp.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'FrmStaffShifts
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources._30
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1008, 730)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.LblProcess)
        Me.Controls.Add(Me.DtpOutTime)
        Me.Controls.Add(Me.DtpOut)
        Me.Controls.Add(Me.DtpInTime)
        Me.Controls.Add(Me.DtpIn)
        Me.Controls.Add(Me.MsfBulk)
        Me.Controls.Add(Me.TxtOper_Pass)
        Me.Controls.Add(Me.PanelSavMast)
        Me.Controls.Add(Me.LblHelp)
        Me.Controls.Add(Me.TxtStartHrs)
        Me.Controls.Add(Me.TxtEndHrs)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.CboVehicle)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.DtpRecDate)
        Me.DoubleBuffered = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FrmStaffShifts"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "STAFF SHIFTS"
        Me.GroupBox4.ResumeLayout(False)
        CType(Me.PhotoPictureEmp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MsfBulk, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.PhotoPicture, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelSavMast.ResumeLayout(False)
        CType(Me.MsfStaff, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelColMode.ResumeLayout(False)
        Me.PanelColMode.PerformLayout()
        CType(Me.PhotoPicture1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
