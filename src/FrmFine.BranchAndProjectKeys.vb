' Drives keyboard entry on the fine form: picking a branch, party branch, project and party,
' entering remarks, saving, and printing a slip. Pressing Enter in one combo either moves focus to
' the next control or calls the next handler directly, so Enter on the branch runs into the
' party-branch handler, and that handler may run the project handler in turn. F1 reloads a combo
' from the database, with filters chosen by the company code, the HeadOffice flag or the selected
' category. Combo texts carry a name, a backtick and a code, and handlers read the code from the
' text after the backtick.
Imports System.Data.SqlClient

Partial Public Class FrmFine
    Inherits System.Windows.Forms.Form

    Public WithEvents CmdView As System.Windows.Forms.Button
    Friend WithEvents LstName As System.Windows.Forms.ListView
    ''' <summary>
    ''' Makes sure the "Project Name Empty" message from cboProject_GotFocus appears only once each
    ''' time cboProject is entered, because cboProject_Enter resets it to False.
    ''' </summary>
    Private ProjectEmptyShown As Boolean

    ''' <summary>
    ''' Picks the slip width from conset.PrintFormat: 2 prints 40 columns and 3 prints 70. Any other
    ''' value, including blank or non-numeric text (Val gives 0), falls through to the 48-column
    ''' slip.
    ''' </summary>
    Private Sub RecPrint()
        If Val(conset.PrintFormat) = 2 Then Call Print2() : Exit Sub
        If Val(conset.PrintFormat) = 3 Then Call Print3() : Exit Sub
        Call SalesPrint()
    End Sub

    Private Sub SalesPrint()
        SKSlipPrint("FineTrans", "FINE", 48)
    End Sub

    Private Sub Print2()
        SKSlipPrint("FineTrans", "FINE", 40)
    End Sub

    Private Sub Print3()
        SKSlipPrint("FineTrans", "FINE", 70)
    End Sub


    ''' <summary>
    ''' Selects the whole remarks text on entry, so typing replaces the old remarks instead of
    ''' adding to them.
    ''' </summary>
    Private Sub TxtRemarks_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRemarks.Enter
        BackColorSk(sender, 1)
        LblHelp.Text = "ENTER THE REMARKS"
        TxtRemarks.SelectionStart = 0
        TxtRemarks.SelectionLength = Len(TxtRemarks.Text)
    End Sub

    Private Sub TxtRemarks_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtRemarks.GotFocus

    End Sub

    Private Sub TxtRemarks_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRemarks.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' An amount that Val reads as 0 (blank, zero or non-numeric) blocks the save and sends
            ' focus back to the amount box.
            If Val(TxtAmount.Text) = 0 Then MsgBox("Invalid Amount") : TxtAmount.Focus() : Exit Sub
            SAVE()
        End If
    End Sub

    Private Sub CboBranch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Enter
        BackColorSk(sender, 1)
        LblHelp.Text = "[F1]  REFRESH   [F4]  EXPAN/SHRINK"
    End Sub

    Private Sub CboBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown

        If e.KeyCode = Keys.Enter Then
            ' Goes straight into the party-branch handler and passes E1 rather than this event's
            ' arguments, so which branch of that handler runs depends on E1's key code.
            CboPBranch_KeyDown(CboPBranch, E1)
        ElseIf e.KeyCode = Keys.F1 Then

            ' For these company codes the list is limited to the MULTYBRANCHCODE parameter, used
            ' as an IN list. For example, a parameter of "3,5" gives BranchCode in(3,5), and a
            ' blank parameter with DefaultBranch "2" gives in(2).
            If UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR99" Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR20" Or UCase(Trim(compcode)) = "SRR18" Then
                CboBranch = FillComboBox1(CboBranch, "Select Branch Name,BranchCode Code from Branch where isnull(active,'')<>'N' and BranchCode in(" & IIf(Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) = "", Val(DefaultBranch), Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText"))) & ") ", MainCon, "", 1)
            ElseIf UCase(Trim(compcode)) = "SRR50" Or UCase(Trim(compcode)) = "SRRA2" Or UCase(Trim(compcode)) = "SRR76" Or UCase(Trim(compcode)) = "SRR55" Or UCase(Trim(compcode)) = "SRR74" Or UCase(Trim(compcode)) = "SRR54" Or UCase(Trim(compcode)) = "KPAYR" Then
                ' This group of companies sees only branch code 1.
                CboBranch = FillComboBox1(CboBranch, "select Branch Name,BranchCode Code from Branch where branchcode=1 and isnull(Active,'')<>'N' Order by Name", MainCon, "", 1)
            ElseIf UCase(Trim(compcode)) = "SRR34" Or UCase(Trim(compcode)) = "SRRM0" Or UCase(Trim(compcode)) = "SRRD2" Then
                CboBranch = FillComboBox1(CboBranch, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' Order by Name", MainCon, "", 1)
            ElseIf UCase(Trim(compcode)) = "ANNAI" Or UCase(Trim(compcode)) = "ANNA0" Or UCase(Trim(compcode)) = "KOVIL" Or UCase(Trim(compcode)) = "HOANN" Then
                CboBranch = FillComboBox1(CboBranch, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' Order by Name", MainCon, "", 1)
            ElseIf Not HeadOffice Then
                CboBranch = FillComboBox1(CboBranch, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' and branchcode=(select BranchCode from Branch where compcode='" & Replace(Trim(compcode), "'", "''") & "')", MainCon, "", 1)
            Else
                CboBranch = FillComboBox1(CboBranch, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' ", MainCon, "", 1)
            End If
            If CboBranch.Items.Count > 0 Then CboBranch.Text = CboBranch.Items(0)
        ElseIf ((e.KeyCode = Keys.D1 Or e.KeyCode = Keys.NumPad1) And e.Modifiers = Keys.Alt) Then


            ' Alt+1 uses the same idea for four of the codes, but it also adds DefaultBranch to
            ' the parameter list. For example, "3,5" with default 2 gives in(3,5,2).
            If UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR99" Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR20" Then
                CboBranch = FillComboBox1(CboBranch, "Select Branch Name,BranchCode Code from Branch where isnull(active,'')<>'N' and BranchCode in(" & IIf(Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) = "", Val(DefaultBranch), Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) & "," & Val(DefaultBranch)) & ") ", MainCon, "", 1)
            ElseIf Not HeadOffice Then
                CboBranch = FillComboBox1(CboBranch, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' and branchcode=(select BranchCode from Branch where compcode='" & Replace(Trim(compcode), "'", "''") & "')", MainCon, "", 1)
            Else
                CboBranch = FillComboBox1(CboBranch, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' ", MainCon, "", 1)
            End If
            If CboBranch.Items.Count > 0 Then CboBranch.Text = CboBranch.Items(0)

        End If
    End Sub

    Private Sub CboPBranch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboPBranch.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboPBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboPBranch.KeyDown
        If e.KeyCode = Keys.Enter Then
            If cboProject.Items.Count = 1 Then
                cboProject_KeyDown(cboProject, E1)
            Else
                cboProject.Focus()
            End If
        ElseIf e.KeyCode = Keys.F1 Then
            With CboPBranch
                .Items.Clear()
                ' An "ALL" entry with code 0 always comes first, padded to 100 characters by LSet
                ' so the code after the backtick sits past the visible name.
                .Items.Add(LSet("ALL", 100) & "`" & "0")
                MainForm.StrSql = New SqlClient.SqlCommand("select issBRANCH AS CUSNAME,code as cuscode from PARAMS where ISNULL(issBRANCH,'')<>''  and isnull(Active,'')<>'N' Order By issBRANCH", MainCon)
                ' The command shares MainCon, so the connection is closed if it is already open (a
                ' nonzero State) before it is opened again for this query.
                If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open()
                MainForm.StrSql.ExecuteNonQuery()
                MainForm.RSS = MainForm.StrSql.ExecuteReader
                ' R counts only the PARAMS rows read, not the ALL entry. If no rows come back, the
                ' warning appears even though ALL is still in the list, and focus stays where it
                ' is.
                R = 0
                Do While MainForm.RSS.Read
                    ' Null names or codes become empty strings through the & "" test, so the item
                    ' is never built from DBNull.
                    .Items.Add(LSet(IIf(MainForm.RSS("CusName") & "" = "", "", Trim(MainForm.RSS("CusName"))), 100) & "`" & IIf(MainForm.RSS("CusCode") & "" = "", "", MainForm.RSS("CusCode")))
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


    Private Sub cboProject_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboProject.Enter
        ProjectEmptyShown = False
        BackColorSk(sender, 1)
        LblHelp.Text = "[F1]  REFRESH   [F4]  EXPAN/SHRINK"
    End Sub

    Private Sub cboProject_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboProject.GotFocus

        ' On focus the first project is selected. If the list is empty, the warning is shown only
        ' once, guarded by ProjectEmptyShown.
        If cboProject.Items.Count > 0 Then
            cboProject.Text = cboProject.Items(0)
        ElseIf Not ProjectEmptyShown Then
            ProjectEmptyShown = True
            MsgBox("Project Name Empty")
        End If

        ' Sends F4, which opens the combo's drop-down as soon as it gets focus.
        SendKeys.Send("{f4}")
    End Sub

    Private Sub cboProject_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboProject.KeyDown
        If e.KeyCode = Keys.F1 Then
            If UCase(Trim(compcode)) = "ANNAI" Or UCase(Trim(compcode)) = "ANNA0" Or UCase(Trim(compcode)) = "HOANN" Or UCase(Trim(compcode)) = "KOVIL" Then
                ' These company codes can pick only project code 20.
                cboProject = FillComboBox(cboProject, "select ProjectName Name,ProjectCode Code from Project where isnull(Active,'')<>'N' and projectcode=20 Order By ProjectCode", MainCon, "")
            Else
                cboProject = FillComboBox(cboProject, "select ProjectName Name,ProjectCode Code from Project where isnull(Active,'')<>'N'  Order By ProjectCode", MainCon, "")
            End If
            ' After a refresh the first project is selected. An empty result shows the warning
            ' here every time, without the ProjectEmptyShown guard.
            If cboProject.Items.Count > 0 Then cboProject.Text = cboProject.Items(0) Else MsgBox("Project Name Empty")
        ElseIf e.KeyCode = Keys.Enter Then
            ' Reads the project code after the backtick, so "MAIN`7" gives 7. With no backtick,
            ' InStr returns 0, Mid starts at 1 and Val reads the whole text. A blank or zero code
            ' stops the move to CmbParty.
            If Val(Mid(cboProject.Text, InStr(cboProject.Text, "`") + 1)) = 0 Then MsgBox("Project Name Empty") : Exit Sub
            CmbParty.Focus()
        End If
    End Sub

    Private Sub CmbParty1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty1.Enter
        BackColorSk(sender, 1)
        LblHelp.Text = "[F1]  REFRESH   [F4]  EXPAN/SHRINK"
    End Sub

    Private Sub CmbParty1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbParty1.KeyDown
        If e.KeyCode = Keys.Enter Then
            Dim RsTemp As SqlDataReader
            Dim St As String
            With LstName
                .Items.Clear()
                .Clear()
                ' The customer code is read from the text after the backtick. Text with no code
                ' reads as 0, and the query then matches cuscode 0.
                RsTemp = SKDATA("select * from Customer where cuscode=" & Val(Trim(Mid(CmbParty1.Text, InStr(Trim(CmbParty1.Text), "`") + 1))) & "", MainCon) : R = 0

                Do While RsTemp.Read
                    ' Each row read clears the list view again and adds one column headed by the
                    ' customer name, so only the last matching customer is shown.
                    .Clear()


                    .Columns.Add(IIf(RsTemp("cusname") & "" = "", "", RsTemp("cusname")), 500, HorizontalAlignment.Left)

                    ' Each address field is added as its own row only when it is non-blank after
                    ' trimming. Null columns are first turned into empty strings with & "".
                    St = ""
                    St = (IIf(RsTemp("sof") & "" = "", "", RsTemp("sof")))
                    If Trim(St) <> "" Then

                        .Items.Add(Trim(St))

                    End If

                    St = ""
                    St = (IIf(RsTemp("cof") & "" = "", "", RsTemp("cof")))
                    If Trim(St) <> "" Then

                        .Items.Add(Trim(St))

                    End If
                    St = ""
                    St = (IIf(RsTemp("doorno") & "" = "", "", RsTemp("doorno")))
                    If Trim(St) <> "" Then

                        .Items.Add(Trim(St))

                    End If
                    St = ""
                    St = (IIf(RsTemp("add1") & "" = "", "", RsTemp("add1")))
                    If Trim(St) <> "" Then

                        .Items.Add(Trim(St))

                    End If
                    St = ""
                    St = (IIf(RsTemp("add2") & "" = "", "", RsTemp("add2")))
                    If Trim(St) <> "" Then

                        .Items.Add(Trim(St))

                    End If
                    St = ""
                    St = (IIf(RsTemp("add3") & "" = "", "", RsTemp("add3")))
                    If Trim(St) <> "" Then

                        .Items.Add(Trim(St))

                    End If
                    St = ""
                    St = (IIf(RsTemp("area") & "" = "", "", RsTemp("area")))
                    If Trim(St) <> "" Then

                        .Items.Add(Trim(St))

                    End If
                    St = ""
                    ' City and pincode share one row, separated by three spaces. If both are
                    ' blank, the trimmed text is empty and no row is added.
                    St = (IIf(RsTemp("city") & "" = "", "", RsTemp("city")) & "   " & IIf(RsTemp("pincode") & "" = "", "", RsTemp("pincode")))
                    If Trim(St) <> "" Then

                        .Items.Add(Trim(St))

                    End If
                    St = ""
                    St = (IIf(RsTemp("phone") & "" = "", "", RsTemp("phone")))
                    If Trim(St) <> "" Then

                        .Items.Add(Trim(St))

                    End If
                    St = ""
                    St = (IIf(RsTemp("cell") & "" = "", "", RsTemp("cell")))
                    If Trim(St) <> "" Then

                        .Items.Add(Trim(St))

                    End If
                    R = R + 1

                Loop
                RsTemp.Close()
            End With
            ' Refreshes whichever view is active: the detail view when MsfReport is hidden,
            ' otherwise the summary. Focus then moves to the start date.
            If Not MsfReport.Visible Then
                CmdView_Click(CmdView, SKClick)
            Else
                cmdSummary_Click(cmdSummary, SKClick)
            End If
            DtpView.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            If UCase(Trim(compcode)) = "ANNAI" Or UCase(Trim(compcode)) = "ANNA0" Or UCase(Trim(compcode)) = "HOANN" Or UCase(Trim(compcode)) = "KOVIL" Then
                ' For these company codes only customers that also appear in OPERATOR, with
                ' neither record flagged "Y" in de, are listed.
                CmbParty1 = FillComboBox1(CmbParty1, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y' and CUSCODE IN(SELECT CUSCODE FROM OPERATOR WHERE ISNULL(DE,'')<>'Y') Order by CusName", MainCon, "", 1)
            ElseIf Trim(CboCategory.Text) = "" Or Trim(CboCategory.Text) = "ALL" Then
                CmbParty1 = FillComboBox1(CmbParty1, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y'  Order by CusName", MainCon, "", 1)
            Else
                CmbParty1 = FillComboBox1(CmbParty1, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y' and category='" & Replace(Trim(CboCategory.Text), "'", "''") & "' Order by CusName", MainCon, "", 1)
            End If
        End If
    End Sub

    Private Sub DtpView_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpView.KeyDown
        ' Enter moves from the start date to the end date.
        If e.KeyCode = Keys.Enter Then DtpViewTo.Focus()
    End Sub


End Class
