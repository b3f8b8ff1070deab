' Handles keys on the results grid and the focus colouring of the filter fields. Pressing D on a
' grid row writes that row's keys to SupSalPrint.txt in SKCurDir and, if the user answers Yes,
' calls RecPrint. Pressing Delete checks the user code and SK20 access, then refuses rows whose
' Collection entry has bckup='Y'. Otherwise it asks for a reason, marks the FineTrans row deleted
' and reloads the grid through CmdView_Click. Enter on the category box fills the party list and
' moves focus to the branch box.
Imports System.Data.SqlClient

Partial Public Class FrmAdd
    Inherits System.Windows.Forms.Form

    'Recept Print 
    Private Sub DataView_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataView.KeyDown
        ' Labels are padded with spaces so every colon lands after 12 characters: "RefNo" is 5
        ' plus 7, "RecIssNo" is 8 plus 4, and "YearControl" is 11 plus 1.
        If e.KeyCode = Keys.D Then
            With DataView
                ' OpenMode.Output truncates the file, so it only ever holds the current row,
                ' always through file number 1.
                FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
                PrintLine(1, "RefNo" & Space(7) & ":" & Val(.Item("RefNo", .CurrentRow.Index).Value()))
                PrintLine(1, "RecIssNo" & Space(4) & ":" & Val(.Item("RecIssNo", .CurrentRow.Index).Value()))
                ' BillType is always written as I, whatever the row holds.
                PrintLine(1, "BillType" & Space(4) & ":" & "I")
                PrintLine(1, "YearControl" & Space(1) & ":" & Trim(.Item("YearControl", .CurrentRow.Index).Value()))
                PrintLine(1, "BillDate" & Space(4) & ":" & Format(.Item("RDate", .CurrentRow.Index).Value(), "dd/MMM/yyyy"))
                ' The file is closed before the dialog so it is complete before RecPrint can run.
                FileClose(1)
                ' MsgReturn is preset to "No", so closing the dialog without choosing does not
                ' print; the other globals configure FrmMsgBox1.
                MsgReturn = "No" : MsgMessage = "Do You Want Print ?"
                MsgTitle = "S.Solsatro" : MsgShow = "2" : MsgFocus = "1" : FrmMsgBox1.ShowDialog()
                If MsgReturn = "Yes" Then RecPrint()
            End With
        ElseIf e.KeyCode = Keys.Escape Then
            ' Escape hides the FrameView panel that holds the grid.
            FrameView.Visible = False
        ElseIf e.KeyCode = Keys.Delete Then
            ' A blank or non-numeric user code gives Val of 0 and is rejected before the
            ' permission check.
            If Val(Trim(frmRENVARA.lblusercode.Text)) = 0 Then : MsgBox("Invalid User") : Exit Sub : End If
            If SKAccess("SK20", Val(Trim(frmRENVARA.lblusercode.Text))) = False Then : MsgBox("You are not Authorised") : Exit Sub : End If
            Dim SqlT As String, RACHK As SqlDataReader
            ' The row is matched on seven columns: RefNo, RecIssNo, Branch, YearControl, RDate,
            ' CashCounterCode and Node_Id. The update below uses the same set, so both statements
            ' target the same record. Numbers go through Val, text has single quotes doubled, and
            ' RDate is formatted as dd/MMM/yyyy.
            SqlT = "select * from Collection C where refno=" & Val(DataView.Item("RefNo", DataView.CurrentRow.Index).Value) & " and RecIssNo=" & Val(DataView.Item("RecIssNo", DataView.CurrentRow.Index).Value) & " and Branch=" & Val(DataView.Item("Branch", DataView.CurrentRow.Index).Value) & " and reciss='R' and YearControl='" & Replace(Trim(DataView.Item("YearControl", DataView.CurrentRow.Index).Value), "'", "''") & "' and RDate='" & Format(DataView.Item("RDate", DataView.CurrentRow.Index).Value(), "dd/MMM/yyyy") & "' and cashcountercode='" & Replace(Trim(DataView.Item("CashCounterCode", DataView.CurrentRow.Index).Value), "'", "''") & "' and node_id='" & Replace(Trim(DataView.Item("Node_Id", DataView.CurrentRow.Index).Value), "'", "''") & "' and isnull(bckup,'')='Y'"
            RACHK = SKDATA(SqlT, TranCon)
            ' The reader is closed on both paths so TranCon is free for the update that follows.
            If RACHK.Read = True Then : RACHK.Close() : MsgBox("Not Allow Delete") : Exit Sub : End If
            RACHK.Close()

            If MsgBox("Confirm Delete", MsgBoxStyle.YesNo, "S.Solsatro") = MsgBoxResult.Yes Then
                ' InputBox returns an empty string on Cancel, so cancelling fails the length check
                ' and aborts.
                Dim W As Boolean = False : Dim DelReason As String = InputBox("Delete Reason", "S.Solsatro")
                ' The reason is trimmed before counting. It needs 4 characters for these four
                ' company codes and 10 for the rest, so "  abc " counts as 3 and is refused
                ' everywhere.
                If UCase(Trim(compcode)) = "ANNAI" Or UCase(Trim(compcode)) = "ANNA0" Or UCase(Trim(compcode)) = "KOVIL" Or UCase(Trim(compcode)) = "HOANN" Then
                    If Len(Trim(DelReason)) < 4 Then : MsgBox("Reason Minimum 4 Letters") : Exit Sub : End If
                Else
                    If Len(Trim(DelReason)) < 10 Then : MsgBox("Reason Minimum 10 Letters") : Exit Sub : End If
                End If

                ' This is a soft delete: no row is removed. It sets de='Y', clears Transfered, and
                ' stores the reason, staff code and time. The time has no zero padding, so 9:05:03
                ' is saved as "9:5:3".
                SqlT = "Update FineTrans set Transfered='',DelReason='" & Replace(Trim(DelReason), "'", "''") & "',de='Y',DeStaff=" & Val(Trim(frmRENVARA.lblusercode.Text)) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(DataView.Item("RefNo", DataView.CurrentRow.Index).Value) & " and RecIssNo=" & Val(DataView.Item("RecIssNo", DataView.CurrentRow.Index).Value) & " and Branch=" & Val(DataView.Item("Branch", DataView.CurrentRow.Index).Value) & " and YearControl='" & Replace(Trim(DataView.Item("YearControl", DataView.CurrentRow.Index).Value), "'", "''") & "' and RDate='" & Format(DataView.Item("RDate", DataView.CurrentRow.Index).Value(), "dd/MMM/yyyy") & "' and cashcountercode='" & Replace(Trim(DataView.Item("CashCounterCode", DataView.CurrentRow.Index).Value), "'", "''") & "' and node_id='" & Replace(Trim(DataView.Item("Node_Id", DataView.CurrentRow.Index).Value), "'", "''") & "' "
                If SKCREATE(SqlT, TranCon) = True Then W = True
                If W = True Then
                    ' Reruns the View button handler to reload the grid after the update.
                    Call CmdView_Click(CmdView, SKClick)
                Else
                    MsgBox("Fail")
                End If

            End If
        End If
    End Sub
    Private Sub CboCategory_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCategory.Enter
        BackColorSk(sender, 1)
        ' Tells the user which keys work while the category box has focus.
        LblHelp.Text = "[F1]  REFRESH   [F4]  EXPAN/SHRINK"
    End Sub

    Private Sub CboCategory_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboCategory.KeyDown

        If e.KeyCode = Keys.Enter Then
            ' For the listed company codes, the category is ignored and only customers also in a
            ' non-deleted Operator row are offered. Otherwise a blank or ALL category lists every
            ' non-deleted customer, and any other text filters by category.
            If UCase(Trim(compcode)) = "ANNAI" Or UCase(Trim(compcode)) = "ANNA0" Or UCase(Trim(compcode)) = "HOANN" Or UCase(Trim(compcode)) = "KOVIL" Or UCase(Trim(compcode)) = "SRR34" Or UCase(Trim(compcode)) = "SRRM0" Or UCase(Trim(compcode)) = "SRRD2" Or UCase(Trim(compcode)) = "SRR50" Or UCase(Trim(compcode)) = "SRRA2" Or UCase(Trim(compcode)) = "SRR76" Or UCase(Trim(compcode)) = "SRR55" Or UCase(Trim(compcode)) = "SRR74" Or UCase(Trim(compcode)) = "SRR54" Or UCase(Trim(compcode)) = "KPAYR" Then
                CmbParty = FillComboBox1(CmbParty, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y' and CUSCODE IN(SELECT CUSCODE FROM OPERATOR WHERE ISNULL(DE,'')<>'Y') Order by CusName", MainCon, "", 1)
            Else
                If Trim(CboCategory.Text) = "" Or Trim(CboCategory.Text) = "ALL" Then
                    CmbParty = FillComboBox1(CmbParty, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y'  Order by CusName", MainCon, "", 1)
                Else
                    CmbParty = FillComboBox1(CmbParty, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y' and category='" & Replace(Trim(CboCategory.Text), "'", "''") & "' Order by CusName", MainCon, "", 1)
                End If
            End If
            CboBranch.Focus()

        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 reloads the distinct categories, passing ALL as an extra entry.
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
    ''' This runs on each layout pass of TxtToAmt, not only on focus loss, and resets its colour.
    ''' </summary>
    Private Sub TxtToAmt_Layout(ByVal sender As Object, ByVal e As System.Windows.Forms.LayoutEventArgs) Handles TxtToAmt.Layout

        BackColorSk(sender, 0)

    End Sub

    Private Sub TxtToAmt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtToAmt.Leave

        BackColorSk(sender, 0)

    End Sub

End Class
