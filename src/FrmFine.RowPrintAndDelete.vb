' Provides the fine-list form's grid and filter handlers. In the result grid, D writes the
' selected receipt's key fields to a text file and offers to print it. Escape hides the grid
' frame, and Delete soft-deletes the row in FineTrans after checks on user, rights, backup state
' and a reason. The category box fills the party list from Customer, and the other handlers switch
' field colours as focus moves, with Enter passing 1 and Leave passing 0.
Imports System.Data.SqlClient
Partial Public Class FrmFine
    Inherits System.Windows.Forms.Form

    Private Sub DataView_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataView.KeyDown
        Dim rdr As SqlDataReader
        Dim sql As String
        If e.KeyCode = Keys.D Then
            With DataView
                ' Opens the file as output under file number 1, so each press overwrites it. It
                ' holds only the current row's fields.
                FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
                ' Val turns a blank or non-numeric cell into 0, so the file still gets a number.
                PrintLine(1, "RefNo" & Space(7) & ":" & Val(.Item("RefNo", .CurrentRow.Index).Value))
                PrintLine(1, "RecIssNo" & Space(4) & ":" & Val(.Item("RecIssNo", .CurrentRow.Index).Value))
                PrintLine(1, "BillType" & Space(4) & ":" & "I")
                PrintLine(1, "YearControl" & Space(1) & ":" & Trim(.Item("YearControl", .CurrentRow.Index).Value))
                ' The date is written as day/short month/year, the same text form the delete
                ' queries use for RDate.
                PrintLine(1, "BillDate" & Space(4) & ":" & Format(.Item("RDate", .CurrentRow.Index).Value, "dd/MMM/yyyy"))
                ' The file is closed before the dialog, so it is fully written before RecPrint can
                ' run.
                FileClose(1)
                ' These shared globals feed FrmMsgBox1. MsgReturn is preset to "No", so RecPrint
                ' runs only if the dialog sets it to "Yes".
                MsgReturn = "No" : MsgMessage = "Do You Want Print ?" : MsgTitle = "M.Devaraj" : MsgShow = "2" : MsgFocus = "1"
                FrmMsgBox1.ShowDialog()
                If MsgReturn = "Yes" Then RecPrint()

            End With
        ElseIf e.KeyCode = Keys.Escape Then
            FrameView.Visible = False
        ElseIf e.KeyCode = Keys.Delete Then
            ' A user code that is blank or not numeric gives 0 and stops the delete.
            If Val(Trim(frmRENVARA.lblusercode.Text)) = 0 Then
                MsgBox("Invalid User", MsgBoxStyle.ApplicationModal)
                Exit Sub
            End If
            ' The rights check uses the fixed code "SK20" with the current user's code.
            If SKAccess("SK20", Val(Trim(frmRENVARA.lblusercode.Text))) = False Then
                MsgBox("You are not Authorised", MsgBoxStyle.ApplicationModal)
                Exit Sub
            End If
            ' Looks for a receipt ('R') in Collection with the same seven key values that is
            ' marked bckup='Y'. Single quotes are doubled in text keys so the literal stays
            ' intact.
            sql = "select * from Collection C where refno=" & Val(DataView.Item("RefNo", DataView.CurrentRow.Index).Value) & " and RecIssNo=" & Val(DataView.Item("RecIssNo", DataView.CurrentRow.Index).Value) & " and Branch=" & Val(DataView.Item("Branch", DataView.CurrentRow.Index).Value) & " and reciss='R' and YearControl='" & Replace(Trim(DataView.Item("YearControl", DataView.CurrentRow.Index).Value), "'", "''") & "' and RDate='" & Format(DataView.Item("RDate", DataView.CurrentRow.Index).Value, "dd/MMM/yyyy") & "' and cashcountercode='" & Replace(Trim(DataView.Item("CashCounterCode", DataView.CurrentRow.Index).Value), "'", "''") & "' and node_id='" & Replace(Trim(DataView.Item("Node_Id", DataView.CurrentRow.Index).Value), "'", "''") & "' and isnull(bckup,'')='Y'"
            rdr = SKDATA(sql, TranCon)
            ' If any match exists the delete is refused. The reader is closed first because
            ' TranCon is used again below.
            If rdr.Read Then
                rdr.Close() : MsgBox("Not Allow Delete", MsgBoxStyle.ApplicationModal) : Exit Sub
            End If
            rdr.Close()

            If MsgBox("Confirm Delete", MsgBoxStyle.YesNo, "M.Devaraj") = MsgBoxResult.Yes Then
                Dim ok As Boolean = False
                Dim P_delreason As String
                ' Cancelling the InputBox returns an empty string, which fails the length check,
                ' so cancel aborts the delete.
                P_delreason = InputBox("Delete Reason", "M.Devaraj", "", -1, -1)
                ' For these four company codes the trimmed reason needs at least 4 characters, and
                ' for all others at least 10. For example, "late" passes here but fails the else
                ' branch.
                If UCase(Trim(compcode)) = "ANNAI" Or UCase(Trim(compcode)) = "ANNA0" Or UCase(Trim(compcode)) = "KOVIL" Or UCase(Trim(compcode)) = "HOANN" Then
                    If Len(Trim(P_delreason)) < 4 Then
                        MsgBox("Reason Minimum 10 Letters", MsgBoxStyle.ApplicationModal)
                        Exit Sub
                    End If
                Else
                    If Len(Trim(P_delreason)) < 10 Then
                        MsgBox("Reason Minimum 10 Letters", MsgBoxStyle.ApplicationModal)
                        Exit Sub
                    End If
                End If
                ' Soft delete: the row stays in FineTrans. It is flagged de='Y' with date, reason,
                ' staff code and time, and Transfered is cleared. The time is not zero-padded, so
                ' 9:05:03 is stored as "9:5:3". The WHERE uses the same keys as the Collection
                ' check.
                If SKCREATE("Update FineTrans set Transfered='',dedated='" & Now.ToString("dd/MMM/yyyy") & "',DelReason='" & Replace(Trim(P_delreason), "'", "''") & "',de='Y',DeStaff=" & Val(Trim(frmRENVARA.lblusercode.Text)) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(DataView.Item("RefNo", DataView.CurrentRow.Index).Value) & " and RecIssNo=" & Val(DataView.Item("RecIssNo", DataView.CurrentRow.Index).Value) & " and Branch=" & Val(DataView.Item("Branch", DataView.CurrentRow.Index).Value) & " and YearControl='" & Replace(Trim(DataView.Item("YearControl", DataView.CurrentRow.Index).Value), "'", "''") & "' and RDate='" & Format(DataView.Item("RDate", DataView.CurrentRow.Index).Value, "dd/MMM/yyyy") & "' and cashcountercode='" & Replace(Trim(DataView.Item("CashCounterCode", DataView.CurrentRow.Index).Value), "'", "''") & "' and node_id='" & Replace(Trim(DataView.Item("Node_Id", DataView.CurrentRow.Index).Value), "'", "''") & "' ", TranCon) Then ok = True
                If ok Then
                    ' Re-runs the view handler so the grid reloads after the update.
                    CmdView_Click(CmdView, SKClick)
                Else
                    MsgBox("Fail")
                End If
            End If
        End If
    End Sub
    Private Sub CboCategory_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboCategory.Enter
        BackColorSk(sender, 1)
        ' This help text is what the F1 and Enter branches in KeyDown act on.
        Me.LblHelp.Text = "[F1]  REFRESH   [F4]  EXPAN/SHRINK"
    End Sub
    Private Sub CboCategory_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboCategory.KeyDown
        If e.KeyCode = Keys.Enter Then
            Dim Sql As String = ""
            ' The retired-staff filter only reaches the operator subquery, so it affects just the
            ' company-code branch below.
            If ChkRetdStaff.Checked = False Then Sql = " and isnull(Retd,'')<>'Y' "
            ' For these company codes the party list is limited to customers linked to a
            ' non-deleted operator, and the category text is ignored.
            If UCase(Trim(compcode)) = "ANNAI" Or UCase(Trim(compcode)) = "ANNA0" Or UCase(Trim(compcode)) = "HOANN" Or UCase(Trim(compcode)) = "KOVIL" Or UCase(Trim(compcode)) = "SRR34" Or UCase(Trim(compcode)) = "SRRM0" Or UCase(Trim(compcode)) = "SRRD2" Or UCase(Trim(compcode)) = "SRR50" Or UCase(Trim(compcode)) = "SRRA2" Or UCase(Trim(compcode)) = "SRR76" Or UCase(Trim(compcode)) = "SRR55" Or UCase(Trim(compcode)) = "SRR74" Or UCase(Trim(compcode)) = "SRR54" Or UCase(Trim(compcode)) = "KPAYR" Then
                CmbParty = FillComboBox1(CmbParty, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y' and CUSCODE IN(SELECT CUSCODE FROM OPERATOR WHERE ISNULL(DE,'')<>'Y' " & Sql & ") Order by CusName", MainCon, "", 1)
            Else
                ' A blank category or "ALL" lists every non-deleted customer.
                If Trim(CboCategory.Text) = "" Or Trim(CboCategory.Text) = "ALL" Then
                    CmbParty = FillComboBox1(CmbParty, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y'  Order by CusName", MainCon, "", 1)
                Else
                    CmbParty = FillComboBox1(CmbParty, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y' and category='" & Replace(Trim(CboCategory.Text), "'", "''") & "' Order by CusName", MainCon, "", 1)
                End If
            End If
            CboBranch.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 reloads the distinct categories and passes "ALL", the value the Enter branch
            ' treats as no filter.
            CboCategory = FillComboBoxNormal(CboCategory, "Select distinct Category From Customer Order By Category", MainCon, "ALL")
        End If
    End Sub

    Private Sub CboCategory_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCategory.Leave
        BackColorSk(sender, 0)
    End Sub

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
    ''' The colour is reset on each layout pass as well as on Leave.
    ''' </summary>
    Private Sub TxtToAmt_Layout(ByVal sender As Object, ByVal e As System.Windows.Forms.LayoutEventArgs) Handles TxtToAmt.Layout
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtToAmt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtToAmt.Leave
        BackColorSk(sender, 0)
    End Sub
End Class
