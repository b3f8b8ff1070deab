' Prints the outstanding receipt and drives the keyboard-only entry flow of this form. Enter moves
' focus along a fixed chain: cheque number, cheque date, remarks, due date; and separately branch,
' party branch, project, then party or the RadioPB option. F1 reloads a combo from the Branch,
' PARAMS or Project tables, with filters chosen by the shared compcode and HeadOffice values.
' Combo items are stored as a name padded to 100 characters, a backtick, then a code, and later
' steps read the code back from after the backtick. Queries run on the shared MainCon connection,
' and the PARAMS load uses MainForm's StrSql and RSS.
Partial Public Class FrmOutStandingMulty
    Inherits System.Windows.Forms.Form

    Private Sub RecPrint()
        ' Val turns the PrintFormat text into a number, so 2 gives 40 and 3 gives 70 as
        ' SKSlipPrint's third argument. Any other value, including blank or non-numeric text (Val
        ' gives 0), falls through to 48.
        If Val(PrintFormat) = 2 Then
            Call Print2()
        ElseIf Val(PrintFormat) = 3 Then
            Call Print3()
        Else
            SalesPrint()
        End If
    End Sub

    ''' <summary>
    ''' All three print variants pass the same two labels and differ only in the numeric third
    ''' argument.
    ''' </summary>
    Private Sub SalesPrint()
        SKSlipPrint("OutStanding", "ADVANCE", 48)
    End Sub

    Private Sub Print2()
        SKSlipPrint("OutStanding", "ADVANCE", 40)
    End Sub

    Private Sub Print3()
        SKSlipPrint("OutStanding", "ADVANCE", 70)
    End Sub

    Private Sub TxtChqNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtChqNo.Enter
        BackColorSk(sender, 1)
        LblHelp.Text = "ENTER THE CHEQUE NO"
    End Sub
    Private Sub TxtChqNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtChqNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' A blank cheque number skips the cheque date and goes straight to remarks.
            If Trim(TxtChqNo.Text) <> "" Then
                ' The cheque date is reset to the current time only while LstName is empty, so a
                ' date picked for an earlier entry is kept once the list has rows.
                If LstName.Items.Count < 1 Then
                    DtpChqdate.Value = Now
                End If
                DtpChqdate.Focus()
            Else
                TxtRemarks.Focus()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Has no Handles clause, so it runs only if wired elsewhere; Enter moves to the cheque number.
    ''' </summary>
    Private Sub DtpBillDate_KeyDown1(sender As Object, e As KeyEventArgs)

        If e.KeyCode = Keys.Enter Then
            TxtChqNo.Focus()
        End If
    End Sub
    Private Sub DtpChqdate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpChqdate.KeyDown
        If e.KeyCode = Keys.Enter Then TxtRemarks.Focus()
    End Sub
    Private Sub TxtRemarks_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRemarks.Enter
        BackColorSk(sender, 1)
        LblHelp.Text = "ENTER THE REMARKS"
        ' Selecting all the existing text lets typing replace the remark instead of appending to
        ' it.
        TxtRemarks.SelectionStart = 0
        TxtRemarks.SelectionLength = Len(TxtRemarks.Text)
    End Sub
    Private Sub TxtRemarks_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRemarks.GotFocus

    End Sub
    Private Sub TxtRemarks_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRemarks.KeyDown
        If e.KeyCode = Keys.Enter Then DtpDueDate.Focus()
    End Sub
    Private Sub TxtWeight_KeyDown(sender As Object, e As KeyEventArgs)
        If e.KeyCode = Keys.Enter Then TxtRemarks.Focus()
    End Sub
    Private Sub CboBranch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Enter
        BackColorSk(sender, 1)
        LblHelp.Text = "[F1]  REFRESH   [F4]  EXPAN/SHRINK"
    End Sub
    Private Sub CboBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter does not just move focus: it runs the party-branch Enter logic directly, which
            ' may jump past the project combo as well.
            CboPBranch_KeyDown(CboPBranch, E1)
        ElseIf e.KeyCode = Keys.F1 Then
            ' For this first group of company codes, the MULTYBRANCHCODE parameter text is placed
            ' inside an SQL IN list. If it is blank, the list falls back to DefaultBranch alone,
            ' for example "in(1)".
            If UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR99" Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR20" Or UCase(Trim(compcode)) = "SRR18" Then
                CboBranch = FillComboBox1(CboBranch, "Select Branch Name,BranchCode Code from Branch where isnull(active,'')<>'N' and BranchCode in(" & IIf(Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) = "", Val(DefaultBranch), Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText"))) & ") ", MainCon, "", 1)
            ElseIf UCase(Trim(compcode)) = "SRR50" Or UCase(Trim(compcode)) = "SRRA2" Or UCase(Trim(compcode)) = "SRR76" Or UCase(Trim(compcode)) = "SRR55" Or UCase(Trim(compcode)) = "SRR74" Or UCase(Trim(compcode)) = "SRR54" Or UCase(Trim(compcode)) = "KPAYR" Then
                CboBranch = FillComboBox1(CboBranch, "select Branch Name,BranchCode Code from Branch where branchcode=1 and isnull(Active,'')<>'N' Order by Name", MainCon, "", 1)
            ElseIf UCase(Trim(compcode)) = "SRR34" Or UCase(Trim(compcode)) = "SRRM0" Or UCase(Trim(compcode)) = "SRRD2" Then
                CboBranch = FillComboBox1(CboBranch, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' Order by Name", MainCon, "", 1)
            ElseIf UCase(Trim(compcode)) = "ANNAI" Or UCase(Trim(compcode)) = "ANNA0" Or UCase(Trim(compcode)) = "KOVIL" Or UCase(Trim(compcode)) = "HOANN" Then
                CboBranch = FillComboBox1(CboBranch, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' Order by Name", MainCon, "", 1)
            ElseIf Not HeadOffice Then
                ' The compcode is quoted with any single quote doubled. This keeps the SQL string
                ' literal intact and limits the list to the branch tied to this company.
                CboBranch = FillComboBox1(CboBranch, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' and branchcode=(select BranchCode from Branch where compcode='" & Replace(Trim(compcode), "'", "''") & "')", MainCon, "", 1)

            Else
                CboBranch = FillComboBox1(CboBranch, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' ", MainCon, "", 1)
            End If
            ' After any reload, the first row becomes the selection so the next Enter always has a
            ' value.
            If CboBranch.Items.Count > 0 Then
                CboBranch.Text = CboBranch.Items(0)
            End If
        ElseIf e.KeyCode = Keys.D1 And e.Modifiers = Keys.Alt Or e.KeyCode = Keys.NumPad1 And e.Modifiers = Keys.Alt Then
            If UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR99" Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR20" Then
                ' Unlike F1, Alt+1 always adds DefaultBranch to the list. For example, parameter
                ' "3,4" with DefaultBranch 1 gives "in(3,4,1)". SRR18 is not in this group, so it
                ' falls to the HeadOffice test.
                CboBranch = FillComboBox1(CboBranch, "Select Branch Name,BranchCode Code from Branch where isnull(active,'')<>'N' and BranchCode in(" & IIf(Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) = "", Val(DefaultBranch), (Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) & "," & Val(DefaultBranch)).ToString) & ") ", MainCon, "", 1)
            Else
                If Not HeadOffice Then
                    CboBranch = FillComboBox1(CboBranch, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' and branchcode=(select BranchCode from Branch where compcode='" & Replace(Trim(compcode), "'", "''") & "')", MainCon, "", 1)
                Else
                    CboBranch = FillComboBox1(CboBranch, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' ", MainCon, "", 1)
                End If
            End If
            If CboBranch.Items.Count > 0 Then
                CboBranch.Text = CboBranch.Items(0)
            End If
        End If
    End Sub

    Private Sub CboPBranch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboPBranch.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub CboPBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboPBranch.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' With exactly one project, the project KeyDown handler is called directly. It
            ' validates that project and moves on without the user stopping on the combo.
            If cboProject.Items.Count = 1 Then
                cboProject_KeyDown(cboProject, E1)
            Else
                cboProject.Focus()
            End If
        ElseIf e.KeyCode = Keys.F1 Then
            With CboPBranch
                .Items.Clear()
                ' The fixed first item "ALL" carries code 0, ahead of the rows read from PARAMS.
                .Items.Add(LSet("ALL", 100) & "`" & "0")
                MainForm.StrSql = New SqlClient.SqlCommand("select issBRANCH AS CUSNAME,code as cuscode from PARAMS where ISNULL(issBRANCH,'')<>''  and isnull(Active,'')<>'N' Order By issBRANCH", MainCon)
                ' State is treated as a number, so any non-Closed state closes the connection
                ' before it is reopened.
                If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open()
                MainForm.StrSql.ExecuteNonQuery()
                MainForm.RSS = MainForm.StrSql.ExecuteReader
                ' R counts the rows read, so only a non-empty result selects the first item and
                ' takes focus; otherwise a message is shown.
                R = 0
                Do While MainForm.RSS.Read
                    ' A null name or code becomes empty text through the & "" concatenation, and
                    ' the name is padded to 100 characters before the backtick.
                    .Items.Add(LSet(IIf((MainForm.RSS("CusName") & "") = "", "", Trim(MainForm.RSS("CusName"))), 100) & "`" & (IIf((MainForm.RSS("CusCode") & "") = "", "", MainForm.RSS("CusCode"))))
                    R = R + 1
                Loop
                If R > 0 Then
                    .Text = .Items(0)
                    .Focus()
                Else
                    MsgBox("Party Branch Name Empty")
                End If
            End With
        End If
    End Sub
    ''' <summary>
    ''' Forwards to the Add button handler with the button as sender.
    ''' </summary>
    Private Sub LblAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        CmdAdd_Click(CmdAdd, e)
    End Sub

    Private Sub LblDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub LblEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub LblExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        CmdExit_Click(CmdExit, e)
    End Sub

    Private Sub cboProject_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboProject.Enter
        BackColorSk(sender, 1)
        LblHelp.Text = "[F1]  REFRESH   [F4]  EXPAN/SHRINK"
    End Sub
    Private Sub cboProject_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboProject.GotFocus
        ' Entering the combo preselects its first item.
        If cboProject.Items.Count > 0 Then
            cboProject.Text = cboProject.Items(0)
        Else
            MsgBox("Project Name Empty")
        End If
        ' F4 is sent to the focused control, which in a standard ComboBox toggles the drop-down
        ' list open.
        SendKeys.Send("{f4}")
    End Sub
    Private Sub cboProject_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboProject.KeyDown
        If e.KeyCode = Keys.F1 Then
            ' These four company codes see only project code 20; all others get every active
            ' project in code order.
            If UCase(Trim(compcode)) = "ANNAI" Or UCase(Trim(compcode)) = "ANNA0" Or UCase(Trim(compcode)) = "HOANN" Or UCase(Trim(compcode)) = "KOVIL" Then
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
            ' Reads the code after the backtick. For "Main     `5", Val gives 5 and entry
            ' continues. With no backtick, InStr returns 0, so Mid reads the whole text; a name
            ' starting with letters gives 0 and is rejected.
            If Val(Mid(cboProject.Text, InStr(cboProject.Text, "`") + 1)) = 0 Then
                MsgBox("Project Name Empty")
                Exit Sub
            End If
            ' The same four company codes that restrict the project list continue to RadioPB; all
            ' others go to the party combo.
            If UCase(Trim(compcode)) = "ANNAI" Or UCase(Trim(compcode)) = "ANNA0" Or UCase(Trim(compcode)) = "KOVIL" Or UCase(Trim(compcode)) = "HOANN" Then
                RadioPB.Focus()
            Else
                CmbParty.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shares the focus colour and F1/F4 help text used by the other lookup combos.
    ''' </summary>
    Private Sub CmbParty1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty1.Enter
        BackColorSk(sender, 1)
        LblHelp.Text = "[F1]  REFRESH   [F4]  EXPAN/SHRINK"
    End Sub

End Class
