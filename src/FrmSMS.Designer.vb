<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmSMS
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmSMS))
        Me.DataProduct = New System.Windows.Forms.DataGridView()
        Me.lblcell = New System.Windows.Forms.Label()
        Me.lblmsg = New System.Windows.Forms.Label()
        Me.lblstatus = New System.Windows.Forms.Label()
        Me.SkTimer = New System.Windows.Forms.Timer(Me.components)
        Me.CmdStart = New System.Windows.Forms.Button()
        Me.CmdStop = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.cmdRemove = New System.Windows.Forms.Button()
        Me.CmdSendSMS = New System.Windows.Forms.Button()
        Me.cmdError = New System.Windows.Forms.Button()
        Me.cmdPend = New System.Windows.Forms.Button()
        Me.TXTEMAIL = New System.Windows.Forms.TextBox()
        Me.Msf = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.LblHelp = New System.Windows.Forms.Label()
        CType(Me.DataProduct, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.Msf, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DataProduct
        '
        Me.DataProduct.AllowUserToDeleteRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.PowderBlue
        Me.DataProduct.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.DataProduct.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.DataProduct.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataProduct.Location = New System.Drawing.Point(50, 339)
        Me.DataProduct.Name = "DataProduct"
        Me.DataProduct.ReadOnly = True
        Me.DataProduct.Size = New System.Drawing.Size(107, 58)
        Me.DataProduct.TabIndex = 85
        Me.DataProduct.Visible = False
        '
        'lblcell
        '
        Me.lblcell.BackColor = System.Drawing.Color.Transparent
        Me.lblcell.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblcell.ForeColor = System.Drawing.Color.Blue
        Me.lblcell.Location = New System.Drawing.Point(3, 9)
        Me.lblcell.Name = "lblcell"
        Me.lblcell.Size = New System.Drawing.Size(985, 20)
        Me.lblcell.TabIndex = 177
        Me.lblcell.Text = "MOBILE NO"
        Me.lblcell.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'lblmsg
        '
        Me.lblmsg.BackColor = System.Drawing.Color.Transparent
        Me.lblmsg.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblmsg.ForeColor = System.Drawing.Color.Blue
        Me.lblmsg.Location = New System.Drawing.Point(3, 51)
        Me.lblmsg.Name = "lblmsg"
        Me.lblmsg.Size = New System.Drawing.Size(985, 20)
        Me.lblmsg.TabIndex = 178
        Me.lblmsg.Text = "MESSAGE"
        Me.lblmsg.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'lblstatus
        '
        Me.lblstatus.BackColor = System.Drawing.Color.Transparent
        Me.lblstatus.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblstatus.ForeColor = System.Drawing.Color.Blue
        Me.lblstatus.Location = New System.Drawing.Point(3, 93)
        Me.lblstatus.Name = "lblstatus"
        Me.lblstatus.Size = New System.Drawing.Size(985, 20)
        Me.lblstatus.TabIndex = 179
        Me.lblstatus.Text = "STATUS"
        Me.lblstatus.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'SkTimer
        '
        Me.SkTimer.Interval = 1000
        '
        'CmdStart
        '
        Me.CmdStart.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdStart.AutoEllipsis = True
        Me.CmdStart.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdStart.BackColor = System.Drawing.Color.Transparent
        Me.CmdStart.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdStart.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdStart.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdStart.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdStart.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdStart.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdStart.ForeColor = System.Drawing.Color.Blue
        Me.CmdStart.Image = CType(resources.GetObject("CmdStart.Image"), System.Drawing.Image)
        Me.CmdStart.Location = New System.Drawing.Point(7, 157)
        Me.CmdStart.Name = "CmdStart"
        Me.CmdStart.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdStart.Size = New System.Drawing.Size(95, 25)
        Me.CmdStart.TabIndex = 180
        Me.CmdStart.Text = "START"
        Me.CmdStart.UseVisualStyleBackColor = False
        '
        'CmdStop
        '
        Me.CmdStop.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdStop.AutoEllipsis = True
        Me.CmdStop.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdStop.BackColor = System.Drawing.Color.Transparent
        Me.CmdStop.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdStop.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdStop.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdStop.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdStop.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdStop.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdStop.ForeColor = System.Drawing.Color.Blue
        Me.CmdStop.Image = CType(resources.GetObject("CmdStop.Image"), System.Drawing.Image)
        Me.CmdStop.Location = New System.Drawing.Point(7, 157)
        Me.CmdStop.Name = "CmdStop"
        Me.CmdStop.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdStop.Size = New System.Drawing.Size(95, 25)
        Me.CmdStop.TabIndex = 181
        Me.CmdStop.Text = "STOP"
        Me.CmdStop.UseVisualStyleBackColor = False
        Me.CmdStop.Visible = False
        '
        'Panel1
        '
        Me.Panel1.BackgroundImage = My.Resources.Resources._30
        Me.Panel1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Panel1.Controls.Add(Me.cmdRemove)
        Me.Panel1.Controls.Add(Me.CmdSendSMS)
        Me.Panel1.Controls.Add(Me.cmdError)
        Me.Panel1.Controls.Add(Me.cmdPend)
        Me.Panel1.Controls.Add(Me.lblcell)
        Me.Panel1.Controls.Add(Me.CmdStop)
        Me.Panel1.Controls.Add(Me.CmdStart)
        Me.Panel1.Controls.Add(Me.lblmsg)
        Me.Panel1.Controls.Add(Me.lblstatus)
        Me.Panel1.Location = New System.Drawing.Point(12, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(992, 208)
        Me.Panel1.TabIndex = 182
        '
        'cmdRemove
        '
        Me.cmdRemove.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdRemove.AutoEllipsis = True
        Me.cmdRemove.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdRemove.BackColor = System.Drawing.Color.Transparent
        Me.cmdRemove.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdRemove.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdRemove.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.cmdRemove.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.cmdRemove.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdRemove.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRemove.ForeColor = System.Drawing.Color.Blue
        Me.cmdRemove.Image = CType(resources.GetObject("cmdRemove.Image"), System.Drawing.Image)
        Me.cmdRemove.Location = New System.Drawing.Point(870, 157)
        Me.cmdRemove.Name = "cmdRemove"
        Me.cmdRemove.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdRemove.Size = New System.Drawing.Size(95, 25)
        Me.cmdRemove.TabIndex = 185
        Me.cmdRemove.Text = "CLEAR SMS"
        Me.cmdRemove.UseVisualStyleBackColor = False
        '
        'CmdSendSMS
        '
        Me.CmdSendSMS.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdSendSMS.AutoEllipsis = True
        Me.CmdSendSMS.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdSendSMS.BackColor = System.Drawing.Color.Transparent
        Me.CmdSendSMS.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdSendSMS.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdSendSMS.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdSendSMS.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdSendSMS.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdSendSMS.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdSendSMS.ForeColor = System.Drawing.Color.Blue
        Me.CmdSendSMS.Image = CType(resources.GetObject("CmdSendSMS.Image"), System.Drawing.Image)
        Me.CmdSendSMS.Location = New System.Drawing.Point(870, 126)
        Me.CmdSendSMS.Name = "CmdSendSMS"
        Me.CmdSendSMS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdSendSMS.Size = New System.Drawing.Size(95, 25)
        Me.CmdSendSMS.TabIndex = 184
        Me.CmdSendSMS.Text = "SEND SMS"
        Me.CmdSendSMS.UseVisualStyleBackColor = False
        '
        'cmdError
        '
        Me.cmdError.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdError.AutoEllipsis = True
        Me.cmdError.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdError.BackColor = System.Drawing.Color.Transparent
        Me.cmdError.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdError.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdError.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.cmdError.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.cmdError.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdError.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdError.ForeColor = System.Drawing.Color.Blue
        Me.cmdError.Image = CType(resources.GetObject("cmdError.Image"), System.Drawing.Image)
        Me.cmdError.Location = New System.Drawing.Point(769, 157)
        Me.cmdError.Name = "cmdError"
        Me.cmdError.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdError.Size = New System.Drawing.Size(95, 25)
        Me.cmdError.TabIndex = 183
        Me.cmdError.Text = "ERROR"
        Me.cmdError.UseVisualStyleBackColor = False
        '
        'cmdPend
        '
        Me.cmdPend.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdPend.AutoEllipsis = True
        Me.cmdPend.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdPend.BackColor = System.Drawing.Color.Transparent
        Me.cmdPend.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdPend.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdPend.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.cmdPend.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.cmdPend.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdPend.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPend.ForeColor = System.Drawing.Color.Blue
        Me.cmdPend.Image = CType(resources.GetObject("cmdPend.Image"), System.Drawing.Image)
        Me.cmdPend.Location = New System.Drawing.Point(769, 126)
        Me.cmdPend.Name = "cmdPend"
        Me.cmdPend.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdPend.Size = New System.Drawing.Size(95, 25)
        Me.cmdPend.TabIndex = 182
        Me.cmdPend.Text = "PENDING"
        Me.cmdPend.UseVisualStyleBackColor = False
        '
        'TXTEMAIL
        '
        Me.TXTEMAIL.Location = New System.Drawing.Point(471, 357)
        Me.TXTEMAIL.Name = "TXTEMAIL"
        Me.TXTEMAIL.Size = New System.Drawing.Size(75, 20)
        Me.TXTEMAIL.TabIndex = 183
        Me.TXTEMAIL.Visible = False
        '
        'Msf
        '
        Me.Msf.AllowEditing = False
        Me.Msf.BackColor = System.Drawing.Color.PowderBlue
        Me.Msf.ColumnInfo = "0,0,0,0,0,95,Columns:"
        Me.Msf.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.Msf.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Msf.Location = New System.Drawing.Point(12, 217)
        Me.Msf.Name = "Msf"
        Me.Msf.Rows.DefaultSize = 19
        Me.Msf.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Cell
        Me.Msf.Size = New System.Drawing.Size(992, 441)
        Me.Msf.StyleInfo = resources.GetString("Msf.StyleInfo")
        Me.Msf.TabIndex = 196
        Me.Msf.Visible = False
        '
        'LblHelp
        '
        Me.LblHelp.BackColor = System.Drawing.Color.Transparent
        Me.LblHelp.Font = New System.Drawing.Font("Times New Roman", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblHelp.ForeColor = System.Drawing.Color.Blue
        Me.LblHelp.Location = New System.Drawing.Point(12, 663)
        Me.LblHelp.Name = "LblHelp"
        Me.LblHelp.Size = New System.Drawing.Size(988, 23)
        Me.LblHelp.TabIndex = 211
        Me.LblHelp.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'FrmSMS
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources._30
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1016, 734)
        Me.Controls.Add(Me.LblHelp)
        Me.Controls.Add(Me.Msf)
        Me.Controls.Add(Me.TXTEMAIL)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.DataProduct)
        Me.DoubleBuffered = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FrmSMS"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "SMS"
        CType(Me.DataProduct, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        CType(Me.Msf, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents DataProduct As System.Windows.Forms.DataGridView
    Friend WithEvents lblcell As System.Windows.Forms.Label
    Friend WithEvents lblmsg As System.Windows.Forms.Label
    Friend WithEvents lblstatus As System.Windows.Forms.Label
    Friend WithEvents SkTimer As System.Windows.Forms.Timer
    Public WithEvents CmdStart As System.Windows.Forms.Button
    Public WithEvents CmdStop As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents TXTEMAIL As System.Windows.Forms.TextBox
    Public WithEvents cmdPend As System.Windows.Forms.Button
    Friend WithEvents Msf As C1.Win.C1FlexGrid.C1FlexGrid
    Public WithEvents cmdError As System.Windows.Forms.Button
    Friend WithEvents LblHelp As System.Windows.Forms.Label
    Public WithEvents cmdRemove As System.Windows.Forms.Button
    Public WithEvents CmdSendSMS As System.Windows.Forms.Button
End Class
