' Keyboard and focus handlers for the attendance form's filter controls. Entering a field calls
' BackColorSk with 1 and leaving it calls BackColorSk with 0. Pressing Enter moves from CboEqual
' to TxtBetweenDates, and Enter there runs the view command. Escape hides the result grid.
Imports System.Data.DataTable
Imports System.Data.SqlClient

Partial Public Class FrmAttendanceTran
    Inherits System.Windows.Forms.Form

    Private Sub TxtRemarksOn_Leave(sender As Object, e As EventArgs) Handles TxtRemarksOn.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboEqual_Enter(sender As Object, e As EventArgs) Handles CboEqual.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter moves focus to the dates box instead of leaving it to the default tab order.
    ''' </summary>
    Private Sub CboEqual_KeyDown(sender As Object, e As KeyEventArgs) Handles CboEqual.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtBetweenDates.Focus()
        End If
    End Sub

    Private Sub CboEqual_Leave(sender As Object, e As EventArgs) Handles CboEqual.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtBetweenDates_Enter(sender As Object, e As EventArgs) Handles TxtBetweenDates.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter here runs CmdView_Click directly, so the user can go from the filter fields to the
    ''' results without the mouse.
    ''' </summary>
    Private Sub TxtBetweenDates_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtBetweenDates.KeyDown
        If e.KeyCode = Keys.Enter Then
            CmdView_Click(CmdView, SKClick)
        End If
    End Sub

    Private Sub TxtBetweenDates_Leave(sender As Object, e As EventArgs) Handles TxtBetweenDates.Leave
        BackColorSk(sender, 0)
    End Sub

    ''' <summary>
    ''' Escape only hides the grid; its data stays bound until the next view.
    ''' </summary>
    Private Sub DataGridView1_KeyDown(sender As Object, e As KeyEventArgs) Handles DataGridView1.KeyDown
        If e.KeyCode = Keys.Escape Then
            DataGridView1.Visible = False
        End If
    End Sub


    Private Sub DtpToDate_ValueChanged(sender As Object, e As EventArgs) Handles DtpToDate.ValueChanged

    End Sub
End Class
