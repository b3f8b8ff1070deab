Partial Public Class FrmWorkScheduleTran
    Inherits System.Windows.Forms.Form

    Private Sub CmdDueDate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdDueDate.Click
        FileOpen(1, SKCurDir & "\jewellers.txt", OpenMode.Input, OpenAccess.Read, , Len(1))
        Dim I As Integer = 0
        While Not EOF(1)
            I = I + 1
            ap = LineInput(1)
            If I = 21 Then DepartMentcode = Mid(Trim(ap), 13)
        End While
        FileClose(1)
        ' Val gives 0 for an empty or non-numeric code, which lists every department.
        If Val(DepartMentcode) > 0 Then
            CboDepartmentR = FillComboBox(CboDepartmentR, "select DepartMent Name,DepartmentCode Code from DepartMent where departmentcode=" & Val(DepartMentcode) & " Order By DepartMent", MainCon, "")
            If CboDepartmentR.Items.Count > 0 Then
                CboDepartmentR.Text = CboDepartmentR.Items(0)
            Else : MsgBox("Department Name Empty")
            End If
        Else
            CboDepartmentR = FillComboBox(CboDepartmentR, "select DepartMent Name,DepartmentCode Code from DepartMent  Order By DepartMent", MainCon, "ALL")
            If CboDepartmentR.Items.Count > 0 Then
                CboDepartmentR.Text = CboDepartmentR.Items(0)
            Else : MsgBox("Department Name Empty")
            End If
        End If
        Call ViewPopUP()
    End Sub

    Private Sub SkTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        ' The timer is disabled before the message box so later ticks raise no second box; End
        ' then stops the whole application.
        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then SkTimer.Enabled = False : MsgBox("License Expired") : End
    End Sub


End Class
