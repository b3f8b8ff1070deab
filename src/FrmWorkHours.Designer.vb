<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmWorkHours
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmWorkHours))
        Me.ChkOpening = New System.Windows.Forms.CheckBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TxtRemarks = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.DtpToDate = New System.Windows.Forms.DateTimePicker()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.CboWorkType = New System.Windows.Forms.ComboBox()
        Me.DtpFrDate = New System.Windows.Forms.DateTimePicker()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.CmdExit = New System.Windows.Forms.Button()
        Me.CmdSave = New System.Windows.Forms.Button()
        Me.CmdView = New System.Windows.Forms.Button()
        Me.CmdEdit = New System.Windows.Forms.Button()
        Me.CmdDelete = New System.Windows.Forms.Button()
        Me.CmdAdd = New System.Windows.Forms.Button()
        Me.CmdBack = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cboPost = New System.Windows.Forms.ComboBox()
        Me.TxtTime = New System.Windows.Forms.TextBox()
        Me.SKPrintDialog = New System.Windows.Forms.PrintDialog()
        Me.dtpprintdate = New System.Windows.Forms.DateTimePicker()
        Me.PhotoPictureEmp = New System.Windows.Forms.PictureBox()
        Me.SKOpenFileDialog = New System.Windows.Forms.OpenFileDialog()
        Me.SKPrint = New System.Drawing.Printing.PrintDocument()
        Me.LstAdd = New System.Windows.Forms.ListView()
        Me.SKTimer = New System.Windows.Forms.Timer(Me.components)
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.CboProject = New System.Windows.Forms.ComboBox()
        Me.PanelSavMast = New System.Windows.Forms.Panel()
        Me.DtpDate = New System.Windows.Forms.DateTimePicker()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.PhotoPicture1 = New System.Windows.Forms.PictureBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cboStaff = New System.Windows.Forms.ComboBox()
        Me.CboCompany = New System.Windows.Forms.ComboBox()
        Me.cmdphotoclear = New System.Windows.Forms.Button()
        Me.cmdSnap = New System.Windows.Forms.Button()
        Me.cmdCamara = New System.Windows.Forms.Button()
        Me.cmdFile = New System.Windows.Forms.Button()
        Me.lblUserName = New System.Windows.Forms.Label()
        Me.cmdfocus = New System.Windows.Forms.Button()
        Me.cmdlostfocus = New System.Windows.Forms.Button()
        Me.lblUserCode = New System.Windows.Forms.Label()
        Me.PhotoPicture = New System.Windows.Forms.PictureBox()
        Me.cmdCloseCamara = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TxtOper_Pass = New System.Windows.Forms.TextBox()
        Me.LstView = New System.Windows.Forms.ListView()
        Me.Msf = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.GroupBox4.SuspendLayout()
        CType(Me.PhotoPictureEmp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelSavMast.SuspendLayout()
        CType(Me.PhotoPicture1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PhotoPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Msf, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ChkOpening
        '
        Me.ChkOpening.AutoSize = True
        Me.ChkOpening.Checked = True
        Me.ChkOpening.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkOpening.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkOpening.Location = New System.Drawing.Point(667, 161)
        Me.ChkOpening.Name = "ChkOpening"
        Me.ChkOpening.Size = New System.Drawing.Size(73, 17)
        Me.ChkOpening.TabIndex = 344
        Me.ChkOpening.Text = "Opening"
        Me.ChkOpening.UseVisualStyleBackColor = True
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Black
        Me.Label13.Location = New System.Drawing.Point(443, 162)
        Me.Label13.Name = "Label13"
        Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label13.Size = New System.Drawing.Size(34, 13)
        Me.Label13.TabIndex = 335
        Me.Label13.Text = "Time"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Location = New System.Drawing.Point(3, 211)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(56, 13)
        Me.Label9.TabIndex = 343
        Me.Label9.Text = "Remarks"
        '
        'TxtRemarks
        '
        Me.TxtRemarks.AcceptsReturn = True
        Me.TxtRemarks.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtRemarks.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtRemarks.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtRemarks.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtRemarks.Location = New System.Drawing.Point(96, 206)
        Me.TxtRemarks.MaxLength = 0
        Me.TxtRemarks.Name = "TxtRemarks"
        Me.TxtRemarks.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtRemarks.Size = New System.Drawing.Size(654, 26)
        Me.TxtRemarks.TabIndex = 342
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(443, 113)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(56, 13)
        Me.Label6.TabIndex = 333
        Me.Label6.Text = "To_Time"
        '
        'DtpToDate
        '
        Me.DtpToDate.CustomFormat = "dd/MMM/yyyy   hh : mm tt"
        Me.DtpToDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpToDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpToDate.Location = New System.Drawing.Point(517, 108)
        Me.DtpToDate.Name = "DtpToDate"
        Me.DtpToDate.Size = New System.Drawing.Size(233, 26)
        Me.DtpToDate.TabIndex = 332
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(3, 160)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(65, 13)
        Me.Label8.TabIndex = 341
        Me.Label8.Text = "WorkType"
        '
        'CboWorkType
        '
        Me.CboWorkType.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboWorkType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboWorkType.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboWorkType.FormattingEnabled = True
        Me.CboWorkType.Location = New System.Drawing.Point(96, 157)
        Me.CboWorkType.Name = "CboWorkType"
        Me.CboWorkType.Size = New System.Drawing.Size(314, 28)
        Me.CboWorkType.TabIndex = 340
        '
        'DtpFrDate
        '
        Me.DtpFrDate.CustomFormat = "dd/MMM/yyyy   hh : mm tt"
        Me.DtpFrDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpFrDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpFrDate.Location = New System.Drawing.Point(517, 59)
        Me.DtpFrDate.Name = "DtpFrDate"
        Me.DtpFrDate.Size = New System.Drawing.Size(233, 26)
        Me.DtpFrDate.TabIndex = 330
        '
        'GroupBox4
        '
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
        Me.GroupBox4.Location = New System.Drawing.Point(97, 6)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(809, 31)
        Me.GroupBox4.TabIndex = 315
        Me.GroupBox4.TabStop = False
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
        Me.CmdExit.FlatAppearance.BorderColor = System.Drawing.Color.Red
        Me.CmdExit.FlatAppearance.BorderSize = 0
        Me.CmdExit.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdExit.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.World, CType(0, Byte), True)
        Me.CmdExit.ForeColor = System.Drawing.Color.Black
        Me.CmdExit.Image = CType(resources.GetObject("CmdExit.Image"), System.Drawing.Image)
        Me.CmdExit.Location = New System.Drawing.Point(672, 7)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdExit.Size = New System.Drawing.Size(135, 21)
        Me.CmdExit.TabIndex = 5
        Me.CmdExit.Text = "E&xit"
        Me.CmdExit.UseVisualStyleBackColor = False
        '
        'CmdSave
        '
        Me.CmdSave.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdSave.AutoEllipsis = True
        Me.CmdSave.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdSave.BackColor = System.Drawing.Color.Transparent
        Me.CmdSave.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdSave.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdSave.FlatAppearance.BorderColor = System.Drawing.Color.Red
        Me.CmdSave.FlatAppearance.BorderSize = 0
        Me.CmdSave.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.World, CType(0, Byte), True)
        Me.CmdSave.ForeColor = System.Drawing.Color.Black
        Me.CmdSave.Image = CType(resources.GetObject("CmdSave.Image"), System.Drawing.Image)
        Me.CmdSave.Location = New System.Drawing.Point(132, 7)
        Me.CmdSave.Name = "CmdSave"
        Me.CmdSave.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdSave.Size = New System.Drawing.Size(135, 21)
        Me.CmdSave.TabIndex = 1
        Me.CmdSave.Text = "&Save"
        Me.CmdSave.UseVisualStyleBackColor = False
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
        Me.CmdView.FlatAppearance.BorderColor = System.Drawing.Color.Red
        Me.CmdView.FlatAppearance.BorderSize = 0
        Me.CmdView.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdView.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdView.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.World, CType(0, Byte), True)
        Me.CmdView.ForeColor = System.Drawing.Color.Black
        Me.CmdView.Image = CType(resources.GetObject("CmdView.Image"), System.Drawing.Image)
        Me.CmdView.Location = New System.Drawing.Point(537, 7)
        Me.CmdView.Name = "CmdView"
        Me.CmdView.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdView.Size = New System.Drawing.Size(135, 21)
        Me.CmdView.TabIndex = 4
        Me.CmdView.Text = "&View"
        Me.CmdView.UseVisualStyleBackColor = False
        '
        'CmdEdit
        '
        Me.CmdEdit.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdEdit.AutoEllipsis = True
        Me.CmdEdit.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdEdit.BackColor = System.Drawing.Color.Transparent
        Me.CmdEdit.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdEdit.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdEdit.FlatAppearance.BorderColor = System.Drawing.Color.Red
        Me.CmdEdit.FlatAppearance.BorderSize = 0
        Me.CmdEdit.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdEdit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdEdit.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.World, CType(0, Byte), True)
        Me.CmdEdit.ForeColor = System.Drawing.Color.Black
        Me.CmdEdit.Image = CType(resources.GetObject("CmdEdit.Image"), System.Drawing.Image)
        Me.CmdEdit.Location = New System.Drawing.Point(267, 7)
        Me.CmdEdit.Name = "CmdEdit"
        Me.CmdEdit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdEdit.Size = New System.Drawing.Size(135, 21)
        Me.CmdEdit.TabIndex = 2
        Me.CmdEdit.Text = "&Edit"
        Me.CmdEdit.UseVisualStyleBackColor = False
        '
        'CmdDelete
        '
        Me.CmdDelete.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdDelete.AutoEllipsis = True
        Me.CmdDelete.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdDelete.BackColor = System.Drawing.Color.Transparent
        Me.CmdDelete.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdDelete.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdDelete.FlatAppearance.BorderColor = System.Drawing.Color.Red
        Me.CmdDelete.FlatAppearance.BorderSize = 0
        Me.CmdDelete.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdDelete.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdDelete.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.World, CType(0, Byte), True)
        Me.CmdDelete.ForeColor = System.Drawing.Color.Black
        Me.CmdDelete.Image = CType(resources.GetObject("CmdDelete.Image"), System.Drawing.Image)
        Me.CmdDelete.Location = New System.Drawing.Point(402, 7)
        Me.CmdDelete.Name = "CmdDelete"
        Me.CmdDelete.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdDelete.Size = New System.Drawing.Size(135, 21)
        Me.CmdDelete.TabIndex = 3
        Me.CmdDelete.Text = "&Delete"
        Me.CmdDelete.UseVisualStyleBackColor = False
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
        Me.CmdAdd.FlatAppearance.BorderColor = System.Drawing.Color.Red
        Me.CmdAdd.FlatAppearance.BorderSize = 0
        Me.CmdAdd.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdAdd.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdAdd.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.World, CType(0, Byte), True)
        Me.CmdAdd.ForeColor = System.Drawing.Color.Black
        Me.CmdAdd.Image = CType(resources.GetObject("CmdAdd.Image"), System.Drawing.Image)
        Me.CmdAdd.Location = New System.Drawing.Point(-3, 7)
        Me.CmdAdd.Name = "CmdAdd"
        Me.CmdAdd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdAdd.Size = New System.Drawing.Size(135, 21)
        Me.CmdAdd.TabIndex = 0
        Me.CmdAdd.Text = "&Add"
        Me.CmdAdd.UseVisualStyleBackColor = False
        '
        'CmdBack
        '
        Me.CmdBack.Location = New System.Drawing.Point(121, 8)
        Me.CmdBack.Name = "CmdBack"
        Me.CmdBack.Size = New System.Drawing.Size(23, 17)
        Me.CmdBack.TabIndex = 99
        Me.CmdBack.Text = "&Back"
        Me.CmdBack.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(504, 56)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(28, 13)
        Me.Label3.TabIndex = 319
        Me.Label3.Text = "Post"
        Me.Label3.Visible = False
        '
        'cboPost
        '
        Me.cboPost.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cboPost.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPost.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboPost.FormattingEnabled = True
        Me.cboPost.Location = New System.Drawing.Point(538, 52)
        Me.cboPost.Name = "cboPost"
        Me.cboPost.Size = New System.Drawing.Size(267, 21)
        Me.cboPost.TabIndex = 320
        Me.cboPost.Visible = False
        '
        'TxtTime
        '
        Me.TxtTime.AcceptsReturn = True
        Me.TxtTime.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTime.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtTime.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTime.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtTime.Location = New System.Drawing.Point(517, 157)
        Me.TxtTime.MaxLength = 0
        Me.TxtTime.Name = "TxtTime"
        Me.TxtTime.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtTime.Size = New System.Drawing.Size(144, 26)
        Me.TxtTime.TabIndex = 334
        '
        'SKPrintDialog
        '
        Me.SKPrintDialog.UseEXDialog = True
        '
        'dtpprintdate
        '
        Me.dtpprintdate.CustomFormat = "dd/MMM/yyyy"
        Me.dtpprintdate.Enabled = False
        Me.dtpprintdate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpprintdate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpprintdate.Location = New System.Drawing.Point(205, 388)
        Me.dtpprintdate.Name = "dtpprintdate"
        Me.dtpprintdate.Size = New System.Drawing.Size(107, 21)
        Me.dtpprintdate.TabIndex = 313
        '
        'PhotoPictureEmp
        '
        Me.PhotoPictureEmp.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PhotoPictureEmp.Image = CType(resources.GetObject("PhotoPictureEmp.Image"), System.Drawing.Image)
        Me.PhotoPictureEmp.Location = New System.Drawing.Point(97, 393)
        Me.PhotoPictureEmp.Name = "PhotoPictureEmp"
        Me.PhotoPictureEmp.Size = New System.Drawing.Size(132, 131)
        Me.PhotoPictureEmp.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PhotoPictureEmp.TabIndex = 314
        Me.PhotoPictureEmp.TabStop = False
        '
        'SKOpenFileDialog
        '
        Me.SKOpenFileDialog.FileName = "OpenFileDialog1"
        '
        'LstAdd
        '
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
        Me.LstAdd.Location = New System.Drawing.Point(353, 352)
        Me.LstAdd.MultiSelect = False
        Me.LstAdd.Name = "LstAdd"
        Me.LstAdd.Size = New System.Drawing.Size(414, 235)
        Me.LstAdd.TabIndex = 311
        Me.LstAdd.UseCompatibleStateImageBehavior = False
        Me.LstAdd.View = System.Windows.Forms.View.Details
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(443, 64)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(68, 13)
        Me.Label4.TabIndex = 331
        Me.Label4.Text = "From_Time"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.BackColor = System.Drawing.Color.Transparent
        Me.Label23.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.ForeColor = System.Drawing.Color.Black
        Me.Label23.Location = New System.Drawing.Point(443, 15)
        Me.Label23.Name = "Label23"
        Me.Label23.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label23.Size = New System.Drawing.Size(34, 13)
        Me.Label23.TabIndex = 305
        Me.Label23.Text = "Date"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(3, 111)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(47, 13)
        Me.Label7.TabIndex = 339
        Me.Label7.Text = "Project"
        '
        'CboProject
        '
        Me.CboProject.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboProject.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboProject.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboProject.FormattingEnabled = True
        Me.CboProject.Location = New System.Drawing.Point(96, 108)
        Me.CboProject.Name = "CboProject"
        Me.CboProject.Size = New System.Drawing.Size(314, 28)
        Me.CboProject.TabIndex = 338
        '
        'PanelSavMast
        '
        Me.PanelSavMast.BackColor = System.Drawing.Color.Transparent
        Me.PanelSavMast.Controls.Add(Me.ChkOpening)
        Me.PanelSavMast.Controls.Add(Me.Label13)
        Me.PanelSavMast.Controls.Add(Me.Label9)
        Me.PanelSavMast.Controls.Add(Me.TxtTime)
        Me.PanelSavMast.Controls.Add(Me.TxtRemarks)
        Me.PanelSavMast.Controls.Add(Me.Label6)
        Me.PanelSavMast.Controls.Add(Me.DtpToDate)
        Me.PanelSavMast.Controls.Add(Me.Label8)
        Me.PanelSavMast.Controls.Add(Me.CboWorkType)
        Me.PanelSavMast.Controls.Add(Me.DtpFrDate)
        Me.PanelSavMast.Controls.Add(Me.Label4)
        Me.PanelSavMast.Controls.Add(Me.Label23)
        Me.PanelSavMast.Controls.Add(Me.Label7)
        Me.PanelSavMast.Controls.Add(Me.CboProject)
        Me.PanelSavMast.Controls.Add(Me.DtpDate)
        Me.PanelSavMast.Controls.Add(Me.Label1)
        Me.PanelSavMast.Controls.Add(Me.PhotoPicture1)
        Me.PanelSavMast.Controls.Add(Me.Label2)
        Me.PanelSavMast.Controls.Add(Me.cboStaff)
        Me.PanelSavMast.Controls.Add(Me.CboCompany)
        Me.PanelSavMast.Controls.Add(Me.cmdphotoclear)
        Me.PanelSavMast.Controls.Add(Me.cmdSnap)
        Me.PanelSavMast.Controls.Add(Me.cmdCamara)
        Me.PanelSavMast.Controls.Add(Me.cmdFile)
        Me.PanelSavMast.Controls.Add(Me.lblUserName)
        Me.PanelSavMast.Controls.Add(Me.cmdfocus)
        Me.PanelSavMast.Controls.Add(Me.cmdlostfocus)
        Me.PanelSavMast.Controls.Add(Me.lblUserCode)
        Me.PanelSavMast.Controls.Add(Me.PhotoPicture)
        Me.PanelSavMast.Controls.Add(Me.cmdCloseCamara)
        Me.PanelSavMast.Enabled = False
        Me.PanelSavMast.Location = New System.Drawing.Point(129, 80)
        Me.PanelSavMast.Name = "PanelSavMast"
        Me.PanelSavMast.Size = New System.Drawing.Size(757, 250)
        Me.PanelSavMast.TabIndex = 318
        '
        'DtpDate
        '
        Me.DtpDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpDate.Location = New System.Drawing.Point(517, 10)
        Me.DtpDate.Name = "DtpDate"
        Me.DtpDate.Size = New System.Drawing.Size(233, 26)
        Me.DtpDate.TabIndex = 303
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(3, 63)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(90, 13)
        Me.Label1.TabIndex = 337
        Me.Label1.Text = "CompanyName"
        '
        'PhotoPicture1
        '
        Me.PhotoPicture1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PhotoPicture1.Image = CType(resources.GetObject("PhotoPicture1.Image"), System.Drawing.Image)
        Me.PhotoPicture1.Location = New System.Drawing.Point(621, 246)
        Me.PhotoPicture1.Name = "PhotoPicture1"
        Me.PhotoPicture1.Size = New System.Drawing.Size(132, 131)
        Me.PhotoPicture1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PhotoPicture1.TabIndex = 202
        Me.PhotoPicture1.TabStop = False
        Me.PhotoPicture1.Visible = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(6, 13)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(73, 13)
        Me.Label2.TabIndex = 224
        Me.Label2.Text = "Staff_Name"
        '
        'cboStaff
        '
        Me.cboStaff.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cboStaff.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboStaff.FormattingEnabled = True
        Me.cboStaff.Location = New System.Drawing.Point(96, 10)
        Me.cboStaff.Name = "cboStaff"
        Me.cboStaff.Size = New System.Drawing.Size(314, 28)
        Me.cboStaff.TabIndex = 223
        '
        'CboCompany
        '
        Me.CboCompany.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboCompany.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboCompany.FormattingEnabled = True
        Me.CboCompany.Location = New System.Drawing.Point(96, 59)
        Me.CboCompany.Name = "CboCompany"
        Me.CboCompany.Size = New System.Drawing.Size(314, 28)
        Me.CboCompany.TabIndex = 336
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
        Me.cmdphotoclear.FlatAppearance.BorderColor = System.Drawing.Color.Red
        Me.cmdphotoclear.FlatAppearance.BorderSize = 0
        Me.cmdphotoclear.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.cmdphotoclear.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdphotoclear.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdphotoclear.Image = CType(resources.GetObject("cmdphotoclear.Image"), System.Drawing.Image)
        Me.cmdphotoclear.Location = New System.Drawing.Point(686, 417)
        Me.cmdphotoclear.Name = "cmdphotoclear"
        Me.cmdphotoclear.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdphotoclear.Size = New System.Drawing.Size(65, 0)
        Me.cmdphotoclear.TabIndex = 201
        Me.cmdphotoclear.Text = "Clear"
        Me.cmdphotoclear.UseVisualStyleBackColor = False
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
        Me.cmdSnap.FlatAppearance.BorderColor = System.Drawing.Color.Red
        Me.cmdSnap.FlatAppearance.BorderSize = 0
        Me.cmdSnap.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.cmdSnap.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSnap.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSnap.Image = CType(resources.GetObject("cmdSnap.Image"), System.Drawing.Image)
        Me.cmdSnap.Location = New System.Drawing.Point(619, 417)
        Me.cmdSnap.Name = "cmdSnap"
        Me.cmdSnap.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSnap.Size = New System.Drawing.Size(65, 0)
        Me.cmdSnap.TabIndex = 200
        Me.cmdSnap.Text = "Snap"
        Me.cmdSnap.UseVisualStyleBackColor = False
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
        Me.cmdCamara.FlatAppearance.BorderColor = System.Drawing.Color.Red
        Me.cmdCamara.FlatAppearance.BorderSize = 0
        Me.cmdCamara.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.cmdCamara.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCamara.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCamara.Image = CType(resources.GetObject("cmdCamara.Image"), System.Drawing.Image)
        Me.cmdCamara.Location = New System.Drawing.Point(687, 386)
        Me.cmdCamara.Name = "cmdCamara"
        Me.cmdCamara.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCamara.Size = New System.Drawing.Size(65, 0)
        Me.cmdCamara.TabIndex = 199
        Me.cmdCamara.Text = "Camara"
        Me.cmdCamara.UseVisualStyleBackColor = False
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
        Me.cmdFile.FlatAppearance.BorderColor = System.Drawing.Color.Red
        Me.cmdFile.FlatAppearance.BorderSize = 0
        Me.cmdFile.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.cmdFile.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFile.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdFile.Image = CType(resources.GetObject("cmdFile.Image"), System.Drawing.Image)
        Me.cmdFile.Location = New System.Drawing.Point(620, 386)
        Me.cmdFile.Name = "cmdFile"
        Me.cmdFile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdFile.Size = New System.Drawing.Size(65, 0)
        Me.cmdFile.TabIndex = 198
        Me.cmdFile.Text = "File"
        Me.cmdFile.UseVisualStyleBackColor = False
        '
        'lblUserName
        '
        Me.lblUserName.BackColor = System.Drawing.Color.Transparent
        Me.lblUserName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUserName.ForeColor = System.Drawing.Color.Black
        Me.lblUserName.Location = New System.Drawing.Point(6, 424)
        Me.lblUserName.Name = "lblUserName"
        Me.lblUserName.Size = New System.Drawing.Size(250, 20)
        Me.lblUserName.TabIndex = 134
        Me.lblUserName.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdfocus
        '
        Me.cmdfocus.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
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
        Me.cmdfocus.Location = New System.Drawing.Point(623, 62)
        Me.cmdfocus.Name = "cmdfocus"
        Me.cmdfocus.Padding = New System.Windows.Forms.Padding(0, 0, 14, 9)
        Me.cmdfocus.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdfocus.Size = New System.Drawing.Size(127, 0)
        Me.cmdfocus.TabIndex = 174
        Me.cmdfocus.Text = "E&xit"
        Me.cmdfocus.UseVisualStyleBackColor = False
        Me.cmdfocus.Visible = False
        '
        'cmdlostfocus
        '
        Me.cmdlostfocus.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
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
        Me.cmdlostfocus.Size = New System.Drawing.Size(127, 0)
        Me.cmdlostfocus.TabIndex = 173
        Me.cmdlostfocus.Text = "E&xit"
        Me.cmdlostfocus.UseVisualStyleBackColor = False
        Me.cmdlostfocus.Visible = False
        '
        'lblUserCode
        '
        Me.lblUserCode.BackColor = System.Drawing.Color.Transparent
        Me.lblUserCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUserCode.ForeColor = System.Drawing.Color.Black
        Me.lblUserCode.Location = New System.Drawing.Point(286, 424)
        Me.lblUserCode.Name = "lblUserCode"
        Me.lblUserCode.Size = New System.Drawing.Size(52, 20)
        Me.lblUserCode.TabIndex = 135
        Me.lblUserCode.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PhotoPicture
        '
        Me.PhotoPicture.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PhotoPicture.Image = CType(resources.GetObject("PhotoPicture.Image"), System.Drawing.Image)
        Me.PhotoPicture.Location = New System.Drawing.Point(621, 246)
        Me.PhotoPicture.Name = "PhotoPicture"
        Me.PhotoPicture.Size = New System.Drawing.Size(132, 131)
        Me.PhotoPicture.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PhotoPicture.TabIndex = 203
        Me.PhotoPicture.TabStop = False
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
        Me.cmdCloseCamara.Location = New System.Drawing.Point(686, 386)
        Me.cmdCloseCamara.Name = "cmdCloseCamara"
        Me.cmdCloseCamara.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCloseCamara.Size = New System.Drawing.Size(65, 0)
        Me.cmdCloseCamara.TabIndex = 204
        Me.cmdCloseCamara.Text = "Stop"
        Me.cmdCloseCamara.UseVisualStyleBackColor = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(14, 57)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(53, 13)
        Me.Label5.TabIndex = 316
        Me.Label5.Text = "Password"
        '
        'TxtOper_Pass
        '
        Me.TxtOper_Pass.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtOper_Pass.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtOper_Pass.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtOper_Pass.Location = New System.Drawing.Point(85, 53)
        Me.TxtOper_Pass.Name = "TxtOper_Pass"
        Me.TxtOper_Pass.PasswordChar = Global.Microsoft.VisualBasic.ChrW(43)
        Me.TxtOper_Pass.Size = New System.Drawing.Size(73, 20)
        Me.TxtOper_Pass.TabIndex = 317
        Me.TxtOper_Pass.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LstView
        '
        Me.LstView.AllowColumnReorder = True
        Me.LstView.AllowDrop = True
        Me.LstView.AutoArrange = False
        Me.LstView.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LstView.BackgroundImageTiled = True
        Me.LstView.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LstView.ForeColor = System.Drawing.Color.Black
        Me.LstView.FullRowSelect = True
        Me.LstView.GridLines = True
        Me.LstView.LabelEdit = True
        Me.LstView.Location = New System.Drawing.Point(526, 336)
        Me.LstView.MultiSelect = False
        Me.LstView.Name = "LstView"
        Me.LstView.Size = New System.Drawing.Size(413, 73)
        Me.LstView.TabIndex = 312
        Me.LstView.UseCompatibleStateImageBehavior = False
        Me.LstView.View = System.Windows.Forms.View.Details
        Me.LstView.Visible = False
        '
        'Msf
        '
        Me.Msf.BackColor = System.Drawing.Color.White
        Me.Msf.ColumnInfo = "15,0,0,0,0,85,Columns:"
        Me.Msf.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.Msf.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Msf.Location = New System.Drawing.Point(9, 336)
        Me.Msf.Name = "Msf"
        Me.Msf.Rows.DefaultSize = 17
        Me.Msf.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.Msf.Size = New System.Drawing.Size(998, 392)
        Me.Msf.StyleInfo = resources.GetString("Msf.StyleInfo")
        Me.Msf.TabIndex = 321
        Me.Msf.Visible = False
        '
        'FrmWorkHours
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources._30
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1016, 734)
        Me.Controls.Add(Me.Msf)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.cboPost)
        Me.Controls.Add(Me.dtpprintdate)
        Me.Controls.Add(Me.PhotoPictureEmp)
        Me.Controls.Add(Me.LstAdd)
        Me.Controls.Add(Me.PanelSavMast)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.TxtOper_Pass)
        Me.Controls.Add(Me.LstView)
        Me.DoubleBuffered = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FrmWorkHours"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "WORK HOURS"
        Me.GroupBox4.ResumeLayout(False)
        CType(Me.PhotoPictureEmp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelSavMast.ResumeLayout(False)
        Me.PanelSavMast.PerformLayout()
        CType(Me.PhotoPicture1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PhotoPicture, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Msf, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ChkOpening As System.Windows.Forms.CheckBox
    Public WithEvents Label13 As System.Windows.Forms.Label
    Public WithEvents Label9 As System.Windows.Forms.Label
    Public WithEvents TxtRemarks As System.Windows.Forms.TextBox
    Public WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents DtpToDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents CboWorkType As System.Windows.Forms.ComboBox
    Friend WithEvents DtpFrDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Public WithEvents CmdExit As System.Windows.Forms.Button
    Public WithEvents CmdSave As System.Windows.Forms.Button
    Public WithEvents CmdView As System.Windows.Forms.Button
    Public WithEvents CmdEdit As System.Windows.Forms.Button
    Public WithEvents CmdDelete As System.Windows.Forms.Button
    Public WithEvents CmdAdd As System.Windows.Forms.Button
    Friend WithEvents CmdBack As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cboPost As System.Windows.Forms.ComboBox
    Public WithEvents TxtTime As System.Windows.Forms.TextBox
    Friend WithEvents SKPrintDialog As System.Windows.Forms.PrintDialog
    Friend WithEvents dtpprintdate As System.Windows.Forms.DateTimePicker
    Friend WithEvents PhotoPictureEmp As System.Windows.Forms.PictureBox
    Friend WithEvents SKOpenFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SKPrint As System.Drawing.Printing.PrintDocument
    Friend WithEvents LstAdd As System.Windows.Forms.ListView
    Friend WithEvents SKTimer As System.Windows.Forms.Timer
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents CboProject As System.Windows.Forms.ComboBox
    Friend WithEvents PanelSavMast As System.Windows.Forms.Panel
    Friend WithEvents DtpDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents PhotoPicture1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cboStaff As System.Windows.Forms.ComboBox
    Friend WithEvents CboCompany As System.Windows.Forms.ComboBox
    Public WithEvents cmdphotoclear As System.Windows.Forms.Button
    Public WithEvents cmdSnap As System.Windows.Forms.Button
    Public WithEvents cmdCamara As System.Windows.Forms.Button
    Public WithEvents cmdFile As System.Windows.Forms.Button
    Friend WithEvents lblUserName As System.Windows.Forms.Label
    Public WithEvents cmdfocus As System.Windows.Forms.Button
    Public WithEvents cmdlostfocus As System.Windows.Forms.Button
    Friend WithEvents lblUserCode As System.Windows.Forms.Label
    Friend WithEvents PhotoPicture As System.Windows.Forms.PictureBox
    Public WithEvents cmdCloseCamara As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TxtOper_Pass As System.Windows.Forms.TextBox
    Friend WithEvents LstView As System.Windows.Forms.ListView
    Friend WithEvents Msf As C1.Win.C1FlexGrid.C1FlexGrid
End Class
