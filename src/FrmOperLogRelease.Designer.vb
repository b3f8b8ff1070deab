<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmOperLogRelease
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmOperLogRelease))
        Me.CmdExit = New System.Windows.Forms.Button()
        Me.lblUserCode = New System.Windows.Forms.Label()
        Me.cmdOperLogRelease = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.PanelSavMast = New System.Windows.Forms.GroupBox()
        Me.lblUserName = New System.Windows.Forms.Label()
        Me.CboOperator = New System.Windows.Forms.ComboBox()
        Me.TxtOper_Pass = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.PanelSavMast.SuspendLayout()
        Me.SuspendLayout()
        '
        'CmdExit
        '
        Me.CmdExit.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdExit.AutoEllipsis = True
        Me.CmdExit.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdExit.BackColor = System.Drawing.Color.Transparent
        Me.CmdExit.BackgroundImage = CType(resources.GetObject("CmdExit.BackgroundImage"), System.Drawing.Image)
        Me.CmdExit.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdExit.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdExit.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdExit.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdExit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdExit.ForeColor = System.Drawing.Color.Blue
        Me.CmdExit.Image = CType(resources.GetObject("CmdExit.Image"), System.Drawing.Image)
        Me.CmdExit.Location = New System.Drawing.Point(346, 69)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdExit.Size = New System.Drawing.Size(95, 24)
        Me.CmdExit.TabIndex = 165
        Me.CmdExit.Text = "E&XIT"
        Me.CmdExit.UseVisualStyleBackColor = False
        '
        'lblUserCode
        '
        Me.lblUserCode.BackColor = System.Drawing.Color.Transparent
        Me.lblUserCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUserCode.ForeColor = System.Drawing.Color.Blue
        Me.lblUserCode.Location = New System.Drawing.Point(353, 107)
        Me.lblUserCode.Name = "lblUserCode"
        Me.lblUserCode.Size = New System.Drawing.Size(80, 21)
        Me.lblUserCode.TabIndex = 161
        Me.lblUserCode.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdOperLogRelease
        '
        Me.cmdOperLogRelease.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdOperLogRelease.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.cmdOperLogRelease.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdOperLogRelease.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOperLogRelease.ForeColor = System.Drawing.Color.Blue
        Me.cmdOperLogRelease.Image = CType(resources.GetObject("cmdOperLogRelease.Image"), System.Drawing.Image)
        Me.cmdOperLogRelease.Location = New System.Drawing.Point(245, 70)
        Me.cmdOperLogRelease.Name = "cmdOperLogRelease"
        Me.cmdOperLogRelease.Size = New System.Drawing.Size(95, 24)
        Me.cmdOperLogRelease.TabIndex = 164
        Me.cmdOperLogRelease.Text = "LOG_RELEASE"
        Me.cmdOperLogRelease.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(2, 74)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(70, 13)
        Me.Label1.TabIndex = 40
        Me.Label1.Text = "PASSWORD"
        '
        'PanelSavMast
        '
        Me.PanelSavMast.BackColor = System.Drawing.Color.Transparent
        Me.PanelSavMast.Controls.Add(Me.CmdExit)
        Me.PanelSavMast.Controls.Add(Me.lblUserCode)
        Me.PanelSavMast.Controls.Add(Me.cmdOperLogRelease)
        Me.PanelSavMast.Controls.Add(Me.Label1)
        Me.PanelSavMast.Controls.Add(Me.lblUserName)
        Me.PanelSavMast.Controls.Add(Me.CboOperator)
        Me.PanelSavMast.Controls.Add(Me.TxtOper_Pass)
        Me.PanelSavMast.Controls.Add(Me.Label5)
        Me.PanelSavMast.Location = New System.Drawing.Point(4, 8)
        Me.PanelSavMast.Name = "PanelSavMast"
        Me.PanelSavMast.Size = New System.Drawing.Size(445, 141)
        Me.PanelSavMast.TabIndex = 162
        Me.PanelSavMast.TabStop = False
        '
        'lblUserName
        '
        Me.lblUserName.BackColor = System.Drawing.Color.Transparent
        Me.lblUserName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUserName.ForeColor = System.Drawing.Color.Blue
        Me.lblUserName.Location = New System.Drawing.Point(63, 107)
        Me.lblUserName.Name = "lblUserName"
        Me.lblUserName.Size = New System.Drawing.Size(287, 21)
        Me.lblUserName.TabIndex = 160
        Me.lblUserName.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CboOperator
        '
        Me.CboOperator.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboOperator.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboOperator.FormattingEnabled = True
        Me.CboOperator.Location = New System.Drawing.Point(75, 29)
        Me.CboOperator.Name = "CboOperator"
        Me.CboOperator.Size = New System.Drawing.Size(366, 24)
        Me.CboOperator.TabIndex = 12
        '
        'TxtOper_Pass
        '
        Me.TxtOper_Pass.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtOper_Pass.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtOper_Pass.Location = New System.Drawing.Point(75, 70)
        Me.TxtOper_Pass.Name = "TxtOper_Pass"
        Me.TxtOper_Pass.PasswordChar = Global.Microsoft.VisualBasic.ChrW(43)
        Me.TxtOper_Pass.Size = New System.Drawing.Size(164, 22)
        Me.TxtOper_Pass.TabIndex = 159
        Me.TxtOper_Pass.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(2, 32)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(67, 13)
        Me.Label5.TabIndex = 157
        Me.Label5.Text = "OPERATOR"
        '
        'FrmOperLogRelease
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources._30
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(452, 161)
        Me.Controls.Add(Me.PanelSavMast)
        Me.DoubleBuffered = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FrmOperLogRelease"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "OPERATOR LOG RELEASE"
        Me.PanelSavMast.ResumeLayout(False)
        Me.PanelSavMast.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents CmdExit As System.Windows.Forms.Button
    Friend WithEvents lblUserCode As System.Windows.Forms.Label
    Friend WithEvents cmdOperLogRelease As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents PanelSavMast As System.Windows.Forms.GroupBox
    Friend WithEvents lblUserName As System.Windows.Forms.Label
    Friend WithEvents CboOperator As System.Windows.Forms.ComboBox
    Friend WithEvents TxtOper_Pass As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
End Class
