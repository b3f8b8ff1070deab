' Handles clicks and keys on the report grid and on the branch and find combo boxes of the staff
' advance report form. Keys on the grid hide it, print it with a date-range heading, or export it
' to an .xls file that is then opened in Excel. For four company codes, they can also start a
' branch edit or switch a row's type between PB and jewel. Both edit paths first query the
' selected row by its seven key columns and stop if that record is already marked as backed up.
' The branch combo reloads on F1 or Alt+1 with a branch query chosen by company code and the
' HeadOffice flag.
Imports System.Data.SqlClient

Partial Public Class FrmStaffAdvanceReport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only the four company codes that KeyDown also checks see the branch and type-edit keys in
    ''' the help label; every other code sees only print, export and hide.
    ''' </summary>
    Private Sub MsfReport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfReport.Click
        If UCase(Trim(compcode)) = "ANNAI" Or UCase(Trim(compcode)) = "ANNA0" Or UCase(Trim(compcode)) = "KOVIL" Or UCase(Trim(compcode)) = "HOANN" Then
            LblHelp.Text = "[P]  PRINT  [F4] EXCEL POSTING  [ESC] HIDE   [B]  BRANCH EDIT   [T]  PB/JEWEL EDIT"
        Else
            LblHelp.Text = "[P]  PRINT  [F4] EXCEL POSTING  [ESC] HIDE"
        End If
    End Sub

    Private Sub MsfReport_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfReport.KeyDown
        If e.KeyCode = Keys.Escape Then
            MsfReport.Visible = False
        ElseIf e.KeyCode = Keys.P Then
            ' Both ends of the heading's range come from the two date pickers, formatted as
            ' dd/MMM/yyyy.
            Dim HeadMsg As String = "OUTSTANDING REPORT FROM " & Format(DtpView.Value, "dd/MMM/yyyy") & " TO " & Format(DtpViewTo.Value, "dd/MMM/yyyy")
            Dim pdoc As System.Drawing.Printing.PrintDocument
            pdoc = MsfReport.PrintParameters.PrintDocument
            ' The combined flags scale the grid to the page width and show the page setup, preview
            ' and print dialogs before anything prints. The two tabs push the "Page n of m" footer
            ' to the right.
            MsfReport.PrintGrid("OUTSTANDINGREPORT", C1.Win.C1FlexGrid.PrintGridFlags.FitToPageWidth Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPrintDialog, HeadMsg, vbTab + vbTab + "Page {0} of {1}")
        ElseIf e.KeyCode = Keys.F4 Then
            Dim strExcelFilePath As String = ""
            Dim SaveFile As New SaveFileDialog
            SaveFile.Filter = "(*.xls)|*.xls"
            ' If the dialog is cancelled, the path stays empty and the check below ends the export
            ' before anything is written.
            If SaveFile.ShowDialog() = Windows.Forms.DialogResult.OK Then
                strExcelFilePath = SaveFile.FileName
                SaveFile.Dispose()
            End If
            If Trim(strExcelFilePath) = "" Then MsgBox("InValid File") : Exit Sub
            ' IncludeFixedCells writes the grid's fixed header rows and columns into the sheet
            ' along with the data.
            MsfReport.SaveExcel(strExcelFilePath, "OUTSTANDINGREPORT", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)
            Dim ExcelApp As Object
            Try
                ' Excel is created late-bound through COM. Any failure is caught and turned into
                ' Nothing, so the user gets a message instead of an exception. The .xls file has
                ' already been saved by this point.
                ExcelApp = CreateObject("Excel.Application", "")
            Catch
                ExcelApp = Nothing
            End Try
            If ExcelApp Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. " & "This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                Exit Sub
            End If
            ExcelApp.Workbooks.Open(strExcelFilePath)
            ExcelApp.Visible = True
        ElseIf e.KeyCode = Keys.B Then
            ' The edit reads key columns from the current row, so it is refused while the summary
            ' option is checked.
            If ChkSummary.Checked = True Then MsgBox("Allow Branch Edit in With Out Summary Option") : Exit Sub
            Dim strsql As String = ""
            ' The row is matched on RefNo, RecIssNo, Branch, YearControl, RDate, CashCounterCode
            ' and Node_Id. Text values have single quotes doubled, and RDate is formatted as
            ' dd/MMM/yyyy. Only records with bckup = 'Y' match, so any returned record means the
            ' data was transferred.
            strsql = "select * from Collection C where refno=" & Val(MsfReport.Item(MsfReport.Row, "RefNo")) & " and RecIssNo=" & Val(MsfReport.Item(MsfReport.Row, "RecIssNo")) & " and Branch=" & Val(MsfReport.Item(MsfReport.Row, "Branch")) & " and YearControl='" & Replace(Trim(MsfReport.Item(MsfReport.Row, "YearControl")), "'", "''") & "'" & " and RDate='" & Format(MsfReport.Item(MsfReport.Row, "RDate"), "dd/MMM/yyyy") & "'" & " and cashcountercode='" & Replace(Trim(MsfReport.Item(MsfReport.Row, "CashCounterCode")), "'", "''") & "' and node_id='" & Replace(Trim(MsfReport.Item(MsfReport.Row, "Node_Id")), "'", "''") & "' and isnull(bckup,'')='Y'"
            Dim RsDataChk As SqlDataReader = SKDATA(strsql, TranCon)
            If RsDataChk.Read = True Then
                MsgBox("Not Allow Edit Because This Data Transfered")
                Exit Sub
            End If
            ' For the listed codes, the find panel is shown at a fixed size and position, and
            ' CboFind is filled with active branches ordered by name. Focusing CboFind then runs
            ' CboFind_Enter, which drops the list open.
            If UCase(Trim(compcode)) = "ANNAI" Or UCase(Trim(compcode)) = "ANNA0" Or UCase(Trim(compcode)) = "KOVIL" Or UCase(Trim(compcode)) = "HOANN" Then
                PanelFind.Visible = True
                PanelFind.Width = 523
                PanelFind.Height = 220
                PanelFind.Top = 78
                PanelFind.Left = 237
                PanelFind.Refresh()
                CboFind = FillComboBox1(CboFind, "Select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' Order by Name", MainCon, "", 1)
                CboFind.Focus()
            End If
        ElseIf e.KeyCode = Keys.T Then
            If UCase(Trim(compcode)) = "ANNAI" Or UCase(Trim(compcode)) = "ANNA0" Or UCase(Trim(compcode)) = "KOVIL" Or UCase(Trim(compcode)) = "HOANN" Then
                If ChkSummary.Checked = True Then MsgBox("Allow Type Edit in With Out Summary Option") : Exit Sub
                ' The user code from frmRENVARA's label must be non-zero, because the update below
                ' records it as EdiStaff.
                If Val(Trim(frmRENVARA.lblusercode.Text)) = 0 Then MsgBox("Invalid User") : Exit Sub
                Dim StrCheck As String = ""
                ' This is the same transferred-data check as the branch edit, but run against the
                ' OutStanding table.
                StrCheck = "select * from OutStanding C where refno=" & Val(MsfReport.Item(MsfReport.Row, "RefNo")) & " and RecIssNo=" & Val(MsfReport.Item(MsfReport.Row, "RecIssNo")) & " and Branch=" & _
                           Val(MsfReport.Item(MsfReport.Row, "Branch")) & " and YearControl='" & Replace(Trim(MsfReport.Item(MsfReport.Row, "YearControl")), "'", "''") & "'" & " and RDate='" & _
                           Format(MsfReport.Item(MsfReport.Row, "RDate"), "dd/MMM/yyyy") & "'" & " and cashcountercode='" & Replace(Trim(MsfReport.Item(MsfReport.Row, "CashCounterCode")), "'", "''") & _
                           "' and node_id='" & Replace(Trim(MsfReport.Item(MsfReport.Row, "Node_Id")), "'", "''") & "' and isnull(bckup,'')='Y'"
                Dim RsDataChk1 As SqlDataReader = SKDATA(StrCheck, TranCon)
                If RsDataChk1.Read = True Then
                    MsgBox("Not Allow Edit Because This Data Transfered")
                    Exit Sub
                End If
                If MsgBox("Confirm UpDate", MsgBoxStyle.YesNo, "R.Devan") = MsgBoxResult.Yes Then
                    Dim ChangeReason As String
                    Dim strPBFlag As String
                    Dim strChk As Boolean
                    strChk = Nothing
                    ' The dialog result is stored in a String and compared with vbYes and vbNo.
                    ' Yes gives flag "PB", No gives an empty flag for jewel, and Cancel exits
                    ' without writing.
                    strPBFlag = MsgBox("PB [YES]   JEWEL [NO]   EXIT [CANCEL]", CType(MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel, MsgBoxStyle), "R.Devan")
                    If strPBFlag = vbYes Then
                        strPBFlag = "PB"
                    ElseIf strPBFlag = vbNo Then
                        strPBFlag = ""
                    Else
                        Exit Sub
                    End If
                    ' The reason keeps the row's previous PB column value. For example, a row
                    ' showing PB produces "Type Change : PB".
                    ChangeReason = "Type Change : " & Trim(MsfReport.Item(MsfReport.Row, "PB") & "")
                    Dim StrUp As String = ""
                    ' The update sets the new flag, clears Transfered, stores the reason and marks
                    ' the row edited with the user code and time. The time is built from Now
                    ' without zero padding, so 9:05:07 is stored as "9:5:7". The where clause uses
                    ' the same seven keys as the check above.
                    StrUp = "Update OutStanding set Flag='" & Trim(strPBFlag) & "',Transfered='',DelReason='" & Replace(Trim(ChangeReason), "'", "''") & "',Edi='Y',EdiStaff=" & Val(Trim(frmRENVARA.lblusercode.Text)) & ",EdiTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(MsfReport.Item(MsfReport.Row, "RefNo")) & " and RecIssNo=" & Val(MsfReport.Item(MsfReport.Row, "RecIssNo")) & " and Branch=" & Val(MsfReport.Item(MsfReport.Row, "Branch")) & " and YearControl='" & Replace(Trim(MsfReport.Item(MsfReport.Row, "YearControl")), "'", "''") & "'" & " and RDate='" & Format(MsfReport.Item(MsfReport.Row, "RDate"), "dd/MMM/yyyy") & "'" & " and cashcountercode='" & Replace(Trim(MsfReport.Item(MsfReport.Row, "CashCounterCode")), "'", "''") & "' and node_id='" & Replace(Trim(MsfReport.Item(MsfReport.Row, "Node_Id")), "'", "''") & "' "
                    ' strChk starts as Nothing, which is False for a Boolean. It becomes True only
                    ' when SKCREATE returns True; otherwise "Fail" is shown.
                    If SKCREATE(StrUp, TranCon) = True Then strChk = True
                    If strChk = True Then MsgBox("UpDate Success") Else MsgBox("Fail")
                End If
            End If
        End If
    End Sub

    Private Sub MsfReport_RowColChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfReport.RowColChange
        ' Moving the selection resets the help text to the basic keys, which hides the edit keys
        ' until the grid is clicked again.
        LblHelp.Text = "[P]  PRINT  [F4] EXCEL POSTING  [ESC] HIDE"
    End Sub

    Private Sub CboBranchV_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranchV.Enter
        ' Enter passes 1 to BackColorSk and Leave passes 0, so the two handlers mark the focused
        ' combo and restore it.
        Call BackColorSk(sender, 1)
        LblHelp.Text = "[F1]  REFRESH   [F4]  EXPAN/SHRINK"
    End Sub

    Private Sub CboBranchV_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranchV.KeyDown
        If e.KeyCode = Keys.Return Then CmbParty1.Focus()
        If e.KeyCode = Keys.F1 Then
            ' These codes see only the branch codes listed in the MULTYBRANCHCODE parameter text,
            ' which is placed as-is inside the IN list. If that text is blank, only DefaultBranch
            ' is listed.
            If UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR99" Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR20" Or UCase(Trim(compcode)) = "SRR18" Then
                CboBranchV = FillComboBox1(CboBranchV, "Select Branch Name,BranchCode Code from Branch where isnull(active,'')<>'N' and BranchCode in(" & IIf(Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) = "", Val(DefaultBranch), Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText"))) & ") ", MainCon, "", 1)
            ElseIf UCase(Trim(compcode)) = "ANNAI" Or UCase(Trim(compcode)) = "ANNA0" Or UCase(Trim(compcode)) = "KOVIL" Or UCase(Trim(compcode)) = "HOANN" Then
                ' The listed codes get every active branch, with "ALL" passed as FillComboBox1's
                ' fourth argument.
                CboBranchV = FillComboBox1(CboBranchV, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' Order by Name", MainCon, "ALL", 1)
            Else
                ' Outside head office, the list holds only the active branch whose compcode
                ' matches the current company.
                If HeadOffice = False Then
                    CboBranchV = FillComboBox1(CboBranchV, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' and branchcode=(select BranchCode from Branch where compcode='" & Replace(Trim(compcode), "'", "''") & "')", MainCon, "ALL", 1)
                Else
                    CboBranchV = FillComboBox1(CboBranchV, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' ", MainCon, "", 1)
                End If
            End If
            ' The first item is selected after a reload so the combo shows a value whenever the
            ' query returned rows.
            If CboBranchV.Items.Count > 0 Then CboBranchV.Text = CboBranchV.Items(0)
        End If
        ' And binds tighter than Or, so this reads as (D1 with Alt) or (NumPad1 with Alt),
        ' covering both number keys.
        If e.KeyCode = Keys.D1 And e.Modifiers = Keys.Alt Or e.KeyCode = Keys.NumPad1 And e.Modifiers = Keys.Alt Then
            If UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR99" Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR20" Then
                ' Unlike F1, this appends DefaultBranch to the parameter list, and SRR18 is
                ' missing from this test, so it falls through to the HeadOffice check. None of the
                ' loads here pass "ALL".
                CboBranchV = FillComboBox1(CboBranchV, "Select Branch Name,BranchCode Code from Branch where isnull(active,'')<>'N' and BranchCode in(" & IIf(Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) = "", Val(DefaultBranch), Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) & "," & Val(DefaultBranch)) & ") ", MainCon, "", 1)
            Else
                If HeadOffice = False Then
                    CboBranchV = FillComboBox1(CboBranchV, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' and branchcode=(select BranchCode from Branch where compcode='" & Replace(Trim(compcode), "'", "''") & "')", MainCon, "", 1)
                Else
                    CboBranchV = FillComboBox1(CboBranchV, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' ", MainCon, "", 1)
                End If
            End If
            If CboBranchV.Items.Count > 0 Then CboBranchV.Text = CboBranchV.Items(0)
        End If
    End Sub

    Private Sub CboBranchV_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranchV.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub CboFind_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboFind.Enter
        Call BackColorSk(sender, 1)
        ' Sending F4 opens the combo's drop-down as soon as it gains focus, so a branch can be
        ' picked straight away.
        System.Windows.Forms.SendKeys.Send("{f4}")
    End Sub

End Class
