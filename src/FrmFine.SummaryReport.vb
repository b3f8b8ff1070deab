' Shows the fine ledger of a chosen party and branch between two dates in the MsfReport grid,
' either as detail rows or as one row per party. Keys pressed on the grid then act on that result:
' print it, export it to an Excel file, or, for a fixed set of four company codes, start a branch
' edit or change a row's PB/jewel type. Each edit first checks that the selected row has not
' already been transferred, matching it by its seven key columns, and a successful type change
' reruns cmdSummary_Click so the grid shows the new value. The branch combo reloads its list
' according to the company code and head-office setting.
Imports C1.Win.C1FlexGrid
Imports System
Imports System.Runtime.InteropServices.Marshal
Imports System.IO.StringWriter

Partial Public Class FrmFine
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' LEDGER: the fine ledger of the chosen party and branch between the view dates; with
    ''' ChkSummary one row per party.
    ''' </summary>
    Private Sub cmdSummary_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSummary.Click
        ' The party and branch codes are the text after the backtick, e.g. "ABC`125" gives InStr
        ' 4, Mid from 5 gives "125", and Val gives 125; with no backtick InStr is 0, Mid starts at
        ' 1, and Val reads the leading digits or returns 0.
        SKLedgerShow(MsfReport, "FineTrans", "and EntryPoint='FINE TRANS'", ChkSummary.Checked, DtpView.Value, DtpViewTo.Value, Val(Mid(Trim(CmbParty1.Text), InStr(Trim(CmbParty1.Text), "`") + 1)), Val(Mid(Trim(CboBranchV.Text), InStr(Trim(CboBranchV.Text), "`") + 1)))
    End Sub

    Private Sub MsfReport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfReport.Click
        ' Only these four company codes get the extra branch-edit and PB/jewel-edit keys in the
        ' hint, matching the guards in MsfReport_KeyDown.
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
            Dim Title As String
            Title = "FineTrans REPORT FROM " & Format(DtpView.Value, "dd/MMM/yyyy") & " TO " & Format(DtpViewTo.Value, "dd/MMM/yyyy")
            Dim PrintDoc As System.Drawing.Printing.PrintDocument = MsfReport.PrintParameters.PrintDocument
            ' The footer string holds the page number and page count placeholders for PrintGrid;
            ' the user sees preview, page setup and print dialogs before anything prints.
            MsfReport.PrintGrid("FineTransREPORT", PrintGridFlags.ShowPreviewDialog Or PrintGridFlags.ShowPageSetupDialog Or PrintGridFlags.FitToPage _
            Or PrintGridFlags.ShowPrintDialog, Title, vbTab & vbTab & "Page {0} of {1}")

        ElseIf e.KeyCode = Keys.F4 Then
            Dim SaveFileDlg As New SaveFileDialog
            Dim sfilename As String = ""
            SaveFileDlg.Filter = "(*.xls)|*.xls"
            ' A cancelled dialog leaves sfilename empty, which the next check reports as an
            ' invalid file.
            If SaveFileDlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
                sfilename = SaveFileDlg.FileName
            End If
            SaveFileDlg.Dispose()
            If Trim(sfilename) = "" Then
                MsgBox("InValid File")
                Exit Sub
            End If
            ' The grid is written to disk before Excel is looked for, so the file exists even when
            ' Excel cannot be started.
            MsfReport.SaveExcel(sfilename, "FineTransREPORT", FileFlags.IncludeFixedCells)
            Dim excel As Object
            Try
                ' Excel is late bound through COM, and any failure to create it is treated as
                ' Excel being absent.
                excel = CreateObject("Excel.Application")
            Catch ex As Exception
                excel = Nothing
            End Try
            If excel Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", _
                      MsgBoxStyle.Critical)
                Exit Sub
            End If
            excel.Workbooks.Open(sfilename)
            excel.Visible = True
        ElseIf e.KeyCode = Keys.B Then
            ' Branch edit is refused while the summary option is checked.
            If ChkSummary.Checked = True Then
                MsgBox("Allow Branch Edit in With Out Summary Option")
                Exit Sub
            End If
            Dim strSqll As String = ""
            ' Looks in Collection for the selected row under the same seven key values with
            ' bckup='Y'; any match means the data was transferred and the edit is blocked. Text
            ' values have apostrophes doubled.
            strSqll = "select * from Collection C" & _
                                    " where refno=" & Val(MsfReport.Item(MsfReport.Row, "RefNo")) & _
                                     " and RecIssNo=" & Val(MsfReport.Item(MsfReport.Row, "RecIssNo")) & _
                                     " and Branch=" & Val(MsfReport.Item(MsfReport.Row, "Branch")) & _
                                     " and YearControl='" & Replace(Trim(MsfReport.Item(MsfReport.Row, "YearControl")), "'", "''") & "'" & _
                                     " and RDate='" & Format(MsfReport.Item(MsfReport.Row, "RDate"), "dd/MMM/yyyy") & "'" & _
                                     " and cashcountercode='" & Replace(Trim(MsfReport.Item(MsfReport.Row, "CashCounterCode")), "'", "''") & "'" & _
                                     " and node_id='" & Replace(Trim(MsfReport.Item(MsfReport.Row, "Node_Id")), "'", "''") & "' and isnull(bckup,'')='Y'"
            Dim dtCodeCheck As SqlClient.SqlDataReader
            dtCodeCheck = SKDATA(strSqll, TranCon)
            If dtCodeCheck.Read Then
                ' The reader is closed on both paths before any further command runs on TranCon,
                ' since an open SqlDataReader occupies its connection.
                dtCodeCheck.Close()
                MsgBox("Not Allow Edit Because This Data Transfered")
                Exit Sub
            End If
            dtCodeCheck.Close()
            If UCase(Trim(compcode)) = "ANNAI" Or UCase(Trim(compcode)) = "ANNA0" Or UCase(Trim(compcode)) = "KOVIL" Or UCase(Trim(compcode)) = "HOANN" Then
                ' The edit goes on in PanelFind, shown at a fixed size and position, with CboFind
                ' filled with active branches by name; entering CboFind drops its list.
                With PanelFind
                    .Visible = True
                    .Width = 523
                    .Height = 220
                    .Top = 78
                    .Left = 237
                    .Refresh()
                End With
                CboFind = FillComboBox1(CboFind, "Select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' Order by Name", MainCon, "", 1)
                CboFind.Focus()
            End If
        ElseIf e.KeyCode = Keys.T Then
            If UCase(Trim(compcode)) = "ANNAI" Or UCase(Trim(compcode)) = "ANNA0" Or UCase(Trim(compcode)) = "KOVIL" Or UCase(Trim(compcode)) = "HOANN" Then
                If ChkSummary.Checked = True Then
                    MsgBox("Allow Type Edit in With Out Summary Option")
                    Exit Sub
                End If
                ' A user code of 0 from frmRENVARA blocks the edit, because it is stored as
                ' EdiStaff below.
                If Val(Trim(frmRENVARA.lblusercode.Text)) = 0 Then
                    MsgBox("Invalid User")
                    Exit Sub
                End If
                Dim strSql As String = ""
                ' Same transfer check as the branch edit, but against FineTrans itself.
                strSql = "select * from FineTrans C" & _
                                        " where refno=" & Val(MsfReport.Item(MsfReport.Row, "RefNo")) & _
                                         " and RecIssNo=" & Val(MsfReport.Item(MsfReport.Row, "RecIssNo")) & _
                                         " and Branch=" & Val(MsfReport.Item(MsfReport.Row, "Branch")) & _
                                         " and YearControl='" & Replace(Trim(MsfReport.Item(MsfReport.Row, "YearControl")), "'", "''") & "'" & _
                                         " and RDate='" & Format(MsfReport.Item(MsfReport.Row, "RDate"), "dd/MMM/yyyy") & "'" & _
                                         " and cashcountercode='" & Replace(Trim(MsfReport.Item(MsfReport.Row, "CashCounterCode")), "'", "''") & "'" & _
                                         " and node_id='" & Replace(Trim(MsfReport.Item(MsfReport.Row, "Node_Id")), "'", "''") & "' and isnull(bckup,'')='Y'"
                Dim dtCodeCheck As SqlClient.SqlDataReader
                dtCodeCheck = SKDATA(strSql, TranCon)
                If dtCodeCheck.Read Then
                    dtCodeCheck.Close()
                    MsgBox("Not Allow Edit Because This Data Transfered")
                    Exit Sub
                End If
                dtCodeCheck.Close()
                If MsgBox("Confirm UpDate", MsgBoxStyle.YesNo, "Fine Entry") = MsgBoxResult.Yes Then
                    Dim ReturnValue As Boolean = False
                    Dim Reason As String
                    Dim Flag As String
                    ' The style adds up to 32+2+1=35, the question icon with Yes/No/Cancel, since
                    ' AbortRetryIgnore (2) plus OKCancel (1) equals YesNoCancel (3). Flag first
                    ' holds the numeric result and is then reused for the flag text.
                    Flag = MsgBox("PB [YES]   JEWEL [NO]   EXIT [CANCEL]", vbQuestion + vbAbortRetryIgnore + vbOKCancel, "Fine Entry")
                    If Flag = vbYes Then
                        Flag = "PB"
                    ElseIf Flag = vbNo Then
                        Flag = ""
                    Else
                        Exit Sub
                    End If
                    ' The reason keeps the row's current PB column value, so the earlier type is
                    ' recorded.
                    Reason = "Type Change : " & Trim(MsfReport.Item(MsfReport.Row, "PB") & "")
                    ' Sets the new flag, clears Transfered and marks the row as edited. EdiTime is
                    ' built without zero padding, e.g. 9:5:7. The WHERE clause uses the same keys
                    ' but not the bckup filter.
                    strSql = "Update FineTrans set Flag='" & Trim(Flag) & "',Transfered='',DelReason='" & Replace(Trim(Reason), "'", "''") & "'," & _
                            "Edi='Y',EdiStaff=" & Val(Trim(frmRENVARA.lblusercode.Text)) & ",EdiTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(MsfReport.Item(MsfReport.Row, "RefNo")) & _
                            " and RecIssNo=" & Val(MsfReport.Item(MsfReport.Row, "RecIssNo")) & _
                            " and Branch=" & Val(MsfReport.Item(MsfReport.Row, "Branch")) & _
                            " and YearControl='" & Replace(Trim(MsfReport.Item(MsfReport.Row, "YearControl")), "'", "''") & "'" & _
                            " and RDate='" & Format(MsfReport.Item(MsfReport.Row, "RDate"), "dd/MMM/yyyy") & "'" & _
                            " and cashcountercode='" & Replace(Trim(MsfReport.Item(MsfReport.Row, "CashCounterCode")), "'", "''") & "'" & _
                            " and node_id='" & Replace(Trim(MsfReport.Item(MsfReport.Row, "Node_Id")), "'", "''") & "' "
                    If SKCREATE(strSql, TranCon) = True Then
                        ReturnValue = True
                    End If
                    If ReturnValue Then
                        MsgBox("UpDate Success", MsgBoxStyle.OkOnly)
                        ' Reruns the ledger with the current filters so the grid shows the changed
                        ' type.
                        Call cmdSummary_Click(cmdSummary, SKClick)
                    Else
                        MsgBox("Fail", MsgBoxStyle.OkOnly)
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub MsfReport_RowColChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfReport.RowColChange
        ' Moving within the grid drops the edit-key hints that the click handler may have shown.
        LblHelp.Text = "[P]  PRINT  [F4] EXCEL POSTING  [ESC] HIDE"
    End Sub

    Private Sub CboBranchV_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranchV.Enter
        ' BackColorSk with 1 highlights the focused combo; CboBranchV_Leave resets it with 0.
        BackColorSk(sender, 1)
        LblHelp.Text = "[F1]  REFRESH   [F4]  EXPAN/SHRINK"
    End Sub

    Private Sub CboBranchV_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranchV.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter loads the view through CmdView while the grid is hidden, and otherwise
            ' refreshes the ledger in place.
            If MsfReport.Visible = False Then
                Call CmdView_Click(CmdView, SKClick)
            Else
                Call cmdSummary_Click(cmdSummary, SKClick)
            End If
        ElseIf e.KeyCode = Keys.F1 Then
            ' On F1 these codes are limited to the MULTYBRANCHCODE parameter list, e.g. "3,7"
            ' gives BranchCode in(3,7). An empty parameter falls back to DefaultBranch alone.
            If UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR99" Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR20" Or UCase(Trim(compcode)) = "SRR18" Then
                CboBranchV = FillComboBox1(CboBranchV, "Select Branch Name,BranchCode Code from Branch where isnull(active,'')<>'N' and BranchCode in(" & IIf(Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) = "", Val(DefaultBranch), Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText"))) & ") ", MainCon, "", 1)
            ElseIf UCase(Trim(compcode)) = "ANNAI" Or UCase(Trim(compcode)) = "ANNA0" Or UCase(Trim(compcode)) = "KOVIL" Or UCase(Trim(compcode)) = "HOANN" Then
                ' The four edit-enabled codes see every active branch with an "ALL" entry
                ' argument. Non-head-office users see only their own company's branch, and head
                ' office sees all without "ALL".
                CboBranchV = FillComboBox1(CboBranchV, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' Order by Name", MainCon, "ALL", 1)
            ElseIf HeadOffice = False Then
                CboBranchV = FillComboBox1(CboBranchV, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' and branchcode=(select BranchCode from Branch where compcode='" & Replace(Trim(compcode), "'", "''") & "')", MainCon, "ALL", 1)
            Else
                CboBranchV = FillComboBox1(CboBranchV, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' ", MainCon, "", 1)
            End If
            ' The first loaded item is selected so the ledger always has a branch to filter on.
            If CboBranchV.Items.Count > 0 Then
                CboBranchV.Text = CboBranchV.Items(0)
            End If
        ElseIf e.KeyCode = Keys.D1 And e.Modifiers = Keys.Alt Or e.KeyCode = Keys.NumPad1 And e.Modifiers = Keys.Alt Then
            ' Unlike F1, Alt+1 covers only four of these codes and adds DefaultBranch to the
            ' parameter list, e.g. "3,7" becomes in(3,7,DefaultBranch). No case passes "ALL".
            If UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR99" Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR20" Then
                CboBranchV = FillComboBox1(CboBranchV, "Select Branch Name,BranchCode Code from Branch where isnull(active,'')<>'N' and BranchCode in(" & IIf(Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) = "", Val(DefaultBranch), Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) & "," & Val(DefaultBranch)) & ") ", MainCon, "", 1)
            ElseIf HeadOffice = False Then
                CboBranchV = FillComboBox1(CboBranchV, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' and branchcode=(select BranchCode from Branch where compcode='" & Replace(Trim(compcode), "'", "''") & "')", MainCon, "", 1)
            Else
                CboBranchV = FillComboBox1(CboBranchV, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' ", MainCon, "", 1)
            End If
            If CboBranchV.Items.Count > 0 Then
                CboBranchV.Text = CboBranchV.Items(0)
            End If
        End If
    End Sub

    Private Sub CboBranchV_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranchV.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboFind_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboFind.Enter
        BackColorSk(sender, 1)
        ' Sending F4 opens the branch list as soon as CboFind gets focus during a branch edit.
        SendKeys.Send("{f4}")
    End Sub

End Class
