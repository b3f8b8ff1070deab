' Holds the form's public, event-bound buttons, text boxes and labels, and on every activation
' resets the window to 1024 by 768 with key preview turned on.
Partial Public Class FrmSalaryMasters
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' WithEvents lets handlers bind to these controls through Handles clauses.
    ''' </summary>
    Public WithEvents CmdExit As System.Windows.Forms.Button
    Public WithEvents CmdPerfomance As System.Windows.Forms.Button
    Public WithEvents CmdView As System.Windows.Forms.Button
    Public WithEvents CmdESIPF As System.Windows.Forms.Button
    Public WithEvents cmdSummary As System.Windows.Forms.Button
    Public WithEvents CmdAdd As System.Windows.Forms.Button
    Public WithEvents cmdPwdClear As System.Windows.Forms.Button
    Public WithEvents TxtDA As System.Windows.Forms.TextBox
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents TxtHRA As System.Windows.Forms.TextBox
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents TxtBasic As System.Windows.Forms.TextBox
    Public WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents TxtName As System.Windows.Forms.TextBox
    Public WithEvents Label9 As System.Windows.Forms.Label
    Public WithEvents Button1 As System.Windows.Forms.Button
    Public WithEvents cmdBank As System.Windows.Forms.Button
    Public WithEvents CmdSalarySlip As System.Windows.Forms.Button

    Private Sub FrmSalaryMasters_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Activated runs each time the form regains focus, so any size the user sets is undone
        ' when they return to it; KeyPreview makes the form receive key events before the focused
        ' control does.
        Me.Width = 1024 : Me.Height = 768 : Me.KeyPreview = True
    End Sub

End Class
