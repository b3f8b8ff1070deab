' Chooses the incentive slip's print layout and drives keyboard entry through the remarks, branch,
' party-branch and project fields. Enter moves the user along a fixed chain: branch, then party
' branch, then project (skipped straight through when it has one entry), then department, while
' Enter on remarks saves once an amount is given. F1 refills each combo from the Branch, PARAMS or
' Project tables over MainCon, in the form of a padded name, a backtick and a code. The
' party-branch refill shares MainForm.StrSql, MainForm.RSS and the counter R.
Imports System.Data.SqlClient

Partial Public Class FrmIncentive
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Val turns the format setting into a number, so "3" gives Print3 and anything other than 2 or
    ''' 3, blank included (Val gives 0), falls to SalesPrint.
    ''' </summary>
    Private Sub RecPrint()
        If Val(conset.PrintFormat) = 2 Then
            Call Print2()
        ElseIf Val(conset.PrintFormat) = 3 Then
            Call Print3()
        Else
            Call SalesPrint()
        End If
    End Sub

    Private Sub SalesPrint()
        ' The three print wrappers pass the same report and title and differ only in this third
        ' argument: 48, 40 or 70.
        SKSlipPrint("StaffCommission", "INCENTIVE", 48)
    End Sub

    Private Sub Print2()
        SKSlipPrint("StaffCommission", "INCENTIVE", 40)
    End Sub

    Private Sub Print3()
        SKSlipPrint("StaffCommission", "INCENTIVE", 70)
    End Sub

    Private Sub TxtRemarks_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRemarks.Enter
        BackColorSk(sender, 1)
        LblHelp.Text = "ENTER THE REMARKS"
        TxtRemarks.SelectionStart = 0
        ' Selecting all the text lets a fresh entry overwrite the old remarks.
        TxtRemarks.SelectionLength = Len(TxtRemarks.Text)
    End Sub

    Private Sub TxtRemarks_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRemarks.GotFocus

    End Sub

    Private Sub TxtRemarks_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRemarks.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Val of blank or non-numeric text is 0, so such amounts block the save and send focus
            ' back to the amount box.
            If Val(TxtAmount.Text) = 0 Then
                MsgBox("Invalid Amount")
                TxtAmount.Focus()
                Exit Sub
            End If
            Call SAVE()
        End If
    End Sub

    Private Sub CboBranch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Enter
        BackColorSk(sender, 1)
        LblHelp.Text = "[F1]  REFRESH   [F4]  EXPAN/SHRINK"

    End Sub

    Private Sub CboBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Calls the party-branch handler directly rather than moving focus; that handler acts
            ' only if E1 carries the Enter key.
            Call CboPBranch_KeyDown(CboPBranch, E1)
        ElseIf e.KeyCode = Keys.F1 Then
            ' Which branches F1 lists depends on the company code; this group is limited to the
            ' MULTYBRANCHCODE parameter list, or to DefaultBranch when that parameter is blank.
            If UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR99" Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR20" Or UCase(Trim(compcode)) = "SRR18" Then
                ' The parameter text is placed inside IN (...) as is, so it must be a
                ' comma-separated list of branch codes.
                CboBranch = FillComboBox1(CboBranch, "Select Branch Name,BranchCode Code from Branch where isnull(active,'')<>'N' and BranchCode in(" & IIf(Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) = "", Val(DefaultBranch), Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText"))) & ") ", MainCon, "", 1)
            ElseIf UCase(Trim(compcode)) = "SRR50" Or UCase(Trim(compcode)) = "SRRA2" Or UCase(Trim(compcode)) = "SRR76" Or UCase(Trim(compcode)) = "SRR55" Or UCase(Trim(compcode)) = "SRR74" Or UCase(Trim(compcode)) = "SRR54" Or UCase(Trim(compcode)) = "KPAYR" Then
                CboBranch = FillComboBox1(CboBranch, "select Branch Name,BranchCode Code from Branch where branchcode=1 and isnull(Active,'')<>'N' Order by Name", MainCon, "", 1)
            ElseIf UCase(Trim(compcode)) = "SRR34" Or UCase(Trim(compcode)) = "SRRM0" Or UCase(Trim(compcode)) = "SRRD2" Then
                CboBranch = FillComboBox1(CboBranch, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' Order by Name", MainCon, "", 1)
            ElseIf UCase(Trim(compcode)) = "ANNAI" Or UCase(Trim(compcode)) = "ANNA0" Or UCase(Trim(compcode)) = "KOVIL" Or UCase(Trim(compcode)) = "HOANN" Then
                CboBranch = FillComboBox1(CboBranch, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' Order by Name", MainCon, "", 1)
            Else
                If HeadOffice = False Then
                    ' Outside head office only the branch whose compcode matches is listed;
                    ' doubling quotes keeps a quote in the code from ending the SQL string.
                    CboBranch = FillComboBox1(CboBranch, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' and branchcode=(select BranchCode from Branch where compcode='" & Replace(Trim(compcode), "'", "''") & "')", MainCon, "", 1)
                Else
                    CboBranch = FillComboBox1(CboBranch, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' ", MainCon, "", 1)
                End If
            End If
            ' Preselects the first branch so Enter can go on without a choice.
            If CboBranch.Items.Count > 0 Then CboBranch.Text = CboBranch.Items(0)
        ElseIf e.KeyCode = Keys.D1 And e.Modifiers = Keys.Alt Or e.KeyCode = Keys.NumPad1 And e.Modifiers = Keys.Alt Then
            If UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR99" Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR20" Then
                ' Unlike F1, Alt+1 appends DefaultBranch to the parameter list, so the default
                ' branch is always offered; this group also leaves out SRR18.
                CboBranch = FillComboBox1(CboBranch, "Select Branch Name,BranchCode Code from Branch where isnull(active,'')<>'N' and BranchCode in(" & IIf(Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) = "", Val(DefaultBranch), Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) & "," & Val(DefaultBranch)) & ") ", MainCon, "", 1)
            Else
                If HeadOffice = False Then
                    CboBranch = FillComboBox1(CboBranch, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' and branchcode=(select BranchCode from Branch where compcode='" & Replace(Trim(compcode), "'", "''") & "')", MainCon, "", 1)
                Else
                    CboBranch = FillComboBox1(CboBranch, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' ", MainCon, "", 1)
                End If
            End If
            If CboBranch.Items.Count > 0 Then CboBranch.Text = CboBranch.Items(0)
        End If
    End Sub

    Private Sub CboPBranch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboPBranch.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub CboPBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboPBranch.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' With exactly one project there is nothing to pick, so the project's Enter logic runs
            ' at once to check it and move on to department.
            If cboProject.Items.Count = 1 Then
                Call cboProject_KeyDown(cboProject, E1)
            Else
                cboProject.Focus()
            End If
        ElseIf e.KeyCode = Keys.F1 Then
            With CboPBranch
                .Items.Clear()
                ' An ALL entry with code 0 always comes first; LSet pads the name to 100
                ' characters so the code after the backtick sits beyond the visible text.
                .Items.Add(LSet("ALL", 100) & "`" & "0")
                MainForm.StrSql = New SqlCommand("select issBRANCH AS CUSNAME,code as cuscode from PARAMS where ISNULL(issBRANCH,'')<>''  and isnull(Active,'')<>'N' Order By issBRANCH", MainCon)
                ' Closing first means Open does not fail when the shared command's connection was
                ' left open.
                If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open()
                MainForm.StrSql.ExecuteNonQuery()
                MainForm.RSS = MainForm.StrSql.ExecuteReader()
                R = 0
                While MainForm.RSS.Read
                    ' Appending "" turns a null column into an empty string before the checks.
                    .Items.Add(LSet(IIf(MainForm.RSS!CusName & "" = "", "", Trim(MainForm.RSS!CusName)), 100) & "`" & IIf(MainForm.RSS!CusCode & "" = "", "", MainForm.RSS!CusCode))
                    R = R + 1
                End While
                MainForm.RSS.Close()
                ' R counts only rows read from PARAMS, so the message appears when none exist even
                ' though ALL is still listed.
                If R > 0 Then
                    .Text = .Items(0)
                    .Focus()
                Else
                    MsgBox("Party Branch Name Empty")
                End If
            End With
        End If
    End Sub
    Private Sub cboProject_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboProject.Enter
        BackColorSk(sender, 1)
        LblHelp.Text = "[F1]  REFRESH   [F4]  EXPAN/SHRINK"
    End Sub

    Private Sub cboProject_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboProject.GotFocus
        If cboProject.Items.Count > 0 Then
            cboProject.Text = cboProject.Items(0)
        Else
            MsgBox("Project Name Empty")
        End If
        ' Sending F4 opens the drop-down list as soon as the project box gets focus.
        SendKeys.Send("{f4}")

    End Sub

    Private Sub cboProject_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboProject.KeyDown
        If e.KeyCode = Keys.F1 Then
            If UCase(Trim(compcode)) = "ANNAI" Or UCase(Trim(compcode)) = "ANNA0" Or UCase(Trim(compcode)) = "HOANN" Or UCase(Trim(compcode)) = "KOVIL" Then
                ' These company codes see only project 20.
                cboProject = FillComboBox(cboProject, "select ProjectName Name,ProjectCode Code from Project where isnull(Active,'')<>'N' and projectcode=20 Order By ProjectCode", MainCon, "")
            Else
                cboProject = FillComboBox(cboProject, "select ProjectName Name,ProjectCode Code from Project where isnull(Active,'')<>'N'  Order By ProjectCode", MainCon, "")
            End If
            If cboProject.Items.Count > 0 Then
                cboProject.Text = cboProject.Items(0)
            Else
                MsgBox("Project Name Empty")
            End If
        ElseIf e.KeyCode = Keys.Enter Then
            ' Reads the code after the backtick; "MAIN`5" gives 5 and passes, while text with no
            ' backtick gives InStr 0, so Mid takes the whole text and a name-only entry gives 0
            ' and is refused.
            If Val(Mid(cboProject.Text, InStr(cboProject.Text, "`") + 1)) = 0 Then
                MsgBox("Project Name Empty")
                Exit Sub
            End If
            CboDepartment.Focus()
        End If
    End Sub

    Private Sub CmbParty1_Enter(sender As Object, e As EventArgs) Handles CmbParty1.Enter
        Call BackColorSk(sender, 1)
        ' Help text matches the other combos, where F1 refreshes and F4 opens or closes the list.
        LblHelp.Text = "[F1]  REFRESH   [F4]  EXPAN/SHRINK"
    End Sub
End Class
