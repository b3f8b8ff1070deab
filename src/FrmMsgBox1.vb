''' <summary>
''' The shared yes/no question. The caller sets MsgMessage, MsgTitle, MsgShow "2" and MsgFocus
''' ("1" starts on YES, anything else on NO) and presets MsgReturn; YES sets it to "Yes", NO to "No".
''' </summary>
Public Class FrmMsgBox1
    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub FrmMsgBox1_VisibleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.VisibleChanged
        If Not Me.Visible Then Exit Sub
        Me.Text = MsgTitle
        LblMessage.Text = MsgMessage
        If MsgFocus = "1" Then Me.ActiveControl = CmdYes Else Me.ActiveControl = CmdNo
    End Sub

    Private Sub CmdYes_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdYes.Click
        MsgReturn = "Yes"
        Me.DialogResult = DialogResult.Yes
    End Sub

    Private Sub CmdNo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdNo.Click
        MsgReturn = "No"
        Me.DialogResult = DialogResult.No
    End Sub
End Class
