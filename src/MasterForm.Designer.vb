<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MasterForm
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
        Me.Label1 = New System.Windows.Forms.Label With {.Name = "Label1", .AutoSize = True, .BackColor = Color.Transparent, .ForeColor = Color.Blue, .Location = New Point(12, 15)}
        Me.TxtCode = New System.Windows.Forms.TextBox With {.Name = "TxtCode", .Location = New Point(110, 12), .Size = New Size(100, 22), .TabIndex = 0}
        Me.Label2 = New System.Windows.Forms.Label With {.Name = "Label2", .AutoSize = True, .BackColor = Color.Transparent, .ForeColor = Color.Blue, .Location = New Point(12, 43)}
        Me.TxtName = New System.Windows.Forms.TextBox With {.Name = "TxtName", .Location = New Point(110, 40), .Size = New Size(300, 22), .TabIndex = 1}
        Me.Label3 = New System.Windows.Forms.Label With {.Name = "Label3", .AutoSize = True, .BackColor = Color.Transparent, .ForeColor = Color.Blue, .Location = New Point(12, 71)}
        Me.TxtField2 = New System.Windows.Forms.TextBox With {.Name = "TxtField2", .Location = New Point(110, 68), .Size = New Size(300, 22), .TabIndex = 2}
        Me.Label4 = New System.Windows.Forms.Label With {.Name = "Label4", .AutoSize = True, .BackColor = Color.Transparent, .ForeColor = Color.Blue, .Location = New Point(12, 99)}
        Me.TxtField3 = New System.Windows.Forms.TextBox With {.Name = "TxtField3", .Location = New Point(110, 96), .Size = New Size(300, 22), .TabIndex = 3}
        Me.CmdAdd = New System.Windows.Forms.Button With {.Name = "CmdAdd", .Text = "&ADD", .FlatStyle = FlatStyle.Flat, .ForeColor = Color.Blue, .Location = New Point(430, 12), .Size = New Size(91, 24), .TabIndex = 10}
        Me.CmdSave = New System.Windows.Forms.Button With {.Name = "CmdSave", .Text = "&SAVE", .FlatStyle = FlatStyle.Flat, .ForeColor = Color.Blue, .Location = New Point(430, 40), .Size = New Size(91, 24), .TabIndex = 11}
        Me.CmdDelete = New System.Windows.Forms.Button With {.Name = "CmdDelete", .Text = "&DELETE", .FlatStyle = FlatStyle.Flat, .ForeColor = Color.Blue, .Location = New Point(430, 68), .Size = New Size(91, 24), .TabIndex = 12}
        Me.CmdExit = New System.Windows.Forms.Button With {.Name = "CmdExit", .Text = "E&XIT", .FlatStyle = FlatStyle.Flat, .ForeColor = Color.Blue, .Location = New Point(430, 96), .Size = New Size(91, 24), .TabIndex = 13}
        Me.DataProduct = New System.Windows.Forms.DataGridView With {.Name = "DataProduct", .ReadOnly = True, .AllowUserToAddRows = False, .AllowUserToDeleteRows = False, .SelectionMode = DataGridViewSelectionMode.FullRowSelect, .BackgroundColor = Color.FromArgb(243, 249, 255), .Location = New Point(12, 130), .Size = New Size(510, 300), .TabIndex = 20}
        Me.SkTimer = New System.Windows.Forms.Timer(Me.components) With {.Interval = 1000}
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources._30
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(535, 442)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label1, Me.TxtCode, Me.Label2, Me.TxtName, Me.Label3, Me.TxtField2, Me.Label4, Me.TxtField3, Me.CmdAdd, Me.CmdSave, Me.CmdDelete, Me.CmdExit, Me.DataProduct})
        Me.DoubleBuffered = True
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TxtCode As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TxtName As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TxtField2 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TxtField3 As System.Windows.Forms.TextBox
    Friend WithEvents CmdAdd As System.Windows.Forms.Button
    Friend WithEvents CmdSave As System.Windows.Forms.Button
    Friend WithEvents CmdDelete As System.Windows.Forms.Button
    Friend WithEvents CmdExit As System.Windows.Forms.Button
    Friend WithEvents DataProduct As System.Windows.Forms.DataGridView
    Friend WithEvents SkTimer As System.Windows.Forms.Timer
End Class
