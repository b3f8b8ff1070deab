' Drives keyboard entry on this form and picks how its slip is printed. Pressing Enter moves focus
' along a fixed chain: branch, party branch, project, party, from date, to date, then node.
' Refreshing a grid or summary is part of that chain. F1 reloads a combo box from the database,
' and the query depends on compcode, HeadOffice, a MULTYBRANCHCODE parameter and the chosen
' category. Each combo item is a name padded with LSet, then a backtick, then the code, and
' handlers read the code back from the text after the backtick. The handlers share MainCon,
' MainForm.StrSql/RSS and the row counter R.
Imports System.Data.SqlClient
Partial Public Class FrmAdd
    Inherits System.Windows.Forms.Form

#Region "  FROM LOGIN  "
#End Region
#Region " CLOSE AND FRONT AND BACK  "
    ''' <summary>
    ''' Chooses among the three print routines by the numeric value of PrintFormat. 2 goes to Print2
    ''' and 3 goes to Print3. Any other value, including an empty or non-numeric one (Val gives 0),
    ''' falls through to SalesPrint.
    ''' </summary>
    Private Sub RecPrint()
        If Val(PrintFormat) = 2 Then
            Print2()
            Exit Sub
        ElseIf Val(PrintFormat) = 3 Then
            Print3()
            Exit Sub
        End If
        SalesPrint()
    End Sub

    Private Sub SalesPrint()
        ' The three print routines differ only in the number they pass to SKSlipPrint: 48 here, 40
        ' in Print2 and 70 in Print3.
        SKSlipPrint("FineTrans", "ADD", 48)
    End Sub

    Private Sub Print2()
        SKSlipPrint("FineTrans", "ADD", 40)
    End Sub

    Private Sub Print3()
        SKSlipPrint("FineTrans", "ADD", 70)
    End Sub
#End Region
#Region "QUARY"
#Region " FOR PARTY"
    Private Sub TxtRemarks_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRemarks.Enter
        ' Selecting the whole text on entry means typing replaces the old remarks rather than
        ' adding to them.
        BackColorSk(sender, 1)
        LblHelp.Text = "ENTER THE REMARKS"
        TxtRemarks.SelectionStart = 0
        TxtRemarks.SelectionLength = Len(TxtRemarks.Text)
    End Sub
    Private Sub TxtRemarks_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRemarks.GotFocus
    End Sub
    Private Sub TxtRemarks_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRemarks.KeyDown
        ' Enter in the remarks box calls SAVE, so remarks is the last field of the entry chain.
        If e.KeyCode = Keys.Enter Then SAVE()
    End Sub

#End Region
    '-----------------------------------------------------------
    Private Sub CboBranch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Enter
        BackColorSk(sender, 1)
        lblhelp.Text = "[F1]  REFRESH   [F4]  EXPAN/SHRINK"
    End Sub
    Private Sub CboBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter here does not move focus itself. It calls the party-branch key handler
            ' directly, passing E1 as the event arguments.
            CboPBranch_KeyDown(CboPBranch, E1)
        ElseIf e.KeyCode = Keys.F1 Then    'F1   
            ' The F1 branch list depends on compcode. For these codes the list is limited to the
            ' codes in the MULTYBRANCHCODE parameter, or to DefaultBranch when that parameter is
            ' blank. For example, a parameter of "3,5" builds "in(3,5)", and a blank one with
            ' DefaultBranch "2" builds "in(2)".
            If UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR99" Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR20" Or UCase(Trim(compcode)) = "SRR18" Then
                CboBranch = FillComboBox1(CboBranch, "Select Branch Name,BranchCode Code from Branch where isnull(active,'')<>'N' and BranchCode in(" & IIf(Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) = "", Val(DefaultBranch), Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText"))) & ") ", MainCon, "", 1)
            ElseIf UCase(Trim(compcode)) = "SRR50" Or UCase(Trim(compcode)) = "SRRA2" Or UCase(Trim(compcode)) = "SRR76" Or UCase(Trim(compcode)) = "SRR55" Or UCase(Trim(compcode)) = "SRR74" Or UCase(Trim(compcode)) = "SRR54" Or UCase(Trim(compcode)) = "KPAYR" Then
                ' For this group of codes, the list shows branch code 1 only.
                CboBranch = FillComboBox1(CboBranch, "select Branch Name,BranchCode Code from Branch where branchcode=1 and isnull(Active,'')<>'N' Order by Name", MainCon, "", 1)
            ElseIf UCase(Trim(compcode)) = "SRR34" Or UCase(Trim(compcode)) = "SRRM0" Or UCase(Trim(compcode)) = "SRRD2" Then
                CboBranch = FillComboBox1(CboBranch, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' Order by Name", MainCon, "", 1)
            ElseIf UCase(Trim(compcode)) = "ANNAI" Or UCase(Trim(compcode)) = "ANNA0" Or UCase(Trim(compcode)) = "KOVIL" Or UCase(Trim(compcode)) = "HOANN" Then
                CboBranch = FillComboBox1(CboBranch, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' Order by Name", MainCon, "", 1)
            Else
                ' When compcode matches none of the listed groups, a non-head-office login sees
                ' only the branch linked to its compcode. The compcode's single quotes are doubled
                ' so the SQL literal stays intact. A head office sees every active branch.
                If HeadOffice = False Then
                    CboBranch = FillComboBox1(CboBranch, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' and branchcode=(select BranchCode from Branch where compcode='" & Replace(Trim(compcode), "'", "''") & "')", MainCon, "", 1)
                Else
                    CboBranch = FillComboBox1(CboBranch, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' ", MainCon, "", 1)
                End If
            End If
            ' The first loaded branch is preselected. When the query returns nothing, the box
            ' keeps no selection.
            If CboBranch.Items.Count > 0 Then
                CboBranch.Text = CboBranch.Items(0)
            End If
        ElseIf e.KeyCode = Keys.D1 And e.Modifiers = Keys.Alt Or e.KeyCode = Keys.NumPad1 And e.Modifiers = Keys.Alt Then
            ' Alt+1 differs from F1 in two ways: SRR18 is not in this group, and DefaultBranch is
            ' appended to the parameter list. For example, "3,5" with DefaultBranch "2" becomes
            ' "in(3,5,2)". IIf evaluates both of its arguments, so the parameter is read even when
            ' only the first result is used.
            If UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR99" Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR20" Then
                CboBranch = FillComboBox1(CboBranch, "Select Branch Name,BranchCode Code from Branch where isnull(active,'')<>'N' and BranchCode in(" & IIf(Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) = "", Val(DefaultBranch), Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) & "," & Val(DefaultBranch)) & ") ", MainCon, "", 1)
            Else
                If HeadOffice = False Then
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
            ' When the project list holds exactly one entry, the project step is skipped by
            ' running its handler directly. Otherwise the user is sent to pick a project.
            If cboProject.Items.Count = 1 Then
                cboProject_KeyDown(cboProject, E1)
            Else
                cboProject.Focus()
            End If

        ElseIf e.KeyCode = Keys.F1 Then
            Dim combo As ComboBox = CboPBranch
            combo.Items.Clear()
            ' "ALL" always comes first, with code 0. It is padded to 100 characters like every
            ' database row, so the code after the backtick sits past the visible name.
            combo.Items.Add(LSet("ALL", 100) & "`0")

            MainForm.StrSql = New SqlClient.SqlCommand("select issBRANCH AS CUSNAME,code as cuscode from PARAMS where ISNULL(issBRANCH,'')<>''  and isnull(Active,'')<>'N' Order By issBRANCH", MainCon)
            ' Opening a SqlConnection that is already open throws an exception, so any state other
            ' than Closed is closed first.
            If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
            MainForm.StrSql.Connection.Open()
            MainForm.StrSql.ExecuteNonQuery()
            MainForm.RSS = MainForm.StrSql.ExecuteReader
            R = 0
            Do While MainForm.RSS.Read
                ' Concatenating a DBNull with "" yields "", which is how null names and codes
                ' become empty strings before they are padded and joined.
                combo.Items.Add(LSet(IIf((MainForm.RSS.Item("CusName") & "") = "", "", Trim(MainForm.RSS.Item("CusName"))), 100) & "`" & IIf((MainForm.RSS.Item("CusCode") & "") = "", "", MainForm.RSS.Item("CusCode")))
                R = R + 1
            Loop
            MainForm.RSS.Close()
            ' R counts only the rows read from the database, not the "ALL" item. With no matching
            ' rows the user is warned, even though "ALL" is still in the list.
            If R > 0 Then
                combo.Text = combo.Items(0)
                combo.Focus()
            Else
                MsgBox("Party Branch Name Empty")
            End If
            combo = Nothing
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
        ' Sending F4 toggles the drop-down as soon as the project box gains focus, matching the
        ' EXPAN/SHRINK hint.
        SendKeys.Send("{f4}")
    End Sub
    Private Sub cboProject_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboProject.KeyDown
        If e.KeyCode = Keys.F1 Then    'F1   
            If UCase(Trim(compcode)) = "ANNAI" Or UCase(Trim(compcode)) = "ANNA0" Or UCase(Trim(compcode)) = "HOANN" Or UCase(Trim(compcode)) = "KOVIL" Then
                ' For these company codes only project 20 is offered. All other codes see every
                ' active project.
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
            ' The code is read from the text after the backtick. For example, "ALL…`0" gives 0 and
            ' is rejected. If there is no backtick, InStr returns 0 and Mid takes the whole text,
            ' which Val normally turns into 0, so it is rejected too.
            If Val(Mid(cboProject.Text, InStr(cboProject.Text, "`") + 1)) = 0 Then
                MsgBox("Project Name Empty")
            Else
                CmbParty.Focus()
            End If
        End If
    End Sub
#Region "  FOR PARTY"
    Private Sub CmbParty1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty1.Enter
        BackColorSk(sender, 1)
        LblHelp.Text = "[F1]  REFRESH   [F4]  EXPAN/SHRINK"
    End Sub
    Private Sub CmbParty1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbParty1.KeyDown
        If e.KeyCode = Keys.Enter Then
            Dim DS As SqlClient.SqlDataReader
            Dim TAD As String
            Dim List As ListView
            List = LstName
            List.Items.Clear()
            List.Clear()
            ' Looks up the chosen customer by the code after the backtick, then fills LstName with
            ' one column headed by the customer name and one row for each non-blank address or
            ' contact field.
            DS = SKDATA("select * from Customer where cuscode=" & Val(Trim(Mid(CmbParty1.Text, InStr(Trim(CmbParty1.Text), "`") + 1))), MainCon)
            R = 0
            Do While DS.Read
                List.Clear()
                List.Columns.Add(IIf((DS.Item("cusname") & "") = "", "", DS.Item("cusname")), 500, HorizontalAlignment.Left)
                TAD = ""
                TAD = IIf((DS.Item("sof") & "") = "", "", DS.Item("sof"))
                If Not Trim(TAD) = "" Then
                    List.Items.Add(Trim(TAD))
                End If
                TAD = ""
                TAD = IIf((DS.Item("cof") & "") = "", "", DS.Item("cof"))
                If Not Trim(TAD) = "" Then
                    List.Items.Add(Trim(TAD))
                End If
                TAD = ""
                TAD = IIf((DS.Item("doorno") & "") = "", "", DS.Item("doorno"))
                If Not Trim(TAD) = "" Then
                    List.Items.Add(Trim(TAD))
                End If
                TAD = ""
                TAD = IIf((DS.Item("add1") & "") = "", "", DS.Item("add1"))
                If Not Trim(TAD) = "" Then
                    List.Items.Add(Trim(TAD))
                End If
                TAD = ""
                TAD = IIf((DS.Item("add2") & "") = "", "", DS.Item("add2"))
                If Not Trim(TAD) = "" Then
                    List.Items.Add(Trim(TAD))
                End If
                TAD = ""
                TAD = IIf((DS.Item("add3") & "") = "", "", DS.Item("add3"))
                If Not Trim(TAD) = "" Then
                    List.Items.Add(Trim(TAD))
                End If
                TAD = ""
                TAD = IIf((DS.Item("area") & "") = "", "", DS.Item("area"))
                If Not Trim(TAD) = "" Then
                    List.Items.Add(Trim(TAD))
                End If
                TAD = ""
                ' City and pincode share one row with three spaces between them. When both are
                ' blank the result is only spaces, which Trim empties, so the row is skipped.
                TAD = IIf((DS.Item("city") & "") = "", "", DS.Item("city")) & "   " & IIf((DS.Item("pincode") & "") = "", "", DS.Item("pincode"))
                If Not Trim(TAD) = "" Then
                    List.Items.Add(Trim(TAD))
                End If
                TAD = ""
                TAD = IIf((DS.Item("phone") & "") = "", "", DS.Item("phone"))
                If Not Trim(TAD) = "" Then
                    List.Items.Add(Trim(TAD))
                End If
                TAD = ""
                TAD = IIf((DS.Item("cell") & "") = "", "", DS.Item("cell"))
                If Not Trim(TAD) = "" Then
                    List.Items.Add(Trim(TAD))
                End If
                R = R + 1
            Loop
            DS.Close()
            List = Nothing
            ' Which refresh runs depends on whether MsfReport is showing: the detail view when it
            ' is hidden, the summary when it is visible. DtpViewTo_KeyDown uses the same test.
            If MsfReport.Visible = False Then
                CmdView_Click(CmdView, SKClick)
            Else
                cmdSummary_Click(cmdSummary, SKClick)
            End If
            DtpView.Focus()
        ElseIf e.KeyCode = Keys.F1 Then    'F1   
            ' For these company codes, the party list is limited to customers that also appear in
            ' an OPERATOR row not marked DE='Y'.
            If UCase(Trim(compcode)) = "ANNAI" Or UCase(Trim(compcode)) = "ANNA0" Or UCase(Trim(compcode)) = "HOANN" Or UCase(Trim(compcode)) = "KOVIL" Then
                CmbParty1 = FillComboBox1(CmbParty1, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y' and CUSCODE IN(SELECT CUSCODE FROM OPERATOR WHERE ISNULL(DE,'')<>'Y') Order by CusName", MainCon, "", 1)
            Else
                ' A blank or "ALL" category loads every customer not marked DE='Y'. Any other
                ' category filters on it, with its single quotes doubled.
                If Trim(CboCategory.Text) = "" Or Trim(CboCategory.Text) = "ALL" Then
                    CmbParty1 = FillComboBox1(CmbParty1, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y'  Order by CusName", MainCon, "", 1)
                Else
                    CmbParty1 = FillComboBox1(CmbParty1, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y' and category='" & Replace(Trim(CboCategory.Text), "'", "''") & "' Order by CusName", MainCon, "", 1)
                End If
            End If
        End If
    End Sub
#End Region
#End Region
    Private Sub DtpView_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpView.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter on the from date moves to the to date, and the refresh waits until the range
            ' is complete.
            DtpViewTo.Focus()
        End If
    End Sub
    Private Sub DtpViewTo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpViewTo.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Once both dates are set, the active view is refreshed before focus moves on to the
            ' node box.
            If MsfReport.Visible = False Then
                CmdView_Click(CmdView, SKClick)
            Else
                cmdSummary_Click(cmdSummary, SKClick)
            End If
            CboNode.Focus()
        End If
    End Sub
    Private Sub CboNode_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboNode.Enter
        BackColorSk(sender, 1)
        LblHelp.Text = "[F1]  REFRESH   [F4]  EXPAN/SHRINK"
    End Sub
End Class
