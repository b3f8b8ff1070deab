' Moves the grid's selected receipt to another branch when Enter is pressed in CboFind, and sets
' control colours as focus changes. The key handler reads the new branch number from the combo
' text after a backtick and checks that it and the user code in frmRENVARA are nonzero. After
' confirmation it sends one SQL batch through SKCREATE on TranCon that rewrites Branch in
' Collection and FineTrans for the row's key columns. On success cmdSummary_Click reloads the
' summary; the Enter and Leave handlers only call BackColorSk with the sender and a code.
Imports System.Data.SqlClient
Partial Public Class FrmAdd
    Inherits System.Windows.Forms.Form

    Private Sub CboFind_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboFind.KeyDown
        ' Escape clears FindResult and hides the panel without saving. Enter starts the branch
        ' change.
        If e.KeyCode = Keys.Escape Then
            FindResult = ""
            PanelFind.Visible = False
        ElseIf e.KeyCode = Keys.Enter Then
            ' The panel closes before any check, so a rejected branch or user still dismisses it
            ' and FindResult keeps its value.
            PanelFind.Visible = False

            ' Val reads the leading digits of the text after the first backtick, so "North `12"
            ' gives 12. With no backtick InStr returns 0 and Mid starts at 1, so "North" yields 0
            ' and is rejected.
            If Val(Trim(Mid(Trim(CboFind.Text), InStr(Trim(CboFind.Text), "`") + 1))) = 0 Then
                MsgBox("Invalid Branch Name", MsgBoxStyle.OkOnly)
                Exit Sub
            End If
            ' The user code is also written to EdiStaff, so zero or non-numeric text stops the
            ' update here.
            If Val(Trim(frmRENVARA.lblusercode.Text)) = 0 Then
                MsgBox("Invalid User", MsgBoxStyle.OkOnly)
                Exit Sub
            End If

            Dim sChangeReason As String = ""

            If MsgBox("Confirm Branch UpDate", MsgBoxStyle.YesNo, "A.Raman") = MsgBoxResult.Yes Then
                Dim Ichk As Boolean = False
                ' The old branch from the grid is recorded, for example "Branch Change : 5", and
                ' written to DelReason in both tables.
                sChangeReason = "Branch Change : " & Val(MsfReport(MsfReport.Row, "Branch"))

                ' The WHERE clause matches on the old branch from the grid. EdiTime holds the time
                ' only and is not zero-padded, for example 9:5:3.
                ' Collection and FineTrans are updated in one batch in one transaction; with
                ' XACT_ABORT an error in either rolls both back. Ichk becomes True only if both
                ' updates are saved.
                If SKCREATE("SET XACT_ABORT ON BEGIN TRAN Update Collection  set Branch=" & Val(Trim(Mid(Trim(CboFind.Text), InStr(Trim(CboFind.Text), "`") + 1))) & ",Transfered='',DelReason='" & Trim(sChangeReason) & "',Edi='Y',EdiStaff=" & Val(Trim(frmRENVARA.lblusercode.Text)) & ",EdiTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(MsfReport(MsfReport.Row, "RefNo")) & " and RecIssNo=" & Val(MsfReport(MsfReport.Row, "RecIssNo")) & " and Branch=" & Val(MsfReport(MsfReport.Row, "Branch")) & " and YearControl='" & Replace(Trim(MsfReport(MsfReport.Row, "YearControl")), "'", "''") & "' and RDate='" & Format(MsfReport(MsfReport.Row, "RDate"), "dd/MMM/yyyy") & "' and cashcountercode='" & Replace(Trim(MsfReport(MsfReport.Row, "CashCounterCode")), "'", "''") & "' and node_id='" & Replace(Trim(MsfReport(MsfReport.Row, "Node_Id")), "'", "''") & "' " & "Update FineTrans set Branch=" & Val(Trim(Mid(Trim(CboFind.Text), InStr(Trim(CboFind.Text), "`") + 1))) & ",Transfered='',DelReason='" & Trim(sChangeReason) & "',Edi='Y',EdiStaff=" & Val(Trim(frmRENVARA.lblusercode.Text)) & ",EdiTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(MsfReport(MsfReport.Row, "RefNo")) & " and RecIssNo=" & Val(MsfReport(MsfReport.Row, "RecIssNo")) & " and Branch=" & Val(MsfReport(MsfReport.Row, "Branch")) & " and YearControl='" & Replace(Trim(MsfReport(MsfReport.Row, "YearControl")), "'", "''") & "' and RDate='" & Format(MsfReport(MsfReport.Row, "RDate"), "dd/MMM/yyyy") & "' and cashcountercode='" & Replace(Trim(MsfReport(MsfReport.Row, "CashCounterCode")), "'", "''") & "' and node_id='" & Replace(Trim(MsfReport(MsfReport.Row, "Node_Id")), "'", "''") & "' COMMIT TRAN", TranCon) = True Then Ichk = True
                If Ichk = True Then
                    MsgBox("UpDate Success", MsgBoxStyle.OkOnly)
                    ' Rerunning the summary reloads MsfReport, so the moved row shows its new
                    ' branch.
                    cmdSummary_Click(cmdSummary, SKClick)
                Else
                    MsgBox("Fail", MsgBoxStyle.OkOnly)
                End If

                ' Reached after success or failure, but not when the confirmation is answered No.
                FindResult = ""
                PanelFind.Visible = False
            End If
        End If
    End Sub

    Private Sub CboFind_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboFind.Leave

        ' Leaving the combo passes 0, while the radio handlers below pass 1 on Enter and 2 on
        ' Leave.
        BackColorSk(sender, 0)

    End Sub

    Private Sub RadioPBView_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
        BackColorSk(sender, 1)
    End Sub

    Private Sub RadioPBView_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        BackColorSk(sender, 2)
    End Sub

    Private Sub RadioJewelView_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
        BackColorSk(sender, 1)
    End Sub

    Private Sub RadioJewelView_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        BackColorSk(sender, 2)
    End Sub

    Private Sub RadioAllView_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
        BackColorSk(sender, 1)
    End Sub
    Private Sub RadioAllView_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        BackColorSk(sender, 2)
    End Sub

End Class
