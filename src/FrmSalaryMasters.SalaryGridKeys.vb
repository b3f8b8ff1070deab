' Handles key presses on the salary grid Msf. The keys export the grid to an Excel file, print it,
' mark rows, recompute one row's leave, salary split and advance balances, show a row's adjustment
' totals, or post every marked row to the database. The grid is the shared state. The L key writes
' computed figures into numbered columns of the current row. The A, R and Space keys set column 20
' to Y or N. The F3 key reads those same columns when it builds its statements, so a row posted
' without a fresh L carries whatever figures its cells already hold.
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid

Partial Public Class FrmSalaryMasters
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' One handler serves every key. Each branch tests e.KeyCode with no modifier check, so plain
    ''' P, B, L, A or R typed in the grid fires its action. A, R and Space act only while StrType is
    ''' FINAL, and L does nothing for other types. A key with no matching branch does nothing.
    ''' </summary>
    Private Sub Msf_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        ' Export writes the grid to the chosen file first, so the file stays on disk even when
        ' Excel cannot be started afterwards.
        If e.KeyCode = Keys.F4 Then
            Dim ObjExcel As Object, FleBro As SaveFileDialog = New SaveFileDialog, ExlFile As String = ""
            FleBro.Filter = "(*.xls)|*.xls"
            If FleBro.ShowDialog = DialogResult.OK Then
                ExlFile = FleBro.FileName
            End If
            FleBro.Dispose()
            ' Cancelling the dialog leaves ExlFile empty, which lands here, so a blank name is
            ' never passed to SaveExcel.
            If Trim(ExlFile) = "" Then MsgBox("InValid File") : Exit Sub
            ' The sheet is named from StrType plus REPORT, for example FINALREPORT when StrType is
            ' FINAL. IncludeFixedCells carries the header row and fixed columns into the file.
            Msf.SaveExcel(ExlFile, StrType & "REPORT", FileFlags.IncludeFixedCells)
            Try
                ' Excel is reached by late binding through its COM ProgID, so no Excel reference
                ' is needed at build time. If CreateObject throws, the Catch turns that into
                ' Nothing for the check below.
                ObjExcel = CreateObject("Excel.Application")
            Catch
                ObjExcel = Nothing
            End Try
            If ObjExcel Is Nothing Then MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.OkOnly Or MsgBoxStyle.Critical) : Exit Sub
            ' Opens the file just saved and shows the Excel window, leaving the workbook for the
            ' user to close.
            ObjExcel.Workbooks.Open(ExlFile)
            ObjExcel.Visible = True
            Exit Sub
        ElseIf e.KeyCode = Keys.P Then
            ' The print heading names the report type when StrType is set and always carries the
            ' branch and both period ends in dd/MMM/yyyy form, as in FINAL REPORT[branch] FROM
            ' <from> TO <to>. With no type it starts at REPORT[.
            Dim PrintHead As String
            If Trim(StrType) <> "" Then
                PrintHead = StrType & " REPORT[" & Trim(DefaultBranchName) & "] FROM " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " TO " & Format(DtpToDate.Value, "dd/MMM/yyyy")
            Else
                PrintHead = "REPORT[" & Trim(DefaultBranchName) & "] FROM " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " TO " & Format(DtpToDate.Value, "dd/MMM/yyyy")
            End If
            Dim pd As Printing.PrintDocument = Msf.PrintParameters.PrintDocument
            ' The document title gets a space between type and REPORT only when a type exists. The
            ' flags open page setup, print and preview dialogs and scale the grid to one page
            ' width. The footer tabs push the counter to the right-hand section, where {0} becomes
            ' the page number and {1} the page count.
            Msf.PrintGrid(Trim(StrType) & IIf(Trim(StrType) = "", "", " ") & "REPORT", PrintGridFlags.FitToPageWidth Or PrintGridFlags.ShowPreviewDialog Or PrintGridFlags.ShowPageSetupDialog Or PrintGridFlags.ShowPrintDialog, PrintHead, vbTab & vbTab & "Page {0} of {1}")
        ElseIf e.KeyCode = Keys.B Then
            ' B does nothing; it is caught here so none of the later branches run for it.
            Exit Sub
        ElseIf e.KeyCode = Keys.F3 Then
            Dim RecCount As Integer
            ' F3 posts the marked rows. The confirmation and then the password must both pass
            ' before anything is written. Answering No ends at the message at the bottom of this
            ' branch.
            If MsgBox("Do You Want UpDate", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "R.Kannan") = MsgBoxResult.Yes Then
                'Enter System Password
                MsgReturn = ""
                ' The password prompt goes through the FrmMsgBox form by way of the Msg globals.
                ' MsgReturn is cleared first so an answer left from an earlier prompt cannot pass.
                ' The text box is masked and emptied so no earlier input shows.
                MsgMessage = "Enter Password"
                MsgTitle = "R.Kannan"
                FrmMsgBox.TxtInput.PasswordChar = "*"
                FrmMsgBox.TxtInput.Text = ""
                MsgShow = "3"
                FrmMsgBox.ShowDialog()
                ' The mask is removed straight after the dialog closes, because later prompts
                ' through the same form would otherwise hide their input too.
                FrmMsgBox.TxtInput.PasswordChar = ""
                ' The reply is trimmed and upper-cased before the comparison, so case and
                ' surrounding spaces do not matter. A wrong reply exits before the connection is
                ' created.
                If UCase(Trim(MsgReturn)) <> "*1" Then MsgBox("Invalid  Password") : Exit Sub
                RecCount = 0
                ' Every statement of the posting runs in one transaction on a connection of its own,
                ' opened by the first statement. A statement that fails shows its error and returns
                ' False; the Exit Sub after its message leaves before the commit, and Finally rolls
                ' back everything this posting marked or wrote, earlier rows included.
                Dim TrnCon As New SqlConnection(MainStr), Trn As SqlTransaction = Nothing
                With Msf
                    Try
                    ' Row 0 is the grid's fixed header, so data rows start at 1.
                    For I As Integer = 1 To Msf.Rows.Count - 1
                        ' A row is posted only when its column 20 reads Y after trimming and
                        ' upper-casing. The A, R and Space keys set that column.
                        If UCase(Trim(.Item(I, 20) & "")) = "Y" Then
                            ' Before new figures go in, earlier StaffPerfomance rows for this
                            ' operator code (column 19) are flagged deleted, stamped with user,
                            ' date, time and reason. The first statement catches rows whose FrDate
                            ' lies in the period, the second those whose ToDate does. The
                            ' isnull(De,'')<>'Y' test stops already-flagged rows being restamped,
                            ' so rows caught by the first statement are skipped by the second. A
                            ' stored row whose period starts before and ends after the selected
                            ' one matches neither statement.
                            If SKCREATE("Update StaffPerfomance set De='Y',DeDated='" & Now.ToString("dd/MMM/yyyy") & "',DeStaff=" & Val(frmRENVARA.lblusercode.Text) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "', DelReason='Previous Data' where frdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(De,'')<>'Y' and Oper_Code=" & Val(.Item(I, 19) & ""), Trn, TrnCon) = True Then
                                If SKCREATE("Update StaffPerfomance set De='Y',DeDated='" & Now.ToString("dd/MMM/yyyy") & "',DeStaff=" & Val(frmRENVARA.lblusercode.Text) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',DelReason='Previous Data' where ToDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(De,'')<>'Y'  and Oper_Code=" & Val(.Item(I, 19) & ""), Trn, TrnCon) = False Then MsgBox("Create Error Kindly ReTry") : Exit Sub
                            Else
                                MsgBox("Create Error Kindly ReTry") : Exit Sub
                            End If
                            ' The same two-step flagging, first by FrDate and then by ToDate, runs
                            ' here on StaffESIPF and below on StaffSalary. All three tables
                            ' therefore lose their overlapping rows for this operator before any
                            ' insert for it.
                            If SKCREATE("Update StaffESIPF set De='Y',DeDated='" & Now.ToString("dd/MMM/yyyy") & "',DeStaff=" & Val(frmRENVARA.lblusercode.Text) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "', DelReason='Previous Data' where frdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(De,'')<>'Y' and Oper_Code=" & Val(.Item(I, 19) & ""), Trn, TrnCon) = True Then
                                If SKCREATE("Update StaffESIPF set De='Y',DeDated='" & Now.ToString("dd/MMM/yyyy") & "',DeStaff=" & Val(frmRENVARA.lblusercode.Text) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',DelReason='Previous Data' where ToDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(De,'')<>'Y'  and Oper_Code=" & Val(.Item(I, 19) & ""), Trn, TrnCon) = False Then MsgBox("Create Error Kindly ReTry") : Exit Sub
                            Else
                                MsgBox("Create Error Kindly ReTry") : Exit Sub
                            End If
                            If SKCREATE("Update StaffSalary set De='Y',DeDated='" & Now.ToString("dd/MMM/yyyy") & "',DeStaff=" & Val(frmRENVARA.lblusercode.Text) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "', DelReason='Previous Data' where frdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(De,'')<>'Y' and Oper_Code=" & Val(.Item(I, 19) & ""), Trn, TrnCon) = True Then
                                If SKCREATE("Update StaffSalary set De='Y',DeDated='" & Now.ToString("dd/MMM/yyyy") & "',DeStaff=" & Val(frmRENVARA.lblusercode.Text) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',DelReason='Previous Data' where ToDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(De,'')<>'Y'  and Oper_Code=" & Val(.Item(I, 19) & ""), Trn, TrnCon) = False Then MsgBox("Create Error Kindly ReTry") : Exit Sub
                            Else
                                MsgBox("Create Error Kindly ReTry") : Exit Sub
                            End If
                            ' Counts every marked row that reaches the insert stage.
                            RecCount = RecCount + 1
                            ' StrColumn and StrInsert are built in parallel, one column name and
                            ' one value per pair of lines, so their order must match. Adding a
                            ' field means adding to both lists at the same position. Each section
                            ' restarts them with plain assignment, so nothing from the previous
                            ' statement carries over. Numbers go through Val, so blank or
                            ' non-numeric cells become 0.
                            StrColumn = "Oper_Code" & ","
                            StrInsert = "" & Val(.Item(I, 19) & "") & ","
                            StrColumn = StrColumn & "FrDate" & ","
                            StrInsert = StrInsert & "'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "',"
                            StrColumn = StrColumn & "ToDate" & ","
                            StrInsert = StrInsert & "'" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "',"
                            StrColumn = StrColumn & "Branch" & ","
                            StrInsert = StrInsert & "" & Val(.Item(I, 1) & "") & ","
                            StrColumn = StrColumn & "Designation" & ","
                            ' Designation is the only text value in this insert. It is trimmed and
                            ' every single quote is doubled so the SQL literal stays closed, e.g.
                            ' Clerk's becomes Clerk''s.
                            StrInsert = StrInsert & "'" & Replace(Trim(.Item(I, 5) & ""), "'", "''") & "',"
                            StrColumn = StrColumn & "BasicAmt" & ","
                            StrInsert = StrInsert & "" & Val(.Item(I, 6) & "") & ","
                            StrColumn = StrColumn & "Cuscode" & ","
                            StrInsert = StrInsert & "" & Val(.Item(I, 4) & "") & ","
                            StrColumn = StrColumn & "OpeLeave" & ","
                            StrInsert = StrInsert & "" & Val(.Item(I, 7) & "") & ","
                            StrColumn = StrColumn & "CurLeave" & ","
                            StrInsert = StrInsert & "" & Val(.Item(I, 8) & "") & ","
                            StrColumn = StrColumn & "TotLeave" & ","
                            StrInsert = StrInsert & "" & Val(.Item(I, 9) & "") & ","
                            StrColumn = StrColumn & "BalLeave" & ","
                            ' Grid columns are not read in order. BalLeave comes from column 12,
                            ' and AdjtP and AdjtM come next from 10 and 11. These are the cells
                            ' where the L key puts the leave balance and the positive and negative
                            ' adjustments.
                            StrInsert = StrInsert & "" & Val(.Item(I, 12) & "") & ","
                            StrColumn = StrColumn & "AdjtP" & ","
                            StrInsert = StrInsert & "" & Val(.Item(I, 10) & "") & ","
                            StrColumn = StrColumn & "AdjtM" & ","
                            StrInsert = StrInsert & "" & Val(.Item(I, 11) & "") & ","
                            StrColumn = StrColumn & "NightS" & ","
                            StrInsert = StrInsert & "" & Val(.Item(I, 15) & "") & ","
                            StrColumn = StrColumn & "BataAmt" & ","
                            StrInsert = StrInsert & "" & Val(.Item(I, 16) & "") & ","
                            StrColumn = StrColumn & "SalPerDay" & ","
                            StrInsert = StrInsert & "" & Val(.Item(I, 13) & "") & ","
                            StrColumn = StrColumn & "LeaveAmt" & ","
                            StrInsert = StrInsert & "" & Val(.Item(I, 14) & "") & ","
                            StrColumn = StrColumn & "TotalP" & ","
                            StrInsert = StrInsert & "" & Val(.Item(I, 17) & "") & ","
                            StrColumn = StrColumn & "TotalM" & ","
                            StrInsert = StrInsert & "" & Val(.Item(I, 18) & "") & ","
                            StrColumn = StrColumn & "Cash" & ","
                            StrInsert = StrInsert & "" & Val(.Item(I, 21) & "") & ","
                            StrColumn = StrColumn & "Bank" & ","
                            StrInsert = StrInsert & "" & Val(.Item(I, 22) & "") & ","
                            StrColumn = StrColumn & "UpStaff" & ","
                            ' UpStaff is the numeric value of frmRENVARA.lblusercode, the same
                            ' figure stamped as DeStaff on the flagged rows.
                            StrInsert = StrInsert & "" & Val(frmRENVARA.lblusercode.Text) & ","
                            StrColumn = StrColumn & "UpDated" & ","
                            StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                            StrColumn = StrColumn & "UpTime"
                            ' The last pair has no trailing comma, which closes both lists. The
                            ' time is joined from unpadded parts, so 9 hours 5 minutes 7 seconds
                            ' is stored as 9:5:7.
                            StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "'"
                            ' A failed insert leaves the whole loop at once and no count is shown.
                            ' The rows posted before it are rolled back with it.
                            If SKCREATE("Insert into StaffPerfomance (" & StrColumn & ") values (" & StrInsert & ") ", Trn, TrnCon) = False Then MsgBox("Insert Failed Kindly ReTry") : Exit Sub
                            '-------------ESI INSERT---------------
                            StrColumn = "Oper_Code" & ","
                            ' StaffESIPF takes the salary split that L leaves in columns 26 to 38
                            ' and the bank and cash figures in 40 and 41. It also takes the text
                            ' in 42 that L uses to choose between bank and cash, and the column 44
                            ' value. Column 39 is not stored.
                            StrInsert = "" & Val(.Item(I, 19) & "") & ","
                            StrColumn = StrColumn & "FrDate" & ","
                            StrInsert = StrInsert & "'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "',"
                            StrColumn = StrColumn & "ToDate" & ","
                            StrInsert = StrInsert & "'" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "',"
                            StrColumn = StrColumn & "Branch" & ","
                            StrInsert = StrInsert & "" & Val(.Item(I, 1) & "") & ","
                            StrColumn = StrColumn & "Designation" & ","
                            StrInsert = StrInsert & "'" & Replace(Trim(.Item(I, 5) & ""), "'", "''") & "',"
                            StrColumn = StrColumn & "Basic" & ","
                            StrInsert = StrInsert & "" & Val(.Item(I, 26) & "") & ","
                            StrColumn = StrColumn & "Cuscode" & ","
                            StrInsert = StrInsert & "" & Val(.Item(I, 4) & "") & ","
                            StrColumn = StrColumn & "BasicDA" & ","
                            StrInsert = StrInsert & "" & Val(.Item(I, 27) & "") & ","
                            StrColumn = StrColumn & "HRA" & ","
                            StrInsert = StrInsert & "" & Val(.Item(I, 28) & "") & ","
                            StrColumn = StrColumn & "Conveyance" & ","
                            StrInsert = StrInsert & "" & Val(.Item(I, 29) & "") & ","
                            StrColumn = StrColumn & "LeaveAmt" & ","
                            StrInsert = StrInsert & "" & Val(.Item(I, 30) & "") & ","
                            StrColumn = StrColumn & "EMPLOYER_PF" & ","
                            StrInsert = StrInsert & "" & Val(.Item(I, 31) & "") & ","
                            StrColumn = StrColumn & "EMPLOYER_ESI" & ","
                            StrInsert = StrInsert & "" & Val(.Item(I, 32) & "") & ","
                            StrColumn = StrColumn & "EMPLOYEE_PF" & ","
                            StrInsert = StrInsert & "" & Val(.Item(I, 33) & "") & ","
                            StrColumn = StrColumn & "EMPLOYERE_ESI" & ","
                            StrInsert = StrInsert & "" & Val(.Item(I, 34) & "") & ","
                            StrColumn = StrColumn & "Salary" & ","
                            StrInsert = StrInsert & "" & Val(.Item(I, 35) & "") & ","
                            StrColumn = StrColumn & "Deduct" & ","
                            StrInsert = StrInsert & "" & Val(.Item(I, 36) & "") & ","
                            StrColumn = StrColumn & "Payment" & ","
                            StrInsert = StrInsert & "" & Val(.Item(I, 37) & "") & ","
                            StrColumn = StrColumn & "Paid" & ","
                            StrInsert = StrInsert & "" & Val(.Item(I, 38) & "") & ","
                            StrColumn = StrColumn & "Bank" & ","
                            StrInsert = StrInsert & "" & Val(.Item(I, 40) & "") & ","
                            StrColumn = StrColumn & "Cash" & ","
                            StrInsert = StrInsert & "" & Val(.Item(I, 41) & "") & ","
                            StrColumn = StrColumn & "CashBank" & ","
                            ' CashBank is stored as quoted text with its quotes doubled, like
                            ' Designation, because L treats column 42 as text compared with Y.
                            StrInsert = StrInsert & "'" & Replace(Trim(.Item(I, 42) & ""), "'", "''") & "',"
                            StrColumn = StrColumn & "DA" & ","
                            StrInsert = StrInsert & "" & Val(.Item(I, 44) & "") & ","
                            StrColumn = StrColumn & "UpStaff" & ","
                            StrInsert = StrInsert & "" & Val(frmRENVARA.lblusercode.Text) & ","
                            StrColumn = StrColumn & "UpDated" & ","
                            StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                            StrColumn = StrColumn & "UpTime"
                            StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "'"
                            If SKCREATE("Insert into StaffESIPF (" & StrColumn & ") values (" & StrInsert & ") ", Trn, TrnCon) = False Then MsgBox("Insert Failed Kindly ReTry") : Exit Sub
                            '-------------End Of ESI INSERT--------
                            '-------------SalaryNew Insert--------
                            StrColumn = "Oper_Code" & ","
                            ' StaffSalary takes the payout block: columns 50 to 60 and 62 to 72.
                            ' Columns 63 to 66 hold the PB-flagged outstanding figures and 67 to
                            ' 70 the rest. Column 72 holds the FineTrans total, stored as
                            ' ExAddLess. Column 61 is not stored.
                            StrInsert = "" & Val(.Item(I, 19) & "") & ","
                            StrColumn = StrColumn & "FrDate" & ","
                            StrInsert = StrInsert & "'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "',"
                            StrColumn = StrColumn & "ToDate" & ","
                            StrInsert = StrInsert & "'" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "',"
                            StrColumn = StrColumn & "Branch" & ","
                            StrInsert = StrInsert & "" & Val(.Item(I, 1) & "") & ","
                            StrColumn = StrColumn & "Designation" & ","
                            StrInsert = StrInsert & "'" & Replace(Trim(.Item(I, 5) & ""), "'", "''") & "',"
                            StrColumn = StrColumn & "Basic" & ","
                            StrInsert = StrInsert & "" & Val(.Item(I, 50) & "") & ","
                            StrColumn = StrColumn & "Cuscode" & ","
                            StrInsert = StrInsert & "" & Val(.Item(I, 4) & "") & ","
                            StrColumn = StrColumn & "Salary" & ","
                            StrInsert = StrInsert & "" & Val(.Item(I, 51) & "") & ","
                            StrColumn = StrColumn & "BataAmt" & ","
                            StrInsert = StrInsert & "" & Val(.Item(I, 52) & "") & ","
                            StrColumn = StrColumn & "TotalSalary" & ","
                            StrInsert = StrInsert & "" & Val(.Item(I, 53) & "") & ","
                            StrColumn = StrColumn & "Advance" & ","
                            StrInsert = StrInsert & "" & Val(.Item(I, 54) & "") & ","
                            StrColumn = StrColumn & "Jewels" & ","
                            StrInsert = StrInsert & "" & Val(.Item(I, 55) & "") & ","
                            StrColumn = StrColumn & "LeaveAmt" & ","
                            StrInsert = StrInsert & "" & Val(.Item(I, 56) & "") & ","
                            StrColumn = StrColumn & "Sal_Diff" & ","
                            StrInsert = StrInsert & "" & Val(.Item(I, 57) & "") & ","
                            StrColumn = StrColumn & "TotalDeduct" & ","
                            StrInsert = StrInsert & "" & Val(.Item(I, 58) & "") & ","
                            StrColumn = StrColumn & "AdjtBank" & ","
                            StrInsert = StrInsert & "" & Val(.Item(I, 59) & "") & ","
                            StrColumn = StrColumn & "Balance" & ","
                            StrInsert = StrInsert & "" & Val(.Item(I, 60) & "") & ","
                            StrColumn = StrColumn & "DA" & ","
                            StrInsert = StrInsert & "" & Val(.Item(I, 62) & "") & ","
                            StrColumn = StrColumn & "OpeAdvance" & ","
                            StrInsert = StrInsert & "" & Val(.Item(I, 63) & "") & ","
                            StrColumn = StrColumn & "CurAdvance" & ","
                            StrInsert = StrInsert & "" & Val(.Item(I, 64) & "") & ","
                            StrColumn = StrColumn & "AdjAdvance" & ","
                            StrInsert = StrInsert & "" & Val(.Item(I, 65) & "") & ","
                            StrColumn = StrColumn & "BalAdvance" & ","
                            StrInsert = StrInsert & "" & Val(.Item(I, 66) & "") & ","
                            StrColumn = StrColumn & "OpeJewel" & ","
                            StrInsert = StrInsert & "" & Val(.Item(I, 67) & "") & ","
                            StrColumn = StrColumn & "CurJewel" & ","
                            StrInsert = StrInsert & "" & Val(.Item(I, 68) & "") & ","
                            StrColumn = StrColumn & "AdjJewel" & ","
                            StrInsert = StrInsert & "" & Val(.Item(I, 69) & "") & ","
                            StrColumn = StrColumn & "BalJewel" & ","
                            StrInsert = StrInsert & "" & Val(.Item(I, 70) & "") & ","
                            StrColumn = StrColumn & "DepartmentCode" & ","
                            StrInsert = StrInsert & "" & Val(.Item(I, 71) & "") & ","
                            StrColumn = StrColumn & "ExAddLess" & ","
                            StrInsert = StrInsert & "" & Val(.Item(I, 72) & "") & ","
                            StrColumn = StrColumn & "UpStaff" & ","
                            StrInsert = StrInsert & "" & Val(frmRENVARA.lblusercode.Text) & ","
                            StrColumn = StrColumn & "UpDated" & ","
                            StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                            StrColumn = StrColumn & "UpTime"
                            StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "'"
                            ' This is the row's last statement. The loop moves to the next row
                            ' only after all nine statements for this row succeed: six flagging
                            ' updates and three inserts.
                            If SKCREATE("Insert into StaffSalary (" & StrColumn & ") values (" & StrInsert & ") ", Trn, TrnCon) = False Then MsgBox("Insert Failed Kindly ReTry") : Exit Sub
                        End If
                    Next I
                    ' Commits once, after every marked row. Trn is still Nothing when no row was
                    ' marked, because no statement ran. Setting it to Nothing after the commit
                    ' keeps the Finally from rolling back committed work.
                    If Trn IsNot Nothing Then Trn.Commit() : Trn = Nothing
                    Finally
                    ' Reached on every exit from the Try, including the Exit Sub after a failure
                    ' message. The connection is closed either way.
                    If Trn IsNot Nothing Then Trn.Rollback()
                    TrnCon.Close()
                    End Try
                    ' The count is shown only when the commit path was reached, because each
                    ' failure exits before this point.
                    If RecCount > 0 Then
                        MsgBox("UpDate Records Count =" & RecCount)
                    Else
                        MsgBox("No Record UpDate Kindly Select the Record")
                    End If
                End With
            Else
                ' Answering No to the confirmation ends here without touching the database.
                MsgBox("No Record UpDate")
            End If
        ElseIf e.KeyCode = Keys.L Then
            ' L recalculates only the grid's current row. Its queries through SKDATA on TranCon
            ' are all Select statements, so the results stay in the grid until F3 posts them.
            If StrType = "FINAL" Then
                With Msf
                    Dim BasicAmt As Double, LeaveAmt As Double, BaseBasic As Double
                    Dim Rs_Sum As SqlDataReader
                    Dim BaseBasicDA As Double, HRA As Double, Conveyance As Double, TotalBasic As Double, TotalEarn As Double
                    Dim TotalDeduct As Double, Employer_PF As Double, BasicDiff As Double, MonBasic As Double, DABasic As Double
                    Dim BasicDiffDA As Double, uniform As Double, Pf As Double, esi As Double
                    Dim Deduction As Double, Payment As Double, Salary As Double, TotalEDiff As Double
                    MonBasic = 0 : DABasic = 0 : TotalEarn = 0 : MonBasic = 0
                    DABasic = 0 : TotalEarn = 0
                    TotalBasic = 0 : BasicAmt = 0 : BaseBasic = 0 : BaseBasicDA = 0 : HRA = 0 : Conveyance = 0 : Employer_PF = 0 : esi = 0
                    Pf = 0 : LeaveAmt = 0 : Salary = 0 : Deduction = 0 : BasicDiff = 0 : TotalDeduct = 0 : BasicDiffDA = 0 : uniform = 0 : Payment = 0
                    ' Per-day rates are column 6 divided by 30 and rounded to a whole number. For
                    ' the listed company codes both rates are the plain day rate. Otherwise
                    ' MonBasic adds 50% below 5000 and 30% from 5000 up, while DABasic stays
                    ' plain. So 4500 gives 150 and 225, and 6000 gives 200 and 260. A zero or
                    ' negative column 6 leaves both at 0.
                    If UCase(Trim(compcode)) = "SRR74" Or UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR99" Or UCase(Trim(compcode)) = "SRR13" Or UCase(Trim(compcode)) = "SRR14" Or UCase(Trim(compcode)) = "SRR18" Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR16" Or UCase(Trim(compcode)) = "SRR17" Or UCase(Trim(compcode)) = "SRR19" Or UCase(Trim(compcode)) = "SRR20" Then
                        MonBasic = Format(Val(.Item(.Row, 6) & "") / 30, "0")
                        DABasic = Format(Val(.Item(.Row, 6) & "") / 30, "0")
                    Else
                        If Val(.Item(.Row, 6) & "") > 0 And Val(.Item(.Row, 6) & "") < 5000 Then
                            MonBasic = Format(Val(Val(.Item(.Row, 6) & "") / 30) + (Val(Val(.Item(.Row, 6) & "") / 30) * 0.5), "0")
                            DABasic = Format(Val(.Item(.Row, 6) & "") / 30, "0")
                        ElseIf Val(.Item(.Row, 6) & "") > 0 And Val(.Item(.Row, 6) & "") >= 5000 Then
                            MonBasic = Format(Val(Val(.Item(.Row, 6) & "") / 30) + (Val(Val(.Item(.Row, 6) & "") / 30) * 0.3), "0")
                            DABasic = Format(Val(.Item(.Row, 6) & "") / 30, "0")
                        End If
                    End If
                    TotalEDiff = 0
                    ' Column 9 is the leave total: opening (column 7) plus current (column 8).
                    .Item(.Row, 9) = Val(.Item(.Row, 7) & "") + Val(.Item(.Row, 8) & "")
                    ' The reply goes through Val, so +3 gives 3, -2 gives -2, and a blank reply or
                    ' Cancel gives 0. Text after the number is ignored, so 2 days gives 2.
                    TotalEDiff = Val(InputBox("Enter Your Adjt Leave With + - Simple"))
                    .Item(.Row, 10) = 0
                    .Item(.Row, 11) = 0
                    ' A positive adjustment lands in column 10 and a negative one in 11, with the
                    ' other column cleared. Zero leaves both at 0.
                    If Val(TotalEDiff) > 0 Then
                        .Item(.Row, 10) = Val(TotalEDiff)
                    Else
                        .Item(.Row, 11) = Val(TotalEDiff)
                    End If
                    ' Column 14 is days times rate. A positive or zero adjustment uses the
                    ' MonBasic rate and a negative one the DABasic rate, so 3 days at 225 gives
                    ' 675 and -2 days at 150 gives -300. Column 13 records which rate was used.
                    If Val(TotalEDiff) >= 0 Then
                        .Item(.Row, 10) = Val(TotalEDiff)
                        .Item(.Row, 13) = Val(MonBasic)
                        .Item(.Row, 14) = Val(MonBasic) * Val(TotalEDiff)
                    Else
                        .Item(.Row, 11) = Val(TotalEDiff)
                        .Item(.Row, 13) = Val(DABasic)
                        .Item(.Row, 14) = Val(DABasic) * Val(TotalEDiff)
                    End If

                    ' Column 72 is cleared before summing so pressing L again does not stack the
                    ' FineTrans total. The sum covers the month and year of DtpToDate for the
                    ' row's Cuscode (column 4). Receipts count positive, every other entry
                    ' negative, and entries flagged De='Y' are left out. All Flag/BType groups are
                    ' added together.
                    .Item(.Row, 72) = 0
                    Rs_Sum = SKDATA("Select sum(case when RecIss='R' then Amount else -Amount end) BalAmount,isnull(Flag,'') Flag,isnull(BType,'') Btype from FineTrans where isnull(de,'')<>'Y' and month(RDate)= " & Month(CDate(Format(DtpToDate.Value, "dd/MMM/yyyy"))) & " and year(RDate)=" & Year(CDate(Format(DtpToDate.Value, "dd/MMM/yyyy"))) & " and Cuscode=" & Val(.Item(.Row, 4) & "") & " group by isnull(Flag,''),isnull(BType,'') ", TranCon)
                    While Rs_Sum.Read
                        .Item(.Row, 72) = Val(.Item(.Row, 72) & "") + Val(Rs_Sum("BalAmount") & "")
                    End While
                    ' Balance leave is (opening + current) minus (column 10 + column 11). A
                    ' negative adjustment sits in column 11, so it raises the balance: opening 4,
                    ' current 2 and an adjustment of -2 give 6 - (-2) = 8.
                    .Item(.Row, 12) = Val(Val(.Item(.Row, 7) & "") + Val(.Item(.Row, 8) & "")) - Val(Val(.Item(.Row, 10) & "") + Val(.Item(.Row, 11) & ""))
                    ' Column 16 becomes column 15 times 50 for the four listed codes and times 5
                    ' for the others. For SRR74 the cell keeps its current value, and the next
                    ' line adds the FineTrans total onto whatever it holds.
                    If UCase(Trim(compcode)) = "ANNAI" Or UCase(Trim(compcode)) = "ANNA0" Or UCase(Trim(compcode)) = "KOVIL" Or UCase(Trim(compcode)) = "HOANN" Then
                        .Item(.Row, 16) = 50 * Val(.Item(.Row, 15) & "")
                    ElseIf UCase(Trim(compcode)) = "SRR74" Then
                    Else
                        .Item(.Row, 16) = 5 * Val(.Item(.Row, 15) & "")
                    End If
                    .Item(.Row, 16) = Val(.Item(.Row, 72) & "") + Val(.Item(.Row, 16) & "")
                    ' The condition is true whenever column 14 is positive. It is also true when
                    ' column 14 is zero or negative but still above column 16. In those cases the
                    ' leave amount and column 16 are summed; otherwise only column 16 counts.
                    If Val(.Item(.Row, 14) & "") > Val(.Item(.Row, 16) & "") Or Val(.Item(.Row, 14) & "") > 0 Then
                        TotalEarn = Val(.Item(.Row, 14) & "") + Val(.Item(.Row, 16) & "")
                    Else
                        TotalEarn = Val(.Item(.Row, 16) & "")
                    End If
                    .Item(.Row, 17) = ""
                    .Item(.Row, 18) = ""
                    .Item(.Row, 21) = ""
                    ' The result is split into a plus side (17) or a minus side (18), and column
                    ' 21 holds its size. In the first branch a negative total goes to 18 as a
                    ' positive number. A negative leave amount not above column 16 puts its size
                    ' in 18 and column 16 alone in 17: -300 with 100 gives 300 in 18 and 21 and
                    ' 100 in 17. Otherwise the total goes to 17 and 21.
                    If Val(.Item(.Row, 14) & "") > Val(.Item(.Row, 16) & "") Or Val(.Item(.Row, 14) & "") > 0 Then
                        If Val(TotalEarn) > 0 Then
                            .Item(.Row, 17) = TotalEarn
                            .Item(.Row, 21) = TotalEarn
                        Else
                            .Item(.Row, 18) = Val(TotalEarn) * -1
                            .Item(.Row, 21) = Val(TotalEarn) * -1
                        End If
                    ElseIf Val(.Item(.Row, 14) & "") < 0 Then
                        .Item(.Row, 18) = Val(.Item(.Row, 14) & "") * -1
                        .Item(.Row, 21) = Val(.Item(.Row, 14) & "") * -1
                        .Item(.Row, 17) = TotalEarn
                    Else
                        .Item(.Row, 17) = TotalEarn
                        .Item(.Row, 21) = TotalEarn
                    End If
                    ' Column 22 is cleared here and not refilled in this branch, so it adds 0
                    ' where it is read further down.
                    .Item(.Row, 22) = ""
                    TotalBasic = 0 : BasicAmt = 0 : BaseBasic = 0 : BaseBasicDA = 0 : HRA = 0 : Conveyance = 0 : Employer_PF = 0 : esi = 0
                    Pf = 0 : LeaveAmt = 0 : Salary = 0 : Deduction = 0 : BasicDiff = 0 : TotalDeduct = 0 : BasicDiffDA = 0 : uniform = 0 : Payment = 0
                    ' The salary block starts from the leave deduction: column 30 copies the minus
                    ' side in column 18. BasicAmt and TotalBasic both take column 26.
                    .Item(.Row, 30) = Val(.Item(.Row, 18) & "")
                    LeaveAmt = Val(.Item(.Row, 30) & "")
                    BasicAmt = Val(.Item(.Row, 26) & "")
                    TotalBasic = Val(.Item(.Row, 26) & "")
                    TotalBasic = SKRoundoff(Val(TotalBasic), 10)
                    ' A zero basic skips the whole split. Columns 27 to 29 and 31 to 41 keep their
                    ' previous values; column 30 has already been updated.
                    If Val(TotalBasic) = 0 Then GoTo SKJUMP
                    ' A zero in column 44 means no split: basic, DA and HRA stay 0, and the salary
                    ' below becomes BasicAmt less leave.
                    If Val(.Item(.Row, 44) & "") = 0 Then
                        BaseBasic = 0
                        BaseBasicDA = 0
                        HRA = 0
                    Else
                        ' The split puts 60% of the total into basic, 60% of the remainder into DA
                        ' and the rest into HRA. Basic is raised to BasicSalDefault when 60% of
                        ' column 26 is below it, and BasicAmt follows. With a default of 15000, a
                        ' total of 20000 gives 15000, 3000 and 2000. HRA is worked out from the DA
                        ' before clamping, so a total of 12000 gives DA -1800 and HRA -1200, and
                        ' both are then cut to 0.
                        If Val(.Item(.Row, 26) & "") * 0.6 < Val(BasicSalDefault) Then
                            BaseBasic = Val(BasicSalDefault)
                            BasicAmt = Val(BasicSalDefault)
                            BaseBasicDA = Format(Val(Val(TotalBasic) - Val(BaseBasic)) * 0.6, "0")
                            HRA = Format(Val(TotalBasic) - Val(Val(BaseBasic) + Val(BaseBasicDA)), "0")
                            If BaseBasicDA < 0 Then BaseBasicDA = 0
                            If HRA < 0 Then HRA = 0
                        Else
                            ' Reached when 60% of column 26 meets the default but 60% of
                            ' TotalBasic does not. The two values differ only through the
                            ' SKRoundoff call, and the same default-based split applies.
                            If Val(.Item(.Row, 26) & "") >= Val(BasicSalDefault) And Val(Val(TotalBasic) * 0.6) < Val(BasicSalDefault) Then
                                BaseBasic = Val(BasicSalDefault)
                                BasicAmt = Val(BasicSalDefault)
                                BaseBasicDA = Format(Val(Val(TotalBasic) - Val(BaseBasic)) * 0.6, "0")
                                HRA = Format(Val(TotalBasic) - Val(Val(BaseBasic) + Val(BaseBasicDA)), "0")
                                If BaseBasicDA < 0 Then BaseBasicDA = 0
                                If HRA < 0 Then HRA = 0
                            Else
                                If Val(TotalBasic) * 0.6 < Val(BasicSalDefault) Then
                                    BaseBasic = Val(TotalBasic)
                                    BaseBasicDA = 0
                                    HRA = 0
                                Else
                                    ' The normal split: with a default of 15000, a total of 30000
                                    ' gives basic 18000, DA 7200 and HRA 4800.
                                    BaseBasic = Format(Val(TotalBasic) * 0.6, "0")
                                    BaseBasicDA = Format(Val(Val(TotalBasic) - Val(BaseBasic)) * 0.6, "0")
                                    HRA = Format(Val(TotalBasic) - Val(Val(BaseBasic) + Val(BaseBasicDA)), "0")
                                End If
                            End If
                        End If
                    End If
                    ' Conveyance is 13.6% of basic, rounded, so basic 15000 gives 2040.
                    ' Employer_PF is 3.25% of basic + DA + HRA, e.g. 20000 gives 650. Like Pf, it
                    ' is 0 when BasicAmt exceeds ESIAMTALLOWVALUE, and BasicAmt may already have
                    ' been raised to the default.
                    Conveyance = Format(Val(BaseBasic) * 0.136, "0")
                    If Val(BasicAmt) > Val(ESIAMTALLOWVALUE) Then
                        Employer_PF = 0
                    Else
                        Employer_PF = Format(Val(Val(BaseBasic) + Val(BaseBasicDA) + Val(HRA)) * 0.0325, "0")
                    End If
                    ' esi is 12% of BasicAmt for SRR74 and 12% of the split basic for the others.
                    ' The two differ when BasicAmt stayed at column 26 while basic was cut to 60%.
                    If UCase(Trim(compcode)) = "SRR74" Then
                        esi = Format(Val(BasicAmt) * 0.12, "0")
                        If Val(BasicAmt) > Val(ESIAMTALLOWVALUE) Then
                            Pf = 0
                        Else
                            Pf = Format(Val(Val(BaseBasic) + Val(BaseBasicDA) + Val(HRA)) * 0.0075, "0.00")
                        End If
                    Else
                        esi = Format(Val(BaseBasic) * 0.12, "0")
                        If Val(BasicAmt) > Val(ESIAMTALLOWVALUE) Then
                            Pf = 0
                        Else
                            Pf = Format(Val(Val(BaseBasic) + Val(BaseBasicDA) + Val(HRA)) * 0.0075, "0.00")
                        End If
                    End If
                    ' Pf is rounded up to a whole number through its text form. The two-decimal
                    ' value is turned back into a string, and any non-zero digits after the point
                    ' add 1 to the integer part. So 18500 × 0.0075 = 138.75 becomes 139, while 150
                    ' has no point and stays 150. The test looks for a period, so the result
                    ' depends on the running culture's decimal separator.
                    If InStr(Pf, ".") > 0 Then
                        If Val(Mid(Pf, InStr(Pf, ".") + 1)) > 0 Then
                            Pf = Val(Mid(Pf, 1, InStr(Pf, ".") - 1)) + 1
                        End If
                    End If
                    ' With no split, Salary is BasicAmt less leave and the other totals stay 0.
                    ' With a split, Salary is the gross basic + DA + HRA, and TotalDeduct holds
                    ' the net after esi, Pf and leave. Payment adds Conveyance and Employer_PF to
                    ' the gross less leave.
                    If Val(.Item(.Row, 44) & "") = 0 Then
                        Salary = Val(BasicAmt) + Val(BaseBasicDA) + Val(HRA) - Val(LeaveAmt)
                    Else
                        Salary = Val(BaseBasic) + Val(BaseBasicDA) + Val(HRA)
                        Deduction = Val(esi) + Val(Pf)
                        TotalDeduct = Val(Salary) - Val(Val(Deduction) + Val(LeaveAmt))
                        Payment = Val(BaseBasic) + Val(BaseBasicDA) + Val(HRA) - Val(LeaveAmt) + Val(Conveyance) + Val(Employer_PF)
                    End If
                    .Item(.Row, 27) = BaseBasic
                    .Item(.Row, 28) = BaseBasicDA
                    .Item(.Row, 29) = HRA
                    .Item(.Row, 31) = Conveyance
                    .Item(.Row, 32) = Employer_PF
                    .Item(.Row, 33) = esi
                    .Item(.Row, 34) = Pf
                    .Item(.Row, 35) = Salary
                    .Item(.Row, 36) = Deduction
                    .Item(.Row, 37) = TotalDeduct
                    .Item(.Row, 38) = Payment
                    ' The net less column 39 goes to bank (column 40) unless column 42 reads Y, in
                    ' which case it goes to cash (column 41). The other column keeps its old
                    ' value. Without a split, cash is then overwritten with Salary.
                    If UCase(Trim(.Item(.Row, 42) & "")) <> "Y" Then
                        .Item(.Row, 40) = TotalDeduct - Val(.Item(.Row, 39) & "")
                    Else
                        .Item(.Row, 41) = TotalDeduct - Val(.Item(.Row, 39) & "")
                    End If
                    If Val(.Item(.Row, 44) & "") = 0 Then .Item(.Row, 41) = Salary
                    .Item(.Row, 41) = SKRoundoff(Val(.Item(.Row, 41) & ""), 10)
                    .Item(.Row, 40) = SKRoundoff(Val(.Item(.Row, 40) & ""), 10)
' Both paths meet here. Clearing the locals makes LeaveAmt 0 from this point until it is read back
' from column 56.
SKJUMP:
                    TotalBasic = 0 : BasicAmt = 0 : BaseBasic = 0 : BaseBasicDA = 0 : HRA = 0 : Conveyance = 0 : Employer_PF = 0 : esi = 0
                    Pf = 0 : LeaveAmt = 0 : Salary = 0 : Deduction = 0 : BasicDiff = 0 : TotalDeduct = 0 : BasicDiffDA = 0 : uniform = 0 : Payment = 0
                    ' Columns 56 and 52 copy the minus and plus sides of the leave result into the
                    ' payout block.
                    .Item(.Row, 56) = .Item(.Row, 18)
                    .Item(.Row, 52) = .Item(.Row, 17)
                    Dim AdjBank As Double, AdjCash As Double
                    AdjBank = 0 : AdjCash = 0
                    ' AdjBank holds col 40 and AdjCash col 41. col 51 is their sum.
                    AdjBank = Val(.Item(.Row, 40) & "")
                    AdjCash = Val(.Item(.Row, 41) & "")
                    ' In the outer branches, column 53 is the plus side plus bank and cash plus
                    ' column 56. For a negative leave amount column 56 is left out, and LeaveAmt,
                    ' cleared at SKJUMP, adds 0 to column 51.
                    If Val(.Item(.Row, 14) & "") > Val(.Item(.Row, 16) & "") Or Val(.Item(.Row, 14) & "") > 0 Then
                        .Item(.Row, 51) = Val(AdjBank) + Val(AdjCash)
                        .Item(.Row, 53) = Val(.Item(.Row, 52) & "") + Val(.Item(.Row, 51) & "") + Val(.Item(.Row, 56) & "")
                    ElseIf Val(.Item(.Row, 14) & "") < 0 Then
                        .Item(.Row, 51) = Val(AdjBank) + Val(AdjCash) + LeaveAmt
                        .Item(.Row, 53) = Val(.Item(.Row, 52) & "") + Val(.Item(.Row, 51) & "")
                    Else
                        .Item(.Row, 51) = Val(AdjBank) + Val(AdjCash)
                        .Item(.Row, 53) = Val(.Item(.Row, 52) & "") + Val(.Item(.Row, 51) & "") + Val(.Item(.Row, 56) & "")
                    End If
                    ' BasicAmt now takes column 50. When it is below the default and column 44 is
                    ' non-zero, column 57 gets the gap; otherwise column 57 keeps what it had.
                    LeaveAmt = Val(.Item(.Row, 56) & "")
                    BasicAmt = Val(.Item(.Row, 50) & "")
                    If BasicAmt < Val(BasicSalDefault) And Val(.Item(.Row, 44) & "") > 0 Then
                        .Item(.Row, 57) = Val(BasicSalDefault) - BasicAmt
                    End If
                    Dim AdvanceFlag As Boolean
                    AdvanceFlag = False
                    Dim Advctotal As Double, Advdtotal As Double
                    Advctotal = 0 : Advdtotal = 0
                    ' SRR74 keeps its fixed OTHERDUDUCT from the generation in col 55.
                    .Item(.Row, 54) = 0
                    If UCase(Trim(compcode)) <> "SRR74" Then .Item(.Row, 55) = 0
                    ' Only this month's SALARY ADJT receipts are summed; other entry types give 0
                    ' within each Flag/BType group. Each group counts twice. By BType it goes to
                    ' the bank total (BREC or BPAY) or the other total. By Flag it goes to column
                    ' 54 (PB) or column 55.
                    Rs_Sum = SKDATA("Select sum(case when RecIss='R' then Amount else 0 end) BalAmount,isnull(Flag,'') Flag,isnull(BType,'') Btype from outstanding where isnull(de,'')<>'Y' and  month(RDate)= " & Month(CDate(Format(DtpToDate.Value, "dd/MMM/yyyy"))) & " and year(RDate)=" & Year(CDate(Format(DtpToDate.Value, "dd/MMM/yyyy"))) & "  and Remarks='SALARY ADJT' and Cuscode=" & Val(.Item(.Row, 4) & "") & " group by isnull(Flag,''),isnull(BType,'') ", TranCon)
                    While Rs_Sum.Read
                        If UCase(Trim(Rs_Sum("Btype") & "")) = "BREC" Or UCase(Trim(Rs_Sum("Btype") & "")) = "BPAY" Then
                            Advctotal += Val(Rs_Sum("BalAmount") & "")
                        Else
                            Advdtotal += Val(Rs_Sum("BalAmount") & "")
                        End If
                        If UCase(Trim(Rs_Sum("Flag") & "")) = "PB" Then
                            .Item(.Row, 54) = Val(.Item(.Row, 54) & "") + Val(Rs_Sum("BalAmount") & "")
                        Else
                            .Item(.Row, 55) = Val(.Item(.Row, 55) & "") + Val(Rs_Sum("BalAmount") & "")
                        End If
                    End While
                    ' The bank figure read from column 40 earlier loses this month's bank
                    ' receipts. Column 22 adds 0 because it was cleared above.
                    AdjBank = AdjBank + Val(.Item(.Row, 22) & "") - Val(Advctotal)
                    ' Column 58 totals columns 54 to 57, column 59 takes the reduced bank figure,
                    ' and column 60 is column 53 less both. For example, 53 = 10000, 58 = 1500 and
                    ' bank 6000 give a balance of 2500.
                    .Item(.Row, 58) = Val(.Item(.Row, 54) & "") + Val(.Item(.Row, 55) & "") + Val(.Item(.Row, 56) & "") + Val(.Item(.Row, 57) & "")
                    .Item(.Row, 59) = AdjBank
                    .Item(.Row, 60) = Val(.Item(.Row, 53) & "") - Val(Val(.Item(.Row, 58) & "") + Val(AdjBank))
                    '----------Adding Adjt Adv With Balance--------------------------
                    .Item(.Row, 40) = AdjBank
                    ' Cash in column 41 is reduced by the non-bank receipts only when it is
                    ' positive, so a zero or negative cash figure is left alone. Column 45 records
                    ' both receipt totals together.
                    If Val(.Item(.Row, 41) & "") > 0 Then
                        .Item(.Row, 41) = Val(.Item(.Row, 41) & "") - Advdtotal
                    End If
                    .Item(.Row, 45) = Advctotal + Advdtotal
                    .Item(.Row, 41) = SKRoundoff(Val(.Item(.Row, 41) & ""), 10)
                    .Item(.Row, 60) = SKRoundoff(Val(.Item(.Row, 60) & ""), 10)
                    .Item(.Row, 58) = SKRoundoff(Val(.Item(.Row, 58) & ""), 10)
                    .Item(.Row, 45) = SKRoundoff(Val(.Item(.Row, 45) & ""), 10)
                    '-----------------------------------------------------------
                    Dim advivsl As Double, advivs As Double, advisl As Double, advis As Double, advirsl As Double, advirs As Double
                    Dim totlb1 As Double, totlb2 As Double
                    advivsl = 0 : advivs = 0 : advisl = 0 : advis = 0 : advirsl = 0 : advirs = 0 : totlb1 = 0 : totlb2 = 0
                    ' For SRR74 the amount in column 55 seeds both the issued and recovered totals
                    ' for non-PB entries, so it shows up in columns 68 and 69.
                    If UCase(Trim(compcode)) = "SRR74" Then
                        advis = Val(.Item(.Row, 55) & "")
                        advirs = Val(.Item(.Row, 55) & "") '----FIXED AMT FOR SRR
                    End If
                    ' DtpTmpDate is set to the 1st of DtpToDate's month by building a string of
                    ' 01, the month abbreviation and the year, and letting the picker parse it.
                    DtpTmpDate.Value = "01" & Format(DtpToDate.Value, "MMM") & Format(DtpToDate.Value, "yyyy")
                    ' Opening balance: issues minus every other entry dated before the 1st of the
                    ' month, across all earlier periods, split by Flag into PB and the rest. For a
                    ' to-date in March this covers everything before the 1st of March.
                    Rs_Sum = SKDATA("Select sum(case when RecIss='I' then Amount else -Amount end) BalAmount,isnull(Flag,'') Flag from outstanding where isnull(de,'')<>'Y' and RDate<'" & Format(DtpTmpDate.Value, "dd/MMM/yyyy") & "'  and Cuscode=" & Val(.Item(.Row, 4) & "") & " group by isnull(Flag,'') ", TranCon)
                    While Rs_Sum.Read
                        If UCase(Trim(Rs_Sum("Flag") & "")) = "PB" Then
                            advivsl = Val(advivsl) + Val(Rs_Sum("BalAmount") & "")
                        Else
                            advivs = Val(advivs) + Val(Rs_Sum("BalAmount") & "")
                        End If
                    End While
                    ' Issued this month: the same signed sum within DtpToDate's month and year,
                    ' leaving out SALARY ADJT entries.
                    Rs_Sum = SKDATA("Select sum(case when RecIss='I' then Amount else -Amount end) BalAmount,isnull(Flag,'') Flag from outstanding where isnull(de,'')<>'Y' and month(RDate)= " & Month(CDate(Format(DtpToDate.Value, "dd/MMM/yyyy"))) & " and year(RDate)=" & Year(CDate(Format(DtpToDate.Value, "dd/MMM/yyyy"))) & " and isnull(Remarks,'')<>'SALARY ADJT' and Cuscode=" & Val(.Item(.Row, 4) & "") & " group by isnull(Flag,'') ", TranCon)
                    While Rs_Sum.Read
                        If UCase(Trim(Rs_Sum("Flag") & "")) = "PB" Then
                            advisl = Val(advisl) + Val(Rs_Sum("BalAmount") & "")
                        Else
                            advis = Val(advis) + Val(Rs_Sum("BalAmount") & "")
                        End If
                    End While
                    'Recovery
                    Rs_Sum = SKDATA("Select sum(case when RecIss='R' then Amount else -Amount end) BalAmount,isnull(Flag,'') Flag from outstanding where isnull(de,'')<>'Y' and month(RDate)= " & Month(CDate(Format(DtpToDate.Value, "dd/MMM/yyyy"))) & " and year(RDate)=" & Year(CDate(Format(DtpToDate.Value, "dd/MMM/yyyy"))) & " and Remarks='SALARY ADJT' and Cuscode=" & Val(.Item(.Row, 4) & "") & " group by isnull(Flag,'') ", TranCon)
                    ' Recovered this month: receipts count positive here, the opposite sign to the
                    ' queries around it, and only SALARY ADJT entries are taken.
                    While Rs_Sum.Read
                        If UCase(Trim(Rs_Sum("Flag") & "")) = "PB" Then
                            advirsl = Val(advirsl) + Val(Rs_Sum("BalAmount") & "")
                        Else
                            advirs = Val(advirs) + Val(Rs_Sum("BalAmount") & "")
                        End If
                    End While
                    'Balance
                    DtpTmpDate.Value = "01" & Format(DtpToDate.Value, "MMM") & Format(DtpToDate.Value, "yyyy")
                    ' Closing balance: the 1st is moved forward one month, e.g. from the 1st of
                    ' March to the 1st of April, so the query covers everything up to the end of
                    ' DtpToDate's month. Starting from day 1 keeps DateAdd from having to clip a
                    ' day.
                    DtpTmpDate.Value = DateAdd(DateInterval.Month, 1, DtpTmpDate.Value)
                    Rs_Sum = SKDATA("Select sum(case when RecIss='I' then Amount else -Amount end) BalAmount,isnull(Flag,'') Flag from outstanding where isnull(de,'')<>'Y' and RDate<'" & Format(DtpTmpDate.Value, "dd/MMM/yyyy") & "'  and Cuscode=" & Val(.Item(.Row, 4) & "") & " group by isnull(Flag,'') ", TranCon)
                    While Rs_Sum.Read
                        If UCase(Trim(Rs_Sum("Flag") & "")) = "PB" Then
                            totlb1 = Val(totlb1) + Val(Rs_Sum("BalAmount") & "")
                        Else
                            totlb2 = Val(totlb2) + Val(Rs_Sum("BalAmount") & "")
                        End If
                    End While
                    ' PB figures fill columns 63 to 66 and the rest fill 67 to 70, each in the
                    ' order opening, issued, recovered, closing. The F3 insert stores them in the
                    ' same order under its advance and jewel column names.
                    .Item(.Row, 63) = advivsl
                    .Item(.Row, 64) = advisl
                    .Item(.Row, 65) = advirsl
                    .Item(.Row, 66) = totlb1
                    .Item(.Row, 67) = advivs
                    .Item(.Row, 68) = advis
                    .Item(.Row, 69) = advirs
                    .Item(.Row, 70) = totlb2
                End With
            End If
        ElseIf e.KeyCode = Keys.A And StrType = "FINAL" Then
            ' A marks every row with Y in column 20 and paints all its cells yellow, so F3 then
            ' posts every row.
            With Msf
                Dim Des_Col_Tyle As CellStyle, White_Col_Tyle As CellStyle
                Des_Col_Tyle = Nothing : Des_Col_Tyle = .Styles.Add("Yellow") : Des_Col_Tyle.BackColor = Color.Yellow
                White_Col_Tyle = Nothing : White_Col_Tyle = .Styles.Add("White") : White_Col_Tyle.BackColor = Color.White
                For Row As Integer = 1 To .Rows.Count - 1
                    .Item(Row, 20) = "Y"
                    For Cole As Integer = 0 To .Cols.Count - 1
                        .SetCellStyle(Row, Cole, Des_Col_Tyle)
                    Next
                Next
            End With
        ElseIf e.KeyCode = Keys.R And StrType = "FINAL" Then
            ' R is the reverse: every row gets N and white cells, so F3 posts nothing until rows
            ' are marked again.
            With Msf
                Dim Des_Col_Tyle As CellStyle, White_Col_Tyle As CellStyle
                Des_Col_Tyle = Nothing : Des_Col_Tyle = .Styles.Add("Yellow") : Des_Col_Tyle.BackColor = Color.Yellow
                White_Col_Tyle = Nothing : White_Col_Tyle = .Styles.Add("White") : White_Col_Tyle.BackColor = Color.White
                For Row As Integer = 1 To .Rows.Count - 1
                    .Item(Row, 20) = "N"
                    For Cole As Integer = 0 To .Cols.Count - 1
                        .SetCellStyle(Row, Cole, White_Col_Tyle)
                    Next
                Next
            End With
        ElseIf e.KeyCode = Keys.Space And StrType = "FINAL" Then
            With Msf
                Dim Des_Col_Tyle As CellStyle, White_Col_Tyle As CellStyle, Row As Integer
                Des_Col_Tyle = Nothing : Des_Col_Tyle = .Styles.Add("Yellow") : Des_Col_Tyle.BackColor = Color.Yellow
                White_Col_Tyle = Nothing : White_Col_Tyle = .Styles.Add("White") : White_Col_Tyle.BackColor = Color.White
                Row = .Row
                ' Space toggles only the current row. Only an exact Y turns into N; an empty cell
                ' or N turns into Y. The colour follows the new mark.
                If .Item(.Row, 20) = "Y" Then
                    .Item(.Row, 20) = "N"
                    For Cole As Integer = 0 To .Cols.Count - 1
                        .SetCellStyle(Row, Cole, White_Col_Tyle)
                    Next
                Else
                    .Item(.Row, 20) = "Y"
                    For Cole As Integer = 0 To .Cols.Count - 1
                        .SetCellStyle(Row, Cole, Des_Col_Tyle)
                    Next
                End If
            End With
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 only reports; nothing in the grid or the database changes. It runs the same
            ' SALARY ADJT receipt query as the L key for the current row and month, and closes its
            ' reader once read.
            With Msf
                Dim BankAdjt As Double, CashAdjt As Double
                Dim Rs_Sum As SqlDataReader
                BankAdjt = 0 : CashAdjt = 0
                ' BankAdjt and CashAdjt are the bank and cash totals of this month's
                ' 'SALARY ADJT' receipts.
                Rs_Sum = SKDATA("Select sum(case when RecIss='R' then Amount else 0 end) BalAmount,isnull(Flag,'') Flag,isnull(BType,'') Btype from outstanding where isnull(de,'')<>'Y' and month(RDate)= " & Month(CDate(Format(DtpToDate.Value, "dd/MMM/yyyy"))) & " and year(RDate)=" & Year(CDate(Format(DtpToDate.Value, "dd/MMM/yyyy"))) & " and Remarks='SALARY ADJT' and Cuscode=" & Val(.Item(.Row, 4) & "") & " group by isnull(Flag,''),isnull(BType,'') ", TranCon)
                While Rs_Sum.Read
                    If UCase(Trim(Rs_Sum("Btype") & "")) = "BREC" Or UCase(Trim(Rs_Sum("Btype") & "")) = "BPAY" Then
                        BankAdjt = BankAdjt + Val(Rs_Sum("BalAmount") & "")
                    Else
                        CashAdjt = CashAdjt + Val(Rs_Sum("BalAmount") & "")
                    End If
                End While
                Rs_Sum.Close()
                MsgBox("Cash Adjt : " & CashAdjt & vbCrLf & " Bank Adjt : " & BankAdjt)
            End With
        End If
    End Sub
End Class
