''' <summary>
''' The Tamil name prompt. The caller puts the current name in TxtTamilColourName and MsgMessage,
''' MsgTitle before ShowDialog; MsgReturn holds the name as the dialog closes.
''' </summary>
Public Class FrmTamil
    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub FrmTamil_VisibleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.VisibleChanged
        If Not Me.Visible Then Exit Sub
        Me.Text = MsgTitle
        LblMessage.Text = MsgMessage
        Me.ActiveControl = TxtTamilColourName
    End Sub

    Private Sub FrmTamil_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        MsgReturn = Trim(TxtTamilColourName.Text)
    End Sub

    Private Sub CmdOk_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdOk.Click
        Me.DialogResult = DialogResult.OK
    End Sub
End Class
