<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmGeneralSms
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
        Me.Label1 = New System.Windows.Forms.Label With {.Name = "Label1", .Text = "MESSAGE", .AutoSize = True, .BackColor = Color.Transparent, .ForeColor = Color.Blue, .Location = New Point(12, 15)}
        Me.TxtMessage = New System.Windows.Forms.TextBox With {.Name = "TxtMessage", .Multiline = True, .MaxLength = 160, .Location = New Point(90, 12), .Size = New Size(480, 60), .TabIndex = 0}
        Me.Label2 = New System.Windows.Forms.Label With {.Name = "Label2", .Text = "NAME", .AutoSize = True, .BackColor = Color.Transparent, .ForeColor = Color.Blue, .Location = New Point(12, 85)}
        Me.TxtName = New System.Windows.Forms.TextBox With {.Name = "TxtName", .Location = New Point(90, 82), .Size = New Size(200, 22), .TabIndex = 1}
        Me.CmdView = New System.Windows.Forms.Button With {.Name = "CmdView", .Text = "&VIEW", .FlatStyle = FlatStyle.Flat, .ForeColor = Color.Blue, .Location = New Point(296, 81), .Size = New Size(91, 24), .TabIndex = 2}
        Me.ChkAll = New System.Windows.Forms.CheckBox With {.Name = "ChkAll", .Text = "ALL", .BackColor = Color.Transparent, .ForeColor = Color.Blue, .Location = New Point(393, 83), .Size = New Size(60, 20), .TabIndex = 3}
        Me.CmdSend = New System.Windows.Forms.Button With {.Name = "CmdSend", .Text = "&SEND", .FlatStyle = FlatStyle.Flat, .ForeColor = Color.Blue, .Location = New Point(580, 12), .Size = New Size(91, 24), .TabIndex = 4}
        Me.CmdExit = New System.Windows.Forms.Button With {.Name = "CmdExit", .Text = "E&XIT", .FlatStyle = FlatStyle.Flat, .ForeColor = Color.Blue, .Location = New Point(580, 42), .Size = New Size(91, 24), .TabIndex = 5}
        Me.DataProduct = New System.Windows.Forms.DataGridView With {.Name = "DataProduct", .AllowUserToAddRows = False, .AllowUserToDeleteRows = False, .BackgroundColor = Color.FromArgb(243, 249, 255), .Location = New Point(12, 115), .Size = New Size(660, 400), .TabIndex = 6}
        Me.SkTimer = New System.Windows.Forms.Timer(Me.components) With {.Interval = 1000}
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources._30
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(684, 527)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label1, Me.TxtMessage, Me.Label2, Me.TxtName, Me.CmdView, Me.ChkAll, Me.CmdSend, Me.CmdExit, Me.DataProduct})
        Me.DoubleBuffered = True
        Me.Name = "FrmGeneralSms"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "GENERAL SMS"
    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TxtMessage As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TxtName As System.Windows.Forms.TextBox
    Friend WithEvents CmdView As System.Windows.Forms.Button
    Friend WithEvents ChkAll As System.Windows.Forms.CheckBox
    Friend WithEvents CmdSend As System.Windows.Forms.Button
    Friend WithEvents CmdExit As System.Windows.Forms.Button
    Friend WithEvents DataProduct As System.Windows.Forms.DataGridView
    Friend WithEvents SkTimer As System.Windows.Forms.Timer
End Class
