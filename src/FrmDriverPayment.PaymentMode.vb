' Handles focus and key events for the payment entry controls of the driver payment form. Entering
' a control highlights it through BackColorSk with 1, and leaving restores it with 0. Enter moves
' focus from collection type to amount and from discount to remarks. The bill-number combo locates
' rows in the Msf grid by column 7. The clear routine resets the entry, empties the grid and
' refills the project, branch and cash counter combos for the current node.
Option Strict Off
Option Explicit On
Imports System.Data.SqlClient
Imports System.Windows.Forms.DataGridView
Imports System.Data.OleDb
Imports C1.Win.C1FlexGrid
Partial Public Class FrmDriverPayment
    Inherits System.Windows.Forms.Form

    Private Sub CboColl_Leave(sender As Object, e As EventArgs) Handles CboColl.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CboColl_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CboColl.SelectedIndexChanged
    End Sub
    Private Sub TxtDiscount_Enter(sender As Object, e As EventArgs) Handles TxtDiscount.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtDiscount_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TxtDiscount.KeyDown
        Dim Rowno As Integer = 0
        If e.KeyCode = Keys.Enter Then
            ' calc2 runs before the discount is taken off. Val treats blank or non-numeric text as
            ' zero, so an amount of 500 and a discount of 50 leave 450, while a blank discount
            ' leaves 500.
            calc2()
            TxtAmount.Text = Val(TxtAmount.Text) - Val(TxtDiscount.Text)
            TxtRemarks.Focus()
        ElseIf e.KeyCode = Keys.F1 Then

            Exit Sub
        End If
    End Sub

    Private Sub TxtRemarks_Leave(sender As Object, e As EventArgs) Handles TxtRemarks.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtRemarks_TextChanged(sender As Object, e As EventArgs) Handles TxtRemarks.TextChanged

    End Sub
    Private Sub CmdSave_KeyDown(sender As Object, e As KeyEventArgs) Handles CmdSave.KeyDown

    End Sub

    Private Sub LinkLblClear_Click(sender As Object, e As EventArgs)
        ' Running the Add handler first applies the normal new-entry reset before the grid and
        ' combos are rebuilt.
        CmdAdd_Click(CmdAdd, conset.SKClick)
        Msf.Clear()
        CboPBranch.Items.Clear()
        CboPBranch.Items.Add("ALL")
        CboPBranch.Text = CboPBranch.Items(0)
        ' Only project code 9 is loaded, and its first item becomes the default.
        cboProject = conset.FillComboBox(cboProject, "select ProjectName Name,ProjectCode Code from Project where projectcode=9 Order By ProjectCode", conset.MainCon, "")
        If cboProject.Items.Count > 0 Then
            cboProject.Text = cboProject.Items(0)
        Else
            MsgBox("Project Name Empty")
        End If
        ' Being Static, one ToolTip is created once and reused on every later clear.
        Static tip As ToolTip = New ToolTip
        tip.SetToolTip(CboCashCounter, "Cash Counter Name")
        ' The branch list is limited to the branch of the active cash counter registered to this
        ' node. Single quotes in Node_Id are doubled so the value stays a valid SQL literal.
        CboBranch = conset.FillComboBox(CboBranch, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' and branchcode=(select branchcode from cashcounter where node_id='" & Trim(conset.Node_Id).Replace("'", "''") & "' and isnull(active,'')<>'N')", conset.MainCon, "")
        CboCashCounter = conset.FillComboBox(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' and node_id='" & Trim(conset.Node_Id).Replace("'", "''") & "'", conset.MainCon, "")
        ' When no branch is found, the routine stops here, so the transaction date check and the
        ' cash counter default are never applied.
        If CboBranch.Items.Count > 0 Then
            CboBranch.Text = CboBranch.Items(0)
        Else
            MsgBox("Branch Name Empty")
            CboBranch.Focus()
            Exit Sub
        End If

        DtpTranDate.Checked = True
        If CboCashCounter.Items.Count > 0 Then
            CboCashCounter.Text = CboCashCounter.Items(0)
        Else
            MsgBox("CashCounter Empty")
            CboCashCounter.Focus()
            Exit Sub
        End If
        CmbParty.Focus()
    End Sub


    Private Sub DtpChqdate_ValueChanged(sender As Object, e As EventArgs) Handles DtpChqdate.ValueChanged

    End Sub

    Private Sub CboColl_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboColl.Enter
        BackColorSk(sender, 1)
        LblHelp.Text = "[F4]  EXPAN/SHRINK"
    End Sub

    Private Sub CboColl_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboColl.KeyDown
        ' Enter moves on to the amount once a type is chosen. Escape clears the discount and goes
        ' there.
        If e.KeyCode = Keys.Enter Then
            ' On a single-line If, both the message and the Exit Sub run only when the type is
            ' blank.
            If Trim(CboColl.Text) = "" Then MsgBox("Invalid Selection") : Exit Sub
            TxtAmount.Focus()
        ElseIf e.KeyCode = Keys.Escape Then
            TxtDiscount.Text = ""
            TxtDiscount.Focus()
        End If
    End Sub

    Private Sub CmbParty_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Enter
        BackColorSk(sender, 1)
        LblHelp.Text = "[F1]  REFRESH   [F4]  EXPAN/SHRINK"
        ' Sending F4 opens the party combo's drop-down list as soon as the combo gains focus.
        SendKeys.Send("{f4}")
    End Sub

    ''' <summary>
    ''' F1 lists the bill numbers that Msf shows (column 7); Enter moves Msf to the chosen bill.
    ''' </summary>
    Private Sub CboTranNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboTranNo.KeyDown
        If e.KeyCode = Keys.F1 Then
            CboTranNo.Items.Clear()
            ' The loop starts at 1 to skip the grid's header row, and it drops blank and repeated
            ' bill numbers. For example, rows holding A, A and B yield the items A and B.
            For i As Integer = 1 To Msf.Rows.Count - 1
                If Trim(Msf.Item(i, 7) & "") <> "" And Not CboTranNo.Items.Contains(Trim(Msf.Item(i, 7) & "")) Then CboTranNo.Items.Add(Trim(Msf.Item(i, 7) & ""))
            Next
            If CboTranNo.Items.Count > 0 Then CboTranNo.Text = CboTranNo.Items(0)
        ElseIf e.KeyCode = Keys.Enter Then
            ' The selection handler is called directly because typed text alone may not raise
            ' SelectedIndexChanged.
            CboTranNo_SelectedIndexChanged(CboTranNo, e)
            Msf.Focus()
        End If
    End Sub

    Private Sub CboTranNo_Layout(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LayoutEventArgs) Handles CboTranNo.Layout
    End Sub

    Private Sub CboTranNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboTranNo.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboTranNo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboTranNo.SelectedIndexChanged
        For i As Integer = 1 To Msf.Rows.Count - 1
            ' The first matching row wins. If no row matches, Msf.Row keeps its previous value.
            If Trim(Msf.Item(i, 7) & "") = Trim(CboTranNo.Text) Then Msf.Row = i : Exit For
        Next
    End Sub

    Private Sub LstAdd_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LstAdd.SelectedIndexChanged
    End Sub
End Class
