' Handles the department combo: Enter and Leave pass 1 and 0 to BackColorSk, the Enter key loads
' cboStaff with operators filtered by the chosen branch and department plus an ALL entry, and F1
' reloads the department list.
Imports System.Data.SqlClient
Imports System.Math
Partial Public Class FrmSalaryS
    Inherits System.Windows.Forms.Form

    Private Sub CboDepartment_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboDepartment.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboDepartment_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboDepartment.KeyDown
        Dim StrSql As String
        If e.KeyCode = Keys.Enter Then

            StrSql = "select OperName Name,Oper_Code Code from Operator " & _
                        "where isnull(de,'')<>'Y' and isnull(Retd,'')<>'Y' "

            ' The code follows the backtick: "Sales`12" gives InStr 6, Mid from 7 yields "12", Val
            ' 12. Without a backtick, Val of "Sales" is 0, so no filter is added.
            If Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1)) > 0 Then
                ' Only operators with an open, non-deleted OperDepartMent row in that branch
                ' qualify.
                StrSql = StrSql & " and oper_code in(Select Oper_Code from OperDepartMent where isnull(EndDate,'')='' and isnull(De,'')<>'Y' " & _
                        "and branch=" & Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1)) & ") "
            End If

            If Val(Trim(Mid(CboDepartment.Text, InStr(Trim(CboDepartment.Text), "`") + 1))) > 0 Then
                StrSql = StrSql & " and DepartmentCode=" & Val(Mid(Trim(CboDepartment.Text), InStr(Trim(CboDepartment.Text), "`") + 1)) & " "
            End If
            StrSql = StrSql & " order by Name"
            cboStaff = conset.FillComboBox1(cboStaff, StrSql, MainCon, "ALL", 1)

            cboStaff.Focus()
            ' F4 drops the focused staff list open so a name can be picked at once.
            System.Windows.Forms.SendKeys.Send("{F4}")
        ElseIf e.KeyCode = Keys.F1 Then
            ' Only active departments are listed, sorted by name.
            Me.CboDepartment = conset.FillComboBox(CboDepartment, "select Department Name,DepartmentCode Code from Department " & _
                                "where isnull(active,'')<>'N' order by Department", MainCon, "ALL")

        End If
    End Sub

    Private Sub CboDepartment_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboDepartment.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboDepartment_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboDepartment.SelectedIndexChanged

    End Sub
End Class
