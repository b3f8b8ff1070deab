' Lists staff for multi-shift assignment and lets the user mark rows in a grid before saving.
' CmdMulty_Click reads numeric codes from the shift, branch, department, staff and post combo
' boxes, builds a filtered query over Operator, and binds the result to MsfStaff. Each row also
' shows the staff member's most recent shift before the picked date. MsfStaff_KeyDown marks or
' unmarks rows through the Sele column and yellow or white row styles, and F3 calls Save only
' after a password prompt. The department combo is highlighted on entry, reset on leave, and
' reloaded with F1.
Imports System.Data.SqlClient

Partial Public Class FrmStaffShifts
    Inherits System.Windows.Forms.Form

    Private Sub CmdMulty_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdMulty.Click
        ' Combo texts carry a code after a backtick: for "Night`4", InStr finds the backtick at 6,
        ' Mid starts at 7 and Val gives 4. Text without a backtick yields Val of the whole name,
        ' usually 0, which stops the routine here.
        If Val(Trim(Mid(CboShift.Text, InStr(Trim(CboShift.Text), "`") + 1))) = 0 Then MsgBox("Shift is not Proper") : Exit Sub
        Dim Sel As String = ""

        ' A blank or "ALL" branch adds no branch filter.
        If Trim(CboBranch1.Text) = "" Or Trim(CboBranch1.Text) = "ALL" Then
        Else
            ' Only staff with an open-ended, non-deleted department record in the chosen branch
            ' qualify.
            Sel = Sel & " and Oper_Code in(Select Oper_Code from OperDepartMent where Branch in(" & Val(Trim(Mid(Trim(CboBranch1.Text), InStr(Trim(CboBranch1.Text), "`") + 1))) & ")  and isnull(EndDate,'')='' and isnull(De,'')<>'Y' )  "
        End If
        ' The department, staff and post filters are added only when their parsed code is
        ' positive, so any combination can narrow the list.
        If Val(Trim(Mid(CboDepart.Text, InStr(Trim(CboDepart.Text), "`") + 1))) > 0 Then Sel = Sel & " and DepartmentCode=" & Val(Trim(Mid(CboDepart.Text, InStr(Trim(CboDepart.Text), "`") + 1)))

        If Val(Trim(Mid(cboStaff.Text, InStr(Trim(cboStaff.Text), "`") + 1))) > 0 Then Sel = Sel & " and Oper_Code=" & Val(Trim(Mid(cboStaff.Text, InStr(Trim(cboStaff.Text), "`") + 1)))
        If Val(Trim(Mid(cboPost.Text, InStr(Trim(cboPost.Text), "`") + 1))) > 0 Then Sel = Sel & " and DesignationCode=" & Val(Trim(Mid(cboPost.Text, InStr(Trim(cboPost.Text), "`") + 1)))

        ' The blank Sele column holds the row's mark for the key handler. Shifts is the name from
        ' the latest non-deleted StaffShifts row strictly before the chosen date.
        Sel = "Select ' ' Sele,OperName StaffName,Oper_Code,(select top 1 Department from Department where Departmentcode=M.DepartmentCode) Department,(select top 1 Designation from Designation where DesignationCode=M.DesignationCode) Designation,(Select ShiftName from Shifts where ShiftCode=(select top 1 Shifts from StaffShifts where Oper_Code=M.Oper_Code and isnull(de,'')<>'Y' and RDate<'" & Format(DtpDate.Value, "dd/MMM/yyyy") & "' order by Rdate Desc)) Shifts from Operator M where isnull(de,'')<>'Y' " & Sel
        Sel = Sel & " Order by Department,Designation,StaffName "

        Dim CON As New SqlConnection
        CON.ConnectionString = MainStr
        CON.Open()
        Dim DAP As New SqlDataAdapter(Sel, CON)
        Dim DS As New DataSet
        DAP.Fill(DS, "StaffS" & Node_Id)
        CON.Close()

        With MsfStaff
            .Width = 970
            .Height = 430
            .Visible = True
            ' Clearing DataSource first forces the grid to rebind to the new table.
            .DataSource = Nothing
            .DataSource = DS.Tables("StaffS" & Node_Id)
            ' Column indexes are positional, so reordering the select list changes which column is
            ' resized or hidden.
            .Cols(1).Width = 300
            .Cols(2).Visible = False
            .Cols(3).Width = 200
            .Cols(4).Width = 250
            .Cols(5).Width = 150
            .Refresh()
        End With
    End Sub

    Private Sub MsfStaff_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MsfStaff.Click
    End Sub

    Private Sub MsfStaff_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfStaff.KeyDown
        Dim R, C As Integer
        With MsfStaff
            ' Space toggles only the current row between marked ("Y", yellow) and unmarked (blank,
            ' white).
            If e.KeyCode = Keys.Space Then
                Dim S As C1.Win.C1FlexGrid.CellStyle = Nothing
                S = .Styles.Add("Yellow")
                S.BackColor = Color.Yellow

                Dim W As C1.Win.C1FlexGrid.CellStyle = Nothing
                W = .Styles.Add("White")
                W.BackColor = Color.White

                R = .Row
                If .Item(.Row, "Sele") = "Y" Then
                    .Item(.Row, "Sele") = ""
                    For C = 0 To .Cols.Count - 1
                        .SetCellStyle(R, C, W)
                    Next
                Else
                    .Item(.Row, "Sele") = "Y"
                    For C = 0 To .Cols.Count - 1
                        .SetCellStyle(R, C, S)
                    Next
                End If
            ElseIf e.KeyCode = Keys.A Then
                Dim S As C1.Win.C1FlexGrid.CellStyle = Nothing
                S = .Styles.Add("Yellow")
                S.BackColor = Color.Yellow

                Dim W As C1.Win.C1FlexGrid.CellStyle = Nothing
                W = .Styles.Add("White")
                W.BackColor = Color.White
                For R = 1 To .Rows.Count - 1
                    .Item(R, "Sele") = "Y"
                    For C = 0 To .Cols.Count - 1
                        .SetCellStyle(R, C, S)
                    Next
                Next R
            ElseIf e.KeyCode = Keys.R Then
                Dim S As C1.Win.C1FlexGrid.CellStyle = Nothing
                S = .Styles.Add("Yellow")
                S.BackColor = Color.Yellow

                Dim W As C1.Win.C1FlexGrid.CellStyle = Nothing
                W = .Styles.Add("White")
                W.BackColor = Color.White
                For R = 1 To .Rows.Count - 1
                    .Item(R, "Sele") = ""
                    For C = 0 To .Cols.Count - 1
                        .SetCellStyle(R, C, W)
                    Next
                Next R
            ElseIf e.KeyCode = Keys.F3 Then
                MsgReturn = ""
                MsgMessage = "Enter Password"
                MsgTitle = "A.Smith"
                FrmMsgBox.TxtInput.PasswordChar = "*"
                FrmMsgBox.TxtInput.Text = ""
                MsgShow = "3"

                FrmMsgBox.ShowDialog()
                ' The password mask is removed after the dialog so later uses of FrmMsgBox show
                ' plain text.
                FrmMsgBox.TxtInput.PasswordChar = ""

                If UCase(Trim(MsgReturn)) = "MST" Then
                Else
                    MsgBox("Invalid Password")
                    Exit Sub
                End If
                Save()
            End If
        End With
    End Sub

    Private Sub CboDepart_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboDepart.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub CboDepart_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboDepart.KeyDown
        ' Enter is ignored here. F1 reloads the list with active departments, meaning those whose
        ' active flag is not 'N'.
        If e.KeyCode = Keys.Enter Then Exit Sub
        If e.KeyCode = Keys.F1 Then CboDepart = FillComboBox(CboDepart, "select Department Name,DepartmentCode Code from Department where isnull(active,'')<>'N' order by Department", MainCon, "")
    End Sub

    Private Sub CboDepart_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboDepart.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub cboPost_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboPost.SelectedIndexChanged

    End Sub
End Class
