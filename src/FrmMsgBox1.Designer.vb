<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmMsgBox1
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
        Me.LblMessage = New System.Windows.Forms.Label With {.Name = "LblMessage", .BackColor = Color.Transparent, .ForeColor = Color.Blue, .Font = New Font("Microsoft Sans Serif", 9.75!, FontStyle.Bold), .TextAlign = ContentAlignment.MiddleCenter, .Location = New Point(12, 9), .Size = New Size(360, 50)}
        Me.CmdYes = New System.Windows.Forms.Button With {.Name = "CmdYes", .Text = "&YES", .FlatStyle = FlatStyle.Flat, .ForeColor = Color.Blue, .Location = New Point(100, 70), .Size = New Size(91, 24), .TabIndex = 0}
        Me.CmdNo = New System.Windows.Forms.Button With {.Name = "CmdNo", .Text = "&NO", .FlatStyle = FlatStyle.Flat, .ForeColor = Color.Blue, .Location = New Point(200, 70), .Size = New Size(91, 24), .TabIndex = 1}
        Me.CancelButton = Me.CmdNo
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources._30
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(384, 106)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.LblMessage, Me.CmdYes, Me.CmdNo})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmMsgBox1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    End Sub
    Friend WithEvents LblMessage As System.Windows.Forms.Label
    Friend WithEvents CmdYes As System.Windows.Forms.Button
    Friend WithEvents CmdNo As System.Windows.Forms.Button
End Class
