' Shows the add-entry ledger for a party and branch over the view dates in MsfReport through
' SKLedgerShow, and handles keys on that grid. P prints the grid and F4 exports it to an .xls file
' that Excel then opens. For four fixed company codes, B opens a branch picker and T switches the
' selected row between PB and jewel; both first refuse rows whose record is already marked
' bckup='Y'. A successful type change re-runs the ledger. The branch combo loads its branch list
' by company code and HeadOffice, and Enter runs either the view or the ledger depending on
' whether the grid is showing.
Imports System.IO
Imports Microsoft.SqlServer.Management.Smo
Imports Microsoft.SqlServer.Management.Common
Imports System.Object
Imports C1.Win.C1FlexGrid
Imports System.Drawing.Printing
Imports System.Data.SqlClient
Partial Public Class FrmAdd
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' LEDGER: the add ledger of the chosen party and branch between the view dates; with
    ''' ChkSummary one row per party.
    ''' </summary>
    Private Sub cmdSummary_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSummary.Click
        ' Each code is taken from the text after the first backtick in its combo, e.g. "NAME`42"
        ' gives Val("42") = 42; with no backtick InStr returns 0, Mid starts at 1, and a name
        ' starting with letters gives 0.
        SKLedgerShow(MsfReport, "FineTrans", "and EntryPoint='ADD TRANS'", ChkSummary.Checked, DtpView.Value, DtpViewTo.Value, Val(Mid(Trim(CmbParty1.Text), InStr(Trim(CmbParty1.Text), "`") + 1)), Val(Mid(Trim(CboBranchV.Text), InStr(Trim(CboBranchV.Text), "`") + 1)))
    End Sub

    Private Sub MsfReport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfReport.Click
        ' The longer help text is shown only for the same four company codes that the B and T key
        ' handlers act on.
        If UCase(Trim(compcode)) = "ANNAI" Or UCase(Trim(compcode)) = "ANNA0" Or UCase(Trim(compcode)) = "KOVIL" Or UCase(Trim(compcode)) = "HOANN" Then
            LblHelp.Text = "[P]  PRINT  [F4] EXCEL POSTING  [ESC] HIDE   [B]  BRANCH EDIT   [T]  PB/JEWEL EDIT"
        Else
            LblHelp.Text = "[P]  PRINT  [F4] EXCEL POSTING  [ESC] HIDE"
        End If
    End Sub

    Private Sub MsfReport_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfReport.KeyDown
        ' On a single-line If, the statements after ':' run only when the condition holds, so Exit
        ' Sub applies only to Escape.
        If e.KeyCode = Keys.Escape Then MsfReport.Visible = False : Exit Sub
        If e.KeyCode = Keys.P Then
            Dim PpHd As String
            Dim PpView As PrintDocument
            ' The page heading carries both view dates in dd/MMM/yyyy form, and the print call
            ' shows the page setup, preview and print dialogs, fitting the grid to the page.
            PpHd = "FineTrans REPORT FROM " & Format(DtpView.Value, "dd/MMM/yyyy") & " TO " & Format(DtpViewTo.Value, "dd/MMM/yyyy")
            PpView = MsfReport.PrintParameters.PrintDocument
            MsfReport.PrintGrid("FineTransREPORT", C1.Win.C1FlexGrid.PrintGridFlags.FitToPage Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPrintDialog, PpHd, vbTab & vbTab & "Page {0} of {1}")
        ElseIf e.KeyCode = Keys.F4 Then
            Dim sfdlg As New SaveFileDialog, SFName As String = ""
            Dim ExcelObj As Object
            sfdlg.Filter = "(*.xls)|*.xls"
            If sfdlg.ShowDialog = Windows.Forms.DialogResult.OK Then SFName = sfdlg.FileName
            sfdlg.Dispose()
            ' Cancelling the dialog leaves SFName empty, so the export stops here without writing
            ' a file.
            If Trim(SFName) = "" Then MsgBox("InValid File") : Exit Sub

            ' The file is written before Excel is looked for, so it still exists if Excel cannot
            ' be started below.
            MsfReport.SaveExcel(SFName, "FineTransREPORT", FileFlags.IncludeFixedCells)
            Try
                ' Excel is late-bound; if the object cannot be created, the exception is swallowed
                ' and ExcelObj is left as Nothing.
                ExcelObj = CreateObject("Excel.Application")
            Catch ex As Exception
                ExcelObj = Nothing
            End Try
            If ExcelObj Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", vbCritical)
                Exit Sub
            End If
            ExcelObj.Workbooks.Open(SFName)
            ExcelObj.Visible = True
        ElseIf e.KeyCode = Keys.B Then
            ' The branch edit needs detail rows, because the key columns RefNo, RecIssNo, Branch,
            ' YearControl, RDate, CashCounterCode and Node_Id are read from the current row.
            If ChkSummary.Checked = True Then MsgBox("Allow Branch Edit in With Out Summary Option") : Exit Sub
            Dim SqlQuery As String = "", DrNew As SqlDataReader
            ' Text keys have single quotes doubled and RDate is formatted dd/MMM/yyyy; the row is
            ' looked up in Collection with bckup='Y'.
            SqlQuery = "select * from Collection C where refno=" & Val(MsfReport(MsfReport.Row, "RefNo")) & " and RecIssNo=" & Val(MsfReport(MsfReport.Row, "RecIssNo")) & " and Branch=" & Val(MsfReport(MsfReport.Row, "Branch")) & " and YearControl='" & Replace(Trim(MsfReport(MsfReport.Row, "YearControl")), "'", "''") & "' and RDate='" & Format(MsfReport(MsfReport.Row, "RDate"), "dd/MMM/yyyy") & "' and cashcountercode='" & Replace(Trim(MsfReport(MsfReport.Row, "CashCounterCode")), "'", "''") & "' and node_id='" & Replace(Trim(MsfReport(MsfReport.Row, "Node_Id")), "'", "''") & "' and isnull(bckup,'')='Y'"

            DrNew = SKDATA(SqlQuery, TranCon)
            ' Any match counts as already transferred; the reader is closed on both paths before
            ' going on.
            If DrNew.Read = True Then
                DrNew.Close()
                MsgBox("Not Allow Edit Because This Data Transfered")
                Exit Sub
            End If
            DrNew.Close()

            ' For these codes the find panel is shown and CboFind is filled with active branches
            ' ordered by name; CboFind_Enter then drops its list open.
            If UCase(Trim(compcode)) = "ANNAI" Or UCase(Trim(compcode)) = "ANNA0" Or UCase(Trim(compcode)) = "KOVIL" Or UCase(Trim(compcode)) = "HOANN" Then
                With PanelFind
                    .Visible = True : .Width = 523 : .Height = 220 : .Top = 78 : .Left = 237 : .Refresh()
                End With
                CboFind = FillComboBox1(CboFind, "Select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' Order by Name", MainCon, "", 1)
                CboFind.Focus()
            End If
        ElseIf e.KeyCode = Keys.T Then

            If UCase(Trim(compcode)) = "ANNAI" Or UCase(Trim(compcode)) = "ANNA0" Or UCase(Trim(compcode)) = "KOVIL" Or UCase(Trim(compcode)) = "HOANN" Then
                If ChkSummary.Checked = True Then MsgBox("Allow Type Edit in With Out Summary Option") : Exit Sub
                ' A non-zero user code is required because it is written to EdiStaff in the
                ' update.
                If Val(Trim(frmRENVARA.lblusercode.Text)) = 0 Then MsgBox("Invalid User") : Exit Sub
                Dim SqlQuery As String = ""
                ' Unlike the branch edit, this check runs against FineTrans itself, using the same
                ' row keys and bckup='Y'.
                SqlQuery = "select * from FineTrans C where refno=" & Val(MsfReport(MsfReport.Row, "RefNo")) & " and RecIssNo=" & Val(MsfReport(MsfReport.Row, "RecIssNo")) & " and Branch=" & Val(MsfReport(MsfReport.Row, "Branch")) & " and YearControl='" & Replace(Trim(MsfReport(MsfReport.Row, "YearControl")), "'", "''") & "' and RDate='" & Format(MsfReport(MsfReport.Row, "RDate"), "dd/MMM/yyyy") & "' and cashcountercode='" & Replace(Trim(MsfReport(MsfReport.Row, "CashCounterCode")), "'", "''") & "' and node_id='" & Replace(Trim(MsfReport(MsfReport.Row, "Node_Id")), "'", "''") & "' and isnull(bckup,'')='Y'"
                Dim DrNew As SqlDataReader
                DrNew = SKDATA(SqlQuery, TranCon)
                If DrNew.Read = True Then
                    DrNew.Close()
                    MsgBox("Not Allow Edit Because This Data Transfered")
                    Exit Sub
                End If
                DrNew.Close()
                If MsgBox("Confirm UpDate", vbYesNo, "K.Example") = vbYes Then
                    Dim Found As Boolean = False, ReasonType As String
                    Dim BtnCode As String
                    ' vbOKCancel (1) plus vbAbortRetryIgnore (2) gives 3, the Yes/No/Cancel button
                    ' set, and vbQuestion adds 32 for a total style of 35; the numeric result is
                    ' stored in a String and compared with vbYes (6) and vbNo (7).
                    BtnCode = MsgBox("PB [YES]   JEWEL [NO]   EXIT [CANCEL]", vbQuestion + vbOKCancel + vbAbortRetryIgnore, "K.Example")
                    If BtnCode = vbYes Then
                        BtnCode = "PB"
                    ElseIf BtnCode = vbNo Then
                        ' Jewel clears Flag to an empty string; Cancel, or any other answer,
                        ' leaves without updating.
                        BtnCode = ""
                    Else
                        Exit Sub
                    End If
                    ' The reason records the row's previous PB column, e.g. "Type Change : PB".
                    ReasonType = "Type Change : " & Trim(MsfReport(MsfReport.Row, "PB") & "")
                    ' Flag gets the chosen type, Transfered is cleared, Edi is set to 'Y' with the
                    ' user and a time built as H:M:S without zero padding (e.g. 9:5:3). The where
                    ' clause matches on the row keys only, without the bckup condition.
                    SqlQuery = "Update FineTrans set Flag='" & Trim(BtnCode) & "',Transfered='',DelReason='" & Replace(Trim(ReasonType), "'", "''") & "',Edi='Y',EdiStaff=" & Val(Trim(frmRENVARA.lblusercode.Text)) & ",EdiTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(MsfReport(MsfReport.Row, "RefNo")) & " and RecIssNo=" & Val(MsfReport(MsfReport.Row, "RecIssNo")) & " and Branch=" & Val(MsfReport(MsfReport.Row, "Branch")) & " and YearControl='" & Replace(Trim(MsfReport(MsfReport.Row, "YearControl")), "'", "''") & "' and RDate='" & Format(MsfReport(MsfReport.Row, "RDate"), "dd/MMM/yyyy") & "' and cashcountercode='" & Replace(Trim(MsfReport(MsfReport.Row, "CashCounterCode")), "'", "''") & "' and node_id='" & Replace(Trim(MsfReport(MsfReport.Row, "Node_Id")), "'", "''") & "' "
                    If SKCREATE(SqlQuery, TranCon) = True Then Found = True
                    If Found = True Then
                        ' Re-running the ledger reloads the grid so that it shows the new flag.
                        MsgBox("UpDate Success") : cmdSummary_Click(cmdSummary, SKClick)
                    Else
                        MsgBox("Fail")
                    End If
                End If
            End If

        End If
    End Sub

    Private Sub MsfReport_RowColChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfReport.RowColChange
        ' Moving to another cell resets the help text, so the longer key list from MsfReport_Click
        ' lasts only until the next row or column change.
        LblHelp.Text = "[P]  PRINT  [F4] EXCEL POSTING  [ESC] HIDE"
    End Sub

    Private Sub CboBranchV_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranchV.Enter
        BackColorSk(sender, 1)
        LblHelp.Text = "[F1]  REFRESH   [F4]  EXPAN/SHRINK"
    End Sub

    Private Sub CboBranchV_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranchV.KeyDown
        If e.KeyCode = Keys.Enter Then
            If MsfReport.Visible = False Then
                ' Enter runs the view while the grid is hidden, and refreshes the ledger with the
                ' new branch while the grid is showing.
                CmdView_Click(CmdView, SKClick)
            Else
                cmdSummary_Click(cmdSummary, SKClick)
            End If
        ElseIf e.KeyCode = Keys.F1 Then
            If UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR99" Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR20" Or UCase(Trim(compcode)) = "SRR18" Then
                ' For this group of codes the list is limited to the branch codes in the
                ' MULTYBRANCHCODE parameter, e.g. "1,3" gives BranchCode in(1,3); an empty
                ' parameter falls back to DefaultBranch.
                CboBranchV = FillComboBox1(CboBranchV, "Select Branch Name,BranchCode Code from Branch where isnull(active,'')<>'N' and BranchCode in(" & IIf(Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) = "", Val(DefaultBranch), Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText"))) & ") ", MainCon, "", 1)
            ElseIf UCase(Trim(compcode)) = "ANNAI" Or UCase(Trim(compcode)) = "ANNA0" Or UCase(Trim(compcode)) = "KOVIL" Or UCase(Trim(compcode)) = "HOANN" Then
                CboBranchV = FillComboBox1(CboBranchV, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' Order by Name", MainCon, "ALL", 1)
            ElseIf HeadOffice = False Then
                ' A non-head-office install sees only the branch whose compcode matches the
                ' current one.
                CboBranchV = FillComboBox1(CboBranchV, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' and branchcode=(select BranchCode from Branch where compcode='" & Replace(Trim(compcode), "'", "''") & "')", MainCon, "ALL", 1)
            Else
                CboBranchV = FillComboBox1(CboBranchV, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' ", MainCon, "", 1)
            End If
            ' The first loaded item is selected, so the combo never stays on a branch from the
            ' previous list.
            If CboBranchV.Items.Count > 0 Then CboBranchV.Text = CboBranchV.Items.Item(0)
        ElseIf (e.KeyCode = Keys.D1 And e.Modifiers = Keys.Alt) Or (e.KeyCode = Keys.NumPad1 And e.Modifiers = Keys.Alt) Then
            If UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR99" Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR20" Then
                CboBranchV = FillComboBox1(CboBranchV, "Select Branch Name,BranchCode Code from Branch where isnull(active,'')<>'N' and BranchCode in(" & IIf(Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) = "", Val(DefaultBranch), Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) & "," & Val(DefaultBranch)) & ") ", MainCon, "", 1)
            ElseIf HeadOffice = False Then
                CboBranchV = FillComboBox1(CboBranchV, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' and branchcode=(select BranchCode from Branch where compcode='" & Replace(Trim(compcode), "'", "''") & "')", MainCon, "", 1)
            Else
                CboBranchV = FillComboBox1(CboBranchV, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' ", MainCon, "", 1)
            End If
            If CboBranchV.Items.Count > 0 Then CboBranchV.Text = CboBranchV.Items.Item(0)
        End If
    End Sub

    Private Sub CboBranchV_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranchV.Leave
        ' The normal background is restored once focus leaves, pairing with the highlight set on
        ' Enter.
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboFind_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboFind.Enter
        BackColorSk(sender, 1)
        ' Sending F4 opens the combo's drop-down as soon as it gets focus.
        SendKeys.Send("{f4}")
    End Sub
End Class
