' Manages amount entry on the driver payment form: validating and formatting text fields,
' highlighting the focused field, keeping a running total of the entry list, and moving focus
' between fields. Pressing Enter in TxtAmount rebuilds LstAdd's columns, recomputes TxtTotal with
' calc, checks the total plus the new amount against TxtTotBal, then moves focus according to the
' collection type. Deleting a list row renumbers the rows and calls calc again. SkCheck records
' its outcome in the shared SkChk flag for callers to read after the call.
Partial Public Class FrmDriverPayment
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Result of the last SkCheck call; True only when the field passed its pattern's check or a
    ''' zero was confirmed.
    ''' </summary>
    Dim SkChk As Boolean
    Public Sub SkCheck(ByVal Str As Object, ByVal Pattern As Integer)

        ' Reset first so any Pattern value outside 0 to 7 leaves the check failed.
        SkChk = False
        If Pattern = 0 Then 'Empty
            If Trim(Str.Text) = "" Then
                MsgBox("Don't Allow Empty")
            Else
                Str.text = UCase(Trim(Str.text))
                SkChk = True
            End If
        ElseIf Pattern = 1 Then 'Amt
            ' Val reads non-numeric text as 0, so text such as "abc" also reaches the zero
            ' confirmation, after being shown as "0.00".
            If Val(Str.Text) = 0 Then
                Str.text = Format(Val(Str.text), "0.00")
                ' vbDefaultButton2 makes No the default, so pressing Enter on the prompt rejects
                ' the zero.
                If MsgBox("                 Allow Zero", vbYesNo + vbDefaultButton2, "Payroll") = vbYes Then
                    SkChk = True
                End If
            Else
                Str.text = Format(Val(Str.text), "0.00")
                SkChk = True
            End If

        ElseIf Pattern = 2 Then 'Qty
            If Val(Str.Text) = 0 Then
                Str.text = Format(Val(Str.text), "0.000")
                If MsgBox("                 Allow Zero", vbYesNo + vbDefaultButton2, "Payroll") = vbYes Then
                    SkChk = True
                End If
            Else
                Str.text = Format(Val(Str.text), "0.000")
                SkChk = True
            End If

        ElseIf Pattern = 3 Then 'Integer
            ' Format rounds rather than truncates, so "7.6" becomes "8".
            Str.text = Format(Val(Str.text), "0")
            SkChk = True

        ElseIf Pattern = 4 Then 'Char
            Str.text = UCase(Trim(Str.text))
            SkChk = True
        ElseIf Pattern = 5 Then  'Rate
            Str.text = Format(Val(Str.text), "0.0")
            SkChk = True

        ElseIf Pattern = 6 Then  'Rate
            Str.text = Format(Val(Str.text), "0.00")
            SkChk = True

        ElseIf Pattern = 7 Then
            Str.text = Format(Val(Str.text), "0.000")
            SkChk = True
        End If

    End Sub
    Private Sub TxtAmount_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAmount.Enter
        BackColorSk(sender, 1)
    End Sub
    Sub cls()
        TxtAmount.Text = ""
        TxtChqNo.Text = ""

    End Sub
    Private Sub TxtAmount_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtAmount.KeyDown
        With LstAdd
            If e.KeyCode = Keys.Enter Then

                .Clear()
                ' Columns are added in a fixed order because calc reads the amount from
                ' SubItems(2), the "Amount" column.
                .Columns.Add("Nos", 35, HorizontalAlignment.Right)
                .Columns.Add("PartyCode", 0, HorizontalAlignment.Right)
                .Columns.Add("Amount", 105, HorizontalAlignment.Right)
                .Columns.Add("Flag", 0, HorizontalAlignment.Right)
                .Columns.Add("R/I", 0, HorizontalAlignment.Right)
                .Columns.Add("Name", 100, HorizontalAlignment.Left)
                .Columns.Add("Remarks", 300, HorizontalAlignment.Left)
                .Columns.Add("ChqNo", 100, HorizontalAlignment.Left)
                .Columns.Add("ChqDate", 100, HorizontalAlignment.Left)
                calc()

                ' For example, total 500 and amount 200 against a balance of 600 gives 100, which
                ' is greater than 0, so the message shows 600 and focus is not moved.
                If Val(Val(Me.TxtTotal.Text) + Val(Me.TxtAmount.Text)) - Val(Me.TxtTotBal.Text) > 0 Then
                    MsgBox("Amount Not Exceed " & Val(Me.TxtTotBal.Text) * 1)
                    Exit Sub
                End If

                ' Cash and petty cash payments skip the cheque number field.
                If Trim(CboColl.Text) = "CASH" Or Trim(CboColl.Text) = "PETTYCASH" Then
                    TxtRemarks.Focus()
                Else
                    TxtChqNo.Focus()
                End If
                ' This runs after the focus change above, so a zero amount sends focus to Msf
                ' instead.
                If Val(Me.TxtAmount.Text) = 0 Then
                    Me.Msf.Focus()
                End If
            Else
                e.Handled = True
            End If
        End With
    End Sub

    Private Sub TxtAmount_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtAmount.KeyPress
        e.Handled = True
    End Sub

    Private Sub TxtAmount_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAmount.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtBalamount_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtBalamount_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        BackColorSk(sender, 0)
    End Sub

    Private Sub DtpTranDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpTranDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Dates later than the server date held on MainForm are rejected.
            If DtpTranDate.Value > MainForm.DtpServerDate.Value Then
                MsgBox("Not Accept Future Date ")
                DtpTranDate.Focus()
            Else
                Me.CboCashCounter.Focus()
            End If

        End If

    End Sub
    Private Sub LstAdd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstAdd.KeyDown
        With Me.LstAdd
            If e.KeyCode = Keys.Delete And .Items.Count > 0 Then
                .SelectedItems(0).Remove()
                ' Renumbers the first column from 1 so row numbers stay sequential after a
                ' deletion.
                For I As Integer = 1 To .Items.Count
                    .Items.Item(I - 1).Text = I
                Next
                calc()
            End If
        End With
    End Sub
    Private Sub calc()
        Me.TxtTotal.Text = ""
        With Me.LstAdd
            For I As Integer = 0 To .Items.Count - 1
                ' Accumulates through the textbox text, for example 100 and 25.5 give 125.5.
                Me.TxtTotal.Text = Val(Me.TxtTotal.Text) + Val(.Items.Item(I).SubItems(2).Text)
            Next
        End With

        ' A zero total is blanked instead of shown, otherwise it is formatted to two decimals, for
        ' example "125.50".
        If Val(Me.TxtTotal.Text) = 0 Then
            Me.TxtTotal.Text = ""
        Else
            Me.TxtTotal.Text = Format(Val(Me.TxtTotal.Text), "0.00")
        End If
    End Sub
End Class
