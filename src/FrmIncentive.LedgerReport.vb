' Drives the incentive ledger grid on the form and the key actions a user can take on it. The
' ledger command and the branch combo's Enter key both fill MsfReport through SKLedgerShow, using
' codes parsed from the party and branch combos. While the grid has focus, keys hide, print or
' export it to Excel. For certain company codes, keys also start a branch edit or switch a row
' between PB and jewel. Before either edit, the grid row's key columns are used to look for a
' transferred copy of the entry, and a match blocks the edit. After a successful type change, the
' ledger is redrawn by calling the ledger command again.
Imports System.Data.SqlClient

Partial Public Class FrmIncentive
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' LEDGER: the incentive ledger of the chosen party and branch between the view dates; with
    ''' ChkSummary one row per party.
    ''' </summary>
    Private Sub cmdSummary_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSummary.Click
        ' Each code is the text after the backtick in its combo, so "Name`25" gives 25; with no
        ' backtick, InStr returns 0 and the whole text goes to Val, so a plain name such as "ALL"
        ' becomes 0.
        SKLedgerShow(MsfReport, "StaffCommission", "and EntryPoint='INCENTIVE TRANS'", ChkSummary.Checked, DtpView.Value, DtpViewTo.Value, Val(Mid(Trim(CmbParty1.Text), InStr(Trim(CmbParty1.Text), "`") + 1)), Val(Mid(Trim(CboBranchV.Text), InStr(Trim(CboBranchV.Text), "`") + 1)))
    End Sub

    Private Sub MsfReport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfReport.Click
        ' The extra B and T keys are advertised only for the same four company codes that the
        ' KeyDown handler lets into the branch and type edits.
        If UCase(Trim(compcode)) = "ANNAI" Or UCase(Trim(compcode)) = "ANNA0" Or UCase(Trim(compcode)) = "KOVIL" Or UCase(Trim(compcode)) = "HOANN" Then
            LblHelp.Text = "[P]  PRINT  [F4] EXCEL POSTING  [ESC] HIDE   [B]  BRANCH EDIT   [T]  PB/JEWEL EDIT"
        Else
            LblHelp.Text = "[P]  PRINT  [F4] EXCEL POSTING  [ESC] HIDE"
        End If
    End Sub

    Private Sub MsfReport_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfReport.KeyDown
        If e.KeyCode = Keys.Escape Then MsfReport.Visible = False
        If e.KeyCode = Keys.P Then
            ' The title uses the view date range, not anything read back from the grid.
            Dim PrintText As String = "StaffCommission REPORT FROM " & Format(DtpView.Value, "dd/MMM/yyyy") & " TO " & Format(DtpViewTo.Value, "dd/MMM/yyyy")
            Dim PrintDoc As System.Drawing.Printing.PrintDocument = MsfReport.PrintParameters.PrintDocument
            ' The grid fills the footer's {0} and {1} with the page number and page count; the
            ' flags let the user preview, set up the page and pick a printer before anything
            ' prints.
            MsfReport.PrintGrid("StaffCommissionREPORT", C1.Win.C1FlexGrid.PrintGridFlags.FitToPage Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPrintDialog, PrintText, vbTab & vbTab & "Page {0} of {1}")
        End If
        If e.KeyCode = Keys.F4 Then
            Dim Filename As String
            Dim VFImpFile As New SaveFileDialog
            Filename = ""
            VFImpFile.Filter = "(*.xls)|*.xls"
            If VFImpFile.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                Filename = VFImpFile.FileName
            End If
            VFImpFile.Dispose()
            ' A cancelled dialog leaves Filename empty, so the export stops before anything is
            ' written.
            If Trim(Filename) = "" Then MsgBox("InValid File") : Exit Sub
            ' IncludeFixedCells keeps the header row and column in the saved sheet.
            MsfReport.SaveExcel(Filename, "StaffCommissionREPORT", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)

            Dim appXL As Object


            ' Excel is late-bound through COM, so any failure to create it is caught and ends up
            ' in the Nothing check below instead of an exception.
            Try
                appXL = CreateObject("Excel.Application")
            Catch ex As Exception
                appXL = Nothing
            End Try
            If appXL Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                Exit Sub
            End If
            'Open the Workbook.
            appXL.Workbooks.Open(Filename)
            'Show Excel
            appXL.Visible = True
        End If
        If e.KeyCode = Keys.B Then
            ' The edit reads per-entry columns such as RefNo from the current row, and these only
            ' identify a single entry in detail mode.
            If ChkSummary.Checked Then
                MsgBox("Allow Branch Edit in With Out Summary Option") : Exit Sub
            End If
            Dim Str As String = ""
            ' The row is identified by RefNo, RecIssNo, Branch, YearControl, RDate,
            ' CashCounterCode and Node_Id, with quotes doubled; a Collection row with bckup='Y'
            ' marks the entry as already transferred.
            Str = "select * from Collection C where refno=" & Val(MsfReport.Item(MsfReport.Row, "RefNo")) & " and RecIssNo=" & Val(MsfReport.Item(MsfReport.Row, "RecIssNo")) & " and Branch=" & Val(MsfReport.Item(MsfReport.Row, "Branch")) & " and YearControl='" & Replace(Trim(MsfReport.Item(MsfReport.Row, "YearControl")), "'", "''") & "' and RDate='" & Format(MsfReport.Item(MsfReport.Row, "RDate"), "dd/MMM/yyyy") & "' and cashcountercode='" & Replace(Trim(MsfReport.Item(MsfReport.Row, "CashCounterCode")), "'", "''") & "' and node_id='" & Replace(Trim(MsfReport.Item(MsfReport.Row, "Node_Id")), "'", "''") & "' and isnull(bckup,'')='Y'"
            Dim DrDel As SqlDataReader = SKDATA(Str, TranCon)
            ' The reader is closed on both paths so the shared connection is free for later
            ' commands.
            If DrDel.Read Then DrDel.Close() : MsgBox("Not Allow Edit Because This Data Transfered") : Exit Sub
            DrDel.Close()
            ' For other company codes the checks above still run, but no edit panel is shown.
            If UCase(Trim(compcode)) = "ANNAI" Or UCase(Trim(compcode)) = "ANNA0" Or UCase(Trim(compcode)) = "KOVIL" Or UCase(Trim(compcode)) = "HOANN" Then
                With PanelFind
                    .Visible = True
                    .Width = 523
                    .Height = 220
                    .Top = 78
                    .Left = 237
                    .Refresh()
                End With
                ' When CboFind receives focus, its Enter handler sends F4 to drop the list open.
                CboFind = FillComboBox1(CboFind, "Select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' Order by Name", MainCon, "", 1)
                CboFind.Focus()
            End If
        End If
        If e.KeyCode = Keys.T Then
            If UCase(Trim(compcode)) = "ANNAI" Or UCase(Trim(compcode)) = "ANNA0" Or UCase(Trim(compcode)) = "KOVIL" Or UCase(Trim(compcode)) = "HOANN" Then
                If ChkSummary.Checked Then
                    MsgBox("Allow Type Edit in With Out Summary Option") : Exit Sub
                End If
                ' The user code is written into EdiStaff below, so a zero code would leave the
                ' edit without an author.
                If Val(Trim(frmRENVARA.lblusercode.Text)) = 0 Then MsgBox("Invalid User") : Exit Sub
                Dim Str As String = ""
                ' This uses the same row key as the branch check, but tests StaffCommission itself
                ' for a transferred copy.
                Str = "select * from StaffCommission C where refno=" & Val(MsfReport.Item(MsfReport.Row, "RefNo")) & " and RecIssNo=" & Val(MsfReport.Item(MsfReport.Row, "RecIssNo")) & " and Branch=" & Val(MsfReport.Item(MsfReport.Row, "Branch")) & " and YearControl='" & Replace(Trim(MsfReport.Item(MsfReport.Row, "YearControl")), "'", "''") & "' and RDate='" & Format(MsfReport.Item(MsfReport.Row, "RDate"), "dd/MMM/yyyy") & "' and cashcountercode='" & Replace(Trim(MsfReport.Item(MsfReport.Row, "CashCounterCode")), "'", "''") & "' and node_id='" & Replace(Trim(MsfReport.Item(MsfReport.Row, "Node_Id")), "'", "''") & "' and isnull(bckup,'')='Y'"
                Dim DrDel As SqlDataReader = SKDATA(Str, TranCon)
                If DrDel.Read Then DrDel.Close() : MsgBox("Not Allow Edit Because This Data Transfered") : Exit Sub
                DrDel.Close()
                If MsgBox("Confirm UpDate", MsgBoxStyle.YesNo, "R.Sample") = MsgBoxResult.Yes Then
                    Dim Changed As Boolean = False
                    Dim ChangeRemark As String, Flag As String
                    Dim Answer As String
                    ' A Yes answer stores "PB" in Flag and a No answer clears it; any other answer
                    ' exits without updating.
                    Answer = MsgBox("PB [YES]   JEWEL [NO]   EXIT [CANCEL]", vbQuestion + vbOKCancel + vbAbortRetryIgnore, "R.Sample")
                    If Answer = vbYes Then
                        Flag = "PB"
                    ElseIf Answer = vbNo Then
                        Flag = ""
                    Else
                        Exit Sub
                    End If
                    ' The remark keeps the row's previous PB column value, so the old type can
                    ' still be seen after the change.
                    ChangeRemark = "Type Change : " & Trim(MsfReport.Item(MsfReport.Row, "PB") & "")
                    ' The update clears Transfered, marks the row as edited and stamps the user
                    ' and time; the time is not zero-padded, so 9:05:03 is stored as "9:5:3". The
                    ' WHERE clause matches the check above except for the bckup condition.
                    Str = "Update StaffCommission set Flag='" & Trim(Flag) & "',Transfered='',DelReason='" & Replace(Trim(ChangeRemark), "'", "''") & "',Edi='Y',EdiStaff=" & Val(Trim(frmRENVARA.lblusercode.Text)) & ",EdiTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(MsfReport.Item(MsfReport.Row, "RefNo")) & " and RecIssNo=" & Val(MsfReport.Item(MsfReport.Row, "RecIssNo")) & " and Branch=" & Val(MsfReport.Item(MsfReport.Row, "Branch")) & " and YearControl='" & Replace(Trim(MsfReport.Item(MsfReport.Row, "YearControl")), "'", "''") & "' and RDate='" & Format(MsfReport.Item(MsfReport.Row, "RDate"), "dd/MMM/yyyy") & "' and cashcountercode='" & Replace(Trim(MsfReport.Item(MsfReport.Row, "CashCounterCode")), "'", "''") & "' and node_id='" & Replace(Trim(MsfReport.Item(MsfReport.Row, "Node_Id")), "'", "''") & "' "
                    If SKCREATE(Str, TranCon) Then Changed = True
                    ' On success the ledger is rebuilt, so the grid shows the new flag.
                    If Changed = True Then MsgBox("UpDate Success") : cmdSummary_Click(cmdSummary, SKClick) Else MsgBox("Fail")
                End If
            End If
        End If
    End Sub

    Private Sub MsfReport_RowColChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfReport.RowColChange
        ' Moving the cursor resets the help to the basic keys, so the extended help shown on click
        ' stays only until the row or column changes.
        LblHelp.Text = "[P]  PRINT  [F4] EXCEL POSTING  [ESC] HIDE"
    End Sub

    Private Sub CboBranchV_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranchV.Enter
        ' BackColorSk is called with 1 on Enter and 0 on Leave to switch the combo's highlight on
        ' and off.
        BackColorSk(sender, 1)
        LblHelp.Text = "[F1]  REFRESH   [F4]  EXPAN/SHRINK"
    End Sub

    Private Sub CboBranchV_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranchV.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' If the grid is hidden, Enter runs the main view; if it is showing, Enter refreshes
            ' the ledger for the newly chosen branch.
            If Not MsfReport.Visible = True Then
                CmdView_Click(CmdView, SKClick)
            Else
                cmdSummary_Click(cmdSummary, SKClick)
            End If
        End If
        If e.KeyCode = Keys.F1 Then
            ' In the first group, the list is limited to the MULTYBRANCHCODE parameter's codes, or
            ' to DefaultBranch when that parameter is blank.
            If UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR99" Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR20" Or UCase(Trim(compcode)) = "SRR18" Then
                CboBranchV = FillComboBox1(CboBranchV, "Select Branch Name,BranchCode Code from Branch where isnull(active,'')<>'N' and BranchCode in(" & IIf(Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) = "", Val(DefaultBranch), Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText"))) & ") ", MainCon, "", 1)
            ElseIf UCase(Trim(compcode)) = "ANNAI" Or UCase(Trim(compcode)) = "ANNA0" Or UCase(Trim(compcode)) = "KOVIL" Or UCase(Trim(compcode)) = "HOANN" Then
                CboBranchV = FillComboBox1(CboBranchV, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' Order by Name", MainCon, "ALL", 1)
            Else
                ' Outside the head office, only the branch whose compcode matches the current
                ' company is listed.
                If Not HeadOffice Then
                    CboBranchV = FillComboBox1(CboBranchV, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' and branchcode=(select BranchCode from Branch where compcode='" & Replace(Trim(compcode), "'", "''") & "')", MainCon, "ALL", 1)
                Else
                    CboBranchV = FillComboBox1(CboBranchV, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' ", MainCon, "", 1)
                End If
            End If
            ' The first loaded entry is selected so the branch text is never left empty after a
            ' reload.
            If CboBranchV.Items.Count > 0 Then CboBranchV.Text = CboBranchV.Items(0)
        End If
        ' And binds tighter than Or, so this matches either Alt+1 or Alt+NumPad1.
        If e.KeyCode = Keys.D1 And e.Modifiers = Keys.Alt Or e.KeyCode = Keys.NumPad1 And e.Modifiers = Keys.Alt Then
            ' Unlike F1, this list leaves out SRR18, has no separate branch for the second group
            ' of codes, and never passes "ALL".
            If UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR99" Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR20" Then
                ' Here DefaultBranch is added after the parameter's codes instead of being used
                ' only when the parameter is blank.
                CboBranchV = FillComboBox1(CboBranchV, "Select Branch Name,BranchCode Code from Branch where isnull(active,'')<>'N' and BranchCode in(" & IIf(Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) = "", Val(DefaultBranch), Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) & "," & Val(DefaultBranch)) & ") ", MainCon, "", 1)
            Else
                If Not HeadOffice Then
                    CboBranchV = FillComboBox1(CboBranchV, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' and branchcode=(select BranchCode from Branch where compcode='" & Replace(Trim(compcode), "'", "''") & "')", MainCon, "", 1)
                Else
                    CboBranchV = FillComboBox1(CboBranchV, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' ", MainCon, "", 1)
                End If
            End If
            If CboBranchV.Items.Count > 0 Then CboBranchV.Text = CboBranchV.Items(0)
        End If
    End Sub

    Private Sub CboBranchV_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranchV.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboFind_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboFind.Enter
        BackColorSk(sender, 1)
        ' Sending F4 opens the combo's drop-down as soon as it gets focus, so the branch list is
        ' shown without a further key.
        SendKeys.Send("{f4}")
    End Sub

End Class
