' Handles focus and key events for the staff picker and its neighbouring options on the attendance
' form, and loads the staff list. The Enter key moves focus along a fixed chain: the staff box
' goes to RadioName, then CmdOk, and the retired-staff checkbox goes to RadioWork. Pressing F1 in
' cboStaff, or Enter on chkRetdEmp, builds one of three staff queries and hands it to
' FillListView. The query is chosen by ChkNewFormat and compcode, and then narrowed by the branch
' and department combos, DtpToDate and chkRetdEmp. A timer closes the whole program once
' MainForm's from-date passes its to-date.
Imports C1.Win.C1FlexGrid
Imports VB = Microsoft.VisualBasic
Partial Public Class FrmAttendance
    Inherits System.Windows.Forms.Form

    Private Sub C1FlexGrid1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles C1FlexGrid1.Click

    End Sub
    Private Sub RadioWork_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioWork.CheckedChanged

    End Sub
    ''' <summary>
    ''' Each Enter handler here calls BackColorSk with 1, and cboStaff_Leave calls it with 0, so the
    ''' two calls work as a pair.
    ''' </summary>
    Private Sub cboStaff_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboStaff.Enter
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' Enter only moves focus on to RadioName. F1 rebuilds the staff list from the current filter
    ''' controls, so changes to branch, department, date or the retired flag only show after F1 is
    ''' pressed again.
    ''' </summary>
    Private Sub cboStaff_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboStaff.KeyDown
        Dim Strsql As String
        If e.KeyCode = Keys.Enter Then
            RadioName.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' When ChkNewFormat is unchecked, the list comes from Mattd in the Else branch. When
            ' it is checked, the list comes either from the Employees table on TimeSoftServer or
            ' from Operator, depending on compcode.
            If ChkNewFormat.Checked Then
                ' compcode is trimmed and upper-cased before the compare, so " annai " matches
                ' "ANNAI" as well.
                If UCase(Trim(compcode)) = "ANNAI" Or UCase(Trim(compcode)) = "ANNA0" Or UCase(Trim(compcode)) = "KOVIL" Or UCase(Trim(compcode)) = "HOANN" Then
                    ' Joining dates are compared with DtpToDate formatted as day, month
                    ' abbreviation and year. Staff who join after the chosen to-date are left out.
                    ' The Status='Working' filter is added only while chkRetdEmp is unchecked.
                    Strsql = "select EmployeeName Name,EmployeeCode Code from " & TimeSoftServer & ".etimetracklite1.dbo.Employees where DOJ<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' " & IIf(chkRetdEmp.Checked = True, "", " AND Status='Working' ")
                    ' The branch id is the text after the first backtick. For "Main`12", InStr
                    ' gives 5, Mid from 6 gives "12", and Val gives 12, so the filter is added.
                    ' With no backtick, InStr gives 0 and Mid returns the whole text. Text that
                    ' starts with a letter then gives Val 0, so no branch filter is added.
                    If Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1)) > 0 Then
                        ' Employees rows carry no branch, so they are matched through
                        ' Operator.Attncode. The branch must come from an OperDepartMent row whose
                        ' EndDate is empty and whose De is not 'Y'.
                        Strsql = Strsql & " and EmployeeCode in(Select Attncode from Operator where JDate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and oper_code in(Select Oper_Code from OperDepartMent where isnull(EndDate,'')='' and isnull(De,'')<>'Y' and branch=" & Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1)) & ")) "
                    End If
                    ' The department id is parsed from CboDepartment the same way as the branch
                    ' id. Zero or no number means no department filter.
                    If Val(Mid(Trim(CboDepartment.Text), InStr(Trim(CboDepartment.Text), "`") + 1)) > 0 Then
                        Strsql = Strsql & " and EmployeeCode in(Select Attncode from Operator where JDate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and DepartmentCode=" & Val(Mid(Trim(CboDepartment.Text), InStr(Trim(CboDepartment.Text), "`") + 1)) & ") "
                    End If
                    Strsql = Strsql & " order by Name"
                Else
                    ' This Operator query uses Retd instead of Status. Rows with a null Retd count
                    ' as not retired, because of the isnull.
                    Strsql = "select OperName Name,Oper_Code Code from Operator where JDate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' " & IIf(chkRetdEmp.Checked = True, "", " AND isnull(Retd,'')<>'Y' ")
                    If Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1)) > 0 Then
                        Strsql = Strsql & " and oper_code in(Select Oper_Code from OperDepartMent where isnull(EndDate,'')='' and isnull(De,'')<>'Y' and branch=" & Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1)) & ") "
                    End If
                    If Val(Mid(Trim(CboDepartment.Text), InStr(Trim(CboDepartment.Text), "`") + 1)) > 0 Then
                        Strsql = Strsql & " and DepartmentCode=" & Val(Mid(Trim(CboDepartment.Text), InStr(Trim(CboDepartment.Text), "`") + 1)) & " "
                    End If
                    ' Only for these two compcode values, the listed Oper_Code values are removed
                    ' from the list. The isnull means a null code is compared as 0.
                    If UCase(Trim(compcode)) = "SRRM0" Or UCase(Trim(compcode)) = "SRRD2" Then
                        Strsql = Strsql & " and isnull(Oper_Code,0) not in(1,158.10000) "
                    End If
                    Strsql = Strsql & " order by Name"
                End If
                ' FillListView is given cboStaff, the width 550, the query, MainCon and the header
                ' text, and its return value is assigned back to cboStaff.
                cboStaff = FillListView(cboStaff, 550, Strsql, MainCon, "ALL         STAFF NAME")
            Else
                ' Only the Mattd query tests the retired state by date. While chkRetdEmp is
                ' unchecked, it keeps only rows whose retdate equals the fixed value in the query.
                cboStaff = FillListView(cboStaff, 550, "select MName Name,MCode Code from Mattd " & IIf(chkRetdEmp.Checked = True, "", " where retdate='01/Jan/1900'") & "  order by MName", MainCon, "ALL         STAFF NAME")
            End If


        End If

    End Sub
    Private Sub RadioCode_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioCode.Enter
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' Enter on RadioCode, RadioDate or RadioName goes straight to CmdOk. Enter on RadioLate or
    ''' RadioPresentofweekoff goes back to cboStaff.
    ''' </summary>
    Private Sub RadioCode_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RadioCode.KeyDown
        If e.KeyCode = Keys.Enter Then
            CmdOk.Focus()
        End If
    End Sub

    Private Sub RadioLate_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioLate.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub RadioLate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RadioLate.KeyDown
        If e.KeyCode = Keys.Enter Then
            cboStaff.Focus()
        End If
    End Sub

    Private Sub RadioPresentofweekoff_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioPresentofweekoff.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub RadioPresentofweekoff_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RadioPresentofweekoff.KeyDown
        If e.KeyCode = Keys.Enter Then
            cboStaff.Focus()
        End If
    End Sub

    Private Sub RadioDate_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioDate.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub RadioDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RadioDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            CmdOk.Focus()
        End If
    End Sub

    Private Sub RadioName_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioName.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub RadioName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RadioName.KeyDown
        If e.KeyCode = Keys.Enter Then
            CmdOk.Focus()
        End If
    End Sub

    Private Sub cboStaff_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub DtpToDate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DtpToDate.ValueChanged

    End Sub

    Private Sub chkRetdEmp_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkRetdEmp.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter here reloads the list with the current checkbox state, so turning retired staff on or
    ''' off takes effect at once.
    ''' </summary>
    Private Sub chkRetdEmp_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles chkRetdEmp.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Builds the same queries as the F1 branch of cboStaff_KeyDown. A change to either
            ' copy must be made in the other as well, or the two ways of loading the list will
            ' return different staff.
            If ChkNewFormat.Checked Then
                Dim Strsql As String
                If UCase(Trim(compcode)) = "ANNAI" Or UCase(Trim(compcode)) = "ANNA0" Or UCase(Trim(compcode)) = "KOVIL" Or UCase(Trim(compcode)) = "HOANN" Then
                    Strsql = "select EmployeeName Name,EmployeeCode Code from " & TimeSoftServer & ".etimetracklite1.dbo.Employees where DOJ<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' " & IIf(chkRetdEmp.Checked = True, "", " AND Status='Working' ")
                    If Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1)) > 0 Then
                        Strsql = Strsql & " and EmployeeCode in(Select Attncode from Operator where JDate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and oper_code in(Select Oper_Code from OperDepartMent where isnull(EndDate,'')='' and isnull(De,'')<>'Y' and branch=" & Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1)) & ")) "
                    End If
                    If Val(Mid(Trim(CboDepartment.Text), InStr(Trim(CboDepartment.Text), "`") + 1)) > 0 Then
                        Strsql = Strsql & " and EmployeeCode in(Select Attncode from Operator where JDate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and DepartmentCode=" & Val(Mid(Trim(CboDepartment.Text), InStr(Trim(CboDepartment.Text), "`") + 1)) & ") "
                    End If
                    Strsql = Strsql & " order by Name"
                Else
                    Strsql = "select OperName Name,Oper_Code Code from Operator where JDate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' " & IIf(chkRetdEmp.Checked = True, "", " AND isnull(Retd,'')<>'Y' ")
                    If Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1)) > 0 Then
                        Strsql = Strsql & " and oper_code in(Select Oper_Code from OperDepartMent where isnull(EndDate,'')='' and isnull(De,'')<>'Y' and branch=" & Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1)) & ") "
                    End If
                    If Val(Mid(Trim(CboDepartment.Text), InStr(Trim(CboDepartment.Text), "`") + 1)) > 0 Then
                        Strsql = Strsql & " and DepartmentCode=" & Val(Mid(Trim(CboDepartment.Text), InStr(Trim(CboDepartment.Text), "`") + 1)) & " "
                    End If
                    If UCase(Trim(compcode)) = "SRRM0" Or UCase(Trim(compcode)) = "SRRD2" Then
                        Strsql = Strsql & " and isnull(Oper_Code,0) not in(1,158.10000) "
                    End If
                    Strsql = Strsql & " order by Name"
                End If
                cboStaff = FillListView(cboStaff, 550, Strsql, MainCon, "ALL         STAFF NAME")
            Else
                cboStaff = FillListView(cboStaff, 550, "select MName Name,MCode Code from Mattd " & IIf(chkRetdEmp.Checked = True, "", " where retdate='01/Jan/1900'") & "  order by MName", MainCon, "ALL         STAFF NAME")
            End If
            ' Focus moves on only after the list has been reloaded.
            RadioWork.Focus()
        End If

    End Sub

    Private Sub cboStaff_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboStaff.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub cboStaff_SelectedIndexChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboStaff.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Each tick compares the two date pickers on MainForm, not the ones on this form.
    ''' </summary>
    Private Sub SkTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        ' The timer is disabled before the message box. Without that, further ticks could raise
        ' more messages while the box is open. End then stops the process at once, without the
        ' usual form closing.
        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then
            SkTimer.Enabled = False
            MsgBox("License Expired")
            End
        End If
    End Sub


End Class
