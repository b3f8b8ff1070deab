''' <summary>
''' The shared prompt. The caller sets MsgMessage, MsgTitle and MsgShow (and may set TxtInput or
''' DtpFrDate) before ShowDialog and reads MsgReturn after it: MsgShow "1" only shows the message,
''' "3" asks for a text or password (MsgReturn gets the text), "4" and "5" ask for a date
''' (MsgReturn gets it as dd/MMM/yyyy). Closing without OK leaves MsgReturn as the caller set it.
''' </summary>
Public Class FrmMsgBox
    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub FrmMsgBox_VisibleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.VisibleChanged
        If Not Me.Visible Then Exit Sub
        Me.Text = MsgTitle
        LblMessage.Text = MsgMessage
        TxtInput.Visible = (MsgShow = "3")
        DtpFrDate.Visible = (MsgShow = "4" Or MsgShow = "5")
        If TxtInput.Visible Then
            Me.ActiveControl = TxtInput
        ElseIf DtpFrDate.Visible Then
            Me.ActiveControl = DtpFrDate
        Else
            Me.ActiveControl = CmdOk
        End If
    End Sub

    Private Sub CmdOk_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdOk.Click
        If MsgShow = "3" Then
            MsgReturn = TxtInput.Text
        ElseIf MsgShow = "4" Or MsgShow = "5" Then
            MsgReturn = Format(DtpFrDate.Value, "dd/MMM/yyyy")
        End If
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub CmdCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub
End Class
