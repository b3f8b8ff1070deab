Partial Class FrmWorkScheduleTran
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmWorkScheduleTran))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.TxtFinishedRemarks = New System.Windows.Forms.TextBox()
        Me.TxtDefaultSMS = New System.Windows.Forms.TextBox()
        Me.TxtOthSMS = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TxtAttachFile5 = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.TxtAttachFile4 = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.TxtAttachFile3 = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TxtAttachFile2 = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TxtAttachFile1 = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TxtOthMailID = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TxtDeaultMailID = New System.Windows.Forms.TextBox()
        Me.chkstatus = New System.Windows.Forms.CheckBox()
        Me.chkdefaultmail = New System.Windows.Forms.CheckBox()
        Me.chkpersonmail = New System.Windows.Forms.CheckBox()
        Me.chkbranchmail = New System.Windows.Forms.CheckBox()
        Me.chkdeparmentmail = New System.Windows.Forms.CheckBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.TxtRemarks = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cboPerson = New System.Windows.Forms.ComboBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.cboProject = New System.Windows.Forms.ComboBox()
        Me.CboDepartment = New System.Windows.Forms.ComboBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.CboBranch = New System.Windows.Forms.ComboBox()
        Me.TranID = New System.Windows.Forms.Label()
        Me.TxtTranID = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.DtpDueDate = New System.Windows.Forms.DateTimePicker()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.DtpTranDate = New System.Windows.Forms.DateTimePicker()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.chkDepartmentSMS = New System.Windows.Forms.CheckBox()
        Me.chkBranchSMS = New System.Windows.Forms.CheckBox()
        Me.chkPersonSMS = New System.Windows.Forms.CheckBox()
        Me.ChkDefaultSMS = New System.Windows.Forms.CheckBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.TxtTranIDE = New System.Windows.Forms.TextBox()
        Me.TxtWorkDetailsE = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.DtpDueDateE = New System.Windows.Forms.DateTimePicker()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.TxtRemarksE = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.DtpTranDateE = New System.Windows.Forms.DateTimePicker()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.CboPersonR = New System.Windows.Forms.ComboBox()
        Me.CboBranchR = New System.Windows.Forms.ComboBox()
        Me.CboDepartmentR = New System.Windows.Forms.ComboBox()
        Me.DataGridDetails = New System.Windows.Forms.DataGridView()
        Me.DataGridTran = New System.Windows.Forms.DataGridView() : NarrowColumns(Me.DataGridTran)
        Me.TxtDepartmentMailID2 = New System.Windows.Forms.TextBox()
        Me.TxtDepartmentMailId1 = New System.Windows.Forms.TextBox()
        Me.C1FlexGrid1 = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.DataGrid = New System.Windows.Forms.DataGridView() : NarrowColumns(Me.DataGrid)
        Me.TxtBranchMailID2 = New System.Windows.Forms.TextBox()
        Me.TxtBranchMailID1 = New System.Windows.Forms.TextBox()
        Me.TxtDepartmentMailID = New System.Windows.Forms.TextBox()
        Me.TxtBranchMailID = New System.Windows.Forms.TextBox()
        Me.TxtPersonMailID = New System.Windows.Forms.TextBox()
        Me.TxtBranchSMS = New System.Windows.Forms.TextBox()
        Me.TxtDepartmentSMS = New System.Windows.Forms.TextBox()
        Me.SkTimer = New System.Windows.Forms.Timer(Me.components)
        Me.TxtPersonSMS = New System.Windows.Forms.TextBox()
        Me.CmdSave = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.CmdView = New System.Windows.Forms.Button()
        Me.CmdAdd = New System.Windows.Forms.Button()
        Me.CmdEdit = New System.Windows.Forms.Button()
        Me.CmdDueDate = New System.Windows.Forms.Button()
        Me.CmdExit = New System.Windows.Forms.Button()
        Me.cmdMain = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Panel1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.DataGridDetails, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridTran, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.C1FlexGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.TxtFinishedRemarks)
        Me.Panel1.Controls.Add(Me.TxtDefaultSMS)
        Me.Panel1.Controls.Add(Me.TxtOthSMS)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.TxtAttachFile5)
        Me.Panel1.Controls.Add(Me.Label12)
        Me.Panel1.Controls.Add(Me.TxtAttachFile4)
        Me.Panel1.Controls.Add(Me.Label10)
        Me.Panel1.Controls.Add(Me.TxtAttachFile3)
        Me.Panel1.Controls.Add(Me.Label9)
        Me.Panel1.Controls.Add(Me.TxtAttachFile2)
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.TxtAttachFile1)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.TxtOthMailID)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.TxtDeaultMailID)
        Me.Panel1.Controls.Add(Me.chkstatus)
        Me.Panel1.Controls.Add(Me.chkdefaultmail)
        Me.Panel1.Controls.Add(Me.chkpersonmail)
        Me.Panel1.Controls.Add(Me.chkbranchmail)
        Me.Panel1.Controls.Add(Me.chkdeparmentmail)
        Me.Panel1.Controls.Add(Me.Label11)
        Me.Panel1.Controls.Add(Me.TxtRemarks)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.cboPerson)
        Me.Panel1.Controls.Add(Me.Label13)
        Me.Panel1.Controls.Add(Me.cboProject)
        Me.Panel1.Controls.Add(Me.CboDepartment)
        Me.Panel1.Controls.Add(Me.Label26)
        Me.Panel1.Controls.Add(Me.CboBranch)
        Me.Panel1.Controls.Add(Me.TranID)
        Me.Panel1.Controls.Add(Me.TxtTranID)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.DtpDueDate)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.DtpTranDate)
        Me.Panel1.Controls.Add(Me.Label27)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.chkDepartmentSMS)
        Me.Panel1.Controls.Add(Me.chkBranchSMS)
        Me.Panel1.Controls.Add(Me.chkPersonSMS)
        Me.Panel1.Controls.Add(Me.ChkDefaultSMS)
        Me.Panel1.Controls.Add(Me.Label14)
        Me.Panel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Panel1.Location = New System.Drawing.Point(230, 55)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(569, 622)
        Me.Panel1.TabIndex = 170
        '
        'TxtFinishedRemarks
        '
        Me.TxtFinishedRemarks.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtFinishedRemarks.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtFinishedRemarks.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtFinishedRemarks.Location = New System.Drawing.Point(87, 583)
        Me.TxtFinishedRemarks.Name = "TxtFinishedRemarks"
        Me.TxtFinishedRemarks.Size = New System.Drawing.Size(473, 20)
        Me.TxtFinishedRemarks.TabIndex = 79
        '
        'TxtDefaultSMS
        '
        Me.TxtDefaultSMS.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtDefaultSMS.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtDefaultSMS.Enabled = False
        Me.TxtDefaultSMS.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDefaultSMS.Location = New System.Drawing.Point(396, 223)
        Me.TxtDefaultSMS.Name = "TxtDefaultSMS"
        Me.TxtDefaultSMS.Size = New System.Drawing.Size(159, 20)
        Me.TxtDefaultSMS.TabIndex = 78
        '
        'TxtOthSMS
        '
        Me.TxtOthSMS.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtOthSMS.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtOthSMS.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtOthSMS.Location = New System.Drawing.Point(87, 303)
        Me.TxtOthSMS.Name = "TxtOthSMS"
        Me.TxtOthSMS.Size = New System.Drawing.Size(473, 20)
        Me.TxtOthSMS.TabIndex = 23
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(2, 307)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(59, 13)
        Me.Label2.TabIndex = 77
        Me.Label2.Text = "Other SMS"
        '
        'TxtAttachFile5
        '
        Me.TxtAttachFile5.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtAttachFile5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtAttachFile5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAttachFile5.Location = New System.Drawing.Point(87, 503)
        Me.TxtAttachFile5.Name = "TxtAttachFile5"
        Me.TxtAttachFile5.Size = New System.Drawing.Size(473, 20)
        Me.TxtAttachFile5.TabIndex = 28
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label12.Location = New System.Drawing.Point(2, 505)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(78, 13)
        Me.Label12.TabIndex = 71
        Me.Label12.Text = "Attached File 5"
        '
        'TxtAttachFile4
        '
        Me.TxtAttachFile4.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtAttachFile4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtAttachFile4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAttachFile4.Location = New System.Drawing.Point(87, 463)
        Me.TxtAttachFile4.Name = "TxtAttachFile4"
        Me.TxtAttachFile4.Size = New System.Drawing.Size(473, 20)
        Me.TxtAttachFile4.TabIndex = 27
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(2, 465)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(78, 13)
        Me.Label10.TabIndex = 69
        Me.Label10.Text = "Attached File 4"
        '
        'TxtAttachFile3
        '
        Me.TxtAttachFile3.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtAttachFile3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtAttachFile3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAttachFile3.Location = New System.Drawing.Point(87, 423)
        Me.TxtAttachFile3.Name = "TxtAttachFile3"
        Me.TxtAttachFile3.Size = New System.Drawing.Size(473, 20)
        Me.TxtAttachFile3.TabIndex = 26
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(2, 425)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(78, 13)
        Me.Label9.TabIndex = 67
        Me.Label9.Text = "Attached File 3"
        '
        'TxtAttachFile2
        '
        Me.TxtAttachFile2.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtAttachFile2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtAttachFile2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAttachFile2.Location = New System.Drawing.Point(87, 383)
        Me.TxtAttachFile2.Name = "TxtAttachFile2"
        Me.TxtAttachFile2.Size = New System.Drawing.Size(473, 20)
        Me.TxtAttachFile2.TabIndex = 25
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(2, 385)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(78, 13)
        Me.Label8.TabIndex = 65
        Me.Label8.Text = "Attached File 2"
        '
        'TxtAttachFile1
        '
        Me.TxtAttachFile1.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtAttachFile1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtAttachFile1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAttachFile1.Location = New System.Drawing.Point(87, 343)
        Me.TxtAttachFile1.Name = "TxtAttachFile1"
        Me.TxtAttachFile1.Size = New System.Drawing.Size(473, 20)
        Me.TxtAttachFile1.TabIndex = 24
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(2, 345)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(78, 13)
        Me.Label7.TabIndex = 63
        Me.Label7.Text = "Attached File 1"
        '
        'TxtOthMailID
        '
        Me.TxtOthMailID.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtOthMailID.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtOthMailID.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtOthMailID.Location = New System.Drawing.Point(87, 263)
        Me.TxtOthMailID.Name = "TxtOthMailID"
        Me.TxtOthMailID.Size = New System.Drawing.Size(473, 20)
        Me.TxtOthMailID.TabIndex = 22
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(1, 265)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(69, 13)
        Me.Label6.TabIndex = 61
        Me.Label6.Text = "OtherMail_ID"
        '
        'TxtDeaultMailID
        '
        Me.TxtDeaultMailID.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtDeaultMailID.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtDeaultMailID.Enabled = False
        Me.TxtDeaultMailID.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDeaultMailID.Location = New System.Drawing.Point(87, 223)
        Me.TxtDeaultMailID.Name = "TxtDeaultMailID"
        Me.TxtDeaultMailID.Size = New System.Drawing.Size(297, 20)
        Me.TxtDeaultMailID.TabIndex = 19
        '
        'chkstatus
        '
        Me.chkstatus.Location = New System.Drawing.Point(401, 546)
        Me.chkstatus.Name = "chkstatus"
        Me.chkstatus.Size = New System.Drawing.Size(65, 17)
        Me.chkstatus.TabIndex = 30
        Me.chkstatus.Text = "Finished"
        Me.chkstatus.UseVisualStyleBackColor = True
        '
        'chkdefaultmail
        '
        Me.chkdefaultmail.AutoSize = True
        Me.chkdefaultmail.Checked = True
        Me.chkdefaultmail.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkdefaultmail.Location = New System.Drawing.Point(487, 79)
        Me.chkdefaultmail.Name = "chkdefaultmail"
        Me.chkdefaultmail.Size = New System.Drawing.Size(73, 17)
        Me.chkdefaultmail.TabIndex = 20
        Me.chkdefaultmail.Text = "Send Mail"
        Me.chkdefaultmail.UseVisualStyleBackColor = True
        Me.chkdefaultmail.Visible = False
        '
        'chkpersonmail
        '
        Me.chkpersonmail.AutoSize = True
        Me.chkpersonmail.Location = New System.Drawing.Point(401, 185)
        Me.chkpersonmail.Name = "chkpersonmail"
        Me.chkpersonmail.Size = New System.Drawing.Size(73, 17)
        Me.chkpersonmail.TabIndex = 20
        Me.chkpersonmail.Text = "Send Mail"
        Me.chkpersonmail.UseVisualStyleBackColor = True
        '
        'chkbranchmail
        '
        Me.chkbranchmail.AutoSize = True
        Me.chkbranchmail.Location = New System.Drawing.Point(401, 140)
        Me.chkbranchmail.Name = "chkbranchmail"
        Me.chkbranchmail.Size = New System.Drawing.Size(73, 17)
        Me.chkbranchmail.TabIndex = 17
        Me.chkbranchmail.Text = "Send Mail"
        Me.chkbranchmail.UseVisualStyleBackColor = True
        '
        'chkdeparmentmail
        '
        Me.chkdeparmentmail.AutoSize = True
        Me.chkdeparmentmail.Location = New System.Drawing.Point(401, 97)
        Me.chkdeparmentmail.Name = "chkdeparmentmail"
        Me.chkdeparmentmail.Size = New System.Drawing.Size(73, 17)
        Me.chkdeparmentmail.TabIndex = 14
        Me.chkdeparmentmail.Text = "Send Mail"
        Me.chkdeparmentmail.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.Location = New System.Drawing.Point(2, 57)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(68, 13)
        Me.Label11.TabIndex = 53
        Me.Label11.Text = "Work Details"
        '
        'TxtRemarks
        '
        Me.TxtRemarks.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtRemarks.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtRemarks.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtRemarks.Location = New System.Drawing.Point(87, 54)
        Me.TxtRemarks.Name = "TxtRemarks"
        Me.TxtRemarks.Size = New System.Drawing.Size(473, 20)
        Me.TxtRemarks.TabIndex = 12
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(20, 185)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(40, 13)
        Me.Label4.TabIndex = 51
        Me.Label4.Text = "Person"
        '
        'cboPerson
        '
        Me.cboPerson.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cboPerson.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPerson.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboPerson.FormattingEnabled = True
        Me.cboPerson.Location = New System.Drawing.Point(87, 180)
        Me.cboPerson.Name = "cboPerson"
        Me.cboPerson.Size = New System.Drawing.Size(297, 23)
        Me.cboPerson.TabIndex = 19
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label13.Location = New System.Drawing.Point(20, 548)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(40, 13)
        Me.Label13.TabIndex = 49
        Me.Label13.Text = "Project"
        '
        'cboProject
        '
        Me.cboProject.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cboProject.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboProject.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboProject.FormattingEnabled = True
        Me.cboProject.Location = New System.Drawing.Point(87, 543)
        Me.cboProject.Name = "cboProject"
        Me.cboProject.Size = New System.Drawing.Size(297, 23)
        Me.cboProject.TabIndex = 29
        '
        'CboDepartment
        '
        Me.CboDepartment.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboDepartment.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboDepartment.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboDepartment.FormattingEnabled = True
        Me.CboDepartment.Location = New System.Drawing.Point(87, 94)
        Me.CboDepartment.Name = "CboDepartment"
        Me.CboDepartment.Size = New System.Drawing.Size(297, 23)
        Me.CboDepartment.TabIndex = 13
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label26.Location = New System.Drawing.Point(19, 141)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(41, 13)
        Me.Label26.TabIndex = 46
        Me.Label26.Text = "Branch"
        '
        'CboBranch
        '
        Me.CboBranch.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboBranch.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboBranch.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboBranch.FormattingEnabled = True
        Me.CboBranch.Location = New System.Drawing.Point(87, 137)
        Me.CboBranch.Name = "CboBranch"
        Me.CboBranch.Size = New System.Drawing.Size(297, 23)
        Me.CboBranch.TabIndex = 16
        '
        'TranID
        '
        Me.TranID.AutoSize = True
        Me.TranID.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TranID.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TranID.Location = New System.Drawing.Point(393, 15)
        Me.TranID.Name = "TranID"
        Me.TranID.Size = New System.Drawing.Size(46, 13)
        Me.TranID.TabIndex = 43
        Me.TranID.Text = "Tran_ID"
        '
        'TxtTranID
        '
        Me.TxtTranID.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTranID.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtTranID.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTranID.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtTranID.Location = New System.Drawing.Point(448, 13)
        Me.TxtTranID.Name = "TxtTranID"
        Me.TxtTranID.Size = New System.Drawing.Size(107, 21)
        Me.TxtTranID.TabIndex = 42
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(209, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(56, 13)
        Me.Label1.TabIndex = 11
        Me.Label1.Text = "Due_Date"
        '
        'DtpDueDate
        '
        Me.DtpDueDate.CalendarMonthBackground = System.Drawing.Color.LightCyan
        Me.DtpDueDate.CalendarTitleForeColor = System.Drawing.Color.LightCyan
        Me.DtpDueDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpDueDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpDueDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpDueDate.Location = New System.Drawing.Point(272, 13)
        Me.DtpDueDate.Name = "DtpDueDate"
        Me.DtpDueDate.Size = New System.Drawing.Size(107, 21)
        Me.DtpDueDate.TabIndex = 11
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(19, 15)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(30, 13)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "Date"
        '
        'DtpTranDate
        '
        Me.DtpTranDate.CalendarMonthBackground = System.Drawing.Color.LightCyan
        Me.DtpTranDate.CalendarTitleForeColor = System.Drawing.Color.LightCyan
        Me.DtpTranDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpTranDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpTranDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpTranDate.Location = New System.Drawing.Point(87, 13)
        Me.DtpTranDate.Name = "DtpTranDate"
        Me.DtpTranDate.Size = New System.Drawing.Size(107, 21)
        Me.DtpTranDate.TabIndex = 10
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label27.Location = New System.Drawing.Point(2, 98)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(69, 13)
        Me.Label27.TabIndex = 47
        Me.Label27.Text = "Depart_Ment"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(3, 227)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(77, 13)
        Me.Label5.TabIndex = 59
        Me.Label5.Text = "DefaultMail_ID"
        '
        'chkDepartmentSMS
        '
        Me.chkDepartmentSMS.AutoSize = True
        Me.chkDepartmentSMS.Location = New System.Drawing.Point(485, 97)
        Me.chkDepartmentSMS.Name = "chkDepartmentSMS"
        Me.chkDepartmentSMS.Size = New System.Drawing.Size(77, 17)
        Me.chkDepartmentSMS.TabIndex = 15
        Me.chkDepartmentSMS.Text = "Send SMS"
        Me.chkDepartmentSMS.UseVisualStyleBackColor = True
        '
        'chkBranchSMS
        '
        Me.chkBranchSMS.AutoSize = True
        Me.chkBranchSMS.Location = New System.Drawing.Point(485, 140)
        Me.chkBranchSMS.Name = "chkBranchSMS"
        Me.chkBranchSMS.Size = New System.Drawing.Size(77, 17)
        Me.chkBranchSMS.TabIndex = 18
        Me.chkBranchSMS.Text = "Send SMS"
        Me.chkBranchSMS.UseVisualStyleBackColor = True
        '
        'chkPersonSMS
        '
        Me.chkPersonSMS.AutoSize = True
        Me.chkPersonSMS.Location = New System.Drawing.Point(485, 184)
        Me.chkPersonSMS.Name = "chkPersonSMS"
        Me.chkPersonSMS.Size = New System.Drawing.Size(77, 17)
        Me.chkPersonSMS.TabIndex = 21
        Me.chkPersonSMS.Text = "Send SMS"
        Me.chkPersonSMS.UseVisualStyleBackColor = True
        '
        'ChkDefaultSMS
        '
        Me.ChkDefaultSMS.AutoSize = True
        Me.ChkDefaultSMS.Checked = True
        Me.ChkDefaultSMS.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkDefaultSMS.Location = New System.Drawing.Point(412, 79)
        Me.ChkDefaultSMS.Name = "ChkDefaultSMS"
        Me.ChkDefaultSMS.Size = New System.Drawing.Size(77, 17)
        Me.ChkDefaultSMS.TabIndex = 75
        Me.ChkDefaultSMS.Text = "Send SMS"
        Me.ChkDefaultSMS.UseVisualStyleBackColor = True
        Me.ChkDefaultSMS.Visible = False
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14.Location = New System.Drawing.Point(-2, 586)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(91, 13)
        Me.Label14.TabIndex = 80
        Me.Label14.Text = "Finished Remarks"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label16.Location = New System.Drawing.Point(394, 37)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(46, 13)
        Me.Label16.TabIndex = 87
        Me.Label16.Text = "Tran_ID"
        '
        'TxtTranIDE
        '
        Me.TxtTranIDE.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTranIDE.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtTranIDE.Enabled = False
        Me.TxtTranIDE.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTranIDE.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtTranIDE.Location = New System.Drawing.Point(458, 33)
        Me.TxtTranIDE.Name = "TxtTranIDE"
        Me.TxtTranIDE.Size = New System.Drawing.Size(107, 21)
        Me.TxtTranIDE.TabIndex = 86
        '
        'TxtWorkDetailsE
        '
        Me.TxtWorkDetailsE.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtWorkDetailsE.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtWorkDetailsE.Enabled = False
        Me.TxtWorkDetailsE.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtWorkDetailsE.Location = New System.Drawing.Point(92, 92)
        Me.TxtWorkDetailsE.Name = "TxtWorkDetailsE"
        Me.TxtWorkDetailsE.Size = New System.Drawing.Size(473, 20)
        Me.TxtWorkDetailsE.TabIndex = 85
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label17.Location = New System.Drawing.Point(218, 37)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(56, 13)
        Me.Label17.TabIndex = 83
        Me.Label17.Text = "Due_Date"
        '
        'DtpDueDateE
        '
        Me.DtpDueDateE.CalendarMonthBackground = System.Drawing.Color.LightCyan
        Me.DtpDueDateE.CalendarTitleForeColor = System.Drawing.Color.LightCyan
        Me.DtpDueDateE.CustomFormat = "dd/MMM/yyyy"
        Me.DtpDueDateE.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpDueDateE.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpDueDateE.Location = New System.Drawing.Point(281, 33)
        Me.DtpDueDateE.Name = "DtpDueDateE"
        Me.DtpDueDateE.Size = New System.Drawing.Size(107, 21)
        Me.DtpDueDateE.TabIndex = 84
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label15.Location = New System.Drawing.Point(18, 95)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(68, 13)
        Me.Label15.TabIndex = 88
        Me.Label15.Text = "Work Details"
        '
        'TxtRemarksE
        '
        Me.TxtRemarksE.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtRemarksE.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtRemarksE.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtRemarksE.Location = New System.Drawing.Point(92, 152)
        Me.TxtRemarksE.Name = "TxtRemarksE"
        Me.TxtRemarksE.Size = New System.Drawing.Size(473, 20)
        Me.TxtRemarksE.TabIndex = 89
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label18.Location = New System.Drawing.Point(31, 37)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(30, 13)
        Me.Label18.TabIndex = 81
        Me.Label18.Text = "Date"
        '
        'DtpTranDateE
        '
        Me.DtpTranDateE.CalendarMonthBackground = System.Drawing.Color.LightCyan
        Me.DtpTranDateE.CalendarTitleForeColor = System.Drawing.Color.LightCyan
        Me.DtpTranDateE.CustomFormat = "dd/MMM/yyyy"
        Me.DtpTranDateE.Enabled = False
        Me.DtpTranDateE.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpTranDateE.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpTranDateE.Location = New System.Drawing.Point(96, 33)
        Me.DtpTranDateE.Name = "DtpTranDateE"
        Me.DtpTranDateE.Size = New System.Drawing.Size(107, 21)
        Me.DtpTranDateE.TabIndex = 82
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label19.Location = New System.Drawing.Point(31, 155)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(49, 13)
        Me.Label19.TabIndex = 90
        Me.Label19.Text = "Remarks"
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.TxtRemarksE)
        Me.Panel3.Controls.Add(Me.Label15)
        Me.Panel3.Controls.Add(Me.TxtWorkDetailsE)
        Me.Panel3.Controls.Add(Me.Label16)
        Me.Panel3.Controls.Add(Me.TxtTranIDE)
        Me.Panel3.Controls.Add(Me.Label17)
        Me.Panel3.Controls.Add(Me.DtpDueDateE)
        Me.Panel3.Controls.Add(Me.Label18)
        Me.Panel3.Controls.Add(Me.DtpTranDateE)
        Me.Panel3.Controls.Add(Me.Label19)
        Me.Panel3.Location = New System.Drawing.Point(56, 78)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(576, 209)
        Me.Panel3.TabIndex = 168
        Me.Panel3.Visible = False
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.Panel2.Controls.Add(Me.Panel3)
        Me.Panel2.Controls.Add(Me.CboPersonR)
        Me.Panel2.Controls.Add(Me.CboBranchR)
        Me.Panel2.Controls.Add(Me.CboDepartmentR)
        Me.Panel2.Controls.Add(Me.DataGridDetails)
        Me.Panel2.Controls.Add(Me.DataGridTran)
        Me.Panel2.Location = New System.Drawing.Point(4, 50)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(828, 545)
        Me.Panel2.TabIndex = 182
        '
        'CboPersonR
        '
        Me.CboPersonR.FormattingEnabled = True
        Me.CboPersonR.Location = New System.Drawing.Point(675, 21)
        Me.CboPersonR.Name = "CboPersonR"
        Me.CboPersonR.Size = New System.Drawing.Size(336, 21)
        Me.CboPersonR.TabIndex = 161
        '
        'CboBranchR
        '
        Me.CboBranchR.FormattingEnabled = True
        Me.CboBranchR.Location = New System.Drawing.Point(339, 21)
        Me.CboBranchR.Name = "CboBranchR"
        Me.CboBranchR.Size = New System.Drawing.Size(336, 21)
        Me.CboBranchR.TabIndex = 160
        '
        'CboDepartmentR
        '
        Me.CboDepartmentR.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboDepartmentR.FormattingEnabled = True
        Me.CboDepartmentR.Location = New System.Drawing.Point(3, 21)
        Me.CboDepartmentR.Name = "CboDepartmentR"
        Me.CboDepartmentR.Size = New System.Drawing.Size(336, 21)
        Me.CboDepartmentR.TabIndex = 159
        '
        'DataGridDetails
        '
        Me.DataGridDetails.AllowUserToDeleteRows = False
        Me.DataGridDetails.BackgroundColor = System.Drawing.Color.WhiteSmoke
        Me.DataGridDetails.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridDetails.Location = New System.Drawing.Point(3, 350)
        Me.DataGridDetails.Name = "DataGridDetails"
        Me.DataGridDetails.ReadOnly = True
        Me.DataGridDetails.RowHeadersVisible = False
        Me.DataGridDetails.Size = New System.Drawing.Size(1005, 310)
        Me.DataGridDetails.TabIndex = 158
        '
        'DataGridTran
        '
        Me.DataGridTran.AllowUserToDeleteRows = False
        Me.DataGridTran.BackgroundColor = System.Drawing.Color.WhiteSmoke
        Me.DataGridTran.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridTran.Location = New System.Drawing.Point(3, 45)
        Me.DataGridTran.Name = "DataGridTran"
        Me.DataGridTran.ReadOnly = True
        Me.DataGridTran.RowHeadersVisible = False
        Me.DataGridTran.Size = New System.Drawing.Size(1005, 301)
        Me.DataGridTran.TabIndex = 157
        '
        'TxtDepartmentMailID2
        '
        Me.TxtDepartmentMailID2.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtDepartmentMailID2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtDepartmentMailID2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDepartmentMailID2.Location = New System.Drawing.Point(16, 157)
        Me.TxtDepartmentMailID2.Name = "TxtDepartmentMailID2"
        Me.TxtDepartmentMailID2.Size = New System.Drawing.Size(183, 20)
        Me.TxtDepartmentMailID2.TabIndex = 179
        Me.TxtDepartmentMailID2.Visible = False
        '
        'TxtDepartmentMailId1
        '
        Me.TxtDepartmentMailId1.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtDepartmentMailId1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtDepartmentMailId1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDepartmentMailId1.Location = New System.Drawing.Point(27, 131)
        Me.TxtDepartmentMailId1.Name = "TxtDepartmentMailId1"
        Me.TxtDepartmentMailId1.Size = New System.Drawing.Size(183, 20)
        Me.TxtDepartmentMailId1.TabIndex = 178
        Me.TxtDepartmentMailId1.Visible = False
        '
        'C1FlexGrid1
        '
        Me.C1FlexGrid1.ColumnInfo = "10,1,0,0,0,85,Columns:"
        Me.C1FlexGrid1.Location = New System.Drawing.Point(13, 8)
        Me.C1FlexGrid1.Name = "C1FlexGrid1"
        Me.C1FlexGrid1.Rows.DefaultSize = 17
        Me.C1FlexGrid1.Size = New System.Drawing.Size(134, 16)
        Me.C1FlexGrid1.TabIndex = 183
        Me.C1FlexGrid1.Visible = False
        '
        'DataGrid
        '
        Me.DataGrid.AllowUserToDeleteRows = False
        Me.DataGrid.BackgroundColor = System.Drawing.Color.WhiteSmoke
        Me.DataGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGrid.Location = New System.Drawing.Point(15, 25)
        Me.DataGrid.Name = "DataGrid"
        Me.DataGrid.ReadOnly = True
        Me.DataGrid.RowHeadersVisible = False
        Me.DataGrid.Size = New System.Drawing.Size(208, 23)
        Me.DataGrid.TabIndex = 171
        Me.DataGrid.Visible = False
        '
        'TxtBranchMailID2
        '
        Me.TxtBranchMailID2.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtBranchMailID2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtBranchMailID2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtBranchMailID2.Location = New System.Drawing.Point(18, 473)
        Me.TxtBranchMailID2.Name = "TxtBranchMailID2"
        Me.TxtBranchMailID2.Size = New System.Drawing.Size(192, 20)
        Me.TxtBranchMailID2.TabIndex = 181
        Me.TxtBranchMailID2.Visible = False
        '
        'TxtBranchMailID1
        '
        Me.TxtBranchMailID1.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtBranchMailID1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtBranchMailID1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtBranchMailID1.Location = New System.Drawing.Point(4, 438)
        Me.TxtBranchMailID1.Name = "TxtBranchMailID1"
        Me.TxtBranchMailID1.Size = New System.Drawing.Size(192, 20)
        Me.TxtBranchMailID1.TabIndex = 180
        Me.TxtBranchMailID1.Visible = False
        '
        'TxtDepartmentMailID
        '
        Me.TxtDepartmentMailID.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtDepartmentMailID.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtDepartmentMailID.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDepartmentMailID.Location = New System.Drawing.Point(-66, 400)
        Me.TxtDepartmentMailID.Name = "TxtDepartmentMailID"
        Me.TxtDepartmentMailID.Size = New System.Drawing.Size(248, 20)
        Me.TxtDepartmentMailID.TabIndex = 177
        Me.TxtDepartmentMailID.Visible = False
        '
        'TxtBranchMailID
        '
        Me.TxtBranchMailID.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtBranchMailID.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtBranchMailID.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtBranchMailID.Location = New System.Drawing.Point(34, 358)
        Me.TxtBranchMailID.Name = "TxtBranchMailID"
        Me.TxtBranchMailID.Size = New System.Drawing.Size(192, 20)
        Me.TxtBranchMailID.TabIndex = 176
        Me.TxtBranchMailID.Visible = False
        '
        'TxtPersonMailID
        '
        Me.TxtPersonMailID.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtPersonMailID.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtPersonMailID.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPersonMailID.Location = New System.Drawing.Point(-19, 320)
        Me.TxtPersonMailID.Name = "TxtPersonMailID"
        Me.TxtPersonMailID.Size = New System.Drawing.Size(244, 20)
        Me.TxtPersonMailID.TabIndex = 175
        Me.TxtPersonMailID.Visible = False
        '
        'TxtBranchSMS
        '
        Me.TxtBranchSMS.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtBranchSMS.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtBranchSMS.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtBranchSMS.Location = New System.Drawing.Point(4, 275)
        Me.TxtBranchSMS.Name = "TxtBranchSMS"
        Me.TxtBranchSMS.Size = New System.Drawing.Size(206, 20)
        Me.TxtBranchSMS.TabIndex = 174
        Me.TxtBranchSMS.Visible = False
        '
        'TxtDepartmentSMS
        '
        Me.TxtDepartmentSMS.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtDepartmentSMS.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtDepartmentSMS.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDepartmentSMS.Location = New System.Drawing.Point(41, 233)
        Me.TxtDepartmentSMS.Name = "TxtDepartmentSMS"
        Me.TxtDepartmentSMS.Size = New System.Drawing.Size(169, 20)
        Me.TxtDepartmentSMS.TabIndex = 173
        Me.TxtDepartmentSMS.Visible = False
        '
        'SkTimer
        '
        Me.SkTimer.Interval = 1000
        '
        'TxtPersonSMS
        '
        Me.TxtPersonSMS.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtPersonSMS.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtPersonSMS.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPersonSMS.Location = New System.Drawing.Point(60, 194)
        Me.TxtPersonSMS.Name = "TxtPersonSMS"
        Me.TxtPersonSMS.Size = New System.Drawing.Size(183, 20)
        Me.TxtPersonSMS.TabIndex = 172
        Me.TxtPersonSMS.Visible = False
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
        Me.CmdSave.Enabled = False
        Me.CmdSave.FlatAppearance.BorderColor = System.Drawing.Color.Red
        Me.CmdSave.FlatAppearance.BorderSize = 0
        Me.CmdSave.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.World, CType(0, Byte), True)
        Me.CmdSave.ForeColor = System.Drawing.Color.Black
        Me.CmdSave.Image = CType(resources.GetObject("CmdSave.Image"), System.Drawing.Image)
        Me.CmdSave.Location = New System.Drawing.Point(95, 1)
        Me.CmdSave.Name = "CmdSave"
        Me.CmdSave.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdSave.Size = New System.Drawing.Size(95, 25)
        Me.CmdSave.TabIndex = 1
        Me.CmdSave.Text = "&Save"
        Me.CmdSave.UseVisualStyleBackColor = False
        '
        'GroupBox2
        '
        Me.GroupBox2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.GroupBox2.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(197, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.GroupBox2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.GroupBox2.Controls.Add(Me.CmdSave)
        Me.GroupBox2.Controls.Add(Me.CmdView)
        Me.GroupBox2.Controls.Add(Me.CmdAdd)
        Me.GroupBox2.Controls.Add(Me.CmdEdit)
        Me.GroupBox2.Controls.Add(Me.CmdDueDate)
        Me.GroupBox2.Controls.Add(Me.CmdExit)
        Me.GroupBox2.Controls.Add(Me.cmdMain)
        Me.GroupBox2.Controls.Add(Me.Button1)
        Me.GroupBox2.Location = New System.Drawing.Point(229, 16)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(571, 28)
        Me.GroupBox2.TabIndex = 169
        Me.GroupBox2.TabStop = False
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
        Me.CmdView.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.World, CType(0, Byte), True)
        Me.CmdView.ForeColor = System.Drawing.Color.Black
        Me.CmdView.Image = CType(resources.GetObject("CmdView.Image"), System.Drawing.Image)
        Me.CmdView.Location = New System.Drawing.Point(380, 1)
        Me.CmdView.Name = "CmdView"
        Me.CmdView.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdView.Size = New System.Drawing.Size(95, 25)
        Me.CmdView.TabIndex = 4
        Me.CmdView.Text = "&View"
        Me.CmdView.UseVisualStyleBackColor = False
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
        Me.CmdAdd.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.World, CType(0, Byte), True)
        Me.CmdAdd.ForeColor = System.Drawing.Color.Black
        Me.CmdAdd.Image = CType(resources.GetObject("CmdAdd.Image"), System.Drawing.Image)
        Me.CmdAdd.Location = New System.Drawing.Point(0, 1)
        Me.CmdAdd.Name = "CmdAdd"
        Me.CmdAdd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdAdd.Size = New System.Drawing.Size(95, 25)
        Me.CmdAdd.TabIndex = 0
        Me.CmdAdd.Text = "&Add"
        Me.CmdAdd.UseVisualStyleBackColor = False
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
        Me.CmdEdit.Enabled = False
        Me.CmdEdit.FlatAppearance.BorderColor = System.Drawing.Color.Red
        Me.CmdEdit.FlatAppearance.BorderSize = 0
        Me.CmdEdit.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdEdit.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.World, CType(0, Byte), True)
        Me.CmdEdit.ForeColor = System.Drawing.Color.Black
        Me.CmdEdit.Image = CType(resources.GetObject("CmdEdit.Image"), System.Drawing.Image)
        Me.CmdEdit.Location = New System.Drawing.Point(190, 1)
        Me.CmdEdit.Name = "CmdEdit"
        Me.CmdEdit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdEdit.Size = New System.Drawing.Size(95, 25)
        Me.CmdEdit.TabIndex = 2
        Me.CmdEdit.Text = "&Edit"
        Me.CmdEdit.UseVisualStyleBackColor = False
        '
        'CmdDueDate
        '
        Me.CmdDueDate.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdDueDate.AutoEllipsis = True
        Me.CmdDueDate.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdDueDate.BackColor = System.Drawing.Color.Transparent
        Me.CmdDueDate.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdDueDate.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdDueDate.FlatAppearance.BorderColor = System.Drawing.Color.Red
        Me.CmdDueDate.FlatAppearance.BorderSize = 0
        Me.CmdDueDate.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdDueDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.World, CType(0, Byte), True)
        Me.CmdDueDate.ForeColor = System.Drawing.Color.Black
        Me.CmdDueDate.Image = CType(resources.GetObject("CmdDueDate.Image"), System.Drawing.Image)
        Me.CmdDueDate.Location = New System.Drawing.Point(285, 1)
        Me.CmdDueDate.Name = "CmdDueDate"
        Me.CmdDueDate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdDueDate.Size = New System.Drawing.Size(95, 25)
        Me.CmdDueDate.TabIndex = 3
        Me.CmdDueDate.Text = "&DueDate"
        Me.CmdDueDate.UseVisualStyleBackColor = False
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
        Me.CmdExit.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.World, CType(0, Byte), True)
        Me.CmdExit.ForeColor = System.Drawing.Color.Black
        Me.CmdExit.Image = CType(resources.GetObject("CmdExit.Image"), System.Drawing.Image)
        Me.CmdExit.Location = New System.Drawing.Point(475, 1)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdExit.Size = New System.Drawing.Size(95, 25)
        Me.CmdExit.TabIndex = 5
        Me.CmdExit.Text = "E&xit"
        Me.CmdExit.UseVisualStyleBackColor = False
        '
        'cmdMain
        '
        Me.cmdMain.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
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
        Me.cmdMain.Location = New System.Drawing.Point(52, 8)
        Me.cmdMain.Name = "cmdMain"
        Me.cmdMain.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdMain.Size = New System.Drawing.Size(39, 10)
        Me.cmdMain.TabIndex = 98
        Me.cmdMain.Text = "Main"
        Me.cmdMain.UseVisualStyleBackColor = False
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
        Me.Button1.FlatAppearance.BorderColor = System.Drawing.Color.Red
        Me.Button1.FlatAppearance.BorderSize = 0
        Me.Button1.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.World, CType(0, Byte), True)
        Me.Button1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button1.Location = New System.Drawing.Point(275, 9)
        Me.Button1.Name = "Button1"
        Me.Button1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button1.Size = New System.Drawing.Size(18, 10)
        Me.Button1.TabIndex = 100
        Me.Button1.Text = "&Main"
        Me.Button1.UseVisualStyleBackColor = False
        '
        'FrmWorkScheduleTran
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources._30
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1020, 685)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.TxtDepartmentMailID2)
        Me.Controls.Add(Me.TxtDepartmentMailId1)
        Me.Controls.Add(Me.C1FlexGrid1)
        Me.Controls.Add(Me.DataGrid)
        Me.Controls.Add(Me.TxtBranchMailID2)
        Me.Controls.Add(Me.TxtBranchMailID1)
        Me.Controls.Add(Me.TxtDepartmentMailID)
        Me.Controls.Add(Me.TxtBranchMailID)
        Me.Controls.Add(Me.TxtPersonMailID)
        Me.Controls.Add(Me.TxtBranchSMS)
        Me.Controls.Add(Me.TxtDepartmentSMS)
        Me.Controls.Add(Me.TxtPersonSMS)
        Me.Controls.Add(Me.GroupBox2)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "FrmWorkScheduleTran"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "FrmWorkScheduleTran"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        CType(Me.DataGridDetails, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridTran, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.C1FlexGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
