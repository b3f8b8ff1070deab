' Handles focus, keystroke and exit events for the salary entry form and its view-filter controls.
' Most text boxes and combos call BackColorSk with 1 when entered and 0 when left, and many of the
' TextChanged handlers here are empty. Pressing Enter moves focus along fixed chains. The
' deduction and addition reason boxes jump onward, and the view filters run from CmbParty1 through
' the two view dates, node, user and amount range before calling CmdView_Click. F1 on several
' combos reloads their lists from the database through the FillComboBox helpers, and Enter on the
' cash account combo checks the chosen account and then calls SAVE.
Partial Public Class frmSalary
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Passes 0 on leave; the Enter handlers in this class pass 1 to the same call, so each field's
    ''' Enter and Leave calls come in pairs.
    ''' </summary>
    Private Sub TxtOthDeductions_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtOthDeductions.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtOthDeductions_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtOthDeductions.TextChanged
    End Sub   

    ''' <summary>
    ''' Entry half of the pairing for the deduction reason box; its Leave handler passes 0.
    ''' </summary>
    Private Sub TxtReasonDeduct_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtReasonDeduct.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter skips from the deduction reason straight to the employer PF box; other keys keep their
    ''' normal effect.
    ''' </summary>
    Private Sub TxtReasonDeduct_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtReasonDeduct.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtEmployerPF.Focus()
        End If
    End Sub

    Private Sub TxtOthers_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtOthers.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtOthers_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtOthers.TextChanged

    End Sub

    Private Sub TxtReasonAdd_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtReasonAdd.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter on the addition reason moves to the salary from-date picker rather than the next tab
    ''' stop.
    ''' </summary>
    Private Sub TxtReasonAdd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtReasonAdd.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpSalaryFrDate.Focus()
        End If
    End Sub

    Private Sub TxtLML_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtLML.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtLML_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtLML.TextChanged
    End Sub


    Private Sub TxtReasonAdd_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtReasonAdd.Leave
        BackColorSk(sender, 0)

    End Sub

    Private Sub TxtReasonAdd_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtReasonAdd.TextChanged
    End Sub

    Private Sub TxtCredit_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCredit.Enter
        BackColorSk(sender, 1)

    End Sub


    ''' <summary>
    ''' TxtCredit marks keys handled in both KeyDown and KeyPress; the KeyPress one stops typed
    ''' characters from being inserted, so the box is meant to be filled by code while its Enter and
    ''' Leave calls still run.
    ''' </summary>
    Private Sub TxtCredit_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCredit.KeyDown
        e.Handled = True
    End Sub

    Private Sub TxtCredit_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCredit.KeyPress
        e.Handled = True
    End Sub

    Private Sub TxtCredit_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCredit.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtCredit_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCredit.TextChanged
    End Sub


    ''' <summary>
    ''' Typed characters in the grid are kept only in column 6, and even there R, r and * are
    ''' refused. Example: typing 5 in column 6 goes through; typing 5 in column 3, or r in column 6,
    ''' is discarded. Or evaluates every operand, and each one is a plain comparison.
    ''' </summary>
    Private Sub Msf_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Msf.KeyPress
        If Msf.Col <> 6 Or e.KeyChar = "R" Or e.KeyChar = "r" Or e.KeyChar = "*" Then
            e.Handled = True
            Exit Sub
        End If
    End Sub


    Private Sub TxtBML_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBML.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtBML_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBML.TextChanged
    End Sub


    Private Sub TxtOper_Pass_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtOper_Pass.TextChanged
    End Sub

    ''' <summary>
    ''' Only the Leave half of the pairing is wired for the post combo.
    ''' </summary>
    Private Sub cboPost_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboPost.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub cboPost_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboPost.SelectedIndexChanged
    End Sub


    Private Sub TxtBasic_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBasic.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtBasic_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBasic.TextChanged
    End Sub

    Private Sub TxtPF_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPF.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtPF_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPF.TextChanged
    End Sub

    Private Sub TxtSalary_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSalary.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtSalary_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSalary.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtSalary_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSalary.TextChanged
    End Sub

    Private Sub TxtDA_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDA.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtDA_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDA.TextChanged
    End Sub

    Private Sub TxtHRA_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtHRA.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtHRA_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtHRA.TextChanged
    End Sub

    Private Sub TxtEmployerPF_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtEmployerPF.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtEmployerPF_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtEmployerPF.TextChanged
    End Sub

    Private Sub TxtReasonDeduct_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtReasonDeduct.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtReasonDeduct_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtReasonDeduct.TextChanged
    End Sub

    Private Sub TxtEmployerESI_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtEmployerESI.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtEmployerESI_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtEmployerESI.TextChanged
    End Sub

    Private Sub TxtConveyance_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtConveyance.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtConveyance_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtConveyance.TextChanged
    End Sub

    Private Sub TxtLeaveSalary_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtLeaveSalary.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtLeaveSalary_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtLeaveSalary.TextChanged
    End Sub

    Private Sub TxtTotal_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotal.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtTotal_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotal.TextChanged
    End Sub

    Private Sub TxtLeaveBonus_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtLeaveBonus.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtLeaveBonus_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtLeaveBonus.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtLeaveBonus_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtLeaveBonus.TextChanged
    End Sub

    Private Sub TxtLeaveMonth_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtLeaveMonth.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtLeaveMonth_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtLeaveMonth.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtLeaveMonth_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtLeaveMonth.TextChanged
    End Sub

    Private Sub TxtBEL_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBEL.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtBEL_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBEL.TextChanged
    End Sub

    Private Sub TxtBSL_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBSL.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtBSL_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBSL.TextChanged
    End Sub

    Private Sub TxtLCL_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtLCL.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtLCL_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtLCL.TextChanged
    End Sub

    Private Sub TxtLSL_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtLSL.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtLSL_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtLSL.TextChanged
    End Sub

    Private Sub TxtLEL_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtLEL.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtLEL_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtLEL.TextChanged
    End Sub

    Private Sub TxtTotDr_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotDr.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtTotDr_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotDr.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtTotDr_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotDr.TextChanged
    End Sub

    Private Sub TxtTotCr_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotCr.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtTotCr_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotCr.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtTotCr_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotCr.TextChanged
    End Sub

    Private Sub TxtTotBal_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotBal.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtTotBal_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotBal.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtTotBal_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotBal.TextChanged
    End Sub

    Private Sub TxtBalance_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBalance.TextChanged
    End Sub

    ''' <summary>
    ''' Start of the view-filter chain. F1 reloads the party list with operators whose de and Retd
    ''' flags are not 'Y', sorted by name; Enter moves on to the from-date.
    ''' </summary>
    Private Sub CmbParty1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbParty1.KeyDown
        If e.KeyCode = Keys.F1 Then
            CmbParty1 = FillComboBox1(CmbParty1, "select OperName Name,Oper_Code Code from Operator where isnull(de,'')<>'Y' and isnull(Retd,'')<>'Y' order by OperName", MainCon, "", 1)
            ' Guarded by the count so that an empty result never reads a missing item 0; otherwise
            ' the first operator is shown.
            If CmbParty1.Items.Count > 0 Then CmbParty1.Text = CmbParty1.Items(0)
        ElseIf e.KeyCode = Keys.Enter Then
            DtpView.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Enter steps from the view from-date to the view to-date picker.
    ''' </summary>
    Private Sub DtpView_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpView.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpViewTo.Focus()
        End If
    End Sub


    ''' <summary>
    ''' Enter leads from the to-date to the node combo, the next filter in the chain.
    ''' </summary>
    Private Sub DtpViewTo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpViewTo.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboNode.Focus()
        End If
    End Sub

    Private Sub CboNode_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboNode.KeyDown
        ' F1 reloads the distinct node IDs from Cashcounter with ALL passed to the helper, then
        ' exits so the Enter branch below cannot also run.
        If e.KeyCode = Keys.F1 Then
            CboNode = FillComboBoxNormal(CboNode, "select distinct Node_ID from Cashcounter order by Node_Id", MainCon, "ALL")
            Exit Sub
        End If

        ' Enter refills the user list before moving there, so the user combo is reloaded each time
        ' a node is confirmed; the same query also runs on F1 inside cbouser.
        If e.KeyCode = Keys.Enter Then
            ' Keeps operators whose active flag is not 'N', sorted by name, with ALL passed as the
            ' extra choice.
            cbouser = FillComboBox(cbouser, "select OperName Name,Oper_Code code from Operator where isnull(active,'')<>'N' order by OperName", MainCon, "ALL")
            cbouser.Focus()
        End If
    End Sub

    Private Sub cbouser_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbouser.KeyDown
        If e.KeyCode = Keys.F1 Then
            cbouser = FillComboBox(cbouser, "select OperName Name,Oper_Code code from Operator where isnull(active,'')<>'N' order by OperName", MainCon, "ALL")
            Exit Sub
        End If

        ' Enter on the user combo moves to the from-amount box.
        If e.KeyCode = Keys.Enter Then
            TxtFrAmt.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Copying the from-amount into the to-amount gives a one-value range by default. For example,
    ''' typing 500 and pressing Enter sets both amounts to 500, and the user can widen the range
    ''' before pressing Enter again.
    ''' </summary>
    Private Sub TxtFrAmt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtFrAmt.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtToAmt.Text = TxtFrAmt.Text
            TxtToAmt.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Enter on the last filter runs the view directly, passing CmdView as sender and SKClick as
    ''' the event argument, so the search starts without a button click.
    ''' </summary>
    Private Sub TxtToAmt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtToAmt.KeyDown
        If e.KeyCode = Keys.Enter Then
            CmdView_Click(CmdView, SKClick)
        End If
    End Sub

    ''' <summary>
    ''' The project combo also wires only its Leave half of the pairing.
    ''' </summary>
    Private Sub cboProject_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboProject.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub DtpSalaryFrDate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DtpSalaryFrDate.ValueChanged

    End Sub


    Private Sub CboCashAc_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCashAc.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter saves the entry after a check on the cash account text, and F1 reloads the list of
    ''' cash and bank accounts.
    ''' </summary>
    Private Sub CboCashAc_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboCashAc.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' A blank account text skips the check and goes straight to SAVE.
            If Trim(CboCashAc.Text) = "" Then
            Else
                ' Takes the text after the first backtick and converts it with Val; comparing with
                ' Nothing tests for zero. Example: Cash`101 yields 101 and passes, while Bank`0
                ' yields 0 and is rejected. With no backtick, InStr returns 0 and Mid starts at 1,
                ' so a name beginning with a letter gives 0 and is also rejected.
                If Val(Trim(Mid(Trim(CboCashAc.Text), InStr(Trim(CboCashAc.Text), "`") + 1))) = Nothing Then
                    MsgBox("Invalid A/C")
                    Exit Sub
                End If
            End If
            ' Reached only for blank text or a nonzero code after the backtick; the Exit Sub keeps
            ' the F1 branch from running.
            SAVE()
            Exit Sub
        ElseIf e.KeyCode = Keys.F1 Then
            ' Runs on TranCon and joins AcHeadMaster to the customer table of the database named
            ' by MAINDB. It keeps rows not flagged de='Y' in either table whose AcSubGroup starts
            ' with CASH or BANK, sorted by customer name.
            CboCashAc = FillComboBox1(CboCashAc, "select B.CUSNAME NAME,A.CusCode CODE from " & "AcHeadMaster  A INNER JOIN " & MAINDB & ".dbo.customer B ON B.cuscode =a.cuscode " & " where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y' " & " AND (ISNULL(A.AcSubGroup,'') like 'CASH%' or ISNULL(A.AcSubGroup,'') like 'BANK%') Order By B.CusName", TranCon, "", 1)
        End If
    End Sub


    ''' <summary>
    ''' Leave passes 0 to match the 1 passed by the Enter handler above.
    ''' </summary>
    Private Sub CboCashAc_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCashAc.Leave
        BackColorSk(sender, 0)
    End Sub

End Class
