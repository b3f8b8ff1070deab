<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmSecurity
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Label1 = New System.Windows.Forms.Label With {.Name = "Label1", .Text = "OPERATOR", .AutoSize = True, .BackColor = Color.Transparent, .ForeColor = Color.Blue, .Location = New Point(12, 15)}
        Me.CboOperator = New System.Windows.Forms.ComboBox With {.Name = "CboOperator", .DropDownStyle = ComboBoxStyle.DropDownList, .Location = New Point(90, 12), .Size = New Size(300, 22), .TabIndex = 0}
        Me.CmdView = New System.Windows.Forms.Button With {.Name = "CmdView", .Text = "&VIEW", .FlatStyle = FlatStyle.Flat, .ForeColor = Color.Blue, .Location = New Point(400, 11), .Size = New Size(91, 24), .TabIndex = 1}
        Me.CmdSave = New System.Windows.Forms.Button With {.Name = "CmdSave", .Text = "&SAVE", .FlatStyle = FlatStyle.Flat, .ForeColor = Color.Blue, .Location = New Point(497, 11), .Size = New Size(91, 24), .TabIndex = 2}
        Me.CmdExit = New System.Windows.Forms.Button With {.Name = "CmdExit", .Text = "E&XIT", .FlatStyle = FlatStyle.Flat, .ForeColor = Color.Blue, .Location = New Point(594, 11), .Size = New Size(91, 24), .TabIndex = 3}
        Me.DataProduct = New System.Windows.Forms.DataGridView With {.Name = "DataProduct", .AllowUserToAddRows = False, .AllowUserToDeleteRows = False, .BackgroundColor = Color.FromArgb(243, 249, 255), .Location = New Point(12, 45), .Size = New Size(760, 500), .TabIndex = 4}
        Me.SkTimer = New System.Windows.Forms.Timer(Me.components) With {.Interval = 1000}
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources._30
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(784, 557)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label1, Me.CboOperator, Me.CmdView, Me.CmdSave, Me.CmdExit, Me.DataProduct})
        Me.DoubleBuffered = True
        Me.Name = "FrmSecurity"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "SECURITY MASTER"
    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CboOperator As System.Windows.Forms.ComboBox
    Friend WithEvents CmdView As System.Windows.Forms.Button
    Friend WithEvents CmdSave As System.Windows.Forms.Button
    Friend WithEvents CmdExit As System.Windows.Forms.Button
    Friend WithEvents DataProduct As System.Windows.Forms.DataGridView
    Friend WithEvents SkTimer As System.Windows.Forms.Timer
End Class
