' Handles keystrokes on the salary grid Msf. F4 exports the grid to an .xls file and opens it, and
' P prints it with a period header. A, R and Space mark or unmark rows in column 21 while StrType
' is FINAL, F3 posts every marked row to the StaffPerfomance, StaffESIPF and StaffSalary tables,
' and F1 shows the current row's cash and bank salary adjustments. The marking keys and F3 share
' their state through the grid itself: a row counts as selected when column 21 holds Y and column
' 16 holds a nonzero code, and yellow shading mirrors that flag. The two date pickers set the
' period used for printing, for choosing which earlier records are marked deleted, and for
' stamping each new record.
Imports System.Data.SqlClient
Imports System.IO
Imports vb = Microsoft.VisualBasic
Imports C1.Win.C1FlexGrid
Imports System.Drawing.Printing
Partial Public Class FrmSalaryReports
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Dispatches on KeyCode alone, so Shift or Ctrl with a key takes the same branch. A, R and
    ''' Space act only while StrType is FINAL; otherwise they fall through every test with no
    ''' effect.
    ''' </summary>
    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        If e.KeyCode = Keys.F4 Then 'F4 EXCEL EXPORTING
            ' A cancelled dialog leaves fName empty, which the check below turns into the InValid
            ' File message. The dialog is disposed only on the OK path.
            Dim sfd As New SaveFileDialog
            Dim fName As String = ""
            sfd.Filter = "(*.xls)|*.xls"
            If sfd.ShowDialog = Windows.Forms.DialogResult.OK Then
                fName = sfd.FileName
                sfd.Dispose()
            End If
            If Trim(fName) = "" Then
                MsgBox("InValid File") : Exit Sub
            End If
            ' IncludeFixedCells writes the header row too. The sheet name is StrType joined to
            ' REPORT with no space, e.g. FINALREPORT. The file is written before Excel is looked
            ' for, so it stays on disk even when the next step exits.
            Msf.SaveExcel(fName, StrType & "REPORT", FileFlags.IncludeFixedCells)
            Dim XL As Object
            Try
                ' Late-bound COM creation; any failure to create Excel.Application is caught and
                ' turned into Nothing for the check below.
                XL = vb.CreateObject("Excel.Application")
            Catch
                XL = Nothing
            End Try
            If XL Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical) : Exit Sub
            End If
            XL.Workbooks.Open(fName)
            XL.Visible = True

        ElseIf e.KeyCode = Keys.P Then 'P PRINTING
            ' Header line printed under the title: report type, default branch name in brackets
            ' and the period in dd/MMM/yyyy form, e.g. FINAL REPORT[MAIN] FROM ... TO ... with the
            ' two picker dates filled in. With a blank StrType the leading type and its space are
            ' dropped.
            Dim StrPrint As String
            If Trim(StrType) <> "" Then
                StrPrint = StrType & " REPORT[" & Trim(conset.DefaultBranchName) & "] FROM " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " TO " & Format(DtpToDate.Value, "dd/MMM/yyyy")
            Else
                StrPrint = "REPORT[" & Trim(conset.DefaultBranchName) & "] FROM " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " TO " & Format(DtpToDate.Value, "dd/MMM/yyyy")
            End If
            Dim doc As PrintDocument = Msf.PrintParameters.PrintDocument
            With doc.DefaultPageSettings
                .Landscape = True
                ' PageSettings margins are in hundredths of an inch, so this gives 2 inches left,
                ' 1.5 top, and 1 inch right and bottom on a landscape page.
                .Margins.Left = 200
                .Margins.Top = 150
                .Margins.Bottom = 100
                .Margins.Right = 100
            End With
            ' The title becomes FINAL REPORT for StrType FINAL and plain REPORT when it is blank.
            ' FitToPage scales the grid to the page, and the preview, page setup and print dialogs
            ' are offered. The footer's two leading tabs put the page text in the right-hand
            ' section, with {0} and {1} filled by page number and page count.
            Msf.PrintGrid(Trim(StrType) & IIf(Trim(StrType) = "", "", " ") & "REPORT", PrintGridFlags.FitToPage Or PrintGridFlags.ShowPreviewDialog Or PrintGridFlags.ShowPageSetupDialog Or PrintGridFlags.ShowPrintDialog, StrPrint, vbTab & vbTab & "Page {0} of {1}")
        ElseIf e.KeyCode = Keys.F3 Then
            ' Posting is skipped silently for these four company codes, compared after trimming
            ' and upper-casing.
            If UCase(Trim(conset.compcode)) = "SRR34" Or UCase(Trim(conset.compcode)) = "SRRM0" Or UCase(Trim(conset.compcode)) = "SRRD2" Or UCase(Trim(conset.compcode)) = "SRR50" Then Exit Sub
            Dim Cnt As Integer = 0
            With Msf
                ' Row 0 is the fixed header, so counting starts at 1. Cnt is only shown to the
                ' user; the posting loop below re-tests every row with the same condition instead
                ' of reusing it.
                For I = 1 To .Rows.Count - 1
                    If UCase(Trim(.Item(I, 21) & "")) = "Y" And Val(.Item(i, 16) & "") <> 0 Then
                        Cnt = Cnt + 1
                    End If
                Next
            End With
            ' When no row passes the test, nothing is posted and no confirmation or password
            ' prompt appears.
            If Cnt <= 0 Then MsgBox("No Records Selected") : Exit Sub
            MsgBox(Cnt & " Records Selected")
            ' Answering No goes to the outer Else, which reports that nothing was updated.
            If MsgBox("Do You Want UpDate", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "J.Doe") = MsgBoxResult.Yes Then
                ' FrmMsgBox reads its prompt, title and mode from these conset fields and hands
                ' the entry back in MsgReturn. MsgReturn is cleared first so a stale value cannot
                ' pass the test below. The input is masked only while the dialog is open.
                conset.MsgReturn = ""
                conset.MsgMessage = "Enter Password"
                conset.MsgTitle = "J.Doe"
                FrmMsgBox.TxtInput.PasswordChar = "*"
                FrmMsgBox.TxtInput.Text = ""
                conset.MsgShow = "3"
                FrmMsgBox.ShowDialog()
                FrmMsgBox.TxtInput.PasswordChar = ""
                ' Posting goes on only when the returned value equals *1 after trimming and
                ' upper-casing; nothing has been written before this point.
                If UCase(Trim(conset.MsgReturn)) <> "*1" Then
                    MsgBox("Invalid  Password")
                    Exit Sub
                End If
                Dim ICnt As Integer = 0
                ' Every statement of the posting runs in one transaction on a connection of its own,
                ' opened by the first statement. A statement that fails shows its error and returns
                ' False; the Exit Sub after its message leaves before the commit, and Finally rolls
                ' back everything this posting marked or wrote, earlier rows included.
                Dim TrnCon As New SqlConnection(conset.MainStr), Trn As SqlTransaction = Nothing
                Try
                With Msf
                    For I = 1 To .Rows.Count - 1
                        ' Same selection test as the count above. Column 16 becomes Oper_Code in
                        ' every statement for this row.
                        If UCase(Trim(.Item(I, 21) & "")) = "Y" And Val(.Item(i, 16) & "") <> 0 Then
                            ' delete old record entry in payroll table
                            If conset.SKCREATE("Update StaffPerfomance set De='Y',DeDated='" & Now.ToString("dd/MMM/yyyy") & "',DeStaff=" & Val(frmRENVARA.lblusercode.Text) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "', DelReason='Previous Data' where frdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(De,'')<>'Y' and Oper_Code=" & Val(.Item(i, 16) & ""), Trn, TrnCon) = False Then
                                MsgBox("Create Error Kindly ReTry") : Exit Sub
                            ElseIf conset.SKCREATE("Update StaffPerfomance set De='Y',DeDated='" & Now.ToString("dd/MMM/yyyy") & "',DeStaff=" & Val(frmRENVARA.lblusercode.Text) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',DelReason='Previous Data' where ToDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(De,'')<>'Y'  and Oper_Code=" & Val(.Item(i, 16) & ""), Trn, TrnCon) = False Then
                                MsgBox("Create Error Kindly ReTry") : Exit Sub
                            End If
                            ' As for StaffPerfomance, each table is marked in two passes over the
                            ' chosen period: first by FrDate, then by ToDate. An older record
                            ' therefore counts if either end falls inside the range.
                            ' isnull(De,'')<>'Y' keeps the second pass from restamping rows the
                            ' first one marked. The time stamp is unpadded, so 9:05:07 is written
                            ' as 9:5:7.
                            If conset.SKCREATE("Update StaffESIPF set De='Y',DeDated='" & Now.ToString("dd/MMM/yyyy") & "',DeStaff=" & Val(frmRENVARA.lblusercode.Text) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "', DelReason='Previous Data' where frdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(De,'')<>'Y' and Oper_Code=" & Val(.Item(i, 16) & ""), Trn, TrnCon) = False Then
                                MsgBox("Create Error Kindly ReTry") : Exit Sub
                            ElseIf conset.SKCREATE("Update StaffESIPF set De='Y',DeDated='" & Now.ToString("dd/MMM/yyyy") & "',DeStaff=" & Val(frmRENVARA.lblusercode.Text) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',DelReason='Previous Data' where ToDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(De,'')<>'Y'  and Oper_Code=" & Val(.Item(i, 16) & ""), Trn, TrnCon) = False Then
                                MsgBox("Create Error Kindly ReTry") : Exit Sub
                            End If
                            ' StaffSalary gets the same two passes; a row reaches its inserts only
                            ' after all six updates succeed.
                            If conset.SKCREATE("Update StaffSalary set De='Y',DeDated='" & Now.ToString("dd/MMM/yyyy") & "',DeStaff=" & Val(frmRENVARA.lblusercode.Text) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "', DelReason='Previous Data' where frdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(De,'')<>'Y' and Oper_Code=" & Val(.Item(i, 16) & ""), Trn, TrnCon) = False Then
                                MsgBox("Create Error Kindly ReTry") : Exit Sub
                            ElseIf conset.SKCREATE("Update StaffSalary set De='Y',DeDated='" & Now.ToString("dd/MMM/yyyy") & "',DeStaff=" & Val(frmRENVARA.lblusercode.Text) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',DelReason='Previous Data' where ToDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(De,'')<>'Y'  and Oper_Code=" & Val(.Item(i, 16) & ""), Trn, TrnCon) = False Then
                                MsgBox("Create Error Kindly ReTry") : Exit Sub
                            End If
                            ' ICnt counts a row once its deletes are issued, before any insert. If
                            ' an insert fails, Exit Sub skips the summary message, and the rows
                            ' posted earlier in this loop are rolled back with it.
                            ICnt += 1
                            ' StrColumn and StrInsert are form-level strings rebuilt from scratch
                            ' for each insert, with names and values appended in matching order.
                            ' The last pair has no trailing comma so the lists close. Text cells
                            ' get their single quotes doubled; numeric cells pass through Val,
                            ' which gives 0 for blank or non-numeric text.
                            StrColumn = "Oper_Code,"
                            StrInsert = Val(.Item(i, 16) & "") & ","
                            StrColumn += "AttnCode,"
                            StrInsert += "'" & Trim(.Item(i, 2) & "").Replace("'", "''") & "',"
                            StrColumn += "FrDate,"
                            StrInsert += "'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "',"
                            StrColumn += "ToDate,"
                            StrInsert += "'" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "',"
                            StrColumn += "Branch,"
                            StrInsert += Val(.Item(i, 1) & "") & ","
                            StrColumn += "Designation,"
                            StrInsert += "'" & Trim(.Item(i, 5) & "").Replace("'", "''") & "',"
                            StrColumn += "BasicAmt,"
                            StrInsert += Val(.Item(i, 7) & "") & ","
                            StrColumn += "Cuscode,"
                            StrInsert += Val(.Item(i, 4) & "") & ","
                            StrColumn += "Nop,"
                            ' Nop and OpeLeave both take column 6, CurLeave and TotLeave both take
                            ' column 19, and BalLeave is written as 0.
                            StrInsert += Val(.Item(i, 6) & "") & ","
                            StrColumn += "OpeLeave,"
                            StrInsert += Val(.Item(i, 6) & "") & ","
                            StrColumn += "CurLeave,"
                            StrInsert += Val(.Item(i, 19) & "") & ","
                            StrColumn += "TotLeave,"
                            StrInsert += Val(.Item(i, 19) & "") & ","
                            StrColumn += "BalLeave,"
                            StrInsert += 0 & ","
                            ' The sign of column 19 picks the side, and negatives are stored as
                            ' positive amounts. With column 19 = 2 and column 10 = 600, AdjtP is 2
                            ' and TotalP 600, with both M fields 0. With -3 and -900, AdjtM is 3
                            ' and TotalM 900. Zero takes the second branch: AdjtM is 0 but TotalM
                            ' is column 10 negated.
                            If Val(.Item(i, 19) & "") > 0 Then
                                StrColumn += "AdjtP,"
                                StrInsert += Val(.Item(i, 19) & "") & ","
                                StrColumn += "AdjtM,"
                                StrInsert += 0 & ","
                                StrColumn += "TotalP,"
                                StrInsert += Val(.Item(i, 10) & "") & ","
                                StrColumn += "TotalM,"
                                StrInsert += 0 & ","
                            Else
                                StrColumn += "AdjtP,"
                                StrInsert += 0 & ","
                                StrColumn += "AdjtM,"
                                StrInsert += Val(.Item(i, 19) & "") * -1 & ","
                                StrColumn += "TotalP,"
                                StrInsert += 0 & ","
                                StrColumn += "TotalM,"
                                StrInsert += Val(.Item(i, 10) & "") * -1 & ","
                            End If
                            StrColumn += "NightS,"
                            StrInsert += Val(.Item(i, 13) & "") & ","
                            StrColumn += "BataAmt,"
                            StrInsert += Val(.Item(i, 8) & "") & ","
                            StrColumn += "SalPerDay,"
                            StrInsert += Val(.Item(i, 20) & "") & ","
                            StrColumn += "LeaveAmt,"
                            ' LeaveAmt here comes from column 11, while the StaffESIPF and
                            ' StaffSalary rows below take LeaveAmt from column 10.
                            StrInsert += Val(.Item(i, 11) & "") & ","
                            StrColumn += "Cash,"
                            StrInsert += Val(.Item(i, 22) & "") & ","
                            StrColumn += "Bank,"
                            StrInsert += Val(.Item(i, 23) & "") & ","
                            StrColumn += "UpStaff,"
                            StrInsert += Val(frmRENVARA.lblusercode.Text) & ","
                            StrColumn += "UpDated,"
                            ' UpDated and UpTime stamp each insert with today's date and the same
                            ' unpadded time format used for DeTime.
                            StrInsert += "'" & Now.ToString("dd/MMM/yyyy") & "',"
                            StrColumn += "UpTime"
                            StrInsert += "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "'"
                            ' SKCREATE runs the insert inside the shared transaction, so a failure
                            ' here also undoes this row's six delete marks.
                            If conset.SKCREATE("Insert into StaffPerfomance (" & StrColumn & ") values (" & StrInsert & ") ", Trn, TrnCon) = False Then
                                MsgBox("Insert Failed Kindly ReTry") : Exit Sub ' payroll insert
                            End If
                            ' Both strings restart here so no StaffPerfomance columns leak into
                            ' this insert. The first eight columns match the previous insert,
                            ' apart from Basic in place of BasicAmt.
                            StrColumn = "Oper_Code,"
                            StrInsert = Val(.Item(i, 16) & "") & ","
                            StrColumn += "AttnCode,"
                            StrInsert += "'" & Trim(.Item(i, 2) & "").Replace("'", "''") & "',"
                            StrColumn += "FrDate,"
                            StrInsert += "'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "',"
                            StrColumn += "ToDate,"
                            StrInsert += "'" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "',"
                            StrColumn += "Branch,"
                            StrInsert += Val(.Item(i, 1) & "") & ","
                            StrColumn += "Designation,"
                            StrInsert += "'" & Trim(.Item(i, 5) & "").Replace("'", "''") & "',"
                            StrColumn += "Basic,"
                            StrInsert += Val(.Item(i, 7) & "") & ","
                            StrColumn += "Cuscode,"
                            StrInsert += Val(.Item(i, 4) & "") & ","
                            StrColumn += "BasicDA,"
                            StrInsert += 0 & ","
                            StrColumn += "HRA,"
                            StrInsert += 0 & ","
                            StrColumn += "Conveyance,"
                            StrInsert += 0 & ","
                            StrColumn += "LeaveAmt,"
                            StrInsert += Val(.Item(i, 10) & "") & ","
                            StrColumn += "EMPLOYER_PF,"
                            StrInsert += 0 & ","
                            StrColumn += "EMPLOYER_ESI,"
                            StrInsert += 0 & ","
                            StrColumn += "EMPLOYEE_PF,"
                            StrInsert += Val(.Item(i, 12) & "") & ","
                            StrColumn += "EMPLOYERE_ESI,"
                            StrInsert += Val(.Item(i, 24) & "") & ","
                            StrColumn += "Salary,"
                            StrInsert += Val(.Item(i, 9) & "") & ","
                            StrColumn += "Deduct,"
                            ' Deduct adds column 12 (stored as EMPLOYEE_PF) and column 24 (stored
                            ' as EMPLOYERE_ESI). Payment is column 9 less that sum: with 15000,
                            ' 1800 and 113, Deduct is 1913 and Payment 13087.
                            StrInsert += (Val(.Item(i, 12) & "") + Val(.Item(i, 24) & "")) & ","
                            StrColumn += "Payment,"
                            StrInsert += (Val(.Item(i, 9) & "") - Val(Val(.Item(i, 12) & "") + Val(.Item(i, 24) & ""))) & ","
                            StrColumn += "Paid,"
                            StrInsert += Val(.Item(i, 15) & "") & ","
                            StrColumn += "Bank,"
                            StrInsert += Val(.Item(i, 23) & "") & ","
                            StrColumn += "Cash,"
                            StrInsert += Val(.Item(i, 22) & "") & ","
                            StrColumn += "CashBank,"
                            ' CashBank is written as the literal C, whatever the Cash and Bank
                            ' amounts are.
                            StrInsert += "'C'" & ","
                            StrColumn += "DA,"
                            StrInsert += 0 & ","
                            StrColumn += "UpStaff,"
                            StrInsert += Val(frmRENVARA.lblusercode.Text) & ","
                            StrColumn += "UpDated,"
                            StrInsert += "'" & Now.ToString("dd/MMM/yyyy") & "',"
                            StrColumn += "UpTime"
                            StrInsert += "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "'"
                            If conset.SKCREATE("Insert into StaffESIPF (" & StrColumn & ") values (" & StrInsert & ") ", Trn, TrnCon) = False Then
                                MsgBox("Insert Failed Kindly ReTry") : Exit Sub
                            End If
                            ' Third insert, again rebuilt from scratch. Basic and Salary both take
                            ' column 7, while TotalSalary takes column 9.
                            StrColumn = "Oper_Code,"
                            StrInsert = Val(.Item(i, 16) & "") & ","
                            StrColumn += "AttnCode,"
                            StrInsert += "'" & Trim(.Item(i, 2) & "").Replace("'", "''") & "',"
                            StrColumn += "FrDate,"
                            StrInsert += "'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "',"
                            StrColumn += "ToDate,"
                            StrInsert += "'" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "',"
                            StrColumn += "Branch,"
                            StrInsert += Val(.Item(i, 1) & "") & ","
                            StrColumn += "Designation,"
                            StrInsert += "'" & Trim(.Item(i, 5) & "").Replace("'", "''") & "',"
                            StrColumn += "Basic,"
                            StrInsert += Val(.Item(i, 7) & "") & ","
                            StrColumn += "Cuscode,"
                            StrInsert += Val(.Item(i, 4) & "") & ","
                            StrColumn += "Salary,"
                            StrInsert += Val(.Item(i, 7) & "") & ","
                            StrColumn += "BataAmt,"
                            StrInsert += Val(.Item(i, 8) & "") & ","
                            StrColumn += "TotalSalary,"
                            StrInsert += Val(.Item(i, 9) & "") & ","
                            StrColumn += "Advance,"
                            ' Column 14 is written twice, as Advance here and as AdjAdvance
                            ' further down.
                            StrInsert += Val(.Item(i, 14) & "") & ","
                            StrColumn += "Jewels,"
                            StrInsert += 0 & ","
                            StrColumn += "LeaveAmt,"
                            StrInsert += Val(.Item(i, 10) & "") & ","
                            StrColumn += "Sal_Diff,"
                            StrInsert += 0 & ","
                            StrColumn += "TotalDeduct,"
                            StrInsert += 0 & ","
                            StrColumn += "AdjtBank,"
                            StrInsert += Val(.Item(i, 23) & "") & ","
                            StrColumn += "Balance,"
                            ' Balance is the cash part, column 22, for every company code: the slip
                            ' (TOTAL = Balance + AdjtBank) and REPORT read it so.
                            StrInsert += Val(.Item(i, 22) & "") & ","
                            StrColumn += "DA,"
                            StrInsert += 0 & ","
                            StrColumn += "OpeAdvance,"
                            ' Opening, current, adjusted and balance advance come from columns 25,
                            ' 26, 14 and 28; the four jewel fields come from columns 29 to 32 in
                            ' the same order.
                            StrInsert += Val(.Item(i, 25) & "") & ","
                            StrColumn += "CurAdvance,"
                            StrInsert += Val(.Item(i, 26) & "") & ","
                            StrColumn += "AdjAdvance,"
                            StrInsert += Val(.Item(i, 14) & "") & ","
                            StrColumn += "BalAdvance,"
                            StrInsert += Val(.Item(i, 28) & "") & ","
                            StrColumn += "OpeJewel,"
                            StrInsert += Val(.Item(i, 29) & "") & ","
                            StrColumn += "CurJewel,"
                            StrInsert += Val(.Item(i, 30) & "") & ","
                            StrColumn += "AdjJewel,"
                            StrInsert += Val(.Item(i, 31) & "") & ","
                            StrColumn += "BalJewel,"
                            StrInsert += Val(.Item(i, 32) & "") & ","
                            StrColumn += "DepartmentCode,"
                            StrInsert += Val(.Item(i, 18) & "") & ","
                            StrColumn += "UpStaff,"
                            StrInsert += Val(frmRENVARA.lblusercode.Text) & ","
                            StrColumn += "UpDated,"
                            StrInsert += "'" & Now.ToString("dd/MMM/yyyy") & "',"
                            StrColumn += "UpTime"
                            StrInsert += "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "'"
                            ' When this last insert succeeds the loop moves on to the next marked
                            ' row; a failure leaves through Exit Sub and the Finally block.
                            If conset.SKCREATE("Insert into StaffSalary (" & StrColumn & ") values (" & StrInsert & ") ", Trn, TrnCon) = False Then
                                MsgBox("Insert Failed Kindly ReTry") : Exit Sub
                            End If
                        End If
                    Next
                End With
                ' Trn is still Nothing if no statement ran. Clearing it after Commit keeps the
                ' Finally block from rolling back a committed transaction.
                If Trn IsNot Nothing Then Trn.Commit() : Trn = Nothing
                Finally
                If Trn IsNot Nothing Then Trn.Rollback()
                ' Runs on every way out of the Try, including each Exit Sub inside the loop, so
                ' the posting connection is closed whether the rows were committed or rolled back.
                TrnCon.Close()
                End Try
                ' Reached only after the loop finishes and the commit step runs; ICnt is the
                ' number of rows posted.
                If ICnt > 0 Then
                    MsgBox("UpDate Records Count =" & ICnt)
                Else
                    MsgBox("No Record UpDate Kindly Select the Record")
                End If
            Else
                MsgBox("No Record UpDate")
            End If
        ElseIf e.KeyCode = Keys.A And StrType = "FINAL" Then
            With Msf
                Dim Ycolor As C1.Win.C1FlexGrid.CellStyle = Nothing
                ' Yellow shading marks a row as selected for F3 posting, and White restores an
                ' unmarked row.
                Ycolor = Msf.Styles.Add("Yellow")
                Ycolor.BackColor = Color.Yellow
                Dim WColor As C1.Win.C1FlexGrid.CellStyle = Nothing
                WColor = Msf.Styles.Add("White")
                WColor.BackColor = Color.White
                ' Stops at Rows.Count - 2, so this branch never marks or shades the grid's last
                ' row. Rows with code 0 in column 16 are skipped, matching the F3 test.
                For K = 1 To .Rows.Count - 2
                    If Val(.Item(K, 16) & "") <> 0 Then
                        .Item(K, 21) = "Y"
                        For L = 0 To .Cols.Count - 1
                            Msf.SetCellStyle(K, L, Ycolor)
                        Next
                    End If
                Next
            End With
        ElseIf e.KeyCode = Keys.R And StrType = "FINAL" Then
            With Msf
                Dim Ycolor As C1.Win.C1FlexGrid.CellStyle = Nothing
                Ycolor = Msf.Styles.Add("Yellow")
                Ycolor.BackColor = Color.Yellow
                Dim WColor As C1.Win.C1FlexGrid.CellStyle = Nothing
                WColor = Msf.Styles.Add("White")
                WColor.BackColor = Color.White
                ' Same bounds as A: on every coded row except the grid's last, the mark is set to
                ' N and the row painted white.
                For K = 1 To .Rows.Count - 2
                    If Val(.Item(K, 16) & "") <> 0 Then
                        .Item(K, 21) = "N"
                        For L = 0 To .Cols.Count - 1
                            Msf.SetCellStyle(K, L, WColor)
                        Next
                    End If
                Next
            End With
        ElseIf e.KeyCode = Keys.Space And StrType = "FINAL" Then
            With Msf
                Dim Ycolor As C1.Win.C1FlexGrid.CellStyle = Nothing
                Ycolor = Msf.Styles.Add("Yellow")
                Ycolor.BackColor = Color.Yellow
                Dim WColor As C1.Win.C1FlexGrid.CellStyle = Nothing
                WColor = Msf.Styles.Add("White")
                WColor.BackColor = Color.White
                Dim SRow As Integer
                SRow = .Row
                ' Toggles only the current row, and only when it has a nonzero code; unlike A and
                ' R, this can reach the last row. The test is an exact match on Y, while F3 trims
                ' and upper-cases, so a cell holding y or a padded Y counts as unmarked here and
                ' is set to Y.
                If Val(.Item(.Row, 16) & "") <> 0 Then
                    If .Item(.Row, 21) = "Y" Then
                        .Item(.Row, 21) = "N"
                        For L = 0 To .Cols.Count - 1
                            Msf.SetCellStyle(SRow, L, WColor)
                        Next
                    Else
                        .Item(.Row, 21) = "Y"
                        For L = 0 To .Cols.Count - 1
                            Msf.SetCellStyle(SRow, L, Ycolor)
                        Next
                    End If
                End If
            End With
        ElseIf e.KeyCode = Keys.F1 Then
            With Msf
                Dim Bal As Double = 0
                Dim OBal As Double = 0
                ' Takes Cuscode from column 4 of the current row. It sums receipt amounts (RecIss
                ' R) in outstanding rows tagged SALARY ADJT for the month and year of the to-date,
                ' giving one sum per Flag and BType pair. The query runs on conset.TranCon, not on
                ' the posting connection.
                Dim Rd As SqlDataReader = conset.SKDATA("Select sum(case when RecIss='R' then Amount else 0 end) BalAmount,isnull(Flag,'') Flag,isnull(BType,'') Btype from outstanding where isnull(de,'')<>'Y' and month(RDate)= " & Month(CDate(Format(DtpToDate.Value, "dd/MMM/yyyy"))) & " and year(RDate)=" & Year(CDate(Format(DtpToDate.Value, "dd/MMM/yyyy"))) & " and Remarks='SALARY ADJT' and Cuscode=" & Val(.Item(.Row, 4) & "") & " group by isnull(Flag,''),isnull(BType,'') ", conset.TranCon)
                While Rd.Read
                    ' Groups with BType BREC or BPAY add to the bank total; every other BType,
                    ' blank included, adds to the cash total.
                    If UCase(Trim(Rd.Item("Btype") & "")) = "BREC" Or UCase(Trim(Rd.Item("Btype") & "")) = "BPAY" Then
                        Bal += Val(Rd.Item("BalAmount") & "")
                    Else
                        OBal += Val(Rd.Item("BalAmount") & "")
                    End If
                End While
                Rd.Close()
                ' Both totals start at 0, so a customer with no matching rows shows 0 for each.
                MsgBox("Cash Adjt : " & OBal & vbCrLf & " Bank Adjt : " & Bal)
            End With
        End If
    End Sub

End Class
