' Moves the outstanding record selected in the MsfReport grid to another branch, and adds keyboard
' and focus handling for the filter controls. Pressing Enter in the CboFind panel reads a branch
' code and asks for confirmation. It then runs two updates on TranCon, first Collection and then
' OutStanding, and refreshes the summary through cmdSummary_Click when both succeed. Enter/Leave
' handlers recolour controls through BackColorSk. Enter on ChkSalary moves focus according to the
' collection mode, and Enter on ChkRetdStaff reloads the CmbParty list before focusing it.
Imports System.Drawing.Printing
Imports System.ComponentModel.TypeConverter
Imports System.Data.SqlClient
Imports System
Imports System.Drawing.Text
Partial Public Class FrmOutStandingMulty
    Inherits System.Windows.Forms.Form

    Private Sub CboFind_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboFind.KeyDown
        ' Escape abandons the move: FindResult is cleared and the panel closes without touching
        ' the database.
        If e.KeyCode = Keys.Escape Then
            FindResult = ""
            PanelFind.Visible = False
        ElseIf e.KeyCode = Keys.Enter Then
            ' The panel is hidden before validation, so a rejected branch or user still leaves it
            ' closed.
            PanelFind.Visible = False
            ' The branch code is the number after the backtick, e.g. "Town `12" gives Mid from the
            ' character after "`", " 12", so 12. Without a backtick InStr returns 0, Mid starts at
            ' 1, and Val("Town") is 0, which is rejected.
            If Val(Trim(Mid(Trim(CboFind.Text), InStr(Trim(CboFind.Text), "`") + 1))) = 0 Then MsgBox("Invalid Branch Name") : Exit Sub
            If Val(Trim(frmRENVARA.lblusercode.Text)) = 0 Then MsgBox("Invalid User") : Exit Sub
            Dim UpDown As String = ""
            Dim K As Boolean = False
            If MsgBox("Confirm Branch UpDate", MsgBoxStyle.YesNo, "M.Arul") = MsgBoxResult.Yes Then
                K = False
                ' The reason stores the row's current branch number, so the edited record keeps
                ' where it came from.
                Dim Delreason As String = "Branch Change : " & Val(MsfReport.Item(MsfReport.Row, "Branch"))
                ' The WHERE clause matches the grid row on RefNo, RecIssNo, the old Branch,
                ' YearControl, RDate, CashCounterCode and Node_Id. Text values have single quotes
                ' doubled. EdiTime is built without zero padding, e.g. 9:05:07 is written as
                ' 9:5:7.
                Dim strsql As String = "Update Collection  set Branch=" & _
                Val(Trim(Mid(Trim(CboFind.Text), InStr(Trim(CboFind.Text), "`") + 1))) & _
                ",Transfered=''" & _
                ",DelReason='" & Trim(Delreason) & "'" & _
                ",Edi='Y'" & _
                ",EdiStaff=" & Val(Trim(frmRENVARA.lblusercode.Text)) & _
                ",EdiTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "'" & _
                " where refno=" & Val(MsfReport.Item(MsfReport.Row, "RefNo")) & _
                " and RecIssNo=" & Val(MsfReport.Item(MsfReport.Row, "RecIssNo")) & _
                " and Branch=" & Val(MsfReport.Item(MsfReport.Row, "Branch")) & _
                " and YearControl='" & Replace(Trim(MsfReport.Item(MsfReport.Row, "YearControl")), "'", "''") & _
                "' and RDate='" & Format(MsfReport.Item(MsfReport.Row, "RDate"), "dd/MMM/yyyy") & _
                "' and cashcountercode='" & Replace(Trim(MsfReport.Item(MsfReport.Row, "CashCounterCode")), "'", "''") & _
                "' and node_id='" & Replace(Trim(MsfReport.Item(MsfReport.Row, "Node_Id")), "'", "''") & "' "
                ' The OutStanding update uses the same key and values, and runs only if the
                ' Collection update reports True.
                If SKCREATE(strsql, TranCon) = True Then
                    Dim strsql1 As String = "Update OutStanding set Branch=" & _
                    Val(Trim(Mid(Trim(CboFind.Text), InStr(Trim(CboFind.Text), "`") + 1))) & _
                    ",Transfered=''" & _
                    ",DelReason='" & Trim(Delreason) & "'" & _
                    ",Edi='Y'" & _
                    ",EdiStaff=" & Val(Trim(frmRENVARA.lblusercode.Text)) & _
                    ",EdiTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "'" & _
                    " where refno=" & Val(MsfReport.Item(MsfReport.Row, "RefNo")) & _
                        " and RecIssNo=" & Val(MsfReport.Item(MsfReport.Row, "RecIssNo")) & _
                        " and Branch=" & Val(MsfReport.Item(MsfReport.Row, "Branch")) & _
                        " and YearControl='" & Replace(Trim(MsfReport.Item(MsfReport.Row, "YearControl")), "'", "''") & _
                        "' and RDate='" & Format(MsfReport.Item(MsfReport.Row, "RDate"), "dd/MMM/yyyy") & _
                        "' and cashcountercode='" & Replace(Trim(MsfReport.Item(MsfReport.Row, "CashCounterCode")), "'", "''") & _
                        "' and node_id='" & Replace(Trim(MsfReport.Item(MsfReport.Row, "Node_Id")), "'", "''") & "' "
                    ' K becomes True only when both updates report success; otherwise "Fail" is
                    ' shown.
                    If SKCREATE(strsql1, TranCon) = True Then K = True

                End If
                If K = True Then
                    MsgBox("UpDate Success")
                    ' Reruns the summary with SKClick as event arguments, so the grid reflects the
                    ' new branch.
                    cmdSummary_Click(cmdSummary, SKClick)
                Else
                    MsgBox("Fail")
                End If
                ' Clears FindResult after a confirmed attempt, successful or not.
                FindResult = ""
                PanelFind.Visible = False
            End If
        End If
    End Sub

    Private Sub CboFind_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboFind.Leave
        ' Leave here passes 0, while the other Leave handlers in this file pass 2.
        BackColorSk(sender, 0)
    End Sub
    ''' <summary>
    ''' Each Enter handler passes 1 and each of the remaining Leave handlers passes 2 to
    ''' BackColorSk.
    ''' </summary>
    Private Sub RadioPBView_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioPBView.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub RadioPBView_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioPBView.Leave
        BackColorSk(sender, 2)
    End Sub

    Private Sub RadioJewelView_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioJewelView.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub RadioJewelView_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioJewelView.Leave
        BackColorSk(sender, 2)
    End Sub

    Private Sub RadioAllView_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioAllView.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub RadioAllView_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioAllView.Leave
        BackColorSk(sender, 2)
    End Sub
    Private Sub ChkSalary_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkSalary.CheckedChanged
    End Sub

    Private Sub ChkSalary_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkSalary.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub ChkSalary_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkSalary.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' CASH and PETTYCASH skip the bank selection and go straight to the remarks box.
            If Trim(CboColl.Text) = "CASH" Or Trim(CboColl.Text) = "PETTYCASH" Then
                TxtRemarks.Focus()
            Else
                CboBank.Focus()
            End If
        End If
    End Sub
    Private Sub ChkSalary_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkSalary.Leave
        BackColorSk(sender, 2)
    End Sub
    Private Sub ChkRetdStaff_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkRetdStaff.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub ChkRetdStaff_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkRetdStaff.KeyDown
        If e.KeyCode = Keys.Enter Then
            Dim SKRetdStr As String = ""
            ' When unchecked, operators with Retd='Y' are excluded. isnull lets a null Retd count
            ' as not 'Y', so those operators stay listed.
            If Not ChkRetdStaff.Checked Then
                SKRetdStr = " and isnull(Retd,'')<>'Y' "
            End If
            ' For these company codes the category filter is ignored and the list matches the
            ' "ALL" case.
            If UCase(Trim(compcode)) = "ANNAI" Or UCase(Trim(compcode)) = "ANNA0" Or UCase(Trim(compcode)) = "HOANN" Or UCase(Trim(compcode)) = "KOVIL" Or UCase(Trim(compcode)) = "SRR34" Or UCase(Trim(compcode)) = "SRRM0" Or UCase(Trim(compcode)) = "SRRD2" Or UCase(Trim(compcode)) = "SRR50" Or UCase(Trim(compcode)) = "SRRA2" Or UCase(Trim(compcode)) = "SRR76" Or UCase(Trim(compcode)) = "SRR55" Or UCase(Trim(compcode)) = "SRR74" Or UCase(Trim(compcode)) = "SRR54" Or UCase(Trim(compcode)) = "KPAYR" Then
                ' Lists customers whose de is not 'Y' and whose CusCode appears in OPERATOR with
                ' de not 'Y', plus the Retd filter when it applies. The combo returned by
                ' FillComboBox1 replaces CmbParty.
                CmbParty = FillComboBox1(CmbParty, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y' and CUSCODE IN(SELECT CUSCODE FROM OPERATOR WHERE ISNULL(DE,'')<>'Y' " & SKRetdStr & ") Order by CusName", MainCon, "", 1)
            ElseIf Trim(CboCategory.Text) = "" Or Trim(CboCategory.Text) = "ALL" Then
                CmbParty = FillComboBox1(CmbParty, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y'  and CUSCODE IN(SELECT CUSCODE FROM OPERATOR WHERE ISNULL(DE,'')<>'Y' " & SKRetdStr & ")  Order by CusName", MainCon, "", 1)
            Else
                ' Adds the chosen category to the same query, with quotes in the category text
                ' doubled.
                CmbParty = FillComboBox1(CmbParty, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y'  and CUSCODE IN(SELECT CUSCODE FROM OPERATOR WHERE ISNULL(DE,'')<>'Y' " & SKRetdStr & ") and category='" & Replace(Trim(CboCategory.Text), "'", "''") & "' Order by CusName", MainCon, "", 1)
            End If
            ' Focus moves to the refreshed party list so selection continues by keyboard.
            CmbParty.Focus()
        End If
    End Sub

    Private Sub ChkRetdStaff_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkRetdStaff.Leave
        BackColorSk(sender, 2)
    End Sub

    Private Sub DtpDueDate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DtpDueDate.ValueChanged

    End Sub
End Class
