Partial Class frmSalary
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSalary))
        Me.SKSaveFileDialog = New System.Windows.Forms.SaveFileDialog
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument
        Me.cboProject = New System.Windows.Forms.ComboBox
        Me.Label42 = New System.Windows.Forms.Label
        Me.LblAcName = New System.Windows.Forms.Label
        Me.TxtConveyDay = New System.Windows.Forms.TextBox
        Me.TxtSalaryDay = New System.Windows.Forms.TextBox
        Me.TxtLeaveBonusMonth = New System.Windows.Forms.TextBox
        Me.Label40 = New System.Windows.Forms.Label
        Me.TxtLeaveSalaryMonth = New System.Windows.Forms.TextBox
        Me.Label41 = New System.Windows.Forms.Label
        Me.TxtLeaveBonus = New System.Windows.Forms.TextBox
        Me.Label38 = New System.Windows.Forms.Label
        Me.TxtTotBal = New System.Windows.Forms.TextBox
        Me.TxtTotDr = New System.Windows.Forms.TextBox
        Me.Label37 = New System.Windows.Forms.Label
        Me.Label30 = New System.Windows.Forms.Label
        Me.TxtSalary = New System.Windows.Forms.TextBox
        Me.DataView = New System.Windows.Forms.DataGridView
        Me.TxtLeaveMonth = New System.Windows.Forms.TextBox
        Me.Label39 = New System.Windows.Forms.Label
        Me.TxtTotCr = New System.Windows.Forms.TextBox
        Me.Label31 = New System.Windows.Forms.Label
        Me.Label32 = New System.Windows.Forms.Label
        Me.TxtCredit = New System.Windows.Forms.TextBox
        Me.Label43 = New System.Windows.Forms.Label
        Me.CmbParty1 = New System.Windows.Forms.ComboBox
        Me.TxtSearchBillNoTo = New System.Windows.Forms.TextBox
        Me.DtpViewTo = New System.Windows.Forms.DateTimePicker
        Me.TxtToAmt = New System.Windows.Forms.TextBox
        Me.TxtFrAmt = New System.Windows.Forms.TextBox
        Me.TxtSearchBillNo = New System.Windows.Forms.TextBox
        Me.Label58 = New System.Windows.Forms.Label
        Me.Label57 = New System.Windows.Forms.Label
        Me.Label60 = New System.Windows.Forms.Label
        Me.Label61 = New System.Windows.Forms.Label
        Me.cbouser = New System.Windows.Forms.ComboBox
        Me.TxtReasonAdd = New System.Windows.Forms.TextBox
        Me.Label62 = New System.Windows.Forms.Label
        Me.CboNode = New System.Windows.Forms.ComboBox
        Me.Label63 = New System.Windows.Forms.Label
        Me.DtpView = New System.Windows.Forms.DateTimePicker
        Me.FrameView = New System.Windows.Forms.Panel
        Me.Label59 = New System.Windows.Forms.Label
        Me.SKPrintDialog = New System.Windows.Forms.PrintDialog
        Me.DtpTranDate = New System.Windows.Forms.DateTimePicker
        Me.CmdName = New System.Windows.Forms.Button
        Me.LstName = New System.Windows.Forms.ListView
        Me.Label7 = New System.Windows.Forms.Label
        Me.TxtEmployerPF = New System.Windows.Forms.TextBox
        Me.CmdExit = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.PhotoPictureEmp = New SKPictureBox
        Me.CmdSave = New System.Windows.Forms.Button
        Me.DtpSalaryFrDate = New System.Windows.Forms.DateTimePicker
        Me.Label25 = New System.Windows.Forms.Label
        Me.CmdView = New System.Windows.Forms.Button
        Me.Label24 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.CmdEdit = New System.Windows.Forms.Button
        Me.Label23 = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.TxtBSL = New System.Windows.Forms.TextBox
        Me.TxtLSL = New System.Windows.Forms.TextBox
        Me.TxtBCL = New System.Windows.Forms.TextBox
        Me.CmdDelete = New System.Windows.Forms.Button
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.TxtEmployerESI = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.PhotoPicture1 = New System.Windows.Forms.PictureBox
        Me.cmdFile = New System.Windows.Forms.Button
        Me.cmdPwdClear = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.cmdCamara = New System.Windows.Forms.Button
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.TxtPictPath = New System.Windows.Forms.TextBox
        Me.CmdAdd = New System.Windows.Forms.Button
        Me.CmdBack = New System.Windows.Forms.Button
        Me.cboStaff = New System.Windows.Forms.ComboBox
        Me.cmdSnap = New System.Windows.Forms.Button
        Me.cmdphotoclear = New System.Windows.Forms.Button
        Me.CmbParty = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label35 = New System.Windows.Forms.Label
        Me.cmdCloseCamara = New System.Windows.Forms.Button
        Me.PhotoPicture = New SKPictureBox
        Me.TxtReasonDeduct = New System.Windows.Forms.TextBox
        Me.dtpprintdate = New System.Windows.Forms.DateTimePicker
        Me.Label26 = New System.Windows.Forms.Label
        Me.DtpSalaryToDate = New System.Windows.Forms.DateTimePicker
        Me.PanelColMode = New System.Windows.Forms.Panel
        Me.CboCashAc = New System.Windows.Forms.ComboBox
        Me.TxtBEL = New System.Windows.Forms.TextBox
        Me.TxtTotal = New System.Windows.Forms.TextBox
        Me.TxtBalance = New System.Windows.Forms.TextBox
        Me.TxtBML = New System.Windows.Forms.TextBox
        Me.TxtOthDeductions = New System.Windows.Forms.TextBox
        Me.TxtESI = New System.Windows.Forms.TextBox
        Me.TxtLCL = New System.Windows.Forms.TextBox
        Me.TxtLEL = New System.Windows.Forms.TextBox
        Me.TxtLML = New System.Windows.Forms.TextBox
        Me.TxtPF = New System.Windows.Forms.TextBox
        Me.TxtOthers = New System.Windows.Forms.TextBox
        Me.TxtLeaveSalary = New System.Windows.Forms.TextBox
        Me.TxtConveyance = New System.Windows.Forms.TextBox
        Me.TxtHRA = New System.Windows.Forms.TextBox
        Me.TxtDA = New System.Windows.Forms.TextBox
        Me.TxtBasic = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label34 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.CboCashCounter = New System.Windows.Forms.ComboBox
        Me.CboBranch = New System.Windows.Forms.ComboBox
        Me.Label36 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label27 = New System.Windows.Forms.Label
        Me.cboPost = New System.Windows.Forms.ComboBox
        Me.TxtOper_Pass = New System.Windows.Forms.TextBox
        Me.Label29 = New System.Windows.Forms.Label
        Me.SKTimer = New System.Windows.Forms.Timer(Me.components)
        Me.Label5 = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Msf = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.CboTranNo = New System.Windows.Forms.ComboBox
        Me.CboPBranch = New System.Windows.Forms.ComboBox
        Me.Label28 = New System.Windows.Forms.Label
        Me.Label33 = New System.Windows.Forms.Label
        Me.SKOpenFileDialog = New System.Windows.Forms.OpenFileDialog
        Me.lblUserName = New System.Windows.Forms.Label
        Me.cmdfocus = New System.Windows.Forms.Button
        Me.PanelSavMast = New System.Windows.Forms.Panel
        Me.cmdlostfocus = New System.Windows.Forms.Button
        Me.lblUserCode = New System.Windows.Forms.Label
        Me.SKPrint = New System.Drawing.Printing.PrintDocument
        CType(Me.DataView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FrameView.SuspendLayout()
        CType(Me.PhotoPictureEmp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PhotoPicture1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox4.SuspendLayout()
        CType(Me.PhotoPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelColMode.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.Msf, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelSavMast.SuspendLayout()
        Me.SuspendLayout()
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
        'cboProject
        '
        Me.cboProject.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cboProject.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboProject.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cboProject.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboProject.FormattingEnabled = True
        Me.cboProject.Location = New System.Drawing.Point(760, 22)
        Me.cboProject.Name = "cboProject"
        Me.cboProject.Size = New System.Drawing.Size(215, 23)
        Me.cboProject.TabIndex = 212
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label42.ForeColor = System.Drawing.Color.Blue
        Me.Label42.Location = New System.Drawing.Point(842, 3)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(40, 13)
        Me.Label42.TabIndex = 261
        Me.Label42.Text = "Project"
        '
        'LblAcName
        '
        Me.LblAcName.BackColor = System.Drawing.Color.Transparent
        Me.LblAcName.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblAcName.ForeColor = System.Drawing.Color.Blue
        Me.LblAcName.Location = New System.Drawing.Point(624, 350)
        Me.LblAcName.Name = "LblAcName"
        Me.LblAcName.Size = New System.Drawing.Size(353, 25)
        Me.LblAcName.TabIndex = 259
        Me.LblAcName.Text = "OUTSTANDING PAYMENTS"
        Me.LblAcName.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TxtConveyDay
        '
        Me.TxtConveyDay.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtConveyDay.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtConveyDay.Location = New System.Drawing.Point(173, 222)
        Me.TxtConveyDay.Name = "TxtConveyDay"
        Me.TxtConveyDay.Size = New System.Drawing.Size(37, 26)
        Me.TxtConveyDay.TabIndex = 258
        Me.TxtConveyDay.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtSalaryDay
        '
        Me.TxtSalaryDay.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtSalaryDay.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtSalaryDay.Location = New System.Drawing.Point(453, 166)
        Me.TxtSalaryDay.Name = "TxtSalaryDay"
        Me.TxtSalaryDay.Size = New System.Drawing.Size(81, 20)
        Me.TxtSalaryDay.TabIndex = 257
        Me.TxtSalaryDay.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtSalaryDay.Visible = False
        '
        'TxtLeaveBonusMonth
        '
        Me.TxtLeaveBonusMonth.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtLeaveBonusMonth.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtLeaveBonusMonth.Location = New System.Drawing.Point(378, 299)
        Me.TxtLeaveBonusMonth.Name = "TxtLeaveBonusMonth"
        Me.TxtLeaveBonusMonth.Size = New System.Drawing.Size(81, 20)
        Me.TxtLeaveBonusMonth.TabIndex = 255
        Me.TxtLeaveBonusMonth.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtLeaveBonusMonth.Visible = False
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.BackColor = System.Drawing.Color.Transparent
        Me.Label40.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label40.ForeColor = System.Drawing.Color.Blue
        Me.Label40.Location = New System.Drawing.Point(277, 301)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(70, 13)
        Me.Label40.TabIndex = 256
        Me.Label40.Text = "Leave Bonus"
        Me.Label40.Visible = False
        '
        'TxtLeaveSalaryMonth
        '
        Me.TxtLeaveSalaryMonth.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtLeaveSalaryMonth.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtLeaveSalaryMonth.Location = New System.Drawing.Point(378, 275)
        Me.TxtLeaveSalaryMonth.Name = "TxtLeaveSalaryMonth"
        Me.TxtLeaveSalaryMonth.Size = New System.Drawing.Size(81, 20)
        Me.TxtLeaveSalaryMonth.TabIndex = 253
        Me.TxtLeaveSalaryMonth.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtLeaveSalaryMonth.Visible = False
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.BackColor = System.Drawing.Color.Transparent
        Me.Label41.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label41.ForeColor = System.Drawing.Color.Blue
        Me.Label41.Location = New System.Drawing.Point(277, 277)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(72, 13)
        Me.Label41.TabIndex = 254
        Me.Label41.Text = "Leave/Month"
        Me.Label41.Visible = False
        '
        'TxtLeaveBonus
        '
        Me.TxtLeaveBonus.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtLeaveBonus.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtLeaveBonus.Location = New System.Drawing.Point(534, 351)
        Me.TxtLeaveBonus.Name = "TxtLeaveBonus"
        Me.TxtLeaveBonus.Size = New System.Drawing.Size(81, 20)
        Me.TxtLeaveBonus.TabIndex = 251
        Me.TxtLeaveBonus.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.BackColor = System.Drawing.Color.Transparent
        Me.Label38.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.ForeColor = System.Drawing.Color.Blue
        Me.Label38.Location = New System.Drawing.Point(433, 353)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(70, 13)
        Me.Label38.TabIndex = 252
        Me.Label38.Text = "Leave Bonus"
        '
        'TxtTotBal
        '
        Me.TxtTotBal.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTotBal.Enabled = False
        Me.TxtTotBal.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTotBal.ForeColor = System.Drawing.Color.Red
        Me.TxtTotBal.Location = New System.Drawing.Point(842, 115)
        Me.TxtTotBal.Name = "TxtTotBal"
        Me.TxtTotBal.Size = New System.Drawing.Size(133, 26)
        Me.TxtTotBal.TabIndex = 208
        Me.TxtTotBal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtTotDr
        '
        Me.TxtTotDr.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTotDr.Enabled = False
        Me.TxtTotDr.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTotDr.ForeColor = System.Drawing.Color.Black
        Me.TxtTotDr.Location = New System.Drawing.Point(841, 51)
        Me.TxtTotDr.Name = "TxtTotDr"
        Me.TxtTotDr.Size = New System.Drawing.Size(133, 26)
        Me.TxtTotDr.TabIndex = 207
        Me.TxtTotDr.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.BackColor = System.Drawing.Color.Transparent
        Me.Label37.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label37.ForeColor = System.Drawing.Color.Blue
        Me.Label37.Location = New System.Drawing.Point(498, 3)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(102, 20)
        Me.Label37.TabIndex = 248
        Me.Label37.Text = "Salary/Month"
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.ForeColor = System.Drawing.Color.Blue
        Me.Label30.Location = New System.Drawing.Point(769, 90)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(55, 16)
        Me.Label30.TabIndex = 210
        Me.Label30.Text = "Receipt"
        '
        'TxtSalary
        '
        Me.TxtSalary.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtSalary.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtSalary.Location = New System.Drawing.Point(484, 27)
        Me.TxtSalary.Name = "TxtSalary"
        Me.TxtSalary.Size = New System.Drawing.Size(133, 26)
        Me.TxtSalary.TabIndex = 247
        Me.TxtSalary.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DataView
        '
        Me.DataView.AllowUserToDeleteRows = False
        Me.DataView.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.DataView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataView.Location = New System.Drawing.Point(3, 90)
        Me.DataView.Name = "DataView"
        Me.DataView.ReadOnly = True
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataView.RowsDefaultCellStyle = DataGridViewCellStyle1
        Me.DataView.Size = New System.Drawing.Size(970, 524)
        Me.DataView.TabIndex = 86
        '
        'TxtLeaveMonth
        '
        Me.TxtLeaveMonth.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtLeaveMonth.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtLeaveMonth.Location = New System.Drawing.Point(534, 327)
        Me.TxtLeaveMonth.Name = "TxtLeaveMonth"
        Me.TxtLeaveMonth.Size = New System.Drawing.Size(81, 20)
        Me.TxtLeaveMonth.TabIndex = 249
        Me.TxtLeaveMonth.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.BackColor = System.Drawing.Color.Transparent
        Me.Label39.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label39.ForeColor = System.Drawing.Color.Blue
        Me.Label39.Location = New System.Drawing.Point(433, 329)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(72, 13)
        Me.Label39.TabIndex = 250
        Me.Label39.Text = "Leave/Month"
        '
        'TxtTotCr
        '
        Me.TxtTotCr.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTotCr.Enabled = False
        Me.TxtTotCr.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTotCr.ForeColor = System.Drawing.Color.Black
        Me.TxtTotCr.Location = New System.Drawing.Point(842, 83)
        Me.TxtTotCr.Name = "TxtTotCr"
        Me.TxtTotCr.Size = New System.Drawing.Size(133, 26)
        Me.TxtTotCr.TabIndex = 206
        Me.TxtTotCr.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.ForeColor = System.Drawing.Color.Blue
        Me.Label31.Location = New System.Drawing.Point(769, 121)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(58, 16)
        Me.Label31.TabIndex = 211
        Me.Label31.Text = "Balance"
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.ForeColor = System.Drawing.Color.Blue
        Me.Label32.Location = New System.Drawing.Point(769, 56)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(61, 16)
        Me.Label32.TabIndex = 209
        Me.Label32.Text = "Payment"
        '
        'TxtCredit
        '
        Me.TxtCredit.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtCredit.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCredit.Location = New System.Drawing.Point(484, 105)
        Me.TxtCredit.Name = "TxtCredit"
        Me.TxtCredit.Size = New System.Drawing.Size(133, 26)
        Me.TxtCredit.TabIndex = 245
        Me.TxtCredit.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.ForeColor = System.Drawing.Color.Blue
        Me.Label43.Location = New System.Drawing.Point(245, 50)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(25, 16)
        Me.Label43.TabIndex = 209
        Me.Label43.Text = "To"
        '
        'CmbParty1
        '
        Me.CmbParty1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbParty1.FormattingEnabled = True
        Me.CmbParty1.Location = New System.Drawing.Point(88, 9)
        Me.CmbParty1.Name = "CmbParty1"
        Me.CmbParty1.Size = New System.Drawing.Size(331, 24)
        Me.CmbParty1.TabIndex = 208
        '
        'TxtSearchBillNoTo
        '
        Me.TxtSearchBillNoTo.Location = New System.Drawing.Point(161, 67)
        Me.TxtSearchBillNoTo.Name = "TxtSearchBillNoTo"
        Me.TxtSearchBillNoTo.Size = New System.Drawing.Size(126, 22)
        Me.TxtSearchBillNoTo.TabIndex = 205
        Me.TxtSearchBillNoTo.Visible = False
        '
        'DtpViewTo
        '
        Me.DtpViewTo.CustomFormat = "dd/MMM/yyyy"
        Me.DtpViewTo.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpViewTo.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpViewTo.Location = New System.Drawing.Point(283, 45)
        Me.DtpViewTo.Name = "DtpViewTo"
        Me.DtpViewTo.Size = New System.Drawing.Size(136, 24)
        Me.DtpViewTo.TabIndex = 204
        '
        'TxtToAmt
        '
        Me.TxtToAmt.Location = New System.Drawing.Point(812, 47)
        Me.TxtToAmt.Name = "TxtToAmt"
        Me.TxtToAmt.Size = New System.Drawing.Size(145, 22)
        Me.TxtToAmt.TabIndex = 203
        '
        'TxtFrAmt
        '
        Me.TxtFrAmt.Location = New System.Drawing.Point(812, 9)
        Me.TxtFrAmt.Name = "TxtFrAmt"
        Me.TxtFrAmt.Size = New System.Drawing.Size(145, 22)
        Me.TxtFrAmt.TabIndex = 202
        '
        'TxtSearchBillNo
        '
        Me.TxtSearchBillNo.Location = New System.Drawing.Point(39, 67)
        Me.TxtSearchBillNo.Name = "TxtSearchBillNo"
        Me.TxtSearchBillNo.Size = New System.Drawing.Size(126, 22)
        Me.TxtSearchBillNo.TabIndex = 201
        Me.TxtSearchBillNo.Visible = False
        '
        'Label58
        '
        Me.Label58.AutoSize = True
        Me.Label58.ForeColor = System.Drawing.Color.Blue
        Me.Label58.Location = New System.Drawing.Point(4, 9)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(45, 16)
        Me.Label58.TabIndex = 199
        Me.Label58.Text = "Name"
        '
        'Label57
        '
        Me.Label57.AutoSize = True
        Me.Label57.ForeColor = System.Drawing.Color.Blue
        Me.Label57.Location = New System.Drawing.Point(762, 50)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(25, 16)
        Me.Label57.TabIndex = 98
        Me.Label57.Text = "To"
        '
        'Label60
        '
        Me.Label60.AutoSize = True
        Me.Label60.ForeColor = System.Drawing.Color.Blue
        Me.Label60.Location = New System.Drawing.Point(741, 11)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(65, 16)
        Me.Label60.TabIndex = 96
        Me.Label60.Text = "Amt From"
        '
        'Label61
        '
        Me.Label61.AutoSize = True
        Me.Label61.ForeColor = System.Drawing.Color.Blue
        Me.Label61.Location = New System.Drawing.Point(-1, 69)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(44, 16)
        Me.Label61.TabIndex = 94
        Me.Label61.Text = "BillNo"
        Me.Label61.Visible = False
        '
        'cbouser
        '
        Me.cbouser.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbouser.FormattingEnabled = True
        Me.cbouser.Location = New System.Drawing.Point(482, 45)
        Me.cbouser.Name = "cbouser"
        Me.cbouser.Size = New System.Drawing.Size(251, 24)
        Me.cbouser.TabIndex = 91
        '
        'TxtReasonAdd
        '
        Me.TxtReasonAdd.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtReasonAdd.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtReasonAdd.Location = New System.Drawing.Point(291, 300)
        Me.TxtReasonAdd.Name = "TxtReasonAdd"
        Me.TxtReasonAdd.Size = New System.Drawing.Size(326, 26)
        Me.TxtReasonAdd.TabIndex = 243
        '
        'Label62
        '
        Me.Label62.AutoSize = True
        Me.Label62.ForeColor = System.Drawing.Color.Blue
        Me.Label62.Location = New System.Drawing.Point(434, 49)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(37, 16)
        Me.Label62.TabIndex = 90
        Me.Label62.Text = "User"
        '
        'CboNode
        '
        Me.CboNode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboNode.FormattingEnabled = True
        Me.CboNode.Location = New System.Drawing.Point(482, 9)
        Me.CboNode.Name = "CboNode"
        Me.CboNode.Size = New System.Drawing.Size(251, 24)
        Me.CboNode.TabIndex = 89
        '
        'Label63
        '
        Me.Label63.AutoSize = True
        Me.Label63.ForeColor = System.Drawing.Color.Blue
        Me.Label63.Location = New System.Drawing.Point(432, 13)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(42, 16)
        Me.Label63.TabIndex = 88
        Me.Label63.Text = "Node"
        '
        'DtpView
        '
        Me.DtpView.CustomFormat = "dd/MMM/yyyy"
        Me.DtpView.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpView.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpView.Location = New System.Drawing.Point(88, 45)
        Me.DtpView.Name = "DtpView"
        Me.DtpView.Size = New System.Drawing.Size(136, 24)
        Me.DtpView.TabIndex = 87
        '
        'FrameView
        '
        Me.FrameView.BackColor = System.Drawing.Color.Transparent
        Me.FrameView.Controls.Add(Me.Label43)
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
        Me.FrameView.Controls.Add(Me.DataView)
        Me.FrameView.Controls.Add(Me.Label59)
        Me.FrameView.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FrameView.Location = New System.Drawing.Point(10, 51)
        Me.FrameView.Name = "FrameView"
        Me.FrameView.Size = New System.Drawing.Size(23, 242)
        Me.FrameView.TabIndex = 255
        Me.FrameView.Visible = False
        '
        'Label59
        '
        Me.Label59.AutoSize = True
        Me.Label59.ForeColor = System.Drawing.Color.Blue
        Me.Label59.Location = New System.Drawing.Point(3, 48)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(81, 16)
        Me.Label59.TabIndex = 206
        Me.Label59.Text = "Salary From"
        '
        'SKPrintDialog
        '
        Me.SKPrintDialog.UseEXDialog = True
        '
        'DtpTranDate
        '
        Me.DtpTranDate.CalendarMonthBackground = System.Drawing.Color.LightCyan
        Me.DtpTranDate.CalendarTitleForeColor = System.Drawing.Color.LightCyan
        Me.DtpTranDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpTranDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpTranDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpTranDate.Location = New System.Drawing.Point(870, 55)
        Me.DtpTranDate.Name = "DtpTranDate"
        Me.DtpTranDate.ShowCheckBox = True
        Me.DtpTranDate.Size = New System.Drawing.Size(129, 22)
        Me.DtpTranDate.TabIndex = 254
        '
        'CmdName
        '
        Me.CmdName.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(197, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.CmdName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdName.Location = New System.Drawing.Point(666, 140)
        Me.CmdName.Name = "CmdName"
        Me.CmdName.Size = New System.Drawing.Size(10, 69)
        Me.CmdName.TabIndex = 249
        Me.CmdName.Text = "SALARY.MASTER"
        Me.CmdName.UseVisualStyleBackColor = False
        '
        'LstName
        '
        Me.LstName.AllowColumnReorder = True
        Me.LstName.AllowDrop = True
        Me.LstName.AutoArrange = False
        Me.LstName.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LstName.BackgroundImageTiled = True
        Me.LstName.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LstName.ForeColor = System.Drawing.Color.Black
        Me.LstName.FullRowSelect = True
        Me.LstName.GridLines = True
        Me.LstName.LabelEdit = True
        Me.LstName.Location = New System.Drawing.Point(623, 152)
        Me.LstName.MultiSelect = False
        Me.LstName.Name = "LstName"
        Me.LstName.Size = New System.Drawing.Size(355, 174)
        Me.LstName.TabIndex = 138
        Me.LstName.UseCompatibleStateImageBehavior = False
        Me.LstName.View = System.Windows.Forms.View.Details
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Blue
        Me.Label7.Location = New System.Drawing.Point(0, 190)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(24, 13)
        Me.Label7.TabIndex = 238
        Me.Label7.Text = "ESI"
        '
        'TxtEmployerPF
        '
        Me.TxtEmployerPF.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtEmployerPF.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtEmployerPF.Location = New System.Drawing.Point(77, 144)
        Me.TxtEmployerPF.Name = "TxtEmployerPF"
        Me.TxtEmployerPF.Size = New System.Drawing.Size(133, 26)
        Me.TxtEmployerPF.TabIndex = 235
        Me.TxtEmployerPF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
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
        Me.CmdExit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdExit.ForeColor = System.Drawing.Color.Blue
        Me.CmdExit.Image = CType(resources.GetObject("CmdExit.Image"), System.Drawing.Image)
        Me.CmdExit.Location = New System.Drawing.Point(441, 0)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdExit.Size = New System.Drawing.Size(87, 28)
        Me.CmdExit.TabIndex = 5
        Me.CmdExit.Text = "E&xit"
        Me.CmdExit.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(211, 190)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(53, 13)
        Me.Label1.TabIndex = 234
        Me.Label1.Text = "FromDate"
        '
        'PhotoPictureEmp
        '
        Me.PhotoPictureEmp.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PhotoPictureEmp.Image = CType(resources.GetObject("PhotoPictureEmp.Image"), System.Drawing.Image)
        Me.PhotoPictureEmp.Location = New System.Drawing.Point(622, 3)
        Me.PhotoPictureEmp.Name = "PhotoPictureEmp"
        Me.PhotoPictureEmp.Size = New System.Drawing.Size(132, 144)
        Me.PhotoPictureEmp.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PhotoPictureEmp.TabIndex = 176
        Me.PhotoPictureEmp.TabStop = False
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
        Me.CmdSave.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdSave.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdSave.ForeColor = System.Drawing.Color.Blue
        Me.CmdSave.Image = CType(resources.GetObject("CmdSave.Image"), System.Drawing.Image)
        Me.CmdSave.Location = New System.Drawing.Point(89, 0)
        Me.CmdSave.Name = "CmdSave"
        Me.CmdSave.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdSave.Size = New System.Drawing.Size(87, 28)
        Me.CmdSave.TabIndex = 1
        Me.CmdSave.Text = "&Save"
        Me.CmdSave.UseVisualStyleBackColor = False
        '
        'DtpSalaryFrDate
        '
        Me.DtpSalaryFrDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpSalaryFrDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpSalaryFrDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpSalaryFrDate.Location = New System.Drawing.Point(291, 183)
        Me.DtpSalaryFrDate.Name = "DtpSalaryFrDate"
        Me.DtpSalaryFrDate.Size = New System.Drawing.Size(123, 24)
        Me.DtpSalaryFrDate.TabIndex = 233
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.BackColor = System.Drawing.Color.Transparent
        Me.Label25.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.ForeColor = System.Drawing.Color.Blue
        Me.Label25.Location = New System.Drawing.Point(212, 112)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(38, 13)
        Me.Label25.TabIndex = 232
        Me.Label25.Text = "Others"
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
        Me.CmdView.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdView.ForeColor = System.Drawing.Color.Blue
        Me.CmdView.Image = CType(resources.GetObject("CmdView.Image"), System.Drawing.Image)
        Me.CmdView.Location = New System.Drawing.Point(353, 0)
        Me.CmdView.Name = "CmdView"
        Me.CmdView.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdView.Size = New System.Drawing.Size(87, 28)
        Me.CmdView.TabIndex = 4
        Me.CmdView.Text = "&View"
        Me.CmdView.UseVisualStyleBackColor = False
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.BackColor = System.Drawing.Color.Transparent
        Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.ForeColor = System.Drawing.Color.Blue
        Me.Label24.Location = New System.Drawing.Point(212, 73)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(24, 13)
        Me.Label24.TabIndex = 231
        Me.Label24.Text = "ESI"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.BackColor = System.Drawing.Color.Transparent
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.ForeColor = System.Drawing.Color.Blue
        Me.Label22.Location = New System.Drawing.Point(562, 208)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(22, 13)
        Me.Label22.TabIndex = 229
        Me.Label22.Text = "ML"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.BackColor = System.Drawing.Color.Transparent
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.Color.Blue
        Me.Label20.Location = New System.Drawing.Point(403, 208)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(20, 13)
        Me.Label20.TabIndex = 227
        Me.Label20.Text = "SL"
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
        Me.CmdEdit.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdEdit.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdEdit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdEdit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdEdit.ForeColor = System.Drawing.Color.Blue
        Me.CmdEdit.Image = CType(resources.GetObject("CmdEdit.Image"), System.Drawing.Image)
        Me.CmdEdit.Location = New System.Drawing.Point(177, 0)
        Me.CmdEdit.Name = "CmdEdit"
        Me.CmdEdit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdEdit.Size = New System.Drawing.Size(87, 28)
        Me.CmdEdit.TabIndex = 2
        Me.CmdEdit.Text = "&Edit"
        Me.CmdEdit.UseVisualStyleBackColor = False
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.BackColor = System.Drawing.Color.Transparent
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.ForeColor = System.Drawing.Color.Blue
        Me.Label23.Location = New System.Drawing.Point(212, 34)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(20, 13)
        Me.Label23.TabIndex = 230
        Me.Label23.Text = "PF"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.BackColor = System.Drawing.Color.Transparent
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.Color.Blue
        Me.Label21.Location = New System.Drawing.Point(481, 208)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(20, 13)
        Me.Label21.TabIndex = 228
        Me.Label21.Text = "EL"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.Color.Blue
        Me.Label19.Location = New System.Drawing.Point(315, 208)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(20, 13)
        Me.Label19.TabIndex = 226
        Me.Label19.Text = "CL"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.Blue
        Me.Label16.Location = New System.Drawing.Point(211, 346)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(46, 13)
        Me.Label16.TabIndex = 223
        Me.Label16.Text = "Balance"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Blue
        Me.Label8.Location = New System.Drawing.Point(0, 34)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(33, 13)
        Me.Label8.TabIndex = 216
        Me.Label8.Text = "Basic"
        '
        'TxtBSL
        '
        Me.TxtBSL.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtBSL.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtBSL.Location = New System.Drawing.Point(372, 261)
        Me.TxtBSL.Name = "TxtBSL"
        Me.TxtBSL.Size = New System.Drawing.Size(81, 26)
        Me.TxtBSL.TabIndex = 213
        Me.TxtBSL.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtLSL
        '
        Me.TxtLSL.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtLSL.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtLSL.Location = New System.Drawing.Point(372, 222)
        Me.TxtLSL.Name = "TxtLSL"
        Me.TxtLSL.Size = New System.Drawing.Size(81, 26)
        Me.TxtLSL.TabIndex = 212
        Me.TxtLSL.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtBCL
        '
        Me.TxtBCL.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtBCL.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtBCL.Location = New System.Drawing.Point(291, 261)
        Me.TxtBCL.Name = "TxtBCL"
        Me.TxtBCL.Size = New System.Drawing.Size(81, 26)
        Me.TxtBCL.TabIndex = 211
        Me.TxtBCL.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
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
        Me.CmdDelete.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdDelete.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdDelete.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdDelete.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdDelete.ForeColor = System.Drawing.Color.Blue
        Me.CmdDelete.Image = CType(resources.GetObject("CmdDelete.Image"), System.Drawing.Image)
        Me.CmdDelete.Location = New System.Drawing.Point(265, 0)
        Me.CmdDelete.Name = "CmdDelete"
        Me.CmdDelete.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdDelete.Size = New System.Drawing.Size(87, 28)
        Me.CmdDelete.TabIndex = 3
        Me.CmdDelete.Text = "&Delete"
        Me.CmdDelete.UseVisualStyleBackColor = False
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.Blue
        Me.Label15.Location = New System.Drawing.Point(0, 346)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(31, 13)
        Me.Label15.TabIndex = 222
        Me.Label15.Text = "Total"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.Blue
        Me.Label14.Location = New System.Drawing.Point(0, 307)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(38, 13)
        Me.Label14.TabIndex = 221
        Me.Label14.Text = "Others"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Blue
        Me.Label11.Location = New System.Drawing.Point(0, 112)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(30, 13)
        Me.Label11.TabIndex = 218
        Me.Label11.Text = "HRA"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Blue
        Me.Label9.Location = New System.Drawing.Point(0, 73)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(22, 13)
        Me.Label9.TabIndex = 217
        Me.Label9.Text = "DA"
        '
        'TxtEmployerESI
        '
        Me.TxtEmployerESI.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtEmployerESI.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtEmployerESI.Location = New System.Drawing.Point(77, 183)
        Me.TxtEmployerESI.Name = "TxtEmployerESI"
        Me.TxtEmployerESI.Size = New System.Drawing.Size(133, 26)
        Me.TxtEmployerESI.TabIndex = 236
        Me.TxtEmployerESI.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Blue
        Me.Label10.Location = New System.Drawing.Point(0, 151)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(20, 13)
        Me.Label10.TabIndex = 237
        Me.Label10.Text = "PF"
        '
        'PhotoPicture1
        '
        Me.PhotoPicture1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PhotoPicture1.Image = CType(resources.GetObject("PhotoPicture1.Image"), System.Drawing.Image)
        Me.PhotoPicture1.Location = New System.Drawing.Point(428, 97)
        Me.PhotoPicture1.Name = "PhotoPicture1"
        Me.PhotoPicture1.Size = New System.Drawing.Size(132, 131)
        Me.PhotoPicture1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PhotoPicture1.TabIndex = 202
        Me.PhotoPicture1.TabStop = False
        Me.PhotoPicture1.Visible = False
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
        Me.cmdFile.Location = New System.Drawing.Point(450, 121)
        Me.cmdFile.Name = "cmdFile"
        Me.cmdFile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdFile.Size = New System.Drawing.Size(321, 34)
        Me.cmdFile.TabIndex = 198
        Me.cmdFile.Text = "File"
        Me.cmdFile.UseVisualStyleBackColor = False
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
        Me.cmdPwdClear.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPwdClear.ForeColor = System.Drawing.Color.Blue
        Me.cmdPwdClear.Image = CType(resources.GetObject("cmdPwdClear.Image"), System.Drawing.Image)
        Me.cmdPwdClear.Location = New System.Drawing.Point(529, 0)
        Me.cmdPwdClear.Name = "cmdPwdClear"
        Me.cmdPwdClear.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdPwdClear.Size = New System.Drawing.Size(87, 28)
        Me.cmdPwdClear.TabIndex = 205
        Me.cmdPwdClear.Text = "ClearPwd"
        Me.cmdPwdClear.UseVisualStyleBackColor = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(556, 59)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(35, 16)
        Me.Label3.TabIndex = 252
        Me.Label3.Text = "Post"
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
        Me.cmdCamara.Location = New System.Drawing.Point(550, 111)
        Me.cmdCamara.Name = "cmdCamara"
        Me.cmdCamara.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCamara.Size = New System.Drawing.Size(137, 82)
        Me.cmdCamara.TabIndex = 199
        Me.cmdCamara.Text = "Camara"
        Me.cmdCamara.UseVisualStyleBackColor = False
        '
        'GroupBox4
        '
        Me.GroupBox4.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.GroupBox4.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.GroupBox4.Controls.Add(Me.TxtPictPath)
        Me.GroupBox4.Controls.Add(Me.CmdExit)
        Me.GroupBox4.Controls.Add(Me.CmdSave)
        Me.GroupBox4.Controls.Add(Me.CmdView)
        Me.GroupBox4.Controls.Add(Me.CmdEdit)
        Me.GroupBox4.Controls.Add(Me.CmdDelete)
        Me.GroupBox4.Controls.Add(Me.CmdAdd)
        Me.GroupBox4.Controls.Add(Me.cmdPwdClear)
        Me.GroupBox4.Controls.Add(Me.CmdBack)
        Me.GroupBox4.Location = New System.Drawing.Point(161, 9)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(809, 31)
        Me.GroupBox4.TabIndex = 243
        Me.GroupBox4.TabStop = False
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
        'cboStaff
        '
        Me.cboStaff.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cboStaff.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboStaff.FormattingEnabled = True
        Me.cboStaff.Location = New System.Drawing.Point(243, 56)
        Me.cboStaff.Name = "cboStaff"
        Me.cboStaff.Size = New System.Drawing.Size(312, 24)
        Me.cboStaff.TabIndex = 250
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
        Me.cmdSnap.Location = New System.Drawing.Point(497, 53)
        Me.cmdSnap.Name = "cmdSnap"
        Me.cmdSnap.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSnap.Size = New System.Drawing.Size(144, 230)
        Me.cmdSnap.TabIndex = 200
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
        Me.cmdphotoclear.FlatAppearance.BorderColor = System.Drawing.Color.Red
        Me.cmdphotoclear.FlatAppearance.BorderSize = 0
        Me.cmdphotoclear.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.cmdphotoclear.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdphotoclear.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdphotoclear.Image = CType(resources.GetObject("cmdphotoclear.Image"), System.Drawing.Image)
        Me.cmdphotoclear.Location = New System.Drawing.Point(516, 72)
        Me.cmdphotoclear.Name = "cmdphotoclear"
        Me.cmdphotoclear.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdphotoclear.Size = New System.Drawing.Size(171, 230)
        Me.cmdphotoclear.TabIndex = 201
        Me.cmdphotoclear.Text = "Clear"
        Me.cmdphotoclear.UseVisualStyleBackColor = False
        '
        'CmbParty
        '
        Me.CmbParty.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CmbParty.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbParty.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbParty.FormattingEnabled = True
        Me.CmbParty.Location = New System.Drawing.Point(389, 56)
        Me.CmbParty.Name = "CmbParty"
        Me.CmbParty.Size = New System.Drawing.Size(150, 24)
        Me.CmbParty.TabIndex = 244
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(161, 60)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(78, 16)
        Me.Label2.TabIndex = 251
        Me.Label2.Text = "Staff_Name"
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.BackColor = System.Drawing.Color.Transparent
        Me.Label35.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.ForeColor = System.Drawing.Color.Blue
        Me.Label35.Location = New System.Drawing.Point(212, 307)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(44, 13)
        Me.Label35.TabIndex = 244
        Me.Label35.Text = "Reason"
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
        Me.cmdCloseCamara.Location = New System.Drawing.Point(490, 59)
        Me.cmdCloseCamara.Name = "cmdCloseCamara"
        Me.cmdCloseCamara.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCloseCamara.Size = New System.Drawing.Size(197, 230)
        Me.cmdCloseCamara.TabIndex = 204
        Me.cmdCloseCamara.Text = "Stop"
        Me.cmdCloseCamara.UseVisualStyleBackColor = False
        '
        'PhotoPicture
        '
        Me.PhotoPicture.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PhotoPicture.Image = CType(resources.GetObject("PhotoPicture.Image"), System.Drawing.Image)
        Me.PhotoPicture.Location = New System.Drawing.Point(428, 97)
        Me.PhotoPicture.Name = "PhotoPicture"
        Me.PhotoPicture.Size = New System.Drawing.Size(132, 131)
        Me.PhotoPicture.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PhotoPicture.TabIndex = 203
        Me.PhotoPicture.TabStop = False
        '
        'TxtReasonDeduct
        '
        Me.TxtReasonDeduct.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtReasonDeduct.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtReasonDeduct.Location = New System.Drawing.Point(291, 144)
        Me.TxtReasonDeduct.Name = "TxtReasonDeduct"
        Me.TxtReasonDeduct.Size = New System.Drawing.Size(326, 26)
        Me.TxtReasonDeduct.TabIndex = 241
        '
        'dtpprintdate
        '
        Me.dtpprintdate.CustomFormat = "dd/MMM/yyyy"
        Me.dtpprintdate.Enabled = False
        Me.dtpprintdate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpprintdate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpprintdate.Location = New System.Drawing.Point(346, 201)
        Me.dtpprintdate.Name = "dtpprintdate"
        Me.dtpprintdate.Size = New System.Drawing.Size(107, 21)
        Me.dtpprintdate.TabIndex = 155
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.BackColor = System.Drawing.Color.Transparent
        Me.Label26.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.ForeColor = System.Drawing.Color.Blue
        Me.Label26.Location = New System.Drawing.Point(429, 190)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(43, 13)
        Me.Label26.TabIndex = 240
        Me.Label26.Text = "ToDate"
        '
        'DtpSalaryToDate
        '
        Me.DtpSalaryToDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpSalaryToDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpSalaryToDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpSalaryToDate.Location = New System.Drawing.Point(494, 183)
        Me.DtpSalaryToDate.Name = "DtpSalaryToDate"
        Me.DtpSalaryToDate.Size = New System.Drawing.Size(123, 24)
        Me.DtpSalaryToDate.TabIndex = 239
        '
        'PanelColMode
        '
        Me.PanelColMode.Controls.Add(Me.CboCashAc)
        Me.PanelColMode.Controls.Add(Me.cboProject)
        Me.PanelColMode.Controls.Add(Me.Label42)
        Me.PanelColMode.Controls.Add(Me.LblAcName)
        Me.PanelColMode.Controls.Add(Me.TxtConveyDay)
        Me.PanelColMode.Controls.Add(Me.TxtSalaryDay)
        Me.PanelColMode.Controls.Add(Me.TxtLeaveBonusMonth)
        Me.PanelColMode.Controls.Add(Me.Label40)
        Me.PanelColMode.Controls.Add(Me.TxtLeaveSalaryMonth)
        Me.PanelColMode.Controls.Add(Me.Label41)
        Me.PanelColMode.Controls.Add(Me.TxtLeaveBonus)
        Me.PanelColMode.Controls.Add(Me.Label38)
        Me.PanelColMode.Controls.Add(Me.TxtLeaveMonth)
        Me.PanelColMode.Controls.Add(Me.Label39)
        Me.PanelColMode.Controls.Add(Me.TxtTotCr)
        Me.PanelColMode.Controls.Add(Me.Label31)
        Me.PanelColMode.Controls.Add(Me.TxtTotBal)
        Me.PanelColMode.Controls.Add(Me.TxtTotDr)
        Me.PanelColMode.Controls.Add(Me.Label37)
        Me.PanelColMode.Controls.Add(Me.Label30)
        Me.PanelColMode.Controls.Add(Me.TxtSalary)
        Me.PanelColMode.Controls.Add(Me.Label32)
        Me.PanelColMode.Controls.Add(Me.TxtCredit)
        Me.PanelColMode.Controls.Add(Me.TxtReasonAdd)
        Me.PanelColMode.Controls.Add(Me.LstName)
        Me.PanelColMode.Controls.Add(Me.Label35)
        Me.PanelColMode.Controls.Add(Me.TxtReasonDeduct)
        Me.PanelColMode.Controls.Add(Me.Label26)
        Me.PanelColMode.Controls.Add(Me.DtpSalaryToDate)
        Me.PanelColMode.Controls.Add(Me.Label7)
        Me.PanelColMode.Controls.Add(Me.Label10)
        Me.PanelColMode.Controls.Add(Me.TxtEmployerESI)
        Me.PanelColMode.Controls.Add(Me.TxtEmployerPF)
        Me.PanelColMode.Controls.Add(Me.Label1)
        Me.PanelColMode.Controls.Add(Me.PhotoPictureEmp)
        Me.PanelColMode.Controls.Add(Me.DtpSalaryFrDate)
        Me.PanelColMode.Controls.Add(Me.Label25)
        Me.PanelColMode.Controls.Add(Me.Label24)
        Me.PanelColMode.Controls.Add(Me.Label23)
        Me.PanelColMode.Controls.Add(Me.Label22)
        Me.PanelColMode.Controls.Add(Me.Label21)
        Me.PanelColMode.Controls.Add(Me.Label20)
        Me.PanelColMode.Controls.Add(Me.Label19)
        Me.PanelColMode.Controls.Add(Me.Label16)
        Me.PanelColMode.Controls.Add(Me.Label15)
        Me.PanelColMode.Controls.Add(Me.Label14)
        Me.PanelColMode.Controls.Add(Me.Label11)
        Me.PanelColMode.Controls.Add(Me.Label9)
        Me.PanelColMode.Controls.Add(Me.Label8)
        Me.PanelColMode.Controls.Add(Me.TxtBSL)
        Me.PanelColMode.Controls.Add(Me.TxtLSL)
        Me.PanelColMode.Controls.Add(Me.TxtBCL)
        Me.PanelColMode.Controls.Add(Me.TxtBEL)
        Me.PanelColMode.Controls.Add(Me.TxtTotal)
        Me.PanelColMode.Controls.Add(Me.TxtBalance)
        Me.PanelColMode.Controls.Add(Me.TxtBML)
        Me.PanelColMode.Controls.Add(Me.TxtOthDeductions)
        Me.PanelColMode.Controls.Add(Me.TxtESI)
        Me.PanelColMode.Controls.Add(Me.TxtLCL)
        Me.PanelColMode.Controls.Add(Me.TxtLEL)
        Me.PanelColMode.Controls.Add(Me.TxtLML)
        Me.PanelColMode.Controls.Add(Me.TxtPF)
        Me.PanelColMode.Controls.Add(Me.TxtOthers)
        Me.PanelColMode.Controls.Add(Me.TxtLeaveSalary)
        Me.PanelColMode.Controls.Add(Me.TxtConveyance)
        Me.PanelColMode.Controls.Add(Me.TxtHRA)
        Me.PanelColMode.Controls.Add(Me.TxtDA)
        Me.PanelColMode.Controls.Add(Me.TxtBasic)
        Me.PanelColMode.Controls.Add(Me.Label4)
        Me.PanelColMode.Controls.Add(Me.Label6)
        Me.PanelColMode.Controls.Add(Me.Label34)
        Me.PanelColMode.Controls.Add(Me.Label17)
        Me.PanelColMode.Controls.Add(Me.Label18)
        Me.PanelColMode.Controls.Add(Me.CboCashCounter)
        Me.PanelColMode.Controls.Add(Me.CboBranch)
        Me.PanelColMode.Controls.Add(Me.Label36)
        Me.PanelColMode.Controls.Add(Me.Label12)
        Me.PanelColMode.Controls.Add(Me.Label13)
        Me.PanelColMode.Controls.Add(Me.Label27)
        Me.PanelColMode.Location = New System.Drawing.Point(6, 7)
        Me.PanelColMode.Name = "PanelColMode"
        Me.PanelColMode.Size = New System.Drawing.Size(987, 376)
        Me.PanelColMode.TabIndex = 197
        '
        'CboCashAc
        '
        Me.CboCashAc.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboCashAc.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboCashAc.FormattingEnabled = True
        Me.CboCashAc.Location = New System.Drawing.Point(623, 327)
        Me.CboCashAc.Name = "CboCashAc"
        Me.CboCashAc.Size = New System.Drawing.Size(355, 24)
        Me.CboCashAc.TabIndex = 262
        '
        'TxtBEL
        '
        Me.TxtBEL.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtBEL.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtBEL.Location = New System.Drawing.Point(453, 261)
        Me.TxtBEL.Name = "TxtBEL"
        Me.TxtBEL.Size = New System.Drawing.Size(81, 26)
        Me.TxtBEL.TabIndex = 210
        Me.TxtBEL.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtTotal
        '
        Me.TxtTotal.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTotal.Location = New System.Drawing.Point(77, 339)
        Me.TxtTotal.Name = "TxtTotal"
        Me.TxtTotal.Size = New System.Drawing.Size(133, 26)
        Me.TxtTotal.TabIndex = 209
        Me.TxtTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtBalance
        '
        Me.TxtBalance.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtBalance.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtBalance.Location = New System.Drawing.Point(291, 339)
        Me.TxtBalance.Name = "TxtBalance"
        Me.TxtBalance.Size = New System.Drawing.Size(133, 26)
        Me.TxtBalance.TabIndex = 208
        Me.TxtBalance.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtBML
        '
        Me.TxtBML.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtBML.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtBML.Location = New System.Drawing.Point(534, 261)
        Me.TxtBML.Name = "TxtBML"
        Me.TxtBML.Size = New System.Drawing.Size(81, 26)
        Me.TxtBML.TabIndex = 207
        Me.TxtBML.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtOthDeductions
        '
        Me.TxtOthDeductions.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtOthDeductions.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtOthDeductions.Location = New System.Drawing.Point(291, 105)
        Me.TxtOthDeductions.Name = "TxtOthDeductions"
        Me.TxtOthDeductions.Size = New System.Drawing.Size(133, 26)
        Me.TxtOthDeductions.TabIndex = 205
        Me.TxtOthDeductions.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtESI
        '
        Me.TxtESI.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtESI.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtESI.Location = New System.Drawing.Point(291, 66)
        Me.TxtESI.Name = "TxtESI"
        Me.TxtESI.Size = New System.Drawing.Size(133, 26)
        Me.TxtESI.TabIndex = 204
        Me.TxtESI.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtLCL
        '
        Me.TxtLCL.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtLCL.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtLCL.Location = New System.Drawing.Point(291, 222)
        Me.TxtLCL.Name = "TxtLCL"
        Me.TxtLCL.Size = New System.Drawing.Size(81, 26)
        Me.TxtLCL.TabIndex = 203
        Me.TxtLCL.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtLEL
        '
        Me.TxtLEL.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtLEL.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtLEL.Location = New System.Drawing.Point(453, 222)
        Me.TxtLEL.Name = "TxtLEL"
        Me.TxtLEL.Size = New System.Drawing.Size(81, 26)
        Me.TxtLEL.TabIndex = 202
        Me.TxtLEL.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtLML
        '
        Me.TxtLML.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtLML.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtLML.Location = New System.Drawing.Point(534, 222)
        Me.TxtLML.Name = "TxtLML"
        Me.TxtLML.Size = New System.Drawing.Size(81, 26)
        Me.TxtLML.TabIndex = 201
        Me.TxtLML.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtPF
        '
        Me.TxtPF.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtPF.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPF.Location = New System.Drawing.Point(291, 27)
        Me.TxtPF.Name = "TxtPF"
        Me.TxtPF.Size = New System.Drawing.Size(133, 26)
        Me.TxtPF.TabIndex = 200
        Me.TxtPF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtOthers
        '
        Me.TxtOthers.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtOthers.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtOthers.Location = New System.Drawing.Point(77, 300)
        Me.TxtOthers.Name = "TxtOthers"
        Me.TxtOthers.Size = New System.Drawing.Size(133, 26)
        Me.TxtOthers.TabIndex = 199
        Me.TxtOthers.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtLeaveSalary
        '
        Me.TxtLeaveSalary.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtLeaveSalary.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtLeaveSalary.Location = New System.Drawing.Point(77, 261)
        Me.TxtLeaveSalary.Name = "TxtLeaveSalary"
        Me.TxtLeaveSalary.Size = New System.Drawing.Size(133, 26)
        Me.TxtLeaveSalary.TabIndex = 198
        Me.TxtLeaveSalary.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtConveyance
        '
        Me.TxtConveyance.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtConveyance.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtConveyance.Location = New System.Drawing.Point(77, 222)
        Me.TxtConveyance.Name = "TxtConveyance"
        Me.TxtConveyance.Size = New System.Drawing.Size(90, 26)
        Me.TxtConveyance.TabIndex = 197
        Me.TxtConveyance.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtHRA
        '
        Me.TxtHRA.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtHRA.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtHRA.Location = New System.Drawing.Point(77, 105)
        Me.TxtHRA.Name = "TxtHRA"
        Me.TxtHRA.Size = New System.Drawing.Size(133, 26)
        Me.TxtHRA.TabIndex = 196
        Me.TxtHRA.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtDA
        '
        Me.TxtDA.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtDA.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDA.Location = New System.Drawing.Point(77, 66)
        Me.TxtDA.Name = "TxtDA"
        Me.TxtDA.Size = New System.Drawing.Size(133, 26)
        Me.TxtDA.TabIndex = 195
        Me.TxtDA.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtBasic
        '
        Me.TxtBasic.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtBasic.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtBasic.Location = New System.Drawing.Point(77, 27)
        Me.TxtBasic.Name = "TxtBasic"
        Me.TxtBasic.Size = New System.Drawing.Size(133, 26)
        Me.TxtBasic.TabIndex = 194
        Me.TxtBasic.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(91, 2)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(90, 20)
        Me.Label4.TabIndex = 214
        Me.Label4.Text = "Addition (+)"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Location = New System.Drawing.Point(306, 3)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(101, 20)
        Me.Label6.TabIndex = 215
        Me.Label6.Text = "Deduction (-)"
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.BackColor = System.Drawing.Color.Transparent
        Me.Label34.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.ForeColor = System.Drawing.Color.Blue
        Me.Label34.Location = New System.Drawing.Point(211, 151)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(44, 13)
        Me.Label34.TabIndex = 242
        Me.Label34.Text = "Reason"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.Blue
        Me.Label17.Location = New System.Drawing.Point(211, 229)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(71, 13)
        Me.Label17.TabIndex = 224
        Me.Label17.Text = "Leave Taken"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.BackColor = System.Drawing.Color.Transparent
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.Color.Blue
        Me.Label18.Location = New System.Drawing.Point(211, 268)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(70, 13)
        Me.Label18.TabIndex = 225
        Me.Label18.Text = "Actual Leave"
        '
        'CboCashCounter
        '
        Me.CboCashCounter.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboCashCounter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboCashCounter.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboCashCounter.FormattingEnabled = True
        Me.CboCashCounter.Location = New System.Drawing.Point(676, 195)
        Me.CboCashCounter.Name = "CboCashCounter"
        Me.CboCashCounter.Size = New System.Drawing.Size(247, 21)
        Me.CboCashCounter.TabIndex = 213
        Me.CboCashCounter.Visible = False
        '
        'CboBranch
        '
        Me.CboBranch.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboBranch.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboBranch.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboBranch.FormattingEnabled = True
        Me.CboBranch.Location = New System.Drawing.Point(668, 185)
        Me.CboBranch.Name = "CboBranch"
        Me.CboBranch.Size = New System.Drawing.Size(198, 23)
        Me.CboBranch.TabIndex = 212
        Me.CboBranch.Visible = False
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.BackColor = System.Drawing.Color.Transparent
        Me.Label36.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.ForeColor = System.Drawing.Color.Blue
        Me.Label36.Location = New System.Drawing.Point(490, 69)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(117, 20)
        Me.Label36.TabIndex = 246
        Me.Label36.Text = "Credit Payment"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Blue
        Me.Label12.Location = New System.Drawing.Point(0, 229)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(67, 13)
        Me.Label12.TabIndex = 219
        Me.Label12.Text = "Conveyance"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Blue
        Me.Label13.Location = New System.Drawing.Point(0, 268)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(69, 13)
        Me.Label13.TabIndex = 220
        Me.Label13.Text = "Leave Salary"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.BackColor = System.Drawing.Color.Transparent
        Me.Label27.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label27.Location = New System.Drawing.Point(491, 34)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(73, 13)
        Me.Label27.TabIndex = 247
        Me.Label27.Text = "Staff_Address"
        '
        'cboPost
        '
        Me.cboPost.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cboPost.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboPost.FormattingEnabled = True
        Me.cboPost.Location = New System.Drawing.Point(598, 55)
        Me.cboPost.Name = "cboPost"
        Me.cboPost.Size = New System.Drawing.Size(267, 24)
        Me.cboPost.TabIndex = 253
        '
        'TxtOper_Pass
        '
        Me.TxtOper_Pass.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtOper_Pass.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtOper_Pass.Location = New System.Drawing.Point(87, 56)
        Me.TxtOper_Pass.Name = "TxtOper_Pass"
        Me.TxtOper_Pass.PasswordChar = Global.Microsoft.VisualBasic.ChrW(43)
        Me.TxtOper_Pass.Size = New System.Drawing.Size(73, 22)
        Me.TxtOper_Pass.TabIndex = 246
        Me.TxtOper_Pass.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label29.Location = New System.Drawing.Point(97, 137)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(49, 13)
        Me.Label29.TabIndex = 9
        Me.Label29.Text = "TranNo"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(16, 57)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(68, 16)
        Me.Label5.TabIndex = 245
        Me.Label5.Text = "Password"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.Msf)
        Me.Panel1.Controls.Add(Me.CboTranNo)
        Me.Panel1.Controls.Add(Me.CboPBranch)
        Me.Panel1.Controls.Add(Me.Label28)
        Me.Panel1.Controls.Add(Me.Label29)
        Me.Panel1.Controls.Add(Me.Label33)
        Me.Panel1.Location = New System.Drawing.Point(6, 386)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(987, 255)
        Me.Panel1.TabIndex = 205
        '
        'Msf
        '
        Me.Msf.BackColor = System.Drawing.Color.PowderBlue
        Me.Msf.ColumnInfo = "7,1,0,0,0,115,Columns:"
        Me.Msf.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.Msf.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Msf.Location = New System.Drawing.Point(2, 3)
        Me.Msf.Name = "Msf"
        Me.Msf.Rows.DefaultSize = 23
        Me.Msf.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Cell
        Me.Msf.Size = New System.Drawing.Size(982, 235)
        Me.Msf.StyleInfo = resources.GetString("Msf.StyleInfo")
        Me.Msf.TabIndex = 195
        '
        'CboTranNo
        '
        Me.CboTranNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboTranNo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboTranNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboTranNo.FormattingEnabled = True
        Me.CboTranNo.Location = New System.Drawing.Point(100, 100)
        Me.CboTranNo.Name = "CboTranNo"
        Me.CboTranNo.Size = New System.Drawing.Size(199, 23)
        Me.CboTranNo.TabIndex = 46
        '
        'CboPBranch
        '
        Me.CboPBranch.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboPBranch.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboPBranch.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboPBranch.FormattingEnabled = True
        Me.CboPBranch.Location = New System.Drawing.Point(101, 88)
        Me.CboPBranch.Name = "CboPBranch"
        Me.CboPBranch.Size = New System.Drawing.Size(199, 23)
        Me.CboPBranch.TabIndex = 12
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label28.Location = New System.Drawing.Point(70, 100)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(62, 13)
        Me.Label28.TabIndex = 43
        Me.Label28.Text = "P_Branch"
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label33.Location = New System.Drawing.Point(329, 60)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(47, 13)
        Me.Label33.TabIndex = 213
        Me.Label33.Text = "Project"
        '
        'SKOpenFileDialog
        '
        Me.SKOpenFileDialog.FileName = "OpenFileDialog1"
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
        Me.cmdfocus.Location = New System.Drawing.Point(359, 140)
        Me.cmdfocus.Name = "cmdfocus"
        Me.cmdfocus.Padding = New System.Windows.Forms.Padding(0, 0, 14, 9)
        Me.cmdfocus.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdfocus.Size = New System.Drawing.Size(201, 51)
        Me.cmdfocus.TabIndex = 174
        Me.cmdfocus.Text = "E&xit"
        Me.cmdfocus.UseVisualStyleBackColor = False
        Me.cmdfocus.Visible = False
        '
        'PanelSavMast
        '
        Me.PanelSavMast.BackColor = System.Drawing.Color.Transparent
        Me.PanelSavMast.Controls.Add(Me.Panel1)
        Me.PanelSavMast.Controls.Add(Me.PanelColMode)
        Me.PanelSavMast.Controls.Add(Me.lblUserName)
        Me.PanelSavMast.Controls.Add(Me.cmdfocus)
        Me.PanelSavMast.Controls.Add(Me.cmdlostfocus)
        Me.PanelSavMast.Controls.Add(Me.lblUserCode)
        Me.PanelSavMast.Controls.Add(Me.dtpprintdate)
        Me.PanelSavMast.Controls.Add(Me.PhotoPicture)
        Me.PanelSavMast.Controls.Add(Me.cmdCloseCamara)
        Me.PanelSavMast.Controls.Add(Me.PhotoPicture1)
        Me.PanelSavMast.Controls.Add(Me.cmdFile)
        Me.PanelSavMast.Controls.Add(Me.cmdCamara)
        Me.PanelSavMast.Controls.Add(Me.cmdSnap)
        Me.PanelSavMast.Controls.Add(Me.cmdphotoclear)
        Me.PanelSavMast.Enabled = False
        Me.PanelSavMast.Location = New System.Drawing.Point(19, 83)
        Me.PanelSavMast.Name = "PanelSavMast"
        Me.PanelSavMast.Size = New System.Drawing.Size(996, 655)
        Me.PanelSavMast.TabIndex = 248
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
        Me.cmdlostfocus.Location = New System.Drawing.Point(910, 13)
        Me.cmdlostfocus.Name = "cmdlostfocus"
        Me.cmdlostfocus.Padding = New System.Windows.Forms.Padding(0, 0, 14, 9)
        Me.cmdlostfocus.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdlostfocus.Size = New System.Drawing.Size(374, 279)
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
        'frmSalary
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources._30
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1024, 746)
        Me.Controls.Add(Me.FrameView)
        Me.Controls.Add(Me.DtpTranDate)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.cboStaff)
        Me.Controls.Add(Me.cboPost)
        Me.Controls.Add(Me.TxtOper_Pass)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.PanelSavMast)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.CmbParty)
        Me.Controls.Add(Me.CmdName)
        Me.DoubleBuffered = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmSalary"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "SALARY PAYMENT"
        CType(Me.DataView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FrameView.ResumeLayout(False)
        Me.FrameView.PerformLayout()
        CType(Me.PhotoPictureEmp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PhotoPicture1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        CType(Me.PhotoPicture, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelColMode.ResumeLayout(False)
        Me.PanelColMode.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.Msf, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelSavMast.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
