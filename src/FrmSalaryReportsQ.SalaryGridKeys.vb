' Handles key presses on the Msf grid. F4 exports the grid to an .xls file and opens it in Excel,
' and P prints it under a heading built from StrType, the default branch and the date pickers. A,
' R and Space set column 20 to "Y" or "N" and colour the rows, and F3 then posts every row marked
' "Y" with a nonzero column 15 into StaffPerfomance, StaffESIPF and StaffSalary inside one
' transaction. In FINAL mode, L recalculates the current row's leave, split, deduction and
' outstanding columns from grid values and queries on the outstanding table. F1 shows the current
' row's cash and bank salary adjustments. The branches share StrType, DtpFrDate, DtpToDate and
' conset, and F3 depends on the marks the other keys leave in column 20.
Imports System.Data.SqlClient
Partial Public Class FrmSalaryReportsQ
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' One handler branches on e.KeyCode, and the first matching branch runs. The A, R and Space
    ''' branches also require StrType to equal "FINAL". L checks StrType inside its branch, so
    ''' pressing L in any other mode does nothing.
    ''' </summary>
    Private Sub Msf_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        If e.KeyCode = Keys.F4 Then
            Dim xlApp As Object
            Dim Filename As String
            Dim save As New SaveFileDialog
            ' Filename starts empty, so cancelling the dialog leaves it blank and the check below
            ' stops with the invalid-file message before anything is written.
            Filename = ""
            save.Filter = "(*.xls)|*.xls"
            If save.ShowDialog = Windows.Forms.DialogResult.OK Then
                Filename = save.FileName
            End If
            ' The dialog is disposed only after its FileName has been copied, because the path is
            ' still needed for both the save and the Excel open.
            save.Dispose()
            ' Trim makes a name made only of spaces count as empty.
            If Trim(Filename) = "" Then
                MsgBox("InValid File")
                Exit Sub
            End If
            ' The sheet name joins StrType and "REPORT" with no space, so a FINAL report gives
            ' "FINALREPORT". Fixed cells are included, so header rows and columns go into the
            ' file. The file is written before Excel is looked for, so it stays on disk even when
            ' Excel is missing.
            Msf.SaveExcel(Filename, StrType & "REPORT", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)
            Try
                ' CreateObject starts Excel through late-bound COM. Any failure is caught and
                ' turned into Nothing, so the single Is Nothing test below handles both a missing
                ' and a broken install.
                xlApp = CreateObject("Excel.Application")
            Catch
                xlApp = Nothing
            End Try
            If xlApp Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                Exit Sub
            Else
                ' The workbook is opened from the file just saved, and Excel is made visible and
                ' left running for the user. Nothing here closes or releases it.
                xlApp.Workbooks.Open(Filename)
                xlApp.Visible = True
            End If
        ElseIf e.KeyCode = Keys.P Then
            Dim StrHead As String
            ' When StrType is set, the heading reads like "FINAL REPORT[branch] FROM dd/MMM/yyyy
            ' TO dd/MMM/yyyy". When it is blank, the heading starts at "REPORT[". The branch name
            ' is trimmed before it is placed in the brackets.
            If Trim(StrType) <> "" Then
                StrHead = StrType & " REPORT[" & Trim(conset.DefaultBranchName) & "]" & " FROM " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " TO " & Format(DtpToDate.Value, "dd/MMM/yyyy")
            Else
                StrHead = "REPORT[" & Trim(conset.DefaultBranchName) & "]" & " FROM " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " TO " & Format(DtpToDate.Value, "dd/MMM/yyyy")
            End If
            'Printer Landscape
            With Msf.PrintParameters.PrintDocument
                With .DefaultPageSettings
                    ' Setting Landscape to False prints the page in portrait, whatever the comment
                    ' above says.
                    .Landscape = False
                End With
            End With
            ' IIf adds a space only when StrType is not blank, so the title is "FINAL REPORT" or
            ' just "REPORT". The flags fit the grid to the page width and show the preview, page
            ' setup and print dialogs. The two leading tabs in the footer place "Page {0} of {1}"
            ' in the right-hand section, and the grid fills in the numbers.
            Msf.PrintGrid(Trim(StrType) & IIf(Trim(StrType) = "", "", " ") & "REPORT", C1.Win.C1FlexGrid.PrintGridFlags.FitToPageWidth Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPrintDialog, StrHead, vbTab & vbTab & "Page {0} of {1}")
        ElseIf e.KeyCode = Keys.B Then
        ElseIf e.KeyCode = Keys.F3 Then
            Dim x As Integer
            x = 0
            ' Row 0 is the header, so the count starts at row 1. A row counts only if column 20 is
            ' "Y", ignoring case and spaces, and column 15 is nonzero. The posting loop below uses
            ' the same test, so the count shown matches the rows it will try to post.
            For i = 1 To Msf.Rows.Count - 1
                If UCase(Trim(Msf(i, 20) & "")) = "Y" And Val(Msf(i, 15) & "") <> 0 Then
                    x = x + 1
                End If
            Next
            If x <= 0 Then
                MsgBox("No Records Selected")
                Exit Sub
            Else
                MsgBox(x & " Records Selected")
            End If
            ' Only a Yes answer continues. Any other answer reports that nothing was updated and
            ' stops before any database work.
            If MsgBox("Do You Want UpDate", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "R.Mohan") = vbYes Then
            Else
                MsgBox("No Record UpDate")
                Exit Sub
            End If
            ' MsgReturn is cleared before the prompt so a value left from an earlier dialog cannot
            ' pass the check. The shared FrmMsgBox is shown modally, and its answer comes back
            ' through conset.MsgReturn.
            conset.MsgReturn = ""
            conset.MsgMessage = "Enter Password"
            conset.MsgTitle = "R.Mohan"
            FrmMsgBox.TxtInput.PasswordChar = "*"
            FrmMsgBox.TxtInput.Text = ""
            conset.MsgShow = "3"
            FrmMsgBox.ShowDialog()
            ' The password mask is removed after the dialog closes, so later users of the same
            ' FrmMsgBox see plain text.
            FrmMsgBox.TxtInput.PasswordChar = ""
            ' The trimmed, uppercased return must equal the expected code exactly. Anything else,
            ' including a closed dialog, stops the posting before the transaction is opened.
            If UCase(Trim(conset.MsgReturn)) <> "*1" Then
                MsgBox("Invalid  Password")
                Exit Sub
            End If
            ' Qty counts the rows that reach the insert stage. It drives the final message only
            ' when the loop finishes without an early exit.
            Dim Qty As Integer
            Qty = 0
            ' Every statement of the posting runs in one transaction on a connection of its own,
            ' opened by the first statement. A statement that fails shows its error and returns
            ' False; the Exit Sub after its message leaves before the commit, and Finally rolls
            ' back everything this posting marked or wrote, earlier rows included.
            Dim TrnCon As New SqlConnection(conset.MainStr), Trn As SqlTransaction = Nothing
            ' The Try has a Finally but no Catch. An exception thrown by SKCREATE still passes
            ' through the rollback and close, then leaves the handler.
            Try
            ' This loop uses the same row filter as the count above. If two marked rows share an
            ' Oper_Code, the later row's retirement passes also retire the rows just inserted for
            ' the earlier one, so only the last row stays live.
            For i = 1 To Msf.Rows.Count - 1
                If UCase(Trim(Msf(i, 20) & "")) = "Y" And Val(Msf(i, 15) & "") <> 0 Then
                    ' Before posting, this soft-deletes the staff member's live rows (De='Y' with
                    ' user, date, time and reason) whose FrDate falls in the period. It then does
                    ' the same for rows whose ToDate falls in it, so records overlapping either
                    ' end are retired. The ToDate pass runs only if the FrDate pass succeeded. A
                    ' failure shows a message and stops the posting.
                    If conset.SKCREATE("Update StaffPerfomance set De='Y',DeDated='" & Now.ToString("dd/MMM/yyyy") & "',DeStaff=" & Val(frmRENVARA.lblusercode.Text) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "', DelReason='Previous Data' where frdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(De,'')<>'Y' and Oper_Code=" & Val(Msf(i, 15) & ""), Trn, TrnCon) Then
                        If conset.SKCREATE("Update StaffPerfomance set De='Y',DeDated='" & Now.ToString("dd/MMM/yyyy") & "',DeStaff=" & Val(frmRENVARA.lblusercode.Text) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',DelReason='Previous Data' where ToDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(De,'')<>'Y'  and Oper_Code=" & Val(Msf(i, 15) & ""), Trn, TrnCon) = False Then
                            MsgBox("Create Error Kindly ReTry") : Exit Sub
                        End If
                    Else
                        MsgBox("Create Error Kindly ReTry") : Exit Sub
                    End If
                    ' StaffESIPF gets the same two retirement passes as StaffPerfomance, using the
                    ' same period and Oper_Code and the same stop on failure.
                    If conset.SKCREATE("Update StaffESIPF set De='Y',DeDated='" & Now.ToString("dd/MMM/yyyy") & "',DeStaff=" & Val(frmRENVARA.lblusercode.Text) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "', DelReason='Previous Data' where frdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(De,'')<>'Y' and Oper_Code=" & Val(Msf(i, 15) & ""), Trn, TrnCon) Then
                        If conset.SKCREATE("Update StaffESIPF set De='Y',DeDated='" & Now.ToString("dd/MMM/yyyy") & "',DeStaff=" & Val(frmRENVARA.lblusercode.Text) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',DelReason='Previous Data' where ToDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(De,'')<>'Y'  and Oper_Code=" & Val(Msf(i, 15) & ""), Trn, TrnCon) = False Then
                            MsgBox("Create Error Kindly ReTry") : Exit Sub
                        End If
                    Else
                        MsgBox("Create Error Kindly ReTry") : Exit Sub
                    End If
                    ' StaffSalary is retired last. All three tables are retired for this staff
                    ' member before any of the three inserts runs.
                    If conset.SKCREATE("Update StaffSalary set De='Y',DeDated='" & Now.ToString("dd/MMM/yyyy") & "',DeStaff=" & Val(frmRENVARA.lblusercode.Text) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "', DelReason='Previous Data' where frdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(De,'')<>'Y' and Oper_Code=" & Val(Msf(i, 15) & ""), Trn, TrnCon) Then
                        If conset.SKCREATE("Update StaffSalary set De='Y',DeDated='" & Now.ToString("dd/MMM/yyyy") & "',DeStaff=" & Val(frmRENVARA.lblusercode.Text) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',DelReason='Previous Data' where ToDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(De,'')<>'Y'  and Oper_Code=" & Val(Msf(i, 15) & ""), Trn, TrnCon) = False Then
                            MsgBox("Create Error Kindly ReTry") : Exit Sub
                        End If
                    Else
                        MsgBox("Create Error Kindly ReTry") : Exit Sub
                    End If
                    Qty = Qty + 1
                    ' StrColumn and StrInsert are assigned, not appended, at the start of each
                    ' insert, so nothing carries over from the previous table or row. The two
                    ' strings grow in step, so a column added to one list must be added at the
                    ' same position in the other. Text cells have single quotes doubled, and
                    ' numeric cells go through Val, so a blank or non-numeric cell is stored as 0.
                    StrColumn = "Oper_Code,"
                    StrInsert = Val(Msf(i, 15) & "") & ","
                    StrColumn = StrColumn & "AttnCode,"
                    StrInsert = StrInsert & "'" & Replace(Trim(Msf(i, 2) & ""), "'", "''") & "',"
                    StrColumn = StrColumn & "FrDate,"
                    ' FrDate and ToDate use the same pickers and the same dd/MMM/yyyy format as
                    ' the retirement WHERE clauses, so the new rows fall inside the range that was
                    ' just retired.
                    StrInsert = StrInsert & "'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn & "ToDate,"
                    StrInsert = StrInsert & "'" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn & "Branch,"
                    StrInsert = StrInsert & "" & Val(Msf(i, 1) & "") & ","
                    StrColumn = StrColumn & "Designation,"
                    StrInsert = StrInsert & "'" & Replace(Trim(Msf(i, 5) & ""), "'", "''") & "',"
                    StrColumn = StrColumn & "BasicAmt,"
                    StrInsert = StrInsert & "" & Val(Msf(i, 7) & "") & ","
                    StrColumn = StrColumn & "Cuscode,"
                    StrInsert = StrInsert & "" & Val(Msf(i, 4) & "") & ","
                    StrColumn = StrColumn & "OpeLeave,"
                    StrInsert = StrInsert & "" & Val(Msf(i, 6) & "") & ","
                    StrColumn = StrColumn & "CurLeave,"
                    ' CurLeave and TotLeave both take column 18, and BalLeave is fixed at 0 below.
                    StrInsert = StrInsert & "" & Val(Msf(i, 18) & "") & ","
                    StrColumn = StrColumn & "TotLeave,"
                    StrInsert = StrInsert & "" & Val(Msf(i, 18) & "") & ","
                    StrColumn = StrColumn & "BalLeave,"
                    StrInsert = StrInsert & "0,"
                    ' A positive column 18 goes to AdjtP, and column 10 goes to TotalP. Zero or
                    ' negative values are negated into AdjtM and TotalM, so these are stored as
                    ' positive numbers. For example, column 18 = −2 and column 10 = −300 store
                    ' AdjtM 2 and TotalM 300, with AdjtP and TotalP at 0.
                    If Val(Msf(i, 18) & "") > 0 Then
                        StrColumn = StrColumn & "AdjtP,"
                        StrInsert = StrInsert & "" & Val(Msf(i, 18) & "") & ","
                        StrColumn = StrColumn & "AdjtM,"
                        StrInsert = StrInsert & "0,"
                        StrColumn = StrColumn & "TotalP,"
                        StrInsert = StrInsert & "" & Val(Msf(i, 10) & "") & ","
                        StrColumn = StrColumn & "TotalM,"
                        StrInsert = StrInsert & "0,"
                    Else
                        StrColumn = StrColumn & "AdjtP,"
                        StrInsert = StrInsert & "0,"
                        StrColumn = StrColumn & "AdjtM,"
                        StrInsert = StrInsert & "" & Val(Msf(i, 18) & "") * -1 & ","
                        StrColumn = StrColumn & "TotalP,"
                        StrInsert = StrInsert & "0,"
                        StrColumn = StrColumn & "TotalM,"
                        StrInsert = StrInsert & "" & Val(Msf(i, 10) & "") * -1 & ","
                    End If
                    StrColumn = StrColumn & "NightS,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "BataAmt,"
                    StrInsert = StrInsert & "" & Val(Msf(i, 8) & "") & ","
                    StrColumn = StrColumn & "SalPerDay,"
                    StrInsert = StrInsert & "" & Val(Msf(i, 19) & "") & ","
                    StrColumn = StrColumn & "LeaveAmt,"
                    StrInsert = StrInsert & "" & Val(Msf(i, 11) & "") & ","
                    StrColumn = StrColumn & "Cash,"
                    StrInsert = StrInsert & "" & Val(Msf(i, 21) & "") & ","
                    StrColumn = StrColumn & "Bank,"
                    StrInsert = StrInsert & "" & Val(Msf(i, 22) & "") & ","
                    StrColumn = StrColumn & "UpStaff,"
                    ' UpStaff is the logged-in user code from frmRENVARA. Val turns a blank label
                    ' into 0.
                    StrInsert = StrInsert & "" & Val(frmRENVARA.lblusercode.Text) & ","
                    StrColumn = StrColumn & "UpDated,"
                    StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn & "UpTime"
                    ' The time is built without zero padding, so 9 hours, 5 minutes and 7 seconds
                    ' is stored as "9:5:7". The same form is used in every UpTime and DeTime in
                    ' this posting.
                    StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "'"
                    ' A failed insert exits here, before Qty is reported and before the commit.
                    ' The Finally block then rolls back this row and every earlier row.
                    If conset.SKCREATE("Insert into StaffPerfomance (" & StrColumn & ") values (" & StrInsert & ") ", Trn, TrnCon) = False Then
                        MsgBox("Insert Failed Kindly ReTry")
                        Exit Sub
                    End If
                    'ESIPF
                    StrColumn = "Oper_Code,"
                    ' The ESIPF row repeats the identity columns. Unlike the performance row, it
                    ' stores column 10 as LeaveAmt without changing its sign.
                    StrInsert = Val(Msf(i, 15) & "") & ","
                    StrColumn = StrColumn & "AttnCode,"
                    StrInsert = StrInsert & "'" & Replace(Trim(Msf(i, 2) & ""), "'", "''") & "',"
                    StrColumn = StrColumn & "FrDate,"
                    StrInsert = StrInsert & "'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn & "ToDate,"
                    StrInsert = StrInsert & "'" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn & "Branch,"
                    StrInsert = StrInsert & "" & Val(Msf(i, 1) & "") & ","
                    StrColumn = StrColumn & "Designation,"
                    StrInsert = StrInsert & "'" & Replace(Trim(Msf(i, 5) & ""), "'", "''") & "',"
                    StrColumn = StrColumn & "Basic,"
                    StrInsert = StrInsert & "" & Val(Msf(i, 7) & "") & ","
                    StrColumn = StrColumn & "Cuscode,"
                    StrInsert = StrInsert & "" & Val(Msf(i, 4) & "") & ","
                    StrColumn = StrColumn & "BasicDA,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "HRA,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "Conveyance,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "LeaveAmt,"
                    StrInsert = StrInsert & "" & Val(Msf(i, 10) & "") & ","
                    StrColumn = StrColumn & "EMPLOYER_PF,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "EMPLOYER_ESI,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "EMPLOYEE_PF,"
                    ' EMPLOYEE_PF comes from column 36, EMPLOYERE_ESI from column 35 and Salary
                    ' from column 34. The employer PF, employer ESI, HRA, DA and conveyance
                    ' columns are written as 0.
                    StrInsert = StrInsert & "" & Val(Msf(i, 36) & "") & ","
                    StrColumn = StrColumn & "EMPLOYERE_ESI,"
                    StrInsert = StrInsert & "" & Val(Msf(i, 35) & "") & ","
                    StrColumn = StrColumn & "Salary,"
                    StrInsert = StrInsert & "" & Val(Msf(i, 34) & "") & ","
                    StrColumn = StrColumn & "Deduct,"
                    StrInsert = StrInsert & "" & Val(Msf(i, 12) & "") & ","
                    StrColumn = StrColumn & "Payment,"
                    ' Payment is column 9 minus column 12. For example, 12000 and 1500 give 10500.
                    ' Deduct stores column 12 on its own.
                    StrInsert = StrInsert & "" & Val(Msf(i, 9) & "") - Val(Msf(i, 12) & "") & ","
                    StrColumn = StrColumn & "Paid,"
                    StrInsert = StrInsert & "" & Val(Msf(i, 14) & "") & ","
                    StrColumn = StrColumn & "Bank,"
                    StrInsert = StrInsert & "" & Val(Msf(i, 22) & "") & ","
                    StrColumn = StrColumn & "Cash,"
                    StrInsert = StrInsert & "" & Val(Msf(i, 21) & "") & ","
                    StrColumn = StrColumn & "CashBank,"
                    ' CashBank is always 'C', even though the Bank and Cash amounts are written
                    ' separately from columns 22 and 21.
                    StrInsert = StrInsert & "'C',"
                    StrColumn = StrColumn & "DA,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "UpStaff,"
                    StrInsert = StrInsert & "" & Val(frmRENVARA.lblusercode.Text) & ","
                    StrColumn = StrColumn & "UpDated,"
                    StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn & "UpTime"
                    StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "'"
                    If conset.SKCREATE("Insert into StaffESIPF (" & StrColumn & ") values (" & StrInsert & ") ", Trn, TrnCon) = False Then
                        MsgBox("Insert Failed Kindly ReTry")
                        Exit Sub
                    End If
                    'SALARY
                    StrColumn = "Oper_Code,"
                    ' In the salary row, Basic and Salary both take column 7, and TotalSalary
                    ' takes column 9.
                    StrInsert = Val(Msf(i, 15) & "") & ","
                    StrColumn = StrColumn & "AttnCode,"
                    StrInsert = StrInsert & "'" & Replace(Trim(Msf(i, 2) & ""), "'", "''") & "',"
                    StrColumn = StrColumn & "FrDate,"
                    StrInsert = StrInsert & "'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn & "ToDate,"
                    StrInsert = StrInsert & "'" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn & "Branch,"
                    StrInsert = StrInsert & "" & Val(Msf(i, 1) & "") & ","
                    StrColumn = StrColumn & "Designation,"
                    StrInsert = StrInsert & "'" & Replace(Trim(Msf(i, 5) & ""), "'", "''") & "',"
                    StrColumn = StrColumn & "Basic,"
                    StrInsert = StrInsert & "" & Val(Msf(i, 7) & "") & ","
                    StrColumn = StrColumn & "Cuscode,"
                    StrInsert = StrInsert & "" & Val(Msf(i, 4) & "") & ","
                    StrColumn = StrColumn & "Salary,"
                    StrInsert = StrInsert & "" & Val(Msf(i, 7) & "") & ","
                    StrColumn = StrColumn & "BataAmt,"
                    StrInsert = StrInsert & "" & Val(Msf(i, 8) & "") & ","
                    StrColumn = StrColumn & "TotalSalary,"
                    StrInsert = StrInsert & "" & Val(Msf(i, 9) & "") & ","
                    StrColumn = StrColumn & "Advance,"
                    ' Advance and, further down, AdjAdvance both take column 13. The other advance
                    ' and jewel balances are written as 0.
                    StrInsert = StrInsert & "" & Val(Msf(i, 13) & "") & ","
                    StrColumn = StrColumn & "Jewels,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "LeaveAmt,"
                    StrInsert = StrInsert & "" & Val(Msf(i, 10) & "") & ","
                    StrColumn = StrColumn & "Sal_Diff,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "TotalDeduct,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "AdjtBank,"
                    StrInsert = StrInsert & "" & Val(Msf(i, 22) & "") & ","
                    StrColumn = StrColumn & "Balance,"
                    ' For the single company code tested here, Balance comes from column 21. Every
                    ' other company uses column 14.
                    If UCase(Trim(conset.compcode)) = "SRR76" Then
                        StrInsert = StrInsert & "" & Val(Msf(i, 21) & "") & ","
                    Else
                        StrInsert = StrInsert & "" & Val(Msf(i, 14) & "") & ","
                    End If
                    StrColumn = StrColumn & "DA,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "OpeAdvance,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "CurAdvance,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "AdjAdvance,"
                    StrInsert = StrInsert & "" & Val(Msf(i, 13) & "") & ","
                    StrColumn = StrColumn & "BalAdvance,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "OpeJewel,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "CurJewel,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "AdjJewel,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "BalJewel,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "DepartmentCode,"
                    ' DepartmentCode comes from column 17 of the grid.
                    StrInsert = StrInsert & "" & Val(Msf(i, 17) & "") & ","
                    StrColumn = StrColumn & "UpStaff,"
                    StrInsert = StrInsert & "" & Val(frmRENVARA.lblusercode.Text) & ","
                    StrColumn = StrColumn & "UpDated,"
                    StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn & "UpTime"
                    StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "'"
                    If conset.SKCREATE("Insert into StaffSalary (" & StrColumn & ") values (" & StrInsert & ") ", Trn, TrnCon) = False Then
                        MsgBox("Insert Failed Kindly ReTry")
                        Exit Sub
                    End If
                End If
            Next
            ' Trn is non-null only if a statement opened the transaction. Setting it to Nothing
            ' after the commit stops the Finally block from rolling back committed work.
            If Trn IsNot Nothing Then Trn.Commit() : Trn = Nothing
            Finally
            ' This runs on every exit path, including each Exit Sub after a failure message. Any
            ' posting that was not committed is rolled back, and the connection is closed.
            If Trn IsNot Nothing Then Trn.Rollback()
            TrnCon.Close()
            End Try
            ' Qty is reported only when the loop finished and committed. Any failure has already
            ' left the handler through an Exit Sub.
            If Qty > 0 Then
                MsgBox("UpDate Records Count =" & Qty)
            Else
                MsgBox("No Record UpDate Kindly Select the Record")
            End If
        ElseIf e.KeyCode = Keys.L Then
            ' Only the current row (.Row) is recalculated, and only when StrType is exactly
            ' "FINAL".
            If StrType = "FINAL" Then
                With Msf
                    Dim LeaveRate As Double = 0
                    Dim DayRate As Double = 0
                    Dim BAmount As Double = 0
                    Dim TSal As Double
                    Dim HSAL As Double
                    Dim TVal As Double
                    Dim HCOL As Double
                    Dim CurJewel As Double
                    Dim AdjAmt As Double
                    Dim TAdjt As Double
                    Dim CAmt As Double
                    Dim TotDed As Double
                    Dim TAdvance As Double
                    Dim PBamt As Double
                    Dim TTotDed As Double
                    Dim TBalance As Double
                    Dim NetAmt As Double
                    Dim TRecovery As Double
                    Dim TOther As Double
                    Dim GrossAmt As Double
                    Dim AdjLeave As Double
                    Dim dtN As SqlDataReader
                    LeaveRate = 0
                    DayRate = 0
                    BAmount = 0
                    TSal = 0
                    HSAL = 0
                    TVal = 0
                    HCOL = 0
                    CurJewel = 0
                    AdjAmt = 0
                    TAdjt = 0
                    CAmt = 0
                    TotDed = 0
                    TAdvance = 0
                    PBamt = 0
                    TTotDed = 0
                    TBalance = 0
                    NetAmt = 0
                    TRecovery = 0
                    TOther = 0
                    GrossAmt = 0
                    ' For the listed company codes both day rates are a plain month divided by 30.
                    ' Otherwise the rate used for added leave carries 50% extra below 5000 and 30%
                    ' extra from 5000 up. For example, column 6 = 4500 gives LeaveRate 225 and DayRate
                    ' 150, and 6000 gives 260 and 200. A zero or negative column 6 leaves both
                    ' rates at 0.
                    If UCase(Trim(conset.compcode)) = "SRR09" Or UCase(Trim(conset.compcode)) = "SRR99" Or UCase(Trim(conset.compcode)) = "SRR13" Or UCase(Trim(conset.compcode)) = "SRR14" Or UCase(Trim(conset.compcode)) = "SRR18" Or UCase(Trim(conset.compcode)) = "SRR15" Or UCase(Trim(conset.compcode)) = "SRR16" Or UCase(Trim(conset.compcode)) = "SRR17" Or UCase(Trim(conset.compcode)) = "SRR19" Or UCase(Trim(conset.compcode)) = "SRR20" Then
                        ' Format with "0" rounds to a whole number as a string, which is then
                        ' stored back into the Double. For example, 4520 / 30 = 150.67 gives 151.
                        LeaveRate = Format(((Val(.Item(.Row, 6) & "") / 30)), "0")
                        DayRate = Format(((Val(.Item(.Row, 6) & "") / 30)), "0")
                    Else
                        If Val(.Item(.Row, 6) & "") > 0 And Val(.Item(.Row, 6) & "") < 5000 Then
                            LeaveRate = Format((Val(Val(.Item(.Row, 6) & "") / 30) + (Val(Val(.Item(.Row, 6) & "") / 30) * 0.5)), "0")
                            DayRate = Format(((Val(.Item(.Row, 6) & "") / 30)), "0")
                        ElseIf Val(.Item(.Row, 6) & "") > 0 And Val(.Item(.Row, 6) & "") >= 5000 Then
                            LeaveRate = Format((Val(Val(.Item(.Row, 6) & "") / 30) + (Val(Val(.Item(.Row, 6) & "") / 30) * 0.3)), "0")
                            DayRate = Format(((Val(.Item(.Row, 6) & "") / 30)), "0")
                        End If
                    End If

                    AdjLeave = 0
                    ' Column 9 is rebuilt as column 7 plus column 8 before the leave is asked for.
                    .Item(.Row, 9) = Val(.Item(.Row, 7) & "") + Val(.Item(.Row, 8) & "")
                    ' Val reads the leading number of the reply, so "+2" gives 2 and "-3" gives
                    ' −3. An empty reply or Cancel gives 0.
                    AdjLeave = Val(InputBox("Enter Your Adjt Leave With + - Simple"))
                    ' Both leave columns are cleared first so only one of them holds the new
                    ' value. Zero leave leaves both at 0.
                    .Item(.Row, 10) = 0
                    .Item(.Row, 11) = 0
                    If Val(AdjLeave) > 0 Then
                        .Item(.Row, 10) = Val(AdjLeave)
                    Else
                        .Item(.Row, 11) = Val(AdjLeave)
                    End If

                    ' Zero or positive leave is priced at LeaveRate and negative leave at DayRate.
                    ' Column 14 carries the sign, for example 2 × 225 = 450 or −3 × 150 = −450.
                    If Val(AdjLeave) >= 0 Then
                        .Item(.Row, 10) = Val(AdjLeave)
                        .Item(.Row, 13) = Val(LeaveRate)
                        .Item(.Row, 14) = Val(LeaveRate) * Val(AdjLeave)
                    Else
                        .Item(.Row, 11) = Val(AdjLeave)
                        .Item(.Row, 13) = Val(DayRate)
                        .Item(.Row, 14) = Val(DayRate) * Val(AdjLeave)
                    End If
                    ' Column 12 is (column 7 + column 8) minus (column 10 + column 11). For
                    ' example, 6000 + 500 with 2 days of added leave gives 6498.
                    .Item(.Row, 12) = Val(Val(.Item(.Row, 7) & "") + Val(.Item(.Row, 8) & "")) - Val(Val(.Item(.Row, 10) & "") + Val(.Item(.Row, 11) & ""))

                    ' Column 16 is 50 times column 15 for the four company codes listed here, and
                    ' 5 times it for all others. For example, column 15 = 3 gives 150 or 15.
                    If UCase(Trim(conset.compcode)) = "ANNAI" Or UCase(Trim(conset.compcode)) = "ANNA0" Or UCase(Trim(conset.compcode)) = "KOVIL" Or UCase(Trim(conset.compcode)) = "HOANN" Then
                        .Item(.Row, 16) = 50 * Val(.Item(.Row, 15) & "")
                    Else
                        .Item(.Row, 16) = 5 * Val(.Item(.Row, 15) & "")
                    End If

                    ' When column 14 is greater than column 16 or is positive, BAmount is their
                    ' sum. Otherwise it is column 16 alone. For example, 450 and 15 give 465,
                    ' while −450 and 15 give 15.
                    If Val(.Item(.Row, 14) & "") > Val(.Item(.Row, 16) & "") Or Val(.Item(.Row, 14) & "") > 0 Then
                        BAmount = Val(.Item(.Row, 14) & "") + Val(.Item(.Row, 16) & "")
                    Else
                        BAmount = Val(.Item(.Row, 16) & "")
                    End If
                    ' Columns 17, 18 and 21 are blanked so that only the branch below decides
                    ' which of them hold BAmount or the leave amount.
                    .Item(.Row, 17) = ""
                    .Item(.Row, 18) = ""
                    .Item(.Row, 21) = ""


                    ' This repeats the test above. In the positive case, BAmount goes to columns
                    ' 17 and 21, or is negated into 18 and 21 if it is not positive. When column
                    ' 14 is negative, it is negated into columns 18 and 21, and column 17 gets
                    ' BAmount. For example, −450 and 15 give column 18 = 450, column 21 = 450 and
                    ' column 17 = 15.
                    If Val(.Item(.Row, 14) & "") > Val(.Item(.Row, 16) & "") Or Val(.Item(.Row, 14) & "") > 0 Then
                        If Val(BAmount) > 0 Then
                            .Item(.Row, 17) = BAmount
                            .Item(.Row, 21) = BAmount
                        Else
                            .Item(.Row, 18) = Val(BAmount) * -1
                            .Item(.Row, 21) = Val(BAmount) * -1
                        End If
                    Else
                        If Val(.Item(.Row, 14) & "") < 0 Then
                            .Item(.Row, 18) = Val(.Item(.Row, 14) & "") * -1
                            .Item(.Row, 21) = Val(.Item(.Row, 14) & "") * -1
                            .Item(.Row, 17) = BAmount
                        Else
                            .Item(.Row, 17) = BAmount
                            .Item(.Row, 21) = BAmount
                        End If
                    End If
                    .Item(.Row, 22) = ""

                    TSal = 0
                    HSAL = 0
                    TVal = 0
                    HCOL = 0
                    CurJewel = 0
                    AdjAmt = 0
                    TAdjt = 0
                    CAmt = 0
                    TotDed = 0
                    TAdvance = 0
                    PBamt = 0
                    TTotDed = 0
                    TBalance = 0
                    NetAmt = 0
                    TRecovery = 0
                    TOther = 0
                    GrossAmt = 0
                    ' Column 30 copies column 18, the negative-leave amount, and serves as
                    ' TAdvance. TSal is column 26 less that amount, rounded by conset.SKRoundoff
                    ' with 10.
                    .Item(.Row, 30) = Val(.Item(.Row, 18) & "")
                    TAdvance = Val(.Item(.Row, 30) & "")
                    HSAL = Val(.Item(.Row, 26) & "")
                    TSal = Val(.Item(.Row, 26) & "") - Val(.Item(.Row, 30) & "")
                    TSal = conset.SKRoundoff(Val(TSal), 10)
                    ' A zero TSal skips the whole split, so columns 27 to 41 keep whatever values
                    ' they held before.
                    If Val(TSal) = 0 Then

                    Else
                        ' When column 44 is 0, no split is made, and TVal, HCOL and CurJewel stay
                        ' 0.
                        If Val(.Item(.Row, 44) & "") = 0 Then
                            'Case I
                            TVal = 0
                            HCOL = 0
                            CurJewel = 0

                        ElseIf Val(.Item(.Row, 26) & "") * 0.6 < 5900 Then
                            ' In this case, TVal and HSAL are fixed at 5900. HCOL is 60% of the
                            ' rest, and CurJewel is what remains, with negatives floored at 0. For
                            ' example, TSal 10000 gives HCOL = round(4100 × 0.6) = 2460 and
                            ' CurJewel = 10000 − 8360 = 1640. TSal 5000 gives 0 for both.
                            TVal = 5900
                            HSAL = 5900
                            HCOL = Format((Val(Val(TSal) - Val(TVal)) * 0.6), "0")
                            CurJewel = Format((Val(TSal) - Val(Val(TVal) + Val(HCOL))), "0")
                            If HCOL < 0 Then
                                HCOL = 0
                            End If
                            If CurJewel < 0 Then
                                CurJewel = 0
                            End If
                        ElseIf Val(.Item(.Row, 26) & "") >= 5900 And Val(Val(TSal) * 0.6) < 5900 Then
                            ' This uses the same 5900 formulas when column 26 is at least 5900 but
                            ' 60% of TSal is below 5900.
                            TVal = 5900
                            HSAL = 5900
                            HCOL = Format((Val(Val(TSal) - Val(TVal)) * 0.6), "0")
                            CurJewel = Format((Val(TSal) - Val(Val(TVal) + Val(HCOL))), "0")
                            If HCOL < 0 Then
                                HCOL = 0
                            End If
                            If CurJewel < 0 Then
                                CurJewel = 0
                            End If
                        ElseIf Val(TSal) * 0.6 < 5900 Then
                            TVal = Val(TSal)
                            HCOL = 0
                            CurJewel = 0
                        Else
                            ' When neither earlier case applies, TVal is 60% of TSal, HCOL is 60%
                            ' of the remainder, and CurJewel is the rest. For example, TSal 20000
                            ' gives 12000, 4800 and 3200.
                            TVal = Format((Val(TSal) * 0.6), "0")
                            HCOL = Format((Val(Val(TSal) - Val(TVal)) * 0.6), "0")
                            CurJewel = Format((Val(TSal) - Val(Val(TVal) + Val(HCOL))), "0")
                        End If
                        ' AdjAmt is 13.6% of TVal and CAmt is 12%, both rounded. TVal 5900 gives
                        ' 802 and 708. HSAL is column 26 unless a 5900 case reset it, and an HSAL
                        ' of 15000 or more zeroes TAdjt and TotDed.
                        AdjAmt = Format((Val(TVal) * 0.136), "0")
                        If Val(HSAL) >= 15000 Then
                            TAdjt = 0
                        Else
                            TAdjt = Format((Val(Val(TVal) + Val(HCOL) + Val(CurJewel)) * 0.0325), "0")
                        End If
                        CAmt = Format((Val(TVal) * 0.12), "0")
                        If Val(HSAL) >= 15000 Then
                            TotDed = 0
                        Else
                            ' TotDed is 0.75% of TVal + HCOL + CurJewel, kept to two decimals. The
                            ' InStr and Mid step below raises any fractional part to the next
                            ' whole number. For example, a base of 9100 gives 68.25 and then 69,
                            ' while 10000 gives exactly 75.
                            TotDed = Format((Val(Val(TVal) + Val(HCOL) + Val(CurJewel)) * 0.0075), "0.00")
                        End If
                        If InStr(TotDed, ".") > 0 Then
                            If Val(Mid(TotDed, InStr(TotDed, ".") + 1)) > 0 Then
                                TotDed = Val(Mid(TotDed, 1, InStr(TotDed, ".") - 1)) + 1
                            End If
                        End If

                        If Val(.Item(.Row, 44) & "") = 0 Then
                            ' With column 44 at 0, PBamt is column 26 less the advance, and the
                            ' net and gross amounts stay 0. Otherwise, NetAmt is PBamt less
                            ' deductions and advance. For example, TSal 10000 gives PBamt 10000,
                            ' TTotDed 783, NetAmt 9217 and GrossAmt 10000 + 802 + 325 = 11127.
                            PBamt = Val(HSAL) + Val(HCOL) + Val(CurJewel) - Val(TAdvance)
                        Else
                            PBamt = Val(TVal) + Val(HCOL) + Val(CurJewel) + Val(TAdvance)
                            TTotDed = Val(CAmt) + Val(TotDed)
                            NetAmt = Val(PBamt) - Val(Val(TTotDed) + Val(TAdvance))
                            GrossAmt = Val(TVal) + Val(HCOL) + Val(CurJewel) + Val(TAdvance) + Val(AdjAmt) + Val(TAdjt)
                        End If
                        .Item(.Row, 27) = TVal
                        .Item(.Row, 28) = HCOL
                        .Item(.Row, 29) = CurJewel
                        .Item(.Row, 31) = AdjAmt
                        .Item(.Row, 32) = TAdjt
                        .Item(.Row, 33) = CAmt
                        .Item(.Row, 34) = TotDed
                        .Item(.Row, 35) = PBamt
                        .Item(.Row, 36) = TTotDed
                        .Item(.Row, 37) = NetAmt
                        .Item(.Row, 38) = GrossAmt
                        ' Unless column 42 is "Y", the net amount less column 39 goes to column
                        ' 40. Otherwise it goes to column 41. The column not chosen keeps its old
                        ' value.
                        If UCase(Trim(.Item(.Row, 42) & "")) <> "Y" Then
                            .Item(.Row, 40) = NetAmt - Val(.Item(.Row, 39) & "")
                        Else
                            .Item(.Row, 41) = NetAmt - Val(.Item(.Row, 39) & "")
                        End If
                        ' When column 44 is 0, column 41 is overwritten with PBamt. Both payout
                        ' columns are then rounded with SKRoundoff.
                        If Val(.Item(.Row, 44) & "") = 0 Then
                            .Item(.Row, 41) = PBamt
                        End If
                        .Item(.Row, 41) = conset.SKRoundoff(Val(.Item(.Row, 41) & ""), 10)
                        .Item(.Row, 40) = conset.SKRoundoff(Val(.Item(.Row, 40) & ""), 10)
                    End If
                    TSal = 0
                    HSAL = 0
                    TVal = 0
                    HCOL = 0
                    CurJewel = 0
                    AdjAmt = 0
                    TAdjt = 0
                    CAmt = 0
                    TotDed = 0
                    TAdvance = 0
                    PBamt = 0
                    TTotDed = 0
                    TBalance = 0
                    NetAmt = 0
                    TRecovery = 0
                    TOther = 0
                    GrossAmt = 0
                    'Case II
                    .Item(.Row, 56) = .Item(.Row, 18)
                    .Item(.Row, 52) = .Item(.Row, 17)
                    Dim iNet As Double
                    Dim iWORK As Double
                    iNet = 0
                    iWORK = 0
                    iNet = Val(.Item(.Row, 40) & "")
                    iWORK = Val(.Item(.Row, 41) & "")
                    ' Column 53 always ends as column 52 + iNet + iWORK + column 56. Only in the
                    ' negative-leave case does column 51 include column 56 itself.
                    If Val(.Item(.Row, 14) & "") > Val(.Item(.Row, 16) & "") Or Val(.Item(.Row, 14) & "") > 0 Then

                        .Item(.Row, 51) = Val(iNet) + Val(iWORK)
                        .Item(.Row, 53) = Val(.Item(.Row, 52) & "") + Val(.Item(.Row, 51) & "") + Val(.Item(.Row, 56) & "")
                    Else
                        If Val(.Item(.Row, 14) & "") < 0 Then
                            .Item(.Row, 51) = Val(iNet) + Val(iWORK) + Val(.Item(.Row, 56) & "")
                            .Item(.Row, 53) = Val(.Item(.Row, 52) & "") + Val(.Item(.Row, 51) & "")
                        Else
                            .Item(.Row, 51) = Val(iNet) + Val(iWORK)
                            .Item(.Row, 53) = Val(.Item(.Row, 52) & "") + Val(.Item(.Row, 51) & "") + Val(.Item(.Row, 56) & "")
                        End If
                    End If
                    TAdvance = Val(.Item(.Row, 56) & "")
                    HSAL = Val(.Item(.Row, 50) & "")
                    ' Column 57 is filled only when column 50 is below 5900 and column 44 is
                    ' positive. For example, 5400 gives 500. Otherwise it keeps its previous
                    ' value.
                    If HSAL < 5900 And Val(.Item(.Row, 44) & "") > 0 Then
                        .Item(.Row, 57) = 5900 - HSAL
                    End If
                    'Case III

                    Dim AdvFound As Boolean
                    Dim BankAdjt As Double
                    Dim CashAdjt As Double
                    AdvFound = False
                    BankAdjt = 0
                    CashAdjt = 0
                    Dim AdvSel As String
                    ' This query totals this month's 'SALARY ADJT' receipts for the row's Cuscode,
                    ' using the month and year of the To date. BREC/BPAY types count as bank (BankAdjt)
                    ' and all others as cash (CashAdjt). Flag PB goes to column 54 and other flags to
                    ' column 55. Both columns are cleared first and then added to in this method.
                    .Item(.Row, 54) = ""
                    .Item(.Row, 55) = ""
                    ' The month and year in the WHERE clause come from DtpToDate, and the query
                    ' filters on the row's Cuscode from column 4.
                    AdvSel = "Select sum(case when RecIss='R' then Amount else 0 end) BalAmount,isnull(Flag,'') Flag,isnull(BType,'') Btype from outstanding where isnull(de,'')<>'Y' and  month(RDate)= " & Month(Format(DtpToDate.Value, "dd/MMM/yyyy")) & " and year(RDate)=" & Year(Format(DtpToDate.Value, "dd/MMM/yyyy")) & "  and Remarks='SALARY ADJT' and Cuscode=" & Val(.Item(.Row, 4) & "") & " group by isnull(Flag,''),isnull(BType,'') "
                    dtN = conset.SKDATA(AdvSel, conset.TranCon)
                    While dtN.Read
                        If UCase(Trim(dtN("Btype") & "")) = "BREC" Or UCase(Trim(dtN("Btype") & "")) = "BPAY" Then

                            BankAdjt = BankAdjt + Val(dtN("BalAmount") & "")
                        Else
                            CashAdjt = CashAdjt + Val(dtN("BalAmount") & "")
                        End If
                        If UCase(Trim(dtN("Flag") & "")) = "PB" Then
                            .Item(.Row, 54) = Val(.Item(.Row, 54) & "") + Val(dtN("BalAmount") & "")
                        Else
                            .Item(.Row, 55) = Val(.Item(.Row, 55) & "") + Val(dtN("BalAmount") & "")
                        End If
                    End While

                    ' Column 22 was blanked earlier in this branch and adds 0 here, so iNet
                    ' becomes column 40 less BankAdjt. Column 58 sums columns 54 to 57, and column
                    ' 60 is column 53 less column 58 and iNet.
                    iNet = iNet + Val(.Item(.Row, 22) & "") - Val(BankAdjt)
                    .Item(.Row, 58) = Val(.Item(.Row, 54) & "") + Val(.Item(.Row, 55) & "") + Val(.Item(.Row, 56) & "") + Val(.Item(.Row, 57) & "")
                    .Item(.Row, 59) = iNet
                    .Item(.Row, 60) = Val(.Item(.Row, 53) & "") - Val(Val(.Item(.Row, 58) & "") + Val(iNet))
                    .Item(.Row, 40) = iNet
                    ' CashAdjt is taken off column 41 only when that column is positive. Column 45
                    ' records the total adjustment, and the four columns are then rounded with
                    ' SKRoundoff.
                    If Val(.Item(.Row, 41) & "") > 0 Then
                        .Item(.Row, 41) = Val(.Item(.Row, 41) & "") - CashAdjt
                    End If
                    .Item(.Row, 45) = BankAdjt + CashAdjt
                    .Item(.Row, 41) = conset.SKRoundoff(Val(.Item(.Row, 41) & ""), 10)
                    .Item(.Row, 60) = conset.SKRoundoff(Val(.Item(.Row, 60) & ""), 10)
                    .Item(.Row, 58) = conset.SKRoundoff(Val(.Item(.Row, 58) & ""), 10)
                    .Item(.Row, 45) = conset.SKRoundoff(Val(.Item(.Row, 45) & ""), 10)

                    Dim sPB As Double
                    Dim sBP As Double
                    Dim sBPM1 As Double
                    Dim sBPM As Double
                    Dim siPB As Double
                    Dim siBP As Double
                    Dim siBPM1 As Double
                    Dim siBPM As Double
                    sPB = 0
                    sBP = 0
                    siPB = 0
                    siBP = 0
                    sBPM1 = 0
                    sBPM = 0
                    siBPM1 = 0
                    siBPM = 0
                    ' The picker is set to the first day of the To date's month by building a
                    ' string from "01", the month abbreviation and the year, which is converted
                    ' when assigned to Value.
                    DtpTmpDate.Value = "01" & Format(DtpToDate.Value, "MMM") & Format(DtpToDate.Value, "yyyy")

                    ' The opening balance before that first day counts issues as plus and receipts
                    ' as minus. PB-flagged rows go to sPB and all others to sBP.
                    AdvSel = "Select sum(case when RecIss='I' then Amount else -Amount end) BalAmount,isnull(Flag,'') Flag from outstanding where isnull(de,'')<>'Y' and RDate<'" & Format(DtpTmpDate.Value, "dd/MMM/yyyy") & "'  and Cuscode=" & Val(.Item(.Row, 4) & "") & " group by isnull(Flag,'') "
                    dtN = conset.SKDATA(AdvSel, conset.TranCon)
                    While dtN.Read
                        If UCase(Trim(dtN("Flag") & "")) = "PB" Then
                            sPB = Val(sPB) + Val(dtN("BalAmount") & "")
                        Else
                            sBP = Val(sBP) + Val(dtN("BalAmount") & "")
                        End If
                    End While

                    ' This month's movements exclude SALARY ADJT rows and use the same
                    ' issue-minus-receipt sign.
                    AdvSel = "Select sum(case when RecIss='I' then Amount else -Amount end) BalAmount,isnull(Flag,'') Flag from outstanding where isnull(de,'')<>'Y' and month(RDate)= " & Month(Format(DtpToDate.Value, "dd/MMM/yyyy")) & " and year(RDate)=" & Year(Format(DtpToDate.Value, "dd/MMM/yyyy")) & " and isnull(Remarks,'')<>'SALARY ADJT' and Cuscode=" & Val(.Item(.Row, 4) & "") & " group by isnull(Flag,'') "
                    dtN = conset.SKDATA(AdvSel, conset.TranCon)
                    While dtN.Read
                        If UCase(Trim(dtN("Flag") & "")) = "PB" Then
                            siPB = Val(siPB) + Val(dtN("BalAmount") & "")
                        Else
                            siBP = Val(siBP) + Val(dtN("BalAmount") & "")
                        End If
                    End While


                    ' This month's SALARY ADJT rows use the reverse sign, receipts minus issues,
                    ' so adjustments paid in show as positive.
                    AdvSel = "Select sum(case when RecIss='R' then Amount else -Amount end) BalAmount,isnull(Flag,'') Flag from outstanding where isnull(de,'')<>'Y' and month(RDate)= " & Month(Format(DtpToDate.Value, "dd/MMM/yyyy")) & " and year(RDate)=" & Year(Format(DtpToDate.Value, "dd/MMM/yyyy")) & " and Remarks='SALARY ADJT' and Cuscode=" & Val(.Item(.Row, 4) & "") & " group by isnull(Flag,'') "
                    dtN = conset.SKDATA(AdvSel, conset.TranCon)
                    While dtN.Read
                        If UCase(Trim(dtN("Flag") & "")) = "PB" Then
                            sBPM1 = Val(sBPM1) + Val(dtN("BalAmount") & "")
                        Else
                            sBPM = Val(sBPM) + Val(dtN("BalAmount") & "")
                        End If
                    End While
                    DtpTmpDate.Value = "01" & Format(DtpToDate.Value, "MMM") & Format(DtpToDate.Value, "yyyy")
                    ' Moving to the first day of the next month makes the next query a closing
                    ' balance up to the end of the To month, including the adjustment rows.
                    DtpTmpDate.Value = DateAdd(DateInterval.Month, 1, DtpTmpDate.Value)
                    AdvSel = "Select sum(case when RecIss='I' then Amount else -Amount end) BalAmount,isnull(Flag,'') Flag from outstanding where isnull(de,'')<>'Y' and RDate<'" & Format(DtpTmpDate.Value, "dd/MMM/yyyy") & "'  and Cuscode=" & Val(.Item(.Row, 4) & "") & " group by isnull(Flag,'') "
                    dtN = conset.SKDATA(AdvSel, conset.TranCon)
                    While dtN.Read
                        If UCase(Trim(dtN("Flag") & "")) = "PB" Then
                            siBPM1 = Val(siBPM1) + Val(dtN("BalAmount") & "")
                        Else
                            siBPM = Val(siBPM) + Val(dtN("BalAmount") & "")
                        End If
                    End While
                    ' Columns 63 to 66 hold the PB-flag opening balance, movement, adjustment and
                    ' closing balance. Columns 67 to 70 hold the same four figures for all other
                    ' flags.
                    .Item(.Row, 63) = sPB
                    .Item(.Row, 64) = siPB
                    .Item(.Row, 65) = sBPM1
                    .Item(.Row, 66) = siBPM1
                    .Item(.Row, 67) = sBP
                    .Item(.Row, 68) = siBP
                    .Item(.Row, 69) = sBPM
                    .Item(.Row, 70) = siBPM
                End With
            End If
        ElseIf e.KeyCode = Keys.A And StrType = "FINAL" Then
            With Msf
                Dim BS, BE As Integer
                Dim OBJ_new As C1.Win.C1FlexGrid.CellStyle = Nothing
                OBJ_new = Msf.Styles.Add("Yellow")
                OBJ_new.BackColor = Color.Yellow
                Dim OBJ_OLD As C1.Win.C1FlexGrid.CellStyle = Nothing
                OBJ_OLD = Msf.Styles.Add("White")
                OBJ_OLD.BackColor = Color.White
                ' The loop stops one row short of the end, so the last grid row is never marked.
                ' Only rows with a nonzero column 15 are set to "Y" and painted yellow across
                ' every column.
                For i = 1 To Msf.Rows.Count - 2
                    If Val(Msf(i, 15) & "") <> 0 Then
                        Msf.Item(i, 20) = "Y"
                        For ii = 0 To Msf.Cols.Count - 1
                            Msf.SetCellStyle(i, ii, OBJ_new)
                        Next
                    End If
                Next
            End With
        ElseIf e.KeyCode = Keys.R And StrType = "FINAL" Then
            With Msf
                Dim BS, BE As Integer
                Dim OBJ_new As C1.Win.C1FlexGrid.CellStyle = Nothing
                OBJ_new = Msf.Styles.Add("Yellow")
                OBJ_new.BackColor = Color.Yellow
                Dim OBJ_OLD As C1.Win.C1FlexGrid.CellStyle = Nothing
                OBJ_OLD = Msf.Styles.Add("White")
                OBJ_OLD.BackColor = Color.White
                ' This reverses A over the same rows, setting column 20 to "N" and painting the
                ' cells white.
                For i = 1 To Msf.Rows.Count - 2
                    If Val(Msf(i, 15) & "") <> 0 Then
                        Msf.Item(i, 20) = "N"
                        For ii = 0 To Msf.Cols.Count - 1
                            Msf.SetCellStyle(i, ii, OBJ_OLD)
                        Next
                    End If
                Next
            End With
        ElseIf e.KeyCode = Keys.Space And StrType = "FINAL" Then
            With Msf
                Dim BS, BE As Integer
                Dim OBJ_new As C1.Win.C1FlexGrid.CellStyle = Nothing
                OBJ_new = Msf.Styles.Add("Yellow")
                OBJ_new.BackColor = Color.Yellow
                Dim OBJ_OLD As C1.Win.C1FlexGrid.CellStyle = Nothing
                OBJ_OLD = Msf.Styles.Add("White")
                OBJ_OLD.BackColor = Color.White
                BS = .Row
                If Val(Msf.Item(.Row, 15) & "") <> 0 Then
                    ' The test is exact, so any value other than "Y", including a lowercase "y",
                    ' flips the row to "Y" and yellow. Rows with column 15 at 0 are never toggled.
                    If Msf.Item(.Row, 20) = "Y" Then
                        Msf.Item(.Row, 20) = "N"
                        For ii = 0 To Msf.Cols.Count - 1
                            Msf.SetCellStyle(BS, ii, OBJ_OLD)
                        Next
                    Else
                        Msf.Item(.Row, 20) = "Y"
                        For ii = 0 To Msf.Cols.Count - 1
                            Msf.SetCellStyle(BS, ii, OBJ_new)
                        Next
                    End If
                End If
            End With

        ElseIf e.KeyCode = Keys.F1 Then
            With Msf

                Dim BankAdjt As Double
                Dim CashAdjt As Double
                Dim dtN As SqlDataReader

                Dim AdvSel As String

                BankAdjt = 0
                CashAdjt = 0
                ' This is the same query as the L branch's first lookup for the current row's
                ' Cuscode and To month. The result is only shown in a message and not written to
                ' the grid.
                AdvSel = "Select sum(case when RecIss='R' then Amount else 0 end) BalAmount,isnull(Flag,'') Flag,isnull(BType,'') Btype from outstanding where isnull(de,'')<>'Y' and month(RDate)= " & Month(Format(DtpToDate.Value, "dd/MMM/yyyy")) & " and year(RDate)=" & Year(Format(DtpToDate.Value, "dd/MMM/yyyy")) & " and Remarks='SALARY ADJT' and Cuscode=" & Val(.Item(.Row, 4) & "") & " group by isnull(Flag,''),isnull(BType,'') "
                dtN = conset.SKDATA(AdvSel, conset.TranCon)

                While dtN.Read
                    If UCase(Trim(dtN("Btype") & "")) = "BREC" Or UCase(Trim(dtN("Btype") & "")) = "BPAY" Then

                        BankAdjt = BankAdjt + Val(dtN("BalAmount") & "")
                    Else
                        CashAdjt = CashAdjt + Val(dtN("BalAmount") & "")
                    End If
                End While
                ' The reader is closed once its rows are summed, before the totals are shown.
                dtN.Close()


                MsgBox("Cash Adjt : " & CashAdjt & vbCrLf & " Bank Adjt : " & BankAdjt)
            End With
        End If
    End Sub
End Class
