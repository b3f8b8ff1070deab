<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmHelp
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmHelp))
        Me.CboHelp = New System.Windows.Forms.ComboBox()
        Me.PanelSavMast = New System.Windows.Forms.GroupBox()
        Me.cmdOperLogRelease = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox()
        Me.PanelSavMast.SuspendLayout()
        Me.SuspendLayout()
        '
        'CboHelp
        '
        Me.CboHelp.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboHelp.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboHelp.FormattingEnabled = True
        Me.CboHelp.Location = New System.Drawing.Point(75, 29)
        Me.CboHelp.Name = "CboHelp"
        Me.CboHelp.Size = New System.Drawing.Size(366, 24)
        Me.CboHelp.TabIndex = 12
        Me.CboHelp.Visible = False
        '
        'PanelSavMast
        '
        Me.PanelSavMast.BackColor = System.Drawing.Color.Transparent
        Me.PanelSavMast.Controls.Add(Me.cmdOperLogRelease)
        Me.PanelSavMast.Controls.Add(Me.CboHelp)
        Me.PanelSavMast.Controls.Add(Me.Label5)
        Me.PanelSavMast.Location = New System.Drawing.Point(12, 12)
        Me.PanelSavMast.Name = "PanelSavMast"
        Me.PanelSavMast.Size = New System.Drawing.Size(984, 65)
        Me.PanelSavMast.TabIndex = 163
        Me.PanelSavMast.TabStop = False
        '
        'cmdOperLogRelease
        '
        Me.cmdOperLogRelease.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdOperLogRelease.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.cmdOperLogRelease.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdOperLogRelease.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOperLogRelease.ForeColor = System.Drawing.Color.Blue
        Me.cmdOperLogRelease.Image = CType(resources.GetObject("cmdOperLogRelease.Image"), System.Drawing.Image)
        Me.cmdOperLogRelease.Location = New System.Drawing.Point(447, 76)
        Me.cmdOperLogRelease.Name = "cmdOperLogRelease"
        Me.cmdOperLogRelease.Size = New System.Drawing.Size(95, 24)
        Me.cmdOperLogRelease.TabIndex = 164
        Me.cmdOperLogRelease.Text = "HELP"
        Me.cmdOperLogRelease.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(2, 32)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(51, 13)
        Me.Label5.TabIndex = 157
        Me.Label5.Text = "SEARCH"
        Me.Label5.Visible = False
        '
        'RichTextBox1
        '
        Me.RichTextBox1.Location = New System.Drawing.Point(17, 83)
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.Size = New System.Drawing.Size(979, 487)
        Me.RichTextBox1.TabIndex = 164
        Me.RichTextBox1.Text = ""
        '
        'FrmHelp
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = Global.ALLABEX.My.Resources.Resources._30
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1008, 730)
        Me.Controls.Add(Me.RichTextBox1)
        Me.Controls.Add(Me.PanelSavMast)
        Me.DoubleBuffered = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FrmHelp"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "HELP"
        Me.PanelSavMast.ResumeLayout(False)
        Me.PanelSavMast.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents CboHelp As System.Windows.Forms.ComboBox
    Friend WithEvents PanelSavMast As System.Windows.Forms.GroupBox
    Friend WithEvents cmdOperLogRelease As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents RichTextBox1 As System.Windows.Forms.RichTextBox
End Class
