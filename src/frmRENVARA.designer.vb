<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRENVARA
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRENVARA))
        Me.txtpassword1 = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.cmdexit = New System.Windows.Forms.Button
        Me.cmdlogin = New System.Windows.Forms.Button
        Me.txtpassword = New System.Windows.Forms.TextBox
        Me.cbouser = New System.Windows.Forms.ComboBox
        Me.CBOMASTER = New System.Windows.Forms.ComboBox
        Me.LblSK = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.YearFrame = New System.Windows.Forms.Panel
        Me.LSTYEAR = New System.Windows.Forms.ListView
        Me.cmdyearexit = New System.Windows.Forms.Button
        Me.cmdyearselect = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.Line4 = New System.Windows.Forms.Label
        Me.Line3 = New System.Windows.Forms.Label
        Me.Line2 = New System.Windows.Forms.Label
        Me.Line1 = New System.Windows.Forms.Label
        Me.SkTimer = New System.Windows.Forms.Timer(Me.components)
        Me.MainMenu1 = New System.Windows.Forms.MainMenu(Me.components)
        Me.LBLUSERNAME = New System.Windows.Forms.Label
        Me.FontDialog1 = New System.Windows.Forms.FontDialog
        Me.lblusercode = New System.Windows.Forms.Label
        Me.txtpasswordset = New System.Windows.Forms.TextBox
        Me.DtpToDate = New System.Windows.Forms.DateTimePicker
        Me.panellogin = New System.Windows.Forms.Panel
        Me.Label8 = New System.Windows.Forms.Label
        Me.DtpFrDate = New System.Windows.Forms.DateTimePicker
        Me.HelpPict = New System.Windows.Forms.PictureBox
        Me.TxtPasswordSet1 = New System.Windows.Forms.TextBox
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.LblBranchName = New System.Windows.Forms.Label
        Me.lblcompname = New System.Windows.Forms.Label
        Me.PictureBox3 = New System.Windows.Forms.PictureBox
        Me.imgFish = New System.Windows.Forms.PictureBox
        Me.Panel1.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.YearFrame.SuspendLayout()
        Me.panellogin.SuspendLayout()
        CType(Me.HelpPict, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgFish, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtpassword1
        '
        Me.txtpassword1.BackColor = System.Drawing.SystemColors.Window
        Me.txtpassword1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtpassword1.ForeColor = System.Drawing.Color.Blue
        Me.txtpassword1.Location = New System.Drawing.Point(169, 32)
        Me.txtpassword1.Name = "txtpassword1"
        Me.txtpassword1.PasswordChar = Global.Microsoft.VisualBasic.ChrW(43)
        Me.txtpassword1.Size = New System.Drawing.Size(46, 22)
        Me.txtpassword1.TabIndex = 28
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(2, 32)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(53, 13)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "Password"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(1, 8)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(57, 13)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "UserName"
        '
        'cmdexit
        '
        Me.cmdexit.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdexit.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdexit.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.cmdexit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdexit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdexit.ForeColor = System.Drawing.Color.Blue
        Me.cmdexit.Image = CType(resources.GetObject("cmdexit.Image"), System.Drawing.Image)
        Me.cmdexit.Location = New System.Drawing.Point(216, 32)
        Me.cmdexit.Name = "cmdexit"
        Me.cmdexit.Size = New System.Drawing.Size(44, 23)
        Me.cmdexit.TabIndex = 3
        Me.cmdexit.Text = "Exit"
        Me.cmdexit.UseVisualStyleBackColor = False
        '
        'cmdlogin
        '
        Me.cmdlogin.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdlogin.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdlogin.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.cmdlogin.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdlogin.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdlogin.ForeColor = System.Drawing.Color.Blue
        Me.cmdlogin.Image = CType(resources.GetObject("cmdlogin.Image"), System.Drawing.Image)
        Me.cmdlogin.Location = New System.Drawing.Point(171, 65)
        Me.cmdlogin.Name = "cmdlogin"
        Me.cmdlogin.Size = New System.Drawing.Size(44, 23)
        Me.cmdlogin.TabIndex = 2
        Me.cmdlogin.Text = "Login"
        Me.cmdlogin.UseVisualStyleBackColor = False
        Me.cmdlogin.Visible = False
        '
        'txtpassword
        '
        Me.txtpassword.BackColor = System.Drawing.SystemColors.Window
        Me.txtpassword.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtpassword.ForeColor = System.Drawing.Color.Blue
        Me.txtpassword.Location = New System.Drawing.Point(58, 32)
        Me.txtpassword.Name = "txtpassword"
        Me.txtpassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(43)
        Me.txtpassword.Size = New System.Drawing.Size(67, 22)
        Me.txtpassword.TabIndex = 1
        '
        'cbouser
        '
        Me.cbouser.BackColor = System.Drawing.SystemColors.Window
        Me.cbouser.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbouser.Location = New System.Drawing.Point(58, 5)
        Me.cbouser.Name = "cbouser"
        Me.cbouser.Size = New System.Drawing.Size(227, 24)
        Me.cbouser.TabIndex = 0
        '
        'CBOMASTER
        '
        Me.CBOMASTER.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CBOMASTER.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CBOMASTER.Font = New System.Drawing.Font("Times New Roman", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CBOMASTER.ForeColor = System.Drawing.Color.White
        Me.CBOMASTER.Location = New System.Drawing.Point(0, 14)
        Me.CBOMASTER.Name = "CBOMASTER"
        Me.CBOMASTER.Size = New System.Drawing.Size(0, 32)
        Me.CBOMASTER.TabIndex = 27
        Me.CBOMASTER.Visible = False
        '
        'LblSK
        '
        Me.LblSK.BackColor = System.Drawing.Color.Transparent
        Me.LblSK.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblSK.ForeColor = System.Drawing.Color.Blue
        Me.LblSK.Location = New System.Drawing.Point(-27, 59)
        Me.LblSK.Name = "LblSK"
        Me.LblSK.Size = New System.Drawing.Size(390, 26)
        Me.LblSK.TabIndex = 5
        Me.LblSK.Text = "Prop : "
        Me.LblSK.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel1.BackgroundImage = My.Resources.Resources._30
        Me.Panel1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Panel1.Controls.Add(Me.PictureBox2)
        Me.Panel1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Panel1.Location = New System.Drawing.Point(-1, 38)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(797, 376)
        Me.Panel1.TabIndex = 40
        '
        'PictureBox2
        '
        Me.PictureBox2.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(0, 3)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(791, 93)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox2.TabIndex = 30
        Me.PictureBox2.TabStop = False
        Me.PictureBox2.Visible = False
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel2.BackgroundImage = My.Resources.Resources._30
        Me.Panel2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Panel2.Controls.Add(Me.Label7)
        Me.Panel2.Controls.Add(Me.Label6)
        Me.Panel2.Controls.Add(Me.LblSK)
        Me.Panel2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Panel2.Location = New System.Drawing.Point(0, 403)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(797, 125)
        Me.Panel2.TabIndex = 41
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Blue
        Me.Label7.Location = New System.Drawing.Point(-1, 85)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(795, 26)
        Me.Label7.TabIndex = 7
        Me.Label7.Text = "M.Com., P.G.D.C.A., D.A.S.T., A.D.C.H.N., Tally Graduate., ASP.Net.,"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Location = New System.Drawing.Point(357, 59)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(390, 26)
        Me.Label6.TabIndex = 6
        Me.Label6.Text = "M.RAJAN"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Times New Roman", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(-5, -11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(803, 84)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "BLUEWAVE INFOTECH"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'YearFrame
        '
        Me.YearFrame.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.YearFrame.BackgroundImage = My.Resources.Resources._30
        Me.YearFrame.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.YearFrame.Controls.Add(Me.LSTYEAR)
        Me.YearFrame.Controls.Add(Me.cmdyearexit)
        Me.YearFrame.Controls.Add(Me.cmdyearselect)
        Me.YearFrame.Controls.Add(Me.Label3)
        Me.YearFrame.Controls.Add(Me.Line4)
        Me.YearFrame.Controls.Add(Me.Line3)
        Me.YearFrame.Controls.Add(Me.Line2)
        Me.YearFrame.Controls.Add(Me.Line1)
        Me.YearFrame.Cursor = System.Windows.Forms.Cursors.Default
        Me.YearFrame.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.YearFrame.ForeColor = System.Drawing.Color.Blue
        Me.YearFrame.Location = New System.Drawing.Point(245, 213)
        Me.YearFrame.Name = "YearFrame"
        Me.YearFrame.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.YearFrame.Size = New System.Drawing.Size(289, 201)
        Me.YearFrame.TabIndex = 34
        Me.YearFrame.Visible = False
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
        Me.LSTYEAR.Location = New System.Drawing.Point(8, 24)
        Me.LSTYEAR.MultiSelect = False
        Me.LSTYEAR.Name = "LSTYEAR"
        Me.LSTYEAR.Size = New System.Drawing.Size(272, 150)
        Me.LSTYEAR.TabIndex = 29
        Me.LSTYEAR.UseCompatibleStateImageBehavior = False
        Me.LSTYEAR.View = System.Windows.Forms.View.Details
        '
        'cmdyearexit
        '
        Me.cmdyearexit.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdyearexit.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdyearexit.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.cmdyearexit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdyearexit.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdyearexit.ForeColor = System.Drawing.Color.Blue
        Me.cmdyearexit.Image = CType(resources.GetObject("cmdyearexit.Image"), System.Drawing.Image)
        Me.cmdyearexit.Location = New System.Drawing.Point(144, 176)
        Me.cmdyearexit.Name = "cmdyearexit"
        Me.cmdyearexit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdyearexit.Size = New System.Drawing.Size(92, 21)
        Me.cmdyearexit.TabIndex = 23
        Me.cmdyearexit.Text = "E&xit"
        Me.cmdyearexit.UseVisualStyleBackColor = False
        '
        'cmdyearselect
        '
        Me.cmdyearselect.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdyearselect.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdyearselect.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.cmdyearselect.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdyearselect.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdyearselect.ForeColor = System.Drawing.Color.Blue
        Me.cmdyearselect.Image = CType(resources.GetObject("cmdyearselect.Image"), System.Drawing.Image)
        Me.cmdyearselect.Location = New System.Drawing.Point(46, 176)
        Me.cmdyearselect.Name = "cmdyearselect"
        Me.cmdyearselect.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdyearselect.Size = New System.Drawing.Size(92, 21)
        Me.cmdyearselect.TabIndex = 22
        Me.cmdyearselect.Text = "&Select"
        Me.cmdyearselect.UseVisualStyleBackColor = False
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(8, 3)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(273, 17)
        Me.Label3.TabIndex = 24
        Me.Label3.Text = "Year Selection"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Line4
        '
        Me.Line4.BackColor = System.Drawing.SystemColors.WindowText
        Me.Line4.Location = New System.Drawing.Point(288, 0)
        Me.Line4.Name = "Line4"
        Me.Line4.Size = New System.Drawing.Size(1, 202)
        Me.Line4.TabIndex = 25
        '
        'Line3
        '
        Me.Line3.BackColor = System.Drawing.SystemColors.WindowText
        Me.Line3.Location = New System.Drawing.Point(0, 0)
        Me.Line3.Name = "Line3"
        Me.Line3.Size = New System.Drawing.Size(1, 202)
        Me.Line3.TabIndex = 26
        '
        'Line2
        '
        Me.Line2.BackColor = System.Drawing.SystemColors.WindowText
        Me.Line2.Location = New System.Drawing.Point(0, 200)
        Me.Line2.Name = "Line2"
        Me.Line2.Size = New System.Drawing.Size(288, 1)
        Me.Line2.TabIndex = 27
        '
        'Line1
        '
        Me.Line1.BackColor = System.Drawing.SystemColors.WindowText
        Me.Line1.Location = New System.Drawing.Point(0, 0)
        Me.Line1.Name = "Line1"
        Me.Line1.Size = New System.Drawing.Size(288, 1)
        Me.Line1.TabIndex = 28
        '
        'SkTimer
        '
        Me.SkTimer.Enabled = True
        Me.SkTimer.Interval = 1000
        '
        'LBLUSERNAME
        '
        Me.LBLUSERNAME.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.LBLUSERNAME.BackColor = System.Drawing.Color.Transparent
        Me.LBLUSERNAME.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBLUSERNAME.ForeColor = System.Drawing.Color.Blue
        Me.LBLUSERNAME.Location = New System.Drawing.Point(8, 508)
        Me.LBLUSERNAME.Name = "LBLUSERNAME"
        Me.LBLUSERNAME.Size = New System.Drawing.Size(168, 16)
        Me.LBLUSERNAME.TabIndex = 38
        Me.LBLUSERNAME.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LBLUSERNAME.Visible = False
        '
        'lblusercode
        '
        Me.lblusercode.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblusercode.BackColor = System.Drawing.Color.Transparent
        Me.lblusercode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblusercode.ForeColor = System.Drawing.Color.Blue
        Me.lblusercode.Location = New System.Drawing.Point(182, 508)
        Me.lblusercode.Name = "lblusercode"
        Me.lblusercode.Size = New System.Drawing.Size(40, 16)
        Me.lblusercode.TabIndex = 37
        Me.lblusercode.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblusercode.Visible = False
        '
        'txtpasswordset
        '
        Me.txtpasswordset.Location = New System.Drawing.Point(756, 249)
        Me.txtpasswordset.Name = "txtpasswordset"
        Me.txtpasswordset.Size = New System.Drawing.Size(40, 20)
        Me.txtpasswordset.TabIndex = 36
        Me.txtpasswordset.Text = "TextBox1"
        Me.txtpasswordset.Visible = False
        '
        'DtpToDate
        '
        Me.DtpToDate.CalendarTitleForeColor = System.Drawing.SystemColors.Window
        Me.DtpToDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpToDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpToDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpToDate.Location = New System.Drawing.Point(168, 9)
        Me.DtpToDate.Name = "DtpToDate"
        Me.DtpToDate.Size = New System.Drawing.Size(90, 20)
        Me.DtpToDate.TabIndex = 30
        Me.DtpToDate.Visible = False
        '
        'panellogin
        '
        Me.panellogin.BackColor = System.Drawing.Color.Transparent
        Me.panellogin.BackgroundImage = My.Resources.Resources._30
        Me.panellogin.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.panellogin.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.panellogin.Controls.Add(Me.txtpassword1)
        Me.panellogin.Controls.Add(Me.Label4)
        Me.panellogin.Controls.Add(Me.Label2)
        Me.panellogin.Controls.Add(Me.cmdexit)
        Me.panellogin.Controls.Add(Me.cmdlogin)
        Me.panellogin.Controls.Add(Me.txtpassword)
        Me.panellogin.Controls.Add(Me.cbouser)
        Me.panellogin.Controls.Add(Me.CBOMASTER)
        Me.panellogin.Controls.Add(Me.DtpToDate)
        Me.panellogin.Controls.Add(Me.DtpFrDate)
        Me.panellogin.Controls.Add(Me.HelpPict)
        Me.panellogin.Controls.Add(Me.Label8)
        Me.panellogin.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.panellogin.Location = New System.Drawing.Point(246, 264)
        Me.panellogin.Name = "panellogin"
        Me.panellogin.Size = New System.Drawing.Size(288, 60)
        Me.panellogin.TabIndex = 35
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Blue
        Me.Label8.Location = New System.Drawing.Point(124, 37)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(44, 13)
        Me.Label8.TabIndex = 60
        Me.Label8.Text = "Change"
        '
        'DtpFrDate
        '
        Me.DtpFrDate.CalendarTitleForeColor = System.Drawing.SystemColors.Window
        Me.DtpFrDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpFrDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpFrDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpFrDate.Location = New System.Drawing.Point(72, 7)
        Me.DtpFrDate.Name = "DtpFrDate"
        Me.DtpFrDate.Size = New System.Drawing.Size(90, 20)
        Me.DtpFrDate.TabIndex = 29
        Me.DtpFrDate.Visible = False
        '
        'HelpPict
        '
        Me.HelpPict.BackColor = System.Drawing.Color.Transparent
        Me.HelpPict.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.HelpPict.Image = My.Resources.Resources.help
        Me.HelpPict.Location = New System.Drawing.Point(261, 33)
        Me.HelpPict.Name = "HelpPict"
        Me.HelpPict.Size = New System.Drawing.Size(23, 21)
        Me.HelpPict.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.HelpPict.TabIndex = 58
        Me.HelpPict.TabStop = False
        '
        'TxtPasswordSet1
        '
        Me.TxtPasswordSet1.Location = New System.Drawing.Point(381, 255)
        Me.TxtPasswordSet1.Name = "TxtPasswordSet1"
        Me.TxtPasswordSet1.Size = New System.Drawing.Size(40, 20)
        Me.TxtPasswordSet1.TabIndex = 39
        Me.TxtPasswordSet1.Visible = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.PictureBox1.BackgroundImage = My.Resources.Resources.SKJESUS1
        Me.PictureBox1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PictureBox1.Location = New System.Drawing.Point(-8, 1)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(811, 527)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 33
        Me.PictureBox1.TabStop = False
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(-2, 62)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(796, 34)
        Me.Label5.TabIndex = 42
        Me.Label5.Text = "COMPLETE SOFTWARE SOLUTION"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LblBranchName
        '
        Me.LblBranchName.BackColor = System.Drawing.Color.Transparent
        Me.LblBranchName.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblBranchName.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LblBranchName.Location = New System.Drawing.Point(0, 161)
        Me.LblBranchName.Name = "LblBranchName"
        Me.LblBranchName.Size = New System.Drawing.Size(791, 34)
        Me.LblBranchName.TabIndex = 52
        Me.LblBranchName.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblcompname
        '
        Me.lblcompname.BackColor = System.Drawing.Color.Transparent
        Me.lblcompname.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblcompname.ForeColor = System.Drawing.Color.Blue
        Me.lblcompname.Location = New System.Drawing.Point(-1, 127)
        Me.lblcompname.Name = "lblcompname"
        Me.lblcompname.Size = New System.Drawing.Size(796, 34)
        Me.lblcompname.TabIndex = 53
        Me.lblcompname.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PictureBox3
        '
        Me.PictureBox3.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PictureBox3.Image = CType(resources.GetObject("PictureBox3.Image"), System.Drawing.Image)
        Me.PictureBox3.Location = New System.Drawing.Point(586, 7)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(91, 84)
        Me.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox3.TabIndex = 56
        Me.PictureBox3.TabStop = False
        '
        'imgFish
        '
        Me.imgFish.BackColor = System.Drawing.Color.Transparent
        Me.imgFish.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.imgFish.Image = CType(resources.GetObject("imgFish.Image"), System.Drawing.Image)
        Me.imgFish.Location = New System.Drawing.Point(111, 7)
        Me.imgFish.Name = "imgFish"
        Me.imgFish.Size = New System.Drawing.Size(91, 84)
        Me.imgFish.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgFish.TabIndex = 57
        Me.imgFish.TabStop = False
        '
        'frmRENVARA
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources._30
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(795, 528)
        Me.Controls.Add(Me.imgFish)
        Me.Controls.Add(Me.PictureBox3)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.lblcompname)
        Me.Controls.Add(Me.LblBranchName)
        Me.Controls.Add(Me.panellogin)
        Me.Controls.Add(Me.YearFrame)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.LBLUSERNAME)
        Me.Controls.Add(Me.lblusercode)
        Me.Controls.Add(Me.txtpasswordset)
        Me.Controls.Add(Me.TxtPasswordSet1)
        Me.Controls.Add(Me.PictureBox1)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Menu = Me.MainMenu1
        Me.Name = "frmRENVARA"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "RENVARA"
        Me.Panel1.ResumeLayout(False)
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.YearFrame.ResumeLayout(False)
        Me.panellogin.ResumeLayout(False)
        Me.panellogin.PerformLayout()
        CType(Me.HelpPict, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgFish, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtpassword1 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmdexit As System.Windows.Forms.Button
    Friend WithEvents cmdlogin As System.Windows.Forms.Button
    Friend WithEvents txtpassword As System.Windows.Forms.TextBox
    Friend WithEvents cbouser As System.Windows.Forms.ComboBox
    Friend WithEvents CBOMASTER As System.Windows.Forms.ComboBox
    Friend WithEvents LblSK As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents YearFrame As System.Windows.Forms.Panel
    Friend WithEvents LSTYEAR As System.Windows.Forms.ListView
    Public WithEvents cmdyearexit As System.Windows.Forms.Button
    Public WithEvents cmdyearselect As System.Windows.Forms.Button
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Line4 As System.Windows.Forms.Label
    Public WithEvents Line3 As System.Windows.Forms.Label
    Public WithEvents Line2 As System.Windows.Forms.Label
    Public WithEvents Line1 As System.Windows.Forms.Label
    Friend WithEvents SkTimer As System.Windows.Forms.Timer
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents LBLUSERNAME As System.Windows.Forms.Label
    Friend WithEvents FontDialog1 As System.Windows.Forms.FontDialog
    Friend WithEvents lblusercode As System.Windows.Forms.Label
    Friend WithEvents txtpasswordset As System.Windows.Forms.TextBox
    Friend WithEvents DtpToDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents panellogin As System.Windows.Forms.Panel
    Friend WithEvents DtpFrDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents TxtPasswordSet1 As System.Windows.Forms.TextBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents LblBranchName As System.Windows.Forms.Label
    Friend WithEvents lblcompname As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents imgFish As System.Windows.Forms.PictureBox
    Friend WithEvents HelpPict As System.Windows.Forms.PictureBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
End Class
