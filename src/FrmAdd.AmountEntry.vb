' Handles amount and date entry on the form. The amount box is highlighted on focus through
' BackColorSk, shows a help prompt, and moves focus to the remarks box on Enter. SkCheck
' normalises a control's text according to a pattern code and sets SkChk to show whether the value
' passed, so a caller must read SkChk straight after the call. On Enter, the date picker rejects
' dates later than the main form's server date; otherwise it passes the key on to the cash counter
' combo's handler.
Partial Public Class FrmAdd
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Result of SkCheck. It is reset to False on every call, so it reflects only the latest check,
    ''' and a pattern code outside 0 to 7 leaves it False.
    ''' </summary>
    Dim SkChk As Boolean
    Sub SkCheck(ByVal Str As Object, ByVal Pattern As Integer)
        SkChk = False
        If Pattern = 0 Then
            ' Pattern 0 rejects blank text: it warns the user and leaves SkChk False.
            If Trim(Str.Text) = "" Then MsgBox("Don't Allow Empty") : Exit Sub
            Str.text = UCase(Trim(Str.text))
            SkChk = True
        ElseIf Pattern = 1 Then
            ' Val returns 0 for non-numeric text too, so "abc" becomes "0.00" and passes only if
            ' the user answers Yes. The dialog's default button is No.
            If Val(Str.Text) = 0 Then
                Str.text = Format(Val(Str.text), "0.00")
                If MsgBox("                 Allow Zero", vbYesNo + vbDefaultButton2, "R.Anand") = vbYes Then SkChk = True
            Else
                Str.text = Format(Val(Str.text), "0.00")
                SkChk = True
            End If
        ElseIf Pattern = 2 Then
            If Val(Str.Text) = 0 Then
                Str.text = Format(Val(Str.text), "0.000")
                If MsgBox("                 Allow Zero", vbYesNo + vbDefaultButton2, "R.Anand") = vbYes Then SkChk = True
            Else
                Str.text = Format(Val(Str.text), "0.000")
                SkChk = True
            End If
        ElseIf Pattern = 3 Then
            ' Patterns 3, 5, 6 and 7 only reformat the text and always pass, so pattern 3 turns
            ' "12.6" into "13".
            Str.text = Format(Val(Str.text), "0")
            SkChk = True
        ElseIf Pattern = 4 Then
            Str.text = UCase(Trim(Str.text))
            SkChk = True
        ElseIf Pattern = 5 Then
            Str.text = Format(Val(Str.text), "0.0")
            SkChk = True
        ElseIf Pattern = 6 Then
            Str.text = Format(Val(Str.text), "0.00")
            SkChk = True
        ElseIf Pattern = 7 Then
            Str.text = Format(Val(Str.text), "0.000")
            SkChk = True
        End If
    End Sub

    Private Sub TxtAmount_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAmount.Enter
        BackColorSk(sender, 1)
        LblHelp.Text = "ENTER THE AMOUNT"
    End Sub

    Sub cls()
        TxtAmount.Text = ""
    End Sub

    Private Sub TxtAmount_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtAmount.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtRemarks.Focus()
        End If
    End Sub

    Private Sub TxtAmount_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAmount.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub DtpTranDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpTranDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' A future date stops the Enter chain here, and focus stays on the picker.
            If DtpTranDate.Value > MainForm.DtpServerDate.Value Then
                MsgBox("Not Accept Future Date ") : Exit Sub
            End If
            ' Reuses the combo's key handler with this Enter event to carry on the entry sequence.
            CboCashCounter_KeyDown(CboCashCounter, e)
        End If
    End Sub
End Class
