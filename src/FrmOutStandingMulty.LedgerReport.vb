' Builds and works an advance ledger grid on the outstanding form. It loads the ledger into
' MsfReport, and that grid then takes keys to print or export it. For a fixed set of company
' codes, it also takes keys to edit a single row's branch or PB/jewel type. Both edits first
' refuse any row whose record is already marked as backed up, and a type edit re-runs the ledger
' so the grid shows the new flag. Branch-combo keys reload the branch list by company code and
' head-office status, and Enter in that combo runs either the view or the ledger.
Imports System.Data.SqlClient
Imports System.Object

Partial Public Class FrmOutStandingMulty
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' LEDGER: the advance ledger of the chosen party and branch between the view dates; with
    ''' ChkSummary one row per party.
    ''' </summary>
    Private Sub cmdSummary_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSummary.Click
        ' Every query is limited to RecPay 'M'. The PB option adds Flag='PB', the jewel option
        ' adds Flag<>'PB', and otherwise no flag filter is added. Party and branch codes are read
        ' as the number after the backtick in the combo text: "Main`3" gives InStr 5, so Mid from
        ' 6 gives "3" and then 3. With no backtick, InStr is 0, so Val parses the whole text.
        SKLedgerShow(MsfReport, "OutStanding", "and RecPay='M'" & IIf(RadioPBView.Checked, " and isnull(Flag,'')='PB'", IIf(RadioJewelView.Checked, " and isnull(Flag,'')<>'PB'", "")), ChkSummary.Checked, DtpView.Value, DtpViewTo.Value, Val(Mid(Trim(CmbParty1.Text), InStr(Trim(CmbParty1.Text), "`") + 1)), Val(Mid(Trim(CboBranchV.Text), InStr(Trim(CboBranchV.Text), "`") + 1)))
    End Sub

    Private Sub MsfReport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfReport.Click
        ' Only these four company codes see the extra branch-edit and type-edit hints, matching
        ' the codes that the B and T keys act for.
        If UCase(Trim(compcode)) = "ANNAI" Or UCase(Trim(compcode)) = "ANNA0" Or UCase(Trim(compcode)) = "KOVIL" Or UCase(Trim(compcode)) = "HOANN" Then
            LblHelp.Text = "[P]  PRINT  [F4] EXCEL POSTING  [ESC] HIDE   [B]  BRANCH EDIT   [T]  PB/JEWEL EDIT"
        Else
            LblHelp.Text = "[P]  PRINT  [F4] EXCEL POSTING  [ESC] HIDE"
        End If
    End Sub

    ''' <summary>
    ''' Escape only hides the grid, so its contents stay in place for the next show.
    ''' </summary>
    Private Sub MsfReport_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfReport.KeyDown
        If e.KeyCode = Keys.Escape Then
            MsfReport.Visible = False
            Exit Sub
        End If
        If e.KeyCode = Keys.P Then
            Dim B As String
            ' The print title carries both view dates, while the footer string fills in the page
            ' number and the page count.
            B = "OUTSTANDING REPORT FROM " & Format(DtpView.Value, "dd/MMM/yyyy") & " TO " & Format(DtpViewTo.Value, "dd/MMM/yyyy")
            Dim PrintDoc As System.Drawing.Printing.PrintDocument
            PrintDoc = MsfReport.PrintParameters.PrintDocument
            MsfReport.PrintGrid("OUTSTANDINGREPORT", C1.Win.C1FlexGrid.PrintGridFlags.FitToPageWidth Or C1.Win.C1FlexGrid.PrintGridFlags.ExtendLastCol Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog, B, vbTab & vbTab & "Page {0} of {1}")
        ElseIf e.KeyCode = Keys.F4 Then
            Dim XlsfileD As New SaveFileDialog
            Dim xlsfile As String
            ' This is late-bound so that Excel can be driven through COM without a compile-time
            ' reference.
            Dim ExcelAppD1
            xlsfile = ""
            XlsfileD.Filter = "(*.xls)|*.xls"
            If XlsfileD.ShowDialog() = Windows.Forms.DialogResult.OK Then
                xlsfile = XlsfileD.FileName
            End If
            XlsfileD.Dispose()
            ' A cancelled dialog leaves the path empty and ends here before anything is written.
            If Trim(xlsfile) = "" Then
                MsgBox("InValid File")
                Exit Sub
            End If
            ' The grid is saved with its fixed header cells before Excel is tried, so the file
            ' exists even when Excel cannot be started.
            MsfReport.SaveExcel(xlsfile, "OUTSTANDINGREPORT", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)
            Try
                ExcelAppD1 = CreateObject("Excel.Application")
            Catch ex As Exception
                ExcelAppD1 = Nothing
            End Try
            If ExcelAppD1 Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                Exit Sub
            End If
            ExcelAppD1.Workbooks.Open(xlsfile)
            ExcelAppD1.Visible = True
        ElseIf e.KeyCode = Keys.B Then
            ' Summary rows are one per party, so they do not carry the record key columns that the
            ' lookup below needs.
            If ChkSummary.Checked = True Then
                MsgBox("Allow Branch Edit in With Out Summary Option")
                Exit Sub
            End If
            Dim SqlQ As String
            Dim BckD1 As SqlClient.SqlDataReader
            SqlQ = ""
            ' This matches the row's full key (RefNo, RecIssNo, Branch, YearControl, RDate,
            ' CashCounterCode and Node_Id) in Collection, and only rows with bckup 'Y' count. Any
            ' match means the record has already been transferred.
            SqlQ = "select * from Collection C where refno=" & Val(MsfReport.Item(MsfReport.Row, "RefNo")) & " and RecIssNo=" & Val(MsfReport.Item(MsfReport.Row, "RecIssNo")) & " and Branch=" & Val(MsfReport.Item(MsfReport.Row, "Branch")) & " and YearControl='" & Replace(Trim(MsfReport.Item(MsfReport.Row, "YearControl")), "'", "''") & "' and RDate='" & Format(MsfReport.Item(MsfReport.Row, "RDate"), "dd/MMM/yyyy") & "' and cashcountercode='" & Replace(Trim(MsfReport.Item(MsfReport.Row, "CashCounterCode")), "'", "''") & "' and node_id='" & Replace(Trim(MsfReport.Item(MsfReport.Row, "Node_Id")), "'", "''") & "' and isnull(bckup,'')='Y'"
            BckD1 = SKDATA(SqlQ, TranCon)
            If BckD1.Read = True Then
                BckD1.Close()
                MsgBox("Not Allow Edit Because This Data Transfered")
                Exit Sub
            End If
            BckD1.Close()
            Dim lext As Panel
            ' For other company codes, B stops after the backup check and nothing opens.
            If UCase(Trim(compcode)) = "ANNAI" Or UCase(Trim(compcode)) = "ANNA0" Or UCase(Trim(compcode)) = "KOVIL" Or UCase(Trim(compcode)) = "HOANN" Then
                lext = PanelFind
                lext.Visible = True
                lext.Width = 523
                lext.Height = 220
                lext.Top = 78
                lext.Left = 237
                lext.Refresh()
                lext = Nothing
                ' The find panel is shown at a fixed place, and CboFind is loaded with the active
                ' branches by name. Focusing CboFind fires CboFind_Enter, which drops its list
                ' open.
                CboFind = FillComboBox1(CboFind, "Select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' Order by Name", MainCon, "", 1)
                CboFind.Focus()
                Exit Sub
            End If
        ElseIf e.KeyCode = Keys.T Then
            If UCase(Trim(compcode)) = "ANNAI" Or UCase(Trim(compcode)) = "ANNA0" Or UCase(Trim(compcode)) = "KOVIL" Or UCase(Trim(compcode)) = "HOANN" Then
                If ChkSummary.Checked = True Then
                    MsgBox("Allow Type Edit in With Out Summary Option")
                    Exit Sub
                End If
                ' The user code is needed because the update stores it as EdiStaff, and zero is
                ' treated as no user.
                If Val(Trim(frmRENVARA.lblusercode.Text)) = 0 Then
                    MsgBox("Invalid User")
                    Exit Sub
                End If
                Dim SqlQ As String
                Dim BckD1 As SqlClient.SqlDataReader
                SqlQ = ""
                ' This is the same key match as the branch edit, but checked against OutStanding
                ' itself.
                SqlQ = "select * from OutStanding C where refno=" & Val(MsfReport.Item(MsfReport.Row, "RefNo")) & " and RecIssNo=" & Val(MsfReport.Item(MsfReport.Row, "RecIssNo")) & " and Branch=" & Val(MsfReport.Item(MsfReport.Row, "Branch")) & " and YearControl='" & Replace(Trim(MsfReport.Item(MsfReport.Row, "YearControl")), "'", "''") & "' and RDate='" & Format(MsfReport.Item(MsfReport.Row, "RDate"), "dd/MMM/yyyy") & "' and cashcountercode='" & Replace(Trim(MsfReport.Item(MsfReport.Row, "CashCounterCode")), "'", "''") & "' and node_id='" & Replace(Trim(MsfReport.Item(MsfReport.Row, "Node_Id")), "'", "''") & "' and isnull(bckup,'')='Y'"
                BckD1 = SKDATA(SqlQ, TranCon)
                If BckD1.Read = True Then
                    BckD1.Close()
                    MsgBox("Not Allow Edit Because This Data Transfered")
                    Exit Sub
                End If
                BckD1.Close()
                If MsgBox("Confirm UpDate", MsgBoxStyle.YesNo, "S.Solsatro") = vbYes Then
                    Dim FlagDbTf As Boolean
                    FlagDbTf = False
                    Dim DelCommentsNew As String, StrCboBoxPbJewel As String
                    ' Yes maps to the flag "PB" and No maps to an empty flag for jewel. Any other
                    ' answer leaves without updating.
                    StrCboBoxPbJewel = MsgBox("PB [YES]   JEWEL [NO]   EXIT [CANCEL]", MsgBoxStyle.AbortRetryIgnore Or MsgBoxStyle.OkCancel Or MsgBoxStyle.Question, "S.Solsatro")
                    If StrCboBoxPbJewel = vbYes Then
                        StrCboBoxPbJewel = "PB"
                    ElseIf StrCboBoxPbJewel = vbNo Then
                        StrCboBoxPbJewel = ""
                    Else
                        Exit Sub
                    End If
                    ' DelReason records the row's previous PB column value, so the old type stays
                    ' visible after the change.
                    DelCommentsNew = "Type Change : " & Trim(MsfReport.Item(MsfReport.Row, "PB") & "")
                    ' The flag is set, Transfered is cleared, and the row is marked edited with
                    ' the staff code and the time. The time has no zero padding, so 9:05:07 is
                    ' written as "9:5:7". The WHERE clause uses the same seven key columns as the
                    ' backup check.
                    SqlQ = "Update OutStanding set Flag='" & Trim(StrCboBoxPbJewel) & "',Transfered='',DelReason='" & Replace(Trim(DelCommentsNew), "'", "''") & "',Edi='Y',EdiStaff=" & Val(Trim(frmRENVARA.lblusercode.Text)) & ",EdiTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(MsfReport.Item(MsfReport.Row, "RefNo")) & " and RecIssNo=" & Val(MsfReport.Item(MsfReport.Row, "RecIssNo")) & " and Branch=" & Val(MsfReport.Item(MsfReport.Row, "Branch")) & " and YearControl='" & Replace(Trim(MsfReport.Item(MsfReport.Row, "YearControl")), "'", "''") & "' and RDate='" & Format(MsfReport.Item(MsfReport.Row, "RDate"), "dd/MMM/yyyy") & "' and cashcountercode='" & Replace(Trim(MsfReport.Item(MsfReport.Row, "CashCounterCode")), "'", "''") & "' and node_id='" & Replace(Trim(MsfReport.Item(MsfReport.Row, "Node_Id")), "'", "''") & "' "
                    If SKCREATE(SqlQ, TranCon) = True Then
                        FlagDbTf = True
                    End If
                    If FlagDbTf = True Then
                        MsgBox("UpDate Success")
                        ' Re-running the ledger applies the PB/jewel filter again, so a re-typed
                        ' row may drop out of the current view.
                        cmdSummary_Click(cmdSummary, SKClick)
                    Else
                        MsgBox("Fail")
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub MsfReport_RowColChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfReport.RowColChange
        ' Moving the cursor clears the extra edit hints, which reappear only on a click.
        LblHelp.Text = "[P]  PRINT  [F4] EXCEL POSTING  [ESC] HIDE"
    End Sub

    Private Sub CboBranchV_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranchV.Enter
        BackColorSk(sender, 1)
        LblHelp.Text = "[F1]  REFRESH   [F4]  EXPAN/SHRINK"
    End Sub

    ''' <summary>
    ''' Enter runs the main view while the grid is hidden, and otherwise refreshes the ledger with
    ''' the new branch.
    ''' </summary>
    Private Sub CboBranchV_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranchV.KeyDown
        If e.KeyCode = Keys.Enter Then
            If MsfReport.Visible = False Then
                CmdView_Click(CmdView, SKClick)
            Else
                cmdSummary_Click(cmdSummary, SKClick)
            End If
        ElseIf e.KeyCode = Keys.F1 Then
            ' For these codes, the list is limited to the MULTYBRANCHCODE parameter's comma list,
            ' or to DefaultBranch alone when that parameter is blank.
            If UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR99" Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR20" Or UCase(Trim(compcode)) = "SRR18" Then
                CboBranchV = FillComboBox1(CboBranchV, "Select Branch Name,BranchCode Code from Branch where isnull(active,'')<>'N' and BranchCode in(" & IIf(Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) = "", Val(DefaultBranch), Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText"))) & ") ", MainCon, "", 1)
            Else
                ' These four codes get every active branch with "ALL" as the extra argument. A
                ' branch office gets only the branch whose compcode is its own, and head office
                ' gets all active branches.
                If UCase(Trim(compcode)) = "ANNAI" Or UCase(Trim(compcode)) = "ANNA0" Or UCase(Trim(compcode)) = "KOVIL" Or UCase(Trim(compcode)) = "HOANN" Then
                    CboBranchV = FillComboBox1(CboBranchV, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' Order by Name", MainCon, "ALL", 1)
                ElseIf Not HeadOffice Then
                    CboBranchV = FillComboBox1(CboBranchV, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' and branchcode=(select BranchCode from Branch where compcode='" & Replace(Trim(compcode), "'", "''") & "')", MainCon, "ALL", 1)
                Else
                    CboBranchV = FillComboBox1(CboBranchV, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' ", MainCon, "", 1)
                End If
            End If
            ' Selecting the first item keeps the combo text a valid entry after each reload.
            If CboBranchV.Items.Count > 0 Then CboBranchV.Text = CboBranchV.Items(0)
        ElseIf (e.KeyCode = Keys.D1 And e.Modifiers = Keys.Alt) Or (e.KeyCode = Keys.NumPad1 And e.Modifiers = Keys.Alt) Then
            ' This list has four codes, since SRR18 is not in it, so SRR18 falls to the
            ' head-office tests here. Unlike F1, the default branch is appended to the parameter
            ' list: a parameter of "2,5" with a default of 1 gives "in(2,5,1)".
            If UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR99" Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR20" Then
                CboBranchV = FillComboBox1(CboBranchV, "Select Branch Name,BranchCode Code from Branch where isnull(active,'')<>'N' and BranchCode in(" & IIf(Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) = "", Val(DefaultBranch), Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) & "," & Val(DefaultBranch)) & ") ", MainCon, "", 1)
            ElseIf Not HeadOffice Then
                ' Alt+1 never passes "ALL", even for a branch office.
                CboBranchV = FillComboBox1(CboBranchV, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' and branchcode=(select BranchCode from Branch where compcode='" & Replace(Trim(compcode), "'", "''") & "')", MainCon, "", 1)
            Else
                CboBranchV = FillComboBox1(CboBranchV, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' ", MainCon, "", 1)
            End If
            If CboBranchV.Items.Count > 0 Then CboBranchV.Text = CboBranchV.Items(0)
        End If
    End Sub

    Private Sub CboBranchV_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranchV.Leave
        ' Style 0 restores the colour that was set by style 1 on Enter.
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboBranchV_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CboBranchV.SelectedIndexChanged

    End Sub

    Private Sub ChkOpening_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkOpening.Leave
        ' ChkOpening leaves with style 2, not the 0 used by the branch combo.
        BackColorSk(sender, 2)
    End Sub

    Private Sub CboFind_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboFind.Enter
        BackColorSk(sender, 1)
        ' Sending F4 opens the dropdown at once, so a branch can be picked straight from the
        ' keyboard.
        SendKeys.Send("{f4}")
    End Sub

End Class
