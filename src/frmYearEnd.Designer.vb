<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmYearEnd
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
        Me.LblYear = New System.Windows.Forms.Label With {.Name = "LblYear", .BackColor = Color.Transparent, .ForeColor = Color.Blue, .Font = New Font("Courier New", 9.75!, FontStyle.Bold), .Location = New Point(12, 12), .Size = New Size(460, 50)}
        Me.CmdYearEnd = New System.Windows.Forms.Button With {.Name = "CmdYearEnd", .Text = "&YEAR END", .FlatStyle = FlatStyle.Flat, .ForeColor = Color.Blue, .Location = New Point(280, 70), .Size = New Size(91, 24), .TabIndex = 0}
        Me.CmdExit = New System.Windows.Forms.Button With {.Name = "CmdExit", .Text = "E&XIT", .FlatStyle = FlatStyle.Flat, .ForeColor = Color.Blue, .Location = New Point(380, 70), .Size = New Size(91, 24), .TabIndex = 1}
        Me.SkTimer = New System.Windows.Forms.Timer(Me.components) With {.Interval = 1000}
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources._30
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(484, 106)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.LblYear, Me.CmdYearEnd, Me.CmdExit})
        Me.DoubleBuffered = True
        Me.Name = "frmYearEnd"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "YEAR END"
    End Sub
    Friend WithEvents LblYear As System.Windows.Forms.Label
    Friend WithEvents CmdYearEnd As System.Windows.Forms.Button
    Friend WithEvents CmdExit As System.Windows.Forms.Button
    Friend WithEvents SkTimer As System.Windows.Forms.Timer
End Class
