' Find dialog whose combo box returns its text through conset.FindResult when Enter or Escape
' closes the form. A timer started at load ends the program once MainForm's from-date exceeds its
' to-date.
Imports System.Data.SqlClient
Public Class FrmFind
    Private Sub CboFind_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboFind.Enter
        ' Sending F4 opens the combo's drop-down list as soon as it gets focus.
        SendKeys.Send("{f4}")
    End Sub

    Public Sub CboFind_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles CboFind.KeyDown
        If e.KeyCode = Keys.Escape Then
            ' Escape stores an empty result instead of the typed text.
            conset.FindResult = ""
            Me.Close()
        ElseIf e.KeyCode = Keys.Enter Then
            conset.FindResult = CboFind.Text
            Me.Close()
        End If
    End Sub
    Private Sub SkTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then
            ' Stopped before the modal message box so later ticks cannot repeat it; End then
            ' terminates the application.
            SkTimer.Enabled = False
            MsgBox("License Expired")
            End
        End If
    End Sub

    Private Sub FrmFind_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SkTimer.Enabled = True
    End Sub
End Class
