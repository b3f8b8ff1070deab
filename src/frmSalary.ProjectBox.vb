' Wires the salary form's project combo box: entering it calls BackColorSk and opens its dropdown,
' F1 reloads active projects from the database, and Enter moves focus to the staff box.
Imports System.Data.SqlClient
Partial Public Class frmSalary
    Inherits System.Windows.Forms.Form

#Region "GotFocusBackcolor"

    Private Sub cboProject_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboProject.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub cboProject_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboProject.GotFocus
        ' Sending F4 opens the combo's dropdown list as soon as it gains focus.
        SendKeys.Send("{f4}")
    End Sub

#End Region

#Region "KeyPress"
    
    Private Sub cboProject_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboProject.KeyDown

        If e.KeyCode = Keys.F1 Then
            ' Projects whose Active flag is N are left out, and isnull keeps projects with a null
            ' flag in the list.
            cboProject = conset.FillComboBox(cboProject, "select ProjectName Name,ProjectCode Code from Project where isnull(Active,'')<>'N' Order By ProjectCode", conset.MainCon, "")
            If cboProject.Items.Count > 0 Then
                ' Preselects the lowest ProjectCode.
                cboProject.Text = CStr(cboProject.Items(0))
            Else
                MsgBox("Project Name Empty")
            End If
        End If
        If e.KeyCode = Keys.Enter Then
            cboStaff.Focus()
        End If

    End Sub

#End Region

End Class
