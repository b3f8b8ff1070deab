' Keeps two derived columns of the current grid row up to date as the cursor or selection moves,
' and handles focus colouring and key help for the filter controls. Four grid handlers
' (RowColChange, SelChange, EnterCell, LeaveCell) each run the same two formulas, but only once
' the form's ViewShow flag is True. BackColorSk is the shared colour helper: entering the branch
' combo or the in/out check box paints it aqua, while leaving paints the combo white and the radio
' buttons and check boxes transparent. Pressing F1 in the branch combo reloads its list from the
' Branch table and then sends F4 to drop the list open.
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid
Partial Public Class FrmAttendance
    Inherits System.Windows.Forms.Form

    Private Sub C1FlexGrid1_RowColChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles C1FlexGrid1.RowColChange
        ' The help text is set before the ViewShow check, so the key hints come back even when the
        ' totals are skipped.
        LblHelp.Text = "[F4] EXCEL POSTING  [P] PRINT  [A] SELECT ALL  [R] REMOVE ALL  [SPACEBAR] SELECT/UNSELECT PARTICULAR RECORD [F3] UPDATE [F1] DETAILS "

        ' While ViewShow is False, rows are never recalculated, so column 9 and column 13 keep
        ' whatever value was loaded into them.
        If ViewShow = False Then Exit Sub
        With Me.C1FlexGrid1
            ' Column 9 is (col5 - (col4 - col6)) + col7 + col8. For example, with col4=30,
            ' col5=26, col6=4, col7=1 and col8=0, the result is 26-(30-4)+1+0 = 1. Val turns blank
            ' or non-numeric cells into 0, so an empty row gives 0.
            .Item(.Row, 9) = Val(Val(.Item(.Row, 5)) - Val(Val(.Item(.Row, 4)) - Val(.Item(.Row, 6)))) + Val(.Item(.Row, 7)) + Val(.Item(.Row, 8))
            ' Column 13 is col10 + col11 - col12. For example, 1000 + 200 - 50 = 1150. Neither
            ' formula reads column 9 or column 13, so running them several times during one cursor
            ' move always gives the same values.
            .Item(.Row, 13) = Val(Val(.Item(.Row, 10)) + Val(.Item(.Row, 11))) - Val(.Item(.Row, 12))
        End With
    End Sub


    Private Sub C1FlexGrid1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles C1FlexGrid1.TextChanged

    End Sub


    Private Sub C1FlexGrid1_SelChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles C1FlexGrid1.SelChange
        If ViewShow = False Then Exit Sub
        With Me.C1FlexGrid1
            ' This is the same calculation as in RowColChange, so a selection change that does not
            ' move the row still refreshes both totals.
            .Item(.Row, 9) = Val(Val(.Item(.Row, 5)) - Val(Val(.Item(.Row, 4)) - Val(.Item(.Row, 6)))) + Val(.Item(.Row, 7)) + Val(.Item(.Row, 8))
            .Item(.Row, 13) = Val(Val(.Item(.Row, 10)) + Val(.Item(.Row, 11))) - Val(.Item(.Row, 12))
        End With
    End Sub

    Private Sub C1FlexGrid1_EnterCell(ByVal sender As Object, ByVal e As System.EventArgs) Handles C1FlexGrid1.EnterCell
        LblHelp.Text = "[F4] EXCEL POSTING  [P] PRINT  [A] SELECT ALL  [R] REMOVE ALL  [SPACEBAR] SELECT/UNSELECT PARTICULAR RECORD [F3] UPDATE [F1] DETAILS "

        If ViewShow = False Then Exit Sub
        With Me.C1FlexGrid1
            ' Entering a cell recalculates the current row, so loaded or edited values show their
            ' totals as soon as the cursor reaches the row.
            .Item(.Row, 9) = Val(Val(.Item(.Row, 5)) - Val(Val(.Item(.Row, 4)) - Val(.Item(.Row, 6)))) + Val(.Item(.Row, 7)) + Val(.Item(.Row, 8))
            .Item(.Row, 13) = Val(Val(.Item(.Row, 10)) + Val(.Item(.Row, 11))) - Val(.Item(.Row, 12))
        End With
    End Sub

    Private Sub C1FlexGrid1_LeaveCell(ByVal sender As Object, ByVal e As System.EventArgs) Handles C1FlexGrid1.LeaveCell
        If ViewShow = False Then Exit Sub
        With Me.C1FlexGrid1
            ' The cell-leave handler repeats the same formulas, keeping columns 9 and 13 in step
            ' with edits whenever a cell loses focus.
            .Item(.Row, 9) = Val(Val(.Item(.Row, 5)) - Val(Val(.Item(.Row, 4)) - Val(.Item(.Row, 6)))) + Val(.Item(.Row, 7)) + Val(.Item(.Row, 8))
            .Item(.Row, 13) = Val(Val(.Item(.Row, 10)) + Val(.Item(.Row, 11))) - Val(.Item(.Row, 12))
        End With
    End Sub

    Private Sub CboBranch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        If e.KeyCode = Keys.Enter Then
            Me.CboDepartment.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' When the DEFAULTBRANCHCODE parameter reads as 0 (Val also gives 0 for text that is
            ' not a number), all active branches are listed by name. Otherwise a union tags the
            ' default branch with Rno 0 and all other branches with Rno 1, and ordering by rno
            ' lists the default first. Rows with a NULL active flag count as active. The code is
            ' passed through Val before it is put into the SQL.
            CboBranch = FillComboBox(CboBranch, (IIf(Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) = 0, "select Branch Name,BranchCode Code from Branch where isnull(active,'')<>'N' order by Branch", "select Branch Name,BranchCode Code,0 Rno from Branch where isnull(active,'')<>'N' and branchcode in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") union select Branch Name,BranchCode Code,1 Rno from Branch where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") order by rno")), conset.MainCon, "ALL")

            ' F4 opens the drop-down of the focused combo box, so the reloaded list appears
            ' straight away.
            SendKeys.Send("{F4}")
        End If

    End Sub

    ''' <summary>
    ''' Ctl is late-bound, so it must be a control that has a BackColor property. Pattern 1 gives
    ''' aqua for focus, 2 gives transparent and any other value gives white.
    ''' </summary>
    Sub BackColorSk(ByVal Ctl As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Ctl.backcolor = Color.Aqua
        ElseIf Pattern = 2 Then
            Ctl.backcolor = Color.Transparent
        Else
            Ctl.backcolor = Color.White
        End If
    End Sub

    Private Sub CboBranch_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Leave
        ' Pattern 0 falls to the Else branch of BackColorSk, which resets the combo to white.
        BackColorSk(sender, 0)
    End Sub


    Private Sub RadioWork_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioWork.Leave
        ' Pattern 2 sets the back colour to transparent when the radio button loses focus.
        BackColorSk(sender, 2)
    End Sub

    Private Sub RadioLate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioLate.CheckedChanged

    End Sub

    Private Sub RadioLate_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioLate.Leave
        BackColorSk(sender, 2)
    End Sub

    Private Sub RadioAbsent_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioAbsent.CheckedChanged

    End Sub

    Private Sub RadioAbsent_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioAbsent.Leave
        BackColorSk(sender, 2)
    End Sub

    Private Sub RadioPresentofweekoff_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioPresentofweekoff.CheckedChanged

    End Sub

    Private Sub RadioPresentofweekoff_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioPresentofweekoff.Leave
        BackColorSk(sender, 2)
    End Sub

    Private Sub ChkNewFormat_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkNewFormat.CheckedChanged

    End Sub

    Private Sub ChkNewFormat_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkNewFormat.Leave
        BackColorSk(sender, 2)
    End Sub

    Private Sub chkRetdEmp_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkRetdEmp.Leave
        BackColorSk(sender, 2)
    End Sub

    Private Sub ChkInOut_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkInOut.CheckedChanged

    End Sub

    Private Sub ChkInOut_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkInOut.Enter
        ' This is the only Enter handler here apart from the branch combo's, and it paints the
        ' in/out check box aqua.
        BackColorSk(sender, 1)
    End Sub

    Private Sub ChkInOut_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkInOut.Leave
        BackColorSk(sender, 2)
    End Sub

    Private Sub RadioName_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioName.CheckedChanged

    End Sub

    Private Sub RadioName_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioName.Leave
        BackColorSk(sender, 2)
    End Sub

    Private Sub RadioCode_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioCode.CheckedChanged

    End Sub

    Private Sub RadioCode_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioCode.Leave
        BackColorSk(sender, 2)
    End Sub

    Private Sub RadioDate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioDate.CheckedChanged

    End Sub

    Private Sub RadioDate_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioDate.Leave
        BackColorSk(sender, 2)
    End Sub

    Private Sub C1FlexGrid1_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles C1FlexGrid1.PreviewKeyDown

    End Sub

    Private Sub C1FlexGrid1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles C1FlexGrid1.KeyPress
        ' Key presses are swallowed while the cursor is in column 6, so that column, which feeds
        ' the column 9 formula, cannot be typed into from the keyboard.
        If C1FlexGrid1.Col = 6 Then e.Handled = True
    End Sub

    Private Sub CboBranch_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboBranch.SelectedIndexChanged

    End Sub

    Private Sub MsfAttnd_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfAttnd.Enter
        ' Entering MsfAttnd switches the help text to that grid's keys, and the C1FlexGrid1
        ' handlers put the attendance key hints back.
        LblHelp.Text = "[ESC] GOTO ATTENDANCE  [F1]  IN/OUT TIME SHOW  [C] CHANGE WAGES  [P] PRINT  [F4] EXCEL POSTING"
    End Sub

End Class
