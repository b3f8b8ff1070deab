' Validates and reformats entry fields, and drives Enter-key movement through the fine entry form.
' SkCheck reformats a control's Text according to a numeric pattern code and leaves its verdict in
' the shared SkChk flag, which callers read after the call. The amount box changes highlight on
' focus and blocks a zero amount on Enter before focus moves to remarks. On the date picker, Enter
' rejects a date later than the main form's server date and otherwise hands the key on to the cash
' counter handler.
Partial Public Class FrmFine
    Inherits System.Windows.Forms.Form

    Dim SkChk As Boolean

    Sub SkCheck(ByVal Str As Object, ByVal Pattern As Integer)
        ' Reset first, so an unknown Pattern value or a declined zero leaves the check failed.
        SkChk = False
        If Pattern = 0 Then
            If Trim(Str.Text) = "" Then
                MsgBox("Don't Allow Empty")
            Else
                Str.text = UCase(Trim(Str.text))
                SkChk = True
            End If
        ElseIf Pattern = 1 Then
            ' Val reads only leading digits, so "abc" counts as zero and "12.5x" becomes 12.50; a
            ' zero passes only on Yes, and No is the default button.
            If Val(Str.Text) = 0 Then
                Str.text = Format(Val(Str.text), "0.00")
                If MsgBox("                 Allow Zero", vbDefaultButton2 + vbYesNo, "T.Rajan") = vbYes Then
                    SkChk = True
                End If
            Else
                Str.text = Format(Val(Str.text), "0.00")
                SkChk = True
            End If
        ElseIf Pattern = 2 Then
            If Val(Str.Text) = 0 Then
                Str.text = Format(Val(Str.text), "0.000")
                If MsgBox("                 Allow Zero", vbDefaultButton2 + vbYesNo, "T.Rajan") = vbYes Then
                    SkChk = True
                End If
            Else
                Str.text = Format(Val(Str.text), "0.000")
                SkChk = True
            End If
        ElseIf Pattern = 3 Then
            'Numeric Check
            Str.text = Format(Val(Str.text), "0")
            ' Patterns 3 to 7 always pass; pattern 3 rounds, so 2.6 becomes 3.
            SkChk = True
        ElseIf Pattern = 4 Then
            'Upper Case Check
            Str.text = UCase(Trim(Str.text))
            SkChk = True
            '......... To Check The 0.0
        ElseIf Pattern = 5 Then
            Str.text = Format(Val(Str.text), "0.0")
            SkChk = True
            '......... To Check The 0.00
        ElseIf Pattern = 6 Then
            Str.text = Format(Val(Str.text), "0.00")
            SkChk = True

            '......... To Check The 0.000
        ElseIf Pattern = 7 Then
            Str.text = Format(Val(Str.text), "0.000")
            SkChk = True

        End If
    End Sub

    Private Sub TxtAmount_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAmount.Enter
        Call BackColorSk(sender, 1)
        LblHelp.Text = "ENTER THE AMOUNT"
    End Sub
    Sub cls()
        TxtAmount.Text = ""
    End Sub

    Private Sub TxtAmount_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtAmount.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                ' Val also makes non-numeric text count as zero here, keeping focus in the amount
                ' box.
                If Val(TxtAmount.Text) = 0 Then
                    MsgBox("Invalid Amount")
                    Exit Sub
                End If
                TxtRemarks.Focus()
        End Select
    End Sub

    Private Sub TxtAmount_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAmount.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub DtpTranDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpTranDate.KeyDown

        Select Case e.KeyCode
            Case Keys.Enter

                If DtpTranDate.Value > MainForm.DtpServerDate.Value Then
                    MsgBox("Not Accept Future Date ")
                    Exit Sub
                End If
                ' Reuses the same key event so Enter carries on as if pressed in the cash counter
                ' box.
                Call CboCashCounter_KeyDown(CboCashCounter, e)
        End Select

    End Sub
End Class
