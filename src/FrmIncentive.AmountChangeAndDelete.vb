' Handles the keyboard actions on the incentive grid and the focus colouring of the form's filter
' controls. On the grid, D writes the selected row's key fields to a text file and offers to print
' it through RecPrint. A changes the amount of the matching StaffCommission row, and Delete marks
' that row deleted; both first run a user check, an SKAccess permission check and a lookup in
' Collection that blocks the change when a backed-up receipt matches. After a successful update,
' CmdView_Click is called to reload the grid. In the category box, Enter fills the party combo
' with a query chosen by company code, and F1 reloads the category list.
Imports System.Data.SqlClient
Partial Public Class FrmIncentive
    Inherits System.Windows.Forms.Form

    Private Sub DataView_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataView.KeyDown
        ' The file is written before the print question, so it holds this row's values even when
        ' the user answers No.
        If e.KeyCode = Keys.D Then
            With DataView
                ' OpenMode.Output truncates any existing file, so only the current row's five
                ' lines remain. Labels are padded so every colon lands at column 12: RefNo is 5
                ' characters plus 7 spaces, RecIssNo is 8 plus 4, and YearControl is 11 plus 1.
                FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
                PrintLine(1, "RefNo" & Space(7) & ":" & Val(.Item("RefNo", .CurrentRow.Index).Value))
                PrintLine(1, "RecIssNo" & Space(4) & ":" & Val(.Item("RecIssNo", .CurrentRow.Index).Value))
                ' BillType is always written as the literal I.
                PrintLine(1, "BillType" + Space(4) + ":" + "I")
                PrintLine(1, "YearControl" + Space(1) + ":" + Trim(.Item("YearControl", .CurrentRow.Index).Value))
                ' Under an English culture, a date of 5 March 2024 is written as 05/Mar/2024.
                PrintLine(1, "BillDate" + Space(4) + ":" + Format(.Item("RDate", .CurrentRow.Index).Value, "dd/MMM/yyyy"))
                FileClose(1)
                ' The shared Msg variables configure FrmMsgBox1 before ShowDialog. MsgReturn is
                ' reset to No first, so a Yes left over from an earlier dialog cannot trigger
                ' RecPrint.
                MsgReturn = "No"
                MsgMessage = "Do You Want Print ?"
                MsgTitle = "S.Solsatro"
                MsgShow = "2"
                MsgFocus = "1"
                FrmMsgBox1.ShowDialog()
                If MsgReturn = "Yes" Then
                    RecPrint()
                End If
            End With
        ElseIf e.KeyCode = Keys.Escape Then
            ' Escape only hides the grid's frame; no data changes.
            FrameView.Visible = False
        ElseIf e.KeyCode = Keys.A Then
            ' Val of blank or non-numeric user-code text gives 0, which is rejected before the
            ' permission check.
            If Val(Trim(frmRENVARA.lblusercode.Text)) = 0 Then
                MsgBox("Invalid User") : Exit Sub
            End If
            If SKAccess("SK20", Val(Trim(frmRENVARA.lblusercode.Text))) = False Then
                MsgBox("You are not Authorised") : Exit Sub
            End If
            ' Matches the Collection receipt (reciss='R') on the same key fields as the grid row
            ' and returns a row only when bckup is Y. A null bckup counts as empty, so that row is
            ' not locked.
            Dim DR As SqlDataReader = SKDATA("select * from Collection C where refno=" & Val(DataView.Item("RefNo", DataView.CurrentRow.Index).Value) & " and RecIssNo=" & Val(DataView.Item("RecIssNo", DataView.CurrentRow.Index).Value) & " and Branch=" & Val(DataView.Item("Branch", DataView.CurrentRow.Index).Value) & " and reciss='R' and YearControl='" & Replace(Trim(DataView.Item("YearControl", DataView.CurrentRow.Index).Value), "'", "''") & "' and RDate='" & Format(DataView.Item("RDate", DataView.CurrentRow.Index).Value, "dd/MMM/yyyy") & "' and cashcountercode='" & Replace(Trim(DataView.Item("CashCounterCode", DataView.CurrentRow.Index).Value), "'", "''") & "' and node_id='" & Replace(Trim(DataView.Item("Node_Id", DataView.CurrentRow.Index).Value), "'", "''") & "' and isnull(bckup,'')='Y'", TranCon)
            Dim Locked As Boolean = DR.Read()
            ' The reader is closed before SKCREATE uses TranCon. An open SqlDataReader blocks
            ' other commands on its connection unless multiple active result sets are enabled.
            DR.Close()
            If Locked Then
                MsgBox("Not Allow Edit") : Exit Sub
            End If
            If MsgBox("Confirm Amount Change", vbYesNo, "S.Solsatro") = vbYes Then
                Dim Tr As Boolean = False : Dim Amt As Double = 0
                ' Val stops at the first non-numeric character. For example, "1500.50" gives
                ' 1500.5 and "12abc" gives 12. Empty or cancelled input gives 0, which is
                ' rejected; negative amounts pass the check.
                Amt = Val(InputBox("Enter The Amount", "S.Solsatro"))
                If Val(Amt) = 0 Then
                    MsgBox("Invalid Amount") : Exit Sub
                End If
                ' Clears Transfered and stamps the edit date, user and time along with Edi='Y'.
                ' Adding Rno to the Collection key fields narrows the update to the grid row. The
                ' time parts are not padded, so 9:05:07 is stored as 9:5:7.
                Dim Str As String = "Update StaffCommission set Transfered='',EdiDated='" & Now.ToString("dd/MMM/yyyy") & "',Amount=" & Val(Amt) & ",Edi='Y',EdiStaff=" & Val(Trim(frmRENVARA.lblusercode.Text)) & ",EdiTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(DataView.Item("RefNo", DataView.CurrentRow.Index).Value) & " and RecIssNo=" & Val(DataView.Item("RecIssNo", DataView.CurrentRow.Index).Value) & " and Branch=" & Val(DataView.Item("Branch", DataView.CurrentRow.Index).Value) & " and YearControl='" & Replace(Trim(DataView.Item("YearControl", DataView.CurrentRow.Index).Value), "'", "''") & "' and RDate='" & Format(DataView.Item("RDate", DataView.CurrentRow.Index).Value, "dd/MMM/yyyy") & "' and cashcountercode='" & Replace(Trim(DataView.Item("CashCounterCode", DataView.CurrentRow.Index).Value), "'", "''") & "' and node_id='" & Replace(Trim(DataView.Item("Node_Id", DataView.CurrentRow.Index).Value), "'", "''") & "' and Rno=" & Val(DataView.Item("Rno", DataView.CurrentRow.Index).Value) & " "
                ' Only a True result from SKCREATE counts as success. The view is then rerun with
                ' SKClick as its event arguments, so the grid shows the new amount.
                If SKCREATE(Str, TranCon) = True Then Tr = True
                If Tr = True Then
                    CmdView_Click(CmdView, SKClick)
                Else
                    MsgBox("Fail")
                End If
            End If
        ElseIf e.KeyCode = Keys.Delete Then
            ' The same user, permission and backup-lock checks as the A branch guard the delete.
            If Val(Trim(frmRENVARA.lblusercode.Text)) = 0 Then
                MsgBox("Invalid User") : Exit Sub
            End If
            If SKAccess("SK20", Val(Trim(frmRENVARA.lblusercode.Text))) = False Then
                MsgBox("You are not Authorised") : Exit Sub
            End If
            Dim DR As SqlDataReader = SKDATA("select * from Collection C where refno=" & Val(DataView.Item("RefNo", DataView.CurrentRow.Index).Value) & " and RecIssNo=" & Val(DataView.Item("RecIssNo", DataView.CurrentRow.Index).Value) & " and Branch=" & Val(DataView.Item("Branch", DataView.CurrentRow.Index).Value) & " and reciss='R' and YearControl='" & Replace(Trim(DataView.Item("YearControl", DataView.CurrentRow.Index).Value), "'", "''") & "' and RDate='" & Format(DataView.Item("RDate", DataView.CurrentRow.Index).Value, "dd/MMM/yyyy") & "' and cashcountercode='" & Replace(Trim(DataView.Item("CashCounterCode", DataView.CurrentRow.Index).Value), "'", "''") & "' and node_id='" & Replace(Trim(DataView.Item("Node_Id", DataView.CurrentRow.Index).Value), "'", "''") & "' and isnull(bckup,'')='Y'", TranCon)
            Dim Locked As Boolean = DR.Read()
            DR.Close()
            If Locked Then
                MsgBox("Not Allow Delete") : Exit Sub
            End If
            If MsgBox("Confirm Delete", vbYesNo, "S.Solsatro") = vbYes Then
                Dim Tr As Boolean = False : Dim DelReasion As String
                DelReasion = InputBox("Delete Reason", "S.Solsatro")
                ' A blank, whitespace-only or cancelled reason has trimmed length 0 and is
                ' refused.
                If Len(Trim(DelReasion)) < 1 Then
                    MsgBox("Invalid Reason") : Exit Sub
                End If
                ' This is a soft delete: the row stays, marked de='Y' with the date, user, reason
                ' and time. Doubling single quotes keeps a reason containing an apostrophe inside
                ' its SQL string literal.
                Dim Str As String = "Update StaffCommission set Transfered='',DeDated='" & Now.ToString("dd/MMM/yyyy") & "',DelReason='" & Replace(Trim(DelReasion), "'", "''") & "',de='Y',DeStaff=" & Val(Trim(frmRENVARA.lblusercode.Text)) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(DataView.Item("RefNo", DataView.CurrentRow.Index).Value) & " and RecIssNo=" & Val(DataView.Item("RecIssNo", DataView.CurrentRow.Index).Value) & " and Branch=" & Val(DataView.Item("Branch", DataView.CurrentRow.Index).Value) & " and YearControl='" & Replace(Trim(DataView.Item("YearControl", DataView.CurrentRow.Index).Value), "'", "''") & "' and RDate='" & Format(DataView.Item("RDate", DataView.CurrentRow.Index).Value, "dd/MMM/yyyy") & "' and cashcountercode='" & Replace(Trim(DataView.Item("CashCounterCode", DataView.CurrentRow.Index).Value), "'", "''") & "' and node_id='" & Replace(Trim(DataView.Item("Node_Id", DataView.CurrentRow.Index).Value), "'", "''") & "' and Rno=" & Val(DataView.Item("Rno", DataView.CurrentRow.Index).Value) & " "
                If SKCREATE(Str, TranCon) = True Then Tr = True
                If Tr = True Then
                    CmdView_Click(CmdView, SKClick)
                Else
                    MsgBox("Fail")
                End If
            End If
        End If
    End Sub
    Private Sub CboCategory_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCategory.Enter
        ' Mode 1 gives the focused colour; every Leave handler here passes 0 to restore the normal
        ' one.
        BackColorSk(sender, 1)
        LblHelp.Text = "[F1]  REFRESH   [F4]  EXPAN/SHRINK"
    End Sub
    Private Sub CboCategory_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboCategory.KeyDown
        If e.KeyCode = Keys.Enter Then
            Dim Rc As String = ""
            ' Retired staff are excluded unless the checkbox is ticked. Rc is used only in the
            ' company-code branch below.
            If ChkRetdStaff.Checked = False Then Rc = " and isnull(Retd,'')<>'Y' "
            ' For these company codes, the party list holds customers that appear in non-deleted
            ' OPERATOR rows, and the chosen category is ignored. For any other code, the list is
            ' filtered by category, and a blank category or ALL lists every non-deleted customer.
            If UCase(Trim(compcode)) = "ANNAI" Or UCase(Trim(compcode)) = "ANNA0" Or UCase(Trim(compcode)) = "HOANN" Or UCase(Trim(compcode)) = "KOVIL" Or UCase(Trim(compcode)) = "SRR34" Or UCase(Trim(compcode)) = "SRRM0" Or UCase(Trim(compcode)) = "SRRD2" Or UCase(Trim(compcode)) = "SRR50" Or UCase(Trim(compcode)) = "SRRA2" Or UCase(Trim(compcode)) = "SRR76" Or UCase(Trim(compcode)) = "SRR55" Or UCase(Trim(compcode)) = "SRR74" Or UCase(Trim(compcode)) = "SRR54" Or UCase(Trim(compcode)) = "KPAYR" Then
                CmbParty = FillComboBox1(CmbParty, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y' and CUSCODE IN(SELECT CUSCODE FROM OPERATOR WHERE ISNULL(DE,'')<>'Y' " & Rc & ") Order by CusName", MainCon, "", 1)
            Else
                If Trim(CboCategory.Text) = "" Or Trim(CboCategory.Text) = "ALL" Then
                    CmbParty = FillComboBox1(CmbParty, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y'  Order by CusName", MainCon, "", 1)
                Else
                    CmbParty = FillComboBox1(CmbParty, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y' and category='" & Replace(Trim(CboCategory.Text), "'", "''") & "' Order by CusName", MainCon, "", 1)
                End If
            End If
            ' Focus moves on to the branch box once the party list is filled.
            CboBranch.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 reloads the distinct categories from Customer, passing ALL, which the Enter
            ' branch treats as no category filter.
            CboCategory = FillComboBoxNormal(CboCategory, "Select distinct Category From Customer Order By Category", MainCon, "ALL")
        End If
    End Sub
    Private Sub CboCategory_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCategory.Leave
        BackColorSk(sender, 0)
    End Sub

    ''' <summary>
    ''' Restores the unfocused colour when the user box loses focus.
    ''' </summary>
    Private Sub cbouser_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbouser.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtFrAmt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtFrAmt.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtProName_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtProName.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtProName_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtProName.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtSearchBillNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSearchBillNo.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtSearchBillNoTo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSearchBillNoTo.Leave
        BackColorSk(sender, 0)
    End Sub

    ''' <summary>
    ''' A layout pass on the to-amount box also sets the normal colour, so relayout does not leave
    ''' it highlighted.
    ''' </summary>
    Private Sub TxtToAmt_Layout(ByVal sender As Object, ByVal e As System.Windows.Forms.LayoutEventArgs) Handles TxtToAmt.Layout
        BackColorSk(sender, 0)
    End Sub

    ''' <summary>
    ''' Leaving the to-amount box restores the normal colour, like the other Leave handlers.
    ''' </summary>
    Private Sub TxtToAmt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtToAmt.Leave
        BackColorSk(sender, 0)
    End Sub

End Class
