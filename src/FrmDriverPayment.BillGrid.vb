' Keeps the bill grid's amount column (column 6) and its totals in step with keystrokes: Enter
' fills column 6 from column 5 and re-sums into TxtAmount, while R blanks column 6 and re-sums
' into RecTotal.
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid

Partial Public Class FrmDriverPayment
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sum of column 6, written only by calc1.
    ''' </summary>
    Dim RecTotal As Double

#Region "Grid"
#Region "Button Caption"

#End Region

    Private Sub Msf_EnterCell(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.EnterCell
        With Msf
            ' Any cell move refreshes the displayed total.
            calc2()
        End With
    End Sub
    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        With Msf
            If e.KeyCode = Keys.Enter Then
                ' A column 5 value of 12.5 becomes "12.50".
                .Item(.Row, 6) = Format(Val(.Item(.Row, 5) * 1), "0.00")
                calc2()
            ElseIf e.KeyCode = Keys.R Then
                e.Handled = True
                ' Starts at 1, so the header row 0 is never cleared.
                For i = 1 To .Rows.Count - 1
                    .Item(i, 6) = ""
                Next
                calc1()
            ElseIf e.KeyCode = Keys.Add Then
            ElseIf e.KeyCode = Keys.Escape Then
                If C1FlexGrid2.Visible = True Then C1FlexGrid2.Visible = False
            ElseIf e.KeyCode = Keys.Multiply Then
                CboColl.Focus()
            ElseIf e.KeyCode = Keys.S Then
                C1FlexGrid2.Visible = True
            ElseIf e.KeyCode = Keys.P Then
                OutPrint()
            End If
        End With
    End Sub

    Private Sub calc2()
        TxtAmount.Text = 0
        With Msf
            For Row As Integer = 1 To .Rows.Count - 1
                ' Val turns blank cells into 0, so rows 10.00, 2.50 and blank show "12.5".
                TxtAmount.Text = Val(TxtAmount.Text) + Val(.Item(Row, 6))
            Next
        End With
    End Sub

    Private Sub calc1()
        ' Reset first so repeated R presses don't accumulate.
        RecTotal = 0
        With Msf
            For Row As Integer = 1 To .Rows.Count - 1
                RecTotal = RecTotal + Val(.Item(Row, 6))
            Next
        End With
    End Sub

#End Region


End Class
