<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmTamil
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
        Me.LblMessage = New System.Windows.Forms.Label With {.Name = "LblMessage", .BackColor = Color.Transparent, .ForeColor = Color.Blue, .Font = New Font("Microsoft Sans Serif", 9.75!, FontStyle.Bold), .TextAlign = ContentAlignment.MiddleCenter, .Location = New Point(12, 9), .Size = New Size(360, 30)}
        Me.TxtTamilColourName = New System.Windows.Forms.TextBox With {.Name = "TxtTamilColourName", .Font = New Font("Latha", 12.0!), .Location = New Point(12, 45), .Size = New Size(360, 28), .TabIndex = 0}
        Me.CmdOk = New System.Windows.Forms.Button With {.Name = "CmdOk", .Text = "&OK", .FlatStyle = FlatStyle.Flat, .ForeColor = Color.Blue, .Location = New Point(146, 85), .Size = New Size(91, 24), .TabIndex = 1}
        Me.AcceptButton = Me.CmdOk
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources._30
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(384, 121)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.LblMessage, Me.TxtTamilColourName, Me.CmdOk})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmTamil"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    End Sub
    Friend WithEvents LblMessage As System.Windows.Forms.Label
    Friend WithEvents TxtTamilColourName As System.Windows.Forms.TextBox
    Friend WithEvents CmdOk As System.Windows.Forms.Button
End Class
