' Reacts to keys pressed on the salary grid Msf, and each key runs one branch of a single handler:
' F4 writes the grid to an .xls file and opens it in Excel, P prints it with a preview, and F1
' shows the current row's cash and bank salary adjustments. On the FINAL report, A, R and Space
' set the column 20 mark to "Y" or "N" for all rows or for the current row and colour them, and L
' recomputes the current row's leave, fines, salary split, deductions and advance and jewel
' balances from grid values and the FineTrans and outstanding tables. F3 asks for a confirmation
' and a password, then posts every row marked "Y" into StaffPerfomance, StaffESIPF and StaffSalary
' in one transaction, after first marking that employee's earlier live rows for the period as
' deleted. DtpFrDate and DtpToDate give the period for every branch. Many values that L writes
' into a row are among those F3 posts, so running L on a row before posting is what puts fresh
' figures into the tables.
Imports System.Data.SqlClient

Partial Public Class FrmSalaryS
  Inherits System.Windows.Forms.Form

  ''' <summary>
  ''' Only one branch runs per key press. A, R and Space act only when StrType is "FINAL", L checks
  ''' for "FINAL" inside its branch, and any key not tested here does nothing.
  ''' </summary>
  Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
    If e.KeyCode = Keys.F4 Then
      Dim xlsSave As New SaveFileDialog
      Dim xfilename As String = ""
      Dim xlApp As Object
      ' The filter lets the dialog offer only .xls files.
      xlsSave.Filter = "(*.xls)|*.xls"
      ' On Cancel the file name stays empty, and the check below stops the export with a message.
      If xlsSave.ShowDialog() = Windows.Forms.DialogResult.OK Then
        xfilename = xlsSave.FileName
      End If
      xlsSave.Dispose()
      ' Trim also rejects a name made only of spaces.
      If Trim(xfilename) = "" Then
        MsgBox("InValid File")
        Exit Sub
      End If
      ' The sheet is named from StrType followed by "REPORT", and fixed cells are included so the
      ' header row reaches the file. The file is written before Excel is looked for, so it exists
      ' even when Excel cannot be started below.
      Msf.SaveExcel(xfilename, Me.StrType & "REPORT", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)
      Try
        ' Excel is late bound through COM. Any failure to create it is caught and treated as Excel
        ' not being installed.
        xlApp = CreateObject("Excel.Application")
      Catch
        xlApp = Nothing
      End Try
      If xlApp Is Nothing Then
        MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
        Exit Sub
      End If
      ' Opens the file just saved and makes Excel visible, so the user works with the export in
      ' Excel from here on.
      xlApp.Workbooks.Open(xfilename)
      xlApp.Visible = True
    ElseIf e.KeyCode = Keys.P Then
      Dim printText As String
      ' The page header names the report type when there is one, then the default branch in square
      ' brackets and the From and To dates in dd/MMM/yyyy form. With an empty StrType the header
      ' starts directly with "REPORT[".
      If Trim(StrType) <> "" Then
        printText = StrType & " REPORT[" & Trim(conset.DefaultBranchName) & "] FROM " & Format(Me.DtpFrDate.Value, "dd/MMM/yyyy") & " TO " & Format(Me.DtpToDate.Value, "dd/MMM/yyyy")
      Else
        printText = "REPORT[" & Trim(conset.DefaultBranchName) & "] FROM " & Format(Me.DtpFrDate.Value, "dd/MMM/yyyy") & " TO " & Format(Me.DtpToDate.Value, "dd/MMM/yyyy")
      End If
      Dim pdoc As System.Drawing.Printing.PrintDocument = Msf.PrintParameters.PrintDocument
      ' The document title gets a space after StrType only when StrType is not empty, which gives
      ' "FINAL REPORT" or plain "REPORT". The flags fit the grid to the page width, stretch the
      ' last column, and show page setup and then a preview. The two tabs in the footer move the
      ' page text to its right-hand section, where {0} and {1} become the page number and the page
      ' count.
      Msf.PrintGrid((Trim(StrType) & IIf(Trim(StrType) = "", "", " ") & "REPORT"), C1.Win.C1FlexGrid.PrintGridFlags.ExtendLastCol Or C1.Win.C1FlexGrid.PrintGridFlags.FitToPageWidth Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog, printText, vbTab & vbTab & "Page {0} of {1}")

    ElseIf e.KeyCode = Keys.B Then
      ' B is matched here so that it ends the handler with no action.
      Exit Sub
    ElseIf e.KeyCode = Keys.F3 Then
      ' Answering No skips the posting and reaches the "No Record UpDate" message at the end.
      If MsgBox("Do You Want UpDate", vbQuestion + vbYesNo, "P.Ramesh") = vbYes Then

        ' The conset fields pass the prompt and title to the shared FrmMsgBox and carry back what
        ' was typed. MsgReturn is cleared first, so closing the dialog without typing leaves
        ' nothing that could pass the check.
        conset.MsgReturn = ""
        conset.MsgMessage = "Enter Password"
        conset.MsgTitle = "P.Ramesh"
        ' The input box is masked only for this prompt. It is set back to plain text after the
        ' dialog closes because the same dialog is used for other prompts.
        FrmMsgBox.TxtInput.PasswordChar = "*"
        FrmMsgBox.TxtInput.Text = ""
        conset.MsgShow = "3"
        FrmMsgBox.ShowDialog()
        FrmMsgBox.TxtInput.PasswordChar = ""
        ' The typed text is trimmed and upper-cased before it is compared with the expected value.
        ' A mismatch leaves before any database work starts.
        If UCase(Trim(conset.MsgReturn)) <> "*1" Then
          MsgBox("Invalid  Password")
          Exit Sub
        End If

        Dim I, cnt As Integer

        ' cnt counts the rows that get past the three delete marks. It is the count reported after
        ' the commit.
        cnt = 0
        ' Every statement of the posting runs in one transaction on a connection of its own,
        ' opened by the first statement. A statement that fails shows its error and returns
        ' False; the Exit Sub after its message leaves before the commit, and Finally rolls
        ' back everything this posting marked or wrote, earlier rows included.
        Dim TrnCon As New SqlConnection(conset.MainStr), Trn As SqlTransaction = Nothing
        Try
        With Msf
          ' Row 0 is the fixed header row, so the scan starts at 1. Column 20 holds the selection
          ' mark that A, R and Space set.
          For I = 1 To .Rows.Count - 1
            ' Appending "" turns an empty cell into an empty string before the comparison. The
            ' mark is trimmed and upper-cased, so "y" also selects a row.
            If UCase(Trim(.Item(I, 20) & "")) = "Y" Then

              ' Posting replaces rather than duplicates. Before inserting, any live rows for this
              ' Oper_Code whose FrDate falls in the period are marked De='Y'; the ToDate update
              ' then catches rows that only end inside it. If one of these updates fails, a
              ' message is shown and the posting stops.
              If conset.SKCREATE("Update StaffPerfomance set De='Y',DeDated='" & Now.ToString("dd/MMM/yyyy") & "',DeStaff=" & Val(frmRENVARA.lblusercode.Text) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "', DelReason='Previous Data' where frdate between '" & Format(Me.DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(Me.DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(De,'')<>'Y' and Oper_Code=" & Val(.Item(I, 19) & ""), Trn, TrnCon) = True Then
                ' This second update covers rows whose ToDate falls in the period. The deletion
                ' stamp uses the date in dd/MMM/yyyy form and the time as Hour:Minute:Second
                ' without zero padding, so five past nine and seven seconds is stored as 9:5:7.
                ' DeStaff is the numeric value of the logged-in user code.
                If conset.SKCREATE("Update StaffPerfomance set De='Y',DeDated='" & Now.ToString("dd/MMM/yyyy") & "',DeStaff=" & Val(frmRENVARA.lblusercode.Text) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',DelReason='Previous Data' where ToDate between '" & Format(Me.DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(Me.DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(De,'')<>'Y'  and Oper_Code=" & Val(.Item(I, 19) & ""), Trn, TrnCon) = False Then
                  MsgBox("Create Error Kindly ReTry") : Exit Sub
                End If
              Else
                MsgBox("Create Error Kindly ReTry") : Exit Sub
              End If

              ' The same pair of marks runs for StaffESIPF, keyed on the employee code in column
              ' 19.
              If conset.SKCREATE("Update StaffESIPF set De='Y',DeDated='" & Now.ToString("dd/MMM/yyyy") & "',DeStaff=" & Val(frmRENVARA.lblusercode.Text) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "', DelReason='Previous Data' where frdate between '" & Format(Me.DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(Me.DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(De,'')<>'Y' and Oper_Code=" & Val(.Item(I, 19) & ""), Trn, TrnCon) = True Then
                If conset.SKCREATE("Update StaffESIPF set De='Y',DeDated='" & Now.ToString("dd/MMM/yyyy") & "',DeStaff=" & Val(frmRENVARA.lblusercode.Text) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',DelReason='Previous Data' where ToDate between '" & Format(Me.DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(Me.DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(De,'')<>'Y'  and Oper_Code=" & Val(.Item(I, 19) & ""), Trn, TrnCon) = False Then
                  MsgBox("Create Error Kindly ReTry") : Exit Sub
                End If
              Else
                MsgBox("Create Error Kindly ReTry") : Exit Sub
              End If

              ' StaffSalary is marked last. All three tables are marked for the row before any of
              ' its inserts run.
              If conset.SKCREATE("Update StaffSalary set De='Y',DeDated='" & Now.ToString("dd/MMM/yyyy") & "',DeStaff=" & Val(frmRENVARA.lblusercode.Text) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "', DelReason='Previous Data' where frdate between '" & Format(Me.DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(Me.DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(De,'')<>'Y' and Oper_Code=" & Val(.Item(I, 19) & ""), Trn, TrnCon) = True Then
                If conset.SKCREATE("Update StaffSalary set De='Y',DeDated='" & Now.ToString("dd/MMM/yyyy") & "',DeStaff=" & Val(frmRENVARA.lblusercode.Text) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',DelReason='Previous Data' where ToDate between '" & Format(Me.DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(Me.DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(De,'')<>'Y'  and Oper_Code=" & Val(.Item(I, 19) & ""), Trn, TrnCon) = False Then
                  MsgBox("Create Error Kindly ReTry") : Exit Sub
                End If
              Else
                MsgBox("Create Error Kindly ReTry") : Exit Sub
              End If

              ' The count goes up before the inserts. If an insert later fails, the handler exits
              ' before the count is shown.
              cnt = cnt + 1

              ' StrColumn and StrInsert are rebuilt for each table. The first assignment drops
              ' what the previous insert left, and the two lists must stay in the same order, one
              ' value per column.
              StrColumn = "Oper_Code,"
              StrInsert = Val(.Item(I, 19) & "") & ","

              StrColumn = StrColumn & "FrDate,"
              ' FrDate and ToDate come from the pickers, not from the grid, so every posted row
              ' gets the same period.
              StrInsert = StrInsert & "'" & Format(Me.DtpFrDate.Value, "dd/MMM/yyyy") & "',"
              StrColumn = StrColumn & "ToDate,"
              StrInsert = StrInsert & "'" & Format(Me.DtpToDate.Value, "dd/MMM/yyyy") & "',"
              StrColumn = StrColumn & "Branch,"
              StrInsert = StrInsert & Val(.Item(I, 1) & "") & ","
              StrColumn = StrColumn & "Designation,"
              ' Text values are quoted, with embedded single quotes doubled. Numeric values go
              ' through Val, which turns an empty or non-numeric cell into 0.
              StrInsert = StrInsert & "'" & Replace(Trim(.Item(I, 5) & ""), "'", "''") & "',"

              StrColumn = StrColumn & "BasicAmt,"
              StrInsert = StrInsert & Val(.Item(I, 6) & "") & ","
              StrColumn = StrColumn & "Cuscode,"
              StrInsert = StrInsert & Val(.Item(I, 4) & "") & ","
              StrColumn = StrColumn & "Nop,"
              StrInsert = StrInsert & Val(.Item(I, 82) & "") & ","

              StrColumn = StrColumn & "OpeLeave,"
              StrInsert = StrInsert & Val(.Item(I, 82) & "") & ","
              StrColumn = StrColumn & "CurLeave,"
              ' CurLeave, TotLeave and BalLeave take columns 8, 9 and 12. L sets column 9 to
              ' columns 7 plus 8 and column 12 to the remaining balance.
              StrInsert = StrInsert & Val(.Item(I, 8) & "") & ","
              StrColumn = StrColumn & "TotLeave,"
              StrInsert = StrInsert & Val(.Item(I, 9) & "") & ","
              StrColumn = StrColumn & "BalLeave,"
              StrInsert = StrInsert & Val(.Item(I, 12) & "") & ","
              StrColumn = StrColumn & "AdjtP,"
              ' L puts a positive leave adjustment in column 10 and a negative one in column 11,
              ' so at most one of AdjtP and AdjtM is non-zero after L runs.
              StrInsert = StrInsert & Val(.Item(I, 10) & "") & ","
              StrColumn = StrColumn & "AdjtM,"
              StrInsert = StrInsert & Val(.Item(I, 11) & "") & ","
              StrColumn = StrColumn & "NightS,"
              StrInsert = StrInsert & Val(.Item(I, 81) & "") & ","

              StrColumn = StrColumn & "BataAmt,"
              StrInsert = StrInsert & Val(.Item(I, 79) & "") & ","
              StrColumn = StrColumn & "SalPerDay,"
              StrInsert = StrInsert & Val(.Item(I, 74) & "") & ","
              StrColumn = StrColumn & "LeaveAmt,"
              StrInsert = StrInsert & Val(.Item(I, 80) & "") & ","
              StrColumn = StrColumn & "TotalP,"
              ' Columns 17, 18, 21 and 22 are the plus, minus, cash and bank figures that L fills
              ' or clears.
              StrInsert = StrInsert & Val(.Item(I, 17) & "") & ","
              StrColumn = StrColumn & "TotalM,"
              StrInsert = StrInsert & Val(.Item(I, 18) & "") & ","
              StrColumn = StrColumn & "Cash,"
              StrInsert = StrInsert & Val(.Item(I, 21) & "") & ","
              StrColumn = StrColumn & "Bank,"
              StrInsert = StrInsert & Val(.Item(I, 22) & "") & ","

              StrColumn = StrColumn & "HolidayRem,"
              StrInsert = StrInsert & "'" & Replace(Trim(.Item(I, 83) & ""), "'", "''") & "',"
              StrColumn = StrColumn & "UpStaff,"
              StrInsert = StrInsert & Val(frmRENVARA.lblusercode.Text) & ","
              StrColumn = StrColumn & "UpDated,"
              StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
              ' UpTime is the last column and value, so neither list ends with a comma.
              StrColumn = StrColumn & "UpTime"
              StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "'"

              ' A failed insert exits at once, and this row's marks and inserts are rolled back
              ' with the rows posted earlier.
              If conset.SKCREATE("Insert into StaffPerfomance (" & StrColumn & ") values (" & StrInsert & ") ", Trn, TrnCon) = False Then
                ' A failed insert exits here, so the messages and the count after the loop are not
                ' shown.
                MsgBox("Insert Failed Kindly ReTry")
                Exit Sub
              End If

              ' The StaffESIPF row starts with the same key columns and then takes the salary
              ' split that L writes into columns 26 to 44.
              StrColumn = "Oper_Code,"
              StrInsert = Val(.Item(I, 19) & "") & ","

              StrColumn = StrColumn & "FrDate,"
              StrInsert = StrInsert & "'" & Format(Me.DtpFrDate.Value, "dd/MMM/yyyy") & "',"
              StrColumn = StrColumn & "ToDate,"
              StrInsert = StrInsert & "'" & Format(Me.DtpToDate.Value, "dd/MMM/yyyy") & "',"
              StrColumn = StrColumn & "Branch,"
              StrInsert = StrInsert & Val(.Item(I, 1) & "") & ","
              StrColumn = StrColumn & "Designation,"
              StrInsert = StrInsert & "'" & Replace(Trim(.Item(I, 5) & ""), "'", "''") & "',"
              StrColumn = StrColumn & "Basic,"
              StrInsert = StrInsert & Val(.Item(I, 26) & "") & ","
              StrColumn = StrColumn & "HRABasic,"
              StrInsert = StrInsert & Val(.Item(I, 93) & "") & ","
              StrColumn = StrColumn & "Cuscode,"
              StrInsert = StrInsert & Val(.Item(I, 4) & "") & ","
              StrColumn = StrColumn & "BasicDA,"
              StrInsert = StrInsert & Val(.Item(I, 27) & "") & ","
              StrColumn = StrColumn & "BasicO,"
              StrInsert = StrInsert & Val(.Item(I, 84) & "") & ","
              StrColumn = StrColumn & "DAO,"
              StrInsert = StrInsert & Val(.Item(I, 85) & "") & ","
              StrColumn = StrColumn & "BataAmt,"
              StrInsert = StrInsert & Val(.Item(I, 79) & "") & ","
              StrColumn = StrColumn & "LDeduct,"
              StrInsert = StrInsert & Val(.Item(I, 86) & "") & ","
              StrColumn = StrColumn & "LDeductAmt,"
              StrInsert = StrInsert & Val(.Item(I, 87) & "") & ","
              StrColumn = StrColumn & "AdjAdvance,"
              StrInsert = StrInsert & Val(.Item(I, 65) & "") & ","
              StrColumn = StrColumn & "ExSalDays,"
              StrInsert = StrInsert & Val(.Item(I, 88) & "") & ","
              StrColumn = StrColumn & "ExSalAmt,"
              StrInsert = StrInsert & Val(.Item(I, 89) & "") & ","
              StrColumn = StrColumn & "NHDays,"
              StrInsert = StrInsert & Val(.Item(I, 91) & "") & ","
              StrColumn = StrColumn & "NHAmt,"
              StrInsert = StrInsert & Val(.Item(I, 92) & "") & ","
              StrColumn = StrColumn & "ProTax,"
              StrInsert = StrInsert & Val(.Item(I, 90) & "") & ","
              StrColumn = StrColumn & "DepartmentCode,"
              StrInsert = StrInsert & Val(.Item(I, 71) & "") & ","
              StrColumn = StrColumn & "HRA,"
              StrInsert = StrInsert & Val(.Item(I, 28) & "") & ","
              StrColumn = StrColumn & "Conveyance,"
              StrInsert = StrInsert & Val(.Item(I, 29) & "") & ","
              StrColumn = StrColumn & "LeaveAmt,"
              StrInsert = StrInsert & Val(.Item(I, 30) & "") & ","

              ' Columns 31 to 38 hold L's derived amounts: the 13.6 percent, 3.25 percent, 12
              ' percent and 0.75 percent figures, then the totals.
              StrColumn = StrColumn & "EMPLOYER_PF,"
              StrInsert = StrInsert & Val(.Item(I, 31) & "") & ","
              StrColumn = StrColumn & "EMPLOYER_ESI,"
              StrInsert = StrInsert & Val(.Item(I, 32) & "") & ","
              StrColumn = StrColumn & "EMPLOYEE_PF,"
              StrInsert = StrInsert & Val(.Item(I, 33) & "") & ","
              StrColumn = StrColumn & "EMPLOYERE_ESI,"
              StrInsert = StrInsert & Val(.Item(I, 34) & "") & ","
              StrColumn = StrColumn & "Salary,"
              StrInsert = StrInsert & Val(.Item(I, 35) & "") & ","
              StrColumn = StrColumn & "Deduct,"
              StrInsert = StrInsert & Val(.Item(I, 36) & "") & ","
              StrColumn = StrColumn & "Payment,"
              StrInsert = StrInsert & Val(.Item(I, 37) & "") & ","
              StrColumn = StrColumn & "Paid,"
              StrInsert = StrInsert & Val(.Item(I, 38) & "") & ","

              StrColumn = StrColumn & "Bank,"
              StrInsert = StrInsert & Val(.Item(I, 40) & "") & ","
              StrColumn = StrColumn & "Cash,"
              StrInsert = StrInsert & Val(.Item(I, 41) & "") & ","
              StrColumn = StrColumn & "CashBank,"
              ' Column 42 is posted as text. L uses it to choose whether the net amount goes to
              ' column 40 or column 41.
              StrInsert = StrInsert & "'" & Replace(Trim(.Item(I, 42) & ""), "'", "''") & "',"

              StrColumn = StrColumn & "DA,"
              StrInsert = StrInsert & Val(.Item(I, 44) & "") & ","
              StrColumn = StrColumn & "UpStaff,"
              StrInsert = StrInsert & Val(frmRENVARA.lblusercode.Text) & ","
              StrColumn = StrColumn & "UpDated,"
              StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
              StrColumn = StrColumn & "UpTime"
              StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "'"

              ' As with the first insert, a failure here exits and leaves the whole posting to be
              ' rolled back.
              If conset.SKCREATE("Insert into StaffESIPF (" & StrColumn & ") values (" & StrInsert & ") ", Trn, TrnCon) = False Then
                MsgBox("Insert Failed Kindly ReTry")
                Exit Sub
              End If

              ' The StaffSalary row takes columns 50 to 72, including the advance and jewel
              ' balances in 63 to 70 that L reads from the outstanding table.
              StrColumn = "Oper_Code,"
              StrInsert = Val(.Item(I, 19) & "") & ","

              StrColumn = StrColumn & "FrDate,"
              StrInsert = StrInsert & "'" & Format(Me.DtpFrDate.Value, "dd/MMM/yyyy") & "',"
              StrColumn = StrColumn & "ToDate,"
              StrInsert = StrInsert & "'" & Format(Me.DtpToDate.Value, "dd/MMM/yyyy") & "',"
              StrColumn = StrColumn & "Branch,"
              StrInsert = StrInsert & Val(.Item(I, 1) & "") & ","
              StrColumn = StrColumn & "Designation,"
              StrInsert = StrInsert & "'" & Replace(Trim(.Item(I, 5) & ""), "'", "''") & "',"
              StrColumn = StrColumn & "Basic,"
              StrInsert = StrInsert & Val(.Item(I, 50) & "") & ","
              StrColumn = StrColumn & "Cuscode,"
              StrInsert = StrInsert & Val(.Item(I, 4) & "") & ","
              StrColumn = StrColumn & "Salary,"
              StrInsert = StrInsert & Val(.Item(I, 51) & "") & ","
              StrColumn = StrColumn & "BataAmt,"
              StrInsert = StrInsert & Val(.Item(I, 79) & "") & ","
              StrColumn = StrColumn & "TotalSalary,"
              StrInsert = StrInsert & Val(.Item(I, 53) & "") & ","
              StrColumn = StrColumn & "Advance,"
              StrInsert = StrInsert & Val(.Item(I, 54) & "") & ","
              StrColumn = StrColumn & "Jewels,"
              StrInsert = StrInsert & Val(.Item(I, 55) & "") & ","
              StrColumn = StrColumn & "LeaveAmt,"
              StrInsert = StrInsert & Val(.Item(I, 56) & "") & ","
              StrColumn = StrColumn & "Sal_Diff,"
              StrInsert = StrInsert & Val(.Item(I, 57) & "") & ","
              StrColumn = StrColumn & "TotalDeduct,"
              StrInsert = StrInsert & Val(.Item(I, 58) & "") & ","
              StrColumn = StrColumn & "AdjtBank,"
              StrInsert = StrInsert & Val(.Item(I, 59) & "") & ","
              StrColumn = StrColumn & "Balance,"
              StrInsert = StrInsert & Val(.Item(I, 60) & "") & ","
              StrColumn = StrColumn & "DA,"
              StrInsert = StrInsert & Val(.Item(I, 62) & "") & ","
              StrColumn = StrColumn & "OpeAdvance,"
              StrInsert = StrInsert & Val(.Item(I, 63) & "") & ","
              StrColumn = StrColumn & "CurAdvance,"
              StrInsert = StrInsert & Val(.Item(I, 64) & "") & ","
              StrColumn = StrColumn & "AdjAdvance,"
              StrInsert = StrInsert & Val(.Item(I, 65) & "") & ","
              StrColumn = StrColumn & "BalAdvance,"
              StrInsert = StrInsert & Val(.Item(I, 66) & "") & ","
              StrColumn = StrColumn & "OpeJewel,"
              StrInsert = StrInsert & Val(.Item(I, 67) & "") & ","
              StrColumn = StrColumn & "CurJewel,"
              StrInsert = StrInsert & Val(.Item(I, 68) & "") & ","
              StrColumn = StrColumn & "AdjJewel,"
              StrInsert = StrInsert & Val(.Item(I, 69) & "") & ","
              StrColumn = StrColumn & "BalJewel,"
              StrInsert = StrInsert & Val(.Item(I, 70) & "") & ","
              StrColumn = StrColumn & "DepartmentCode,"
              StrInsert = StrInsert & Val(.Item(I, 71) & "") & ","
              StrColumn = StrColumn & "ExAddLess,"
              StrInsert = StrInsert & Val(.Item(I, 72) & "") & ","
              StrColumn = StrColumn & "UpStaff,"
              StrInsert = StrInsert & Val(frmRENVARA.lblusercode.Text) & ","
              StrColumn = StrColumn & "UpDated,"
              StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
              StrColumn = StrColumn & "UpTime"
              StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "'"

              ' This is the last statement for the row. If it succeeds, the loop moves on to the
              ' next marked row.
              If conset.SKCREATE("Insert into StaffSalary (" & StrColumn & ") values (" & StrInsert & ") ", Trn, TrnCon) = False Then
                MsgBox("Insert Failed Kindly ReTry")
                Exit Sub
              End If
            End If
          Next
        End With
        ' Trn is only opened by a statement, so it stays Nothing when no row was marked and there
        ' is nothing to commit. Clearing it after the commit stops Finally from rolling back work
        ' that is already committed.
        If Trn IsNot Nothing Then Trn.Commit() : Trn = Nothing
        Finally
        ' Rollback runs whenever an Exit Sub or an exception leaves the Try before the commit.
        If Trn IsNot Nothing Then Trn.Rollback()
        ' The connection of the posting is closed on every path out of the Try, including the
        ' early exits.
        TrnCon.Close()
        End Try

        ' A count of 0 means no row carried the "Y" mark, so nothing was posted.
        If cnt > 0 Then
          MsgBox("UpDate Records Count =" & cnt)

        Else
          MsgBox("No Record UpDate Kindly Select the Record")
        End If

      Else

        MsgBox("No Record UpDate")

      End If
    ElseIf e.KeyCode = Keys.L Then

      ' L does nothing unless the report type is exactly "FINAL".
      If StrType = "FINAL" Then
        With Me.Msf
          Dim FineAmt, DayRate, HRABasic, Basic, DAo, DA, BasicO As Double
          Dim LeaveRate, HRA, BataAmt As Double
          Dim DA1, TotalDA, TotalBasic, TotalHRA, TotalPF, TotalESI As Double
          Dim TmpBasic, TmpDA, TmpHRA, TotalSalary As Double
          LeaveRate = 0 : DayRate = 0 : FineAmt = 0
          LeaveRate = 0 : DayRate = 0 : FineAmt = 0
          HRABasic = 0 : Basic = 0 : BasicO = 0 : DAo = 0 : DA = 0 : DA1 = 0 : HRA = 0 : BataAmt = 0 : TotalESI = 0
          TotalSalary = 0 : TotalBasic = 0 : TotalHRA = 0 : TotalDA = 0 : TmpBasic = 0 : TmpDA = 0 : TmpHRA = 0 : TotalPF = 0

          Dim TotalDays As Double
          TotalDays = 0
          ' The day count includes both ends of the period. The first to the thirtieth of a month
          ' gives 29 plus 1, that is 30.
          TotalDays = DateDiff(DateInterval.Day, Me.DtpFrDate.Value, Me.DtpToDate.Value) + 1

          ' For the listed company codes, the leave rate equals the plain day rate: the monthly
          ' basic in column 6 divided by the days, rounded to a whole number by Format "0".
          If Trim(UCase(conset.compcode)) = "SRR74" Or Trim(UCase(conset.compcode)) = "SRR09" Or Trim(UCase(conset.compcode)) = "SRR99" Or Trim(UCase(conset.compcode)) = "SRR13" Or Trim(UCase(conset.compcode)) = "SRR14" Or Trim(UCase(conset.compcode)) = "SRR18" Or Trim(UCase(conset.compcode)) = "SRR15" Or Trim(UCase(conset.compcode)) = "SRR16" Or Trim(UCase(conset.compcode)) = "SRR17" Or Trim(UCase(conset.compcode)) = "SRR19" Or Trim(UCase(conset.compcode)) = "SRR20" Then
            LeaveRate = Format((Val(.Item(.Row, 6) & "") / Val(TotalDays)), "0")
            DayRate = Format((Val(.Item(.Row, 6) & "") / Val(TotalDays)), "0")
          Else
            ' For other codes, a basic under 5000 loads the leave rate by 50 percent, and 5000 or
            ' more by 30 percent. For 3000 over 30 days the day rate is 100 and the leave rate
            ' 150. For 6000 it is 200 and 260. A basic of 0 or less leaves both rates at 0.
            If Val(.Item(.Row, 6) & "") > 0 And Val(.Item(.Row, 6) & "") < 5000 Then
              LeaveRate = Format(Val((Val(.Item(.Row, 6) & "") / Val(TotalDays))) + Val((Val(.Item(.Row, 6) & "") / Val(TotalDays))) * 0.5, "0")
              DayRate = Format((Val(.Item(.Row, 6) & "") / Val(TotalDays)), "0")
            ElseIf Val(.Item(.Row, 6) & "") > 0 And Val(.Item(.Row, 6) & "") >= 5000 Then
              LeaveRate = Format(Val((Val(.Item(.Row, 6) & "") / Val(TotalDays))) + Val((Val(.Item(.Row, 6) & "") / Val(TotalDays))) * 0.3, "0")
              DayRate = Format((Val(.Item(.Row, 6) & "") / Val(TotalDays)), "0")
            End If
          End If

          Dim AdjtBank As Double
          AdjtBank = 0

          ' Column 9 becomes the total leave, column 7 plus column 8.
          .Item(.Row, 9) = Val(.Item(.Row, 7) & "") + Val(.Item(.Row, 8) & "")
          ' When GenAdjt is set, the total leave is used as the adjustment without asking.
          ' Otherwise the user types a signed number, and an empty or cancelled box gives Val of
          ' "" which is 0.
          AdjtBank = If(GenAdjt, Val(.Item(.Row, 9) & ""), Val(InputBox("Enter Your Adjt Leave With + - Simple")))
          .Item(.Row, 10) = 0
          .Item(.Row, 11) = 0
          ' Both adjustment columns are zeroed first, so only the column matching the sign keeps a
          ' value.
          If Val(AdjtBank) > 0 Then .Item(.Row, 10) = Val(AdjtBank) Else .Item(.Row, 11) = Val(AdjtBank)
          ' An adjustment of 0 or more is priced at the leave rate and a negative one at the day
          ' rate. Column 13 holds the rate and column 14 the amount. For example, -2 at a day rate
          ' of 100 puts -200 in column 14, and 3 at a leave rate of 150 puts 450.
          If Val(AdjtBank) >= 0 Then .Item(.Row, 10) = Val(AdjtBank) : .Item(.Row, 13) = Val(LeaveRate) : .Item(.Row, 14) = Val(LeaveRate) * Val(AdjtBank) Else .Item(.Row, 11) = Val(AdjtBank) : .Item(.Row, 13) = Val(DayRate) : .Item(.Row, 14) = Val(DayRate) * Val(AdjtBank)

          Dim DataRs As SqlDataReader
          ' Column 72 is reset, then each Flag and BType group of the month's fines adds its
          ' balance. Receipts count as positive and anything else as negative.
          .Item(.Row, 72) = 0
          ' The month and year come from the To date, formatted to text and read back by Month and
          ' Year. The customer code is taken from column 4.
          DataRs = conset.SKDATA("Select sum(case when RecIss='R' then Amount else -Amount end) BalAmount,isnull(Flag,'') Flag,isnull(BType,'') Btype from FineTrans where isnull(de,'')<>'Y' and month(RDate)= " & Month(Format(Me.DtpToDate.Value, "dd/MMM/yyyy")) & " and year(RDate)=" & Year(Format(Me.DtpToDate.Value, "dd/MMM/yyyy")) & " and Cuscode=" & Val(.Item(.Row, 4) & "") & " group by isnull(Flag,''),isnull(BType,'') ", conset.TranCon)
          While DataRs.Read
            Msf.Item(Msf.Row, 72) = Val(Msf.Item(Msf.Row, 72) & "") + Val(DataRs.Item("BalAmount") & "")
          End While
          ' Balance leave is the total less both adjustments. With 2 and 1 days and an adjustment
          ' of -2, it is 3 minus -2, that is 5.
          .Item(.Row, 12) = Val(Val(.Item(.Row, 7) & "") + Val(.Item(.Row, 8) & "")) - Val(Val(.Item(.Row, 10) & "") + Val(.Item(.Row, 11) & ""))

          If Trim(UCase(conset.compcode)) = "ANNAI" Or Trim(UCase(conset.compcode)) = "ANNA0" Or Trim(UCase(conset.compcode)) = "KOVIL" Or Trim(UCase(conset.compcode)) = "HOANN" Then
            ' The fine per unit in column 15 depends on the company code. For SRR74 no multiplier
            ' applies, so column 16 starts from 0 before the fines in column 72 are added.
            .Item(.Row, 16) = 50 * Val(.Item(.Row, 15) & "")
          ElseIf Trim(UCase(conset.compcode)) = "SRR74" Then
            .Item(.Row, 16) = 0
          Else
            .Item(.Row, 16) = 5 * Val(.Item(.Row, 15) & "")
          End If

          ' Fines from FineTrans are added on top of the unit-based amount, so column 16 carries
          ' both.
          .Item(.Row, 16) = Val(.Item(.Row, 72) & "") + Val(.Item(.Row, 16) & "")

          ' The test passes when the leave amount is positive or larger than the fines. In that
          ' case both amounts are combined. With 450 and 100, FineAmt is 550. When the test fails,
          ' only the fines count.
          If Val(.Item(.Row, 14) & "") > Val(.Item(.Row, 16) & "") Or Val(.Item(.Row, 14) & "") > 0 Then
            FineAmt = Val(.Item(.Row, 14) & "") + Val(.Item(.Row, 16) & "")
          Else
            FineAmt = Val(.Item(.Row, 16) & "")
          End If
          ' These columns are cleared so that values from an earlier recompute of the row do not
          ' survive.
          .Item(.Row, 17) = "" : .Item(.Row, 18) = "" : .Item(.Row, 21) = ""

          ' A positive combined amount goes to column 17 and column 21. A non-positive one goes as
          ' a positive number to column 18 and column 21. With -100 against fines of -300 the test
          ' passes, FineAmt is -400, and column 18 and column 21 get 400.
          If Val(.Item(.Row, 14) & "") > Val(.Item(.Row, 16) & "") Or Val(.Item(.Row, 14) & "") > 0 Then
            If Val(FineAmt) > 0 Then
              .Item(.Row, 17) = FineAmt
              .Item(.Row, 21) = FineAmt
            Else
              .Item(.Row, 18) = Val(FineAmt) * -1
              .Item(.Row, 21) = Val(FineAmt) * -1
            End If
          Else
            ' When the test fails and the leave amount is negative, its size goes to column 18 and
            ' column 21, and column 17 gets the fines. With -200 and fines of 50, column 18 and
            ' column 21 get 200 and column 17 gets 50.
            If Val(.Item(.Row, 14) & "") < 0 Then
              .Item(.Row, 18) = Val(.Item(.Row, 14) & "") * -1
              .Item(.Row, 21) = Val(.Item(.Row, 14) & "") * -1
              .Item(.Row, 17) = FineAmt
            Else
              .Item(.Row, 17) = FineAmt
              .Item(.Row, 21) = FineAmt
            End If
          End If

          .Item(.Row, 22) = "" ' Because of negativ amount credited adjusted befor salary generated 
          ' The bank column is cleared too, as the bank adjustment below is taken off what it holds.
          .Item(.Row, 40) = 0

          HRABasic = 0 : Basic = 0 : BasicO = 0 : DAo = 0 : DA = 0 : DA1 = 0 : HRA = 0 : BataAmt = 0 : TotalESI = 0
          TotalSalary = 0 : TotalBasic = 0 : TotalHRA = 0 : TotalDA = 0 : TmpBasic = 0 : TmpDA = 0 : TmpHRA = 0 : TotalPF = 0

          ' Column 30 copies the minus amount from column 18. That amount, as TotalSalary, is
          ' taken off the split totals further down.
          Msf.Item(Msf.Row, 30) = Val(Msf.Item(Msf.Row, 18) & "")
          TotalSalary = Val(Msf.Item(Msf.Row, 30) & "")

          Basic = Val(.Item(.Row, 26) & "")

          HRABasic = Val(.Item(.Row, 26) & "")

          ' HRABasic is the column 26 basic rounded to a whole number. Rounded to zero, it skips
          ' the split.
          HRABasic = Format(Val(HRABasic), "0")

          ' A zero basic skips the whole split, so columns 27 to 39 and 41 keep whatever they
          ' held before.
          If Val(HRABasic) = 0 Then GoTo 2
          ' With column 44 at zero the split is empty. TotalBasic then becomes the basic less
          ' TotalSalary, and that result also overwrites column 41 further down.
          If Val(.Item(.Row, 44) & "") = 0 Then
            BasicO = 0
            DAo = 0
            DA = 0
          ElseIf Val(.Item(.Row, 26) & "") * 0.6 < Val(DayRate) Then
            BasicO = Val(DayRate)
            Basic = Val(DayRate)
            DAo = Format(Val(Val(HRABasic) - Val(BasicO)) * 0.6, "0")
            DA = Format(Val(HRABasic) - Val((Val(BasicO) + Val(DAo))), "0")
            If DAo < 0 Then DAo = 0
            If DA < 0 Then DA = 0
          ElseIf Val(.Item(.Row, 26) & "") >= Val(DayRate) And Val(Val(HRABasic) * 0.6) < Val(DayRate) Then
            BasicO = Val(DayRate)
            Basic = Val(DayRate)
            DAo = Format(Val(Val(HRABasic) - Val(BasicO)) * 0.6, "0")
            DA = Format(Val(HRABasic) - Val((Val(BasicO) + Val(DAo))), "0")
            If DAo < 0 Then DAo = 0
            If DA < 0 Then DA = 0
          Else
            If Val(HRABasic) * 0.6 < Val(DayRate) Then
              BasicO = Val(HRABasic)
              DAo = 0
              DA = 0
            Else
              BasicO = Format((Val(HRABasic) * 0.6), "0")
              DAo = Format(Val(Val(HRABasic) - Val(BasicO)) * 0.6, "0")
              DA = Format(Val(HRABasic) - Val((Val(BasicO) + Val(DAo))), "0")
            End If
          End If

          ' DA1 is 13.6 percent of the basic part, rounded. With 600 it is 82.
          DA1 = Format((Val(BasicO) * 0.136), "0")

          ' A basic above ESIAMTALLOWVALUE gets no 3.25 percent amount. Otherwise the amount is
          ' taken on the full split: 1200 gives 39.
          If Val(Basic) > Val(ESIAMTALLOWVALUE) Then
            HRA = 0
          Else
            HRA = Format(Val(Val(BasicO) + Val(DAo) + Val(DA)) * 0.0325, "0")
          End If

          ' For this code the 12 percent is taken on Basic, which may already have been replaced
          ' by the day rate. Other codes take it on BasicO. The 0.75 percent amount follows the
          ' same ceiling rule as the 3.25 percent one.
          If Trim(UCase(conset.compcode)) = "SRR74" Then
            BataAmt = Format((Val(Basic) * 0.12), "0")
            If Val(Basic) > Val(ESIAMTALLOWVALUE) Then
              TotalESI = 0
            Else
              TotalESI = Format(Val(Val(BasicO) + Val(DAo) + Val(DA)) * 0.0075, "0")
            End If
          Else
            BataAmt = Format((Val(BasicO) * 0.12), "0")
            If Val(Basic) > Val(ESIAMTALLOWVALUE) Then
              TotalESI = 0
            Else
              TotalESI = Format(Val(Val(BasicO) + Val(DAo) + Val(DA)) * 0.0075, "0")
            End If
          End If

          ' With a split, TotalHRA gathers the 12 percent and 0.75 percent deductions. TmpBasic is
          ' the split less those deductions and TotalSalary: 1000 less 80 and 100 gives 820.
          ' TotalPF adds back DA1 and HRA.
          If Val(.Item(.Row, 44) & "") = 0 Then
            TotalBasic = Val(Basic) + Val(DAo) + Val(DA) - Val(TotalSalary)
          Else
            TotalBasic = Val(BasicO) + Val(DAo) + Val(DA)
            TotalHRA = Val(BataAmt) + Val(TotalESI)
            TmpBasic = Val(TotalBasic) - Val(Val(TotalHRA) + Val(TotalSalary))
            TotalPF = Val(BasicO) + Val(DAo) + Val(DA) - Val(TotalSalary) + Val(DA1) + Val(HRA)
          End If

          .Item(.Row, 27) = BasicO
          .Item(.Row, 28) = DAo
          .Item(.Row, 29) = DA
          .Item(.Row, 31) = DA1
          .Item(.Row, 32) = HRA
          .Item(.Row, 33) = BataAmt
          .Item(.Row, 34) = TotalESI
          .Item(.Row, 35) = TotalBasic
          .Item(.Row, 36) = TotalHRA
          .Item(.Row, 37) = TmpBasic
          .Item(.Row, 38) = TotalPF

          ' Column 42 decides where the net amount less column 39 goes. Any value other than "Y"
          ' sends it to column 40, and "Y" sends it to column 41.
          If UCase(Trim(Msf.Item(Msf.Row, 42) & "")) <> "Y" Then
            .Item(.Row, 40) = TmpBasic - (Val(.Item(.Row, 39) & ""))
          Else
            .Item(.Row, 41) = TmpBasic - (Val(.Item(.Row, 39) & ""))
          End If
          If Val(.Item(.Row, 44) & "") = 0 Then
            .Item(.Row, 41) = TotalBasic
          End If
          ' Both payout columns are rounded to whole numbers before the later steps read them.
          .Item(.Row, 41) = Format(Val(.Item(.Row, 41) & ""), "0")
          .Item(.Row, 40) = Format(Val(.Item(.Row, 40) & ""), "0")
2:
          HRABasic = 0 : Basic = 0 : BasicO = 0 : DAo = 0 : DA = 0 : DA1 = 0 : HRA = 0 : BataAmt = 0 : TotalESI = 0
          TotalSalary = 0 : TotalBasic = 0 : TotalHRA = 0 : TotalDA = 0 : TmpBasic = 0 : TmpDA = 0 : TmpHRA = 0 : TotalPF = 0

          ' Column 56 takes the minus amount from column 18 and column 52 takes the plus amount
          ' from column 17. Both are read after the label, so they are set even when the split is
          ' skipped.
          .Item(.Row, 56) = .Item(.Row, 18)
          .Item(.Row, 52) = .Item(.Row, 17)

          Dim Adjv, OutsAdjv As Double
          Adjv = 0 : OutsAdjv = 0
          ' After a skipped split, column 40 holds 0 and column 41 still holds its earlier value.
          Adjv = Val(.Item(.Row, 40) & "")
          OutsAdjv = Val(.Item(.Row, 41) & "")

          ' Same test as for the fines. Column 53 comes out as columns 52, 40, 41 and 56 added
          ' together on every branch. On the negative-leave branch column 56 is placed in column
          ' 51 rather than added separately.
          If Val(.Item(.Row, 14) & "") > Val(.Item(.Row, 16) & "") Or Val(.Item(.Row, 14) & "") > 0 Then
            .Item(.Row, 51) = (Val(Adjv) + Val(OutsAdjv))
            .Item(.Row, 53) = Val(.Item(.Row, 52) & "") + Val(.Item(.Row, 51) & "") + Val(.Item(.Row, 56) & "")
          ElseIf Val(.Item(.Row, 14) & "") < 0 Then
            .Item(.Row, 51) = (Val(Adjv) + Val(OutsAdjv) + Val(.Item(.Row, 56) & ""))
            .Item(.Row, 53) = Val(.Item(.Row, 52) & "") + Val(.Item(.Row, 51) & "")
          Else
            .Item(.Row, 51) = (Val(Adjv) + Val(OutsAdjv))
            .Item(.Row, 53) = Val(.Item(.Row, 52) & "") + Val(.Item(.Row, 51) & "") + Val(.Item(.Row, 56) & "")
          End If

          TotalSalary = Val(.Item(.Row, 56) & "")
          Basic = Val(.Item(.Row, 50) & "")

          ' A column 50 basic below the day rate, with a non-zero split base in column 44, records
          ' the shortfall in column 57. For example, 150 against 200 gives 50. Otherwise column 57
          ' keeps its previous value.
          If Basic < Val(DayRate) And Val(.Item(.Row, 44) & "") > 0 Then
            .Item(.Row, 57) = Val(DayRate) - Basic
          End If

          Dim Loanflag As Boolean

          Dim AmountRec, AmountInC As Double

          Loanflag = False

          AmountRec = 0
          AmountInC = 0

          ' The advance and jewel deduction columns are cleared before the month's SALARY ADJT
          ' receipts are summed into them.
          .Item(.Row, 54) = 0 : .Item(.Row, 55) = 0
          ' Only receipts count toward the sum. Each Flag and BType group adds to one side of each
          ' split: BREC or BPAY goes to bank and anything else to cash, and flag PB goes to column
          ' 54 and any other flag to column 55.
          DataRs = conset.SKDATA("Select sum(case when RecIss='R' then Amount else 0 end) BalAmount,isnull(Flag,'') Flag,isnull(BType,'') Btype from outstanding where isnull(de,'')<>'Y' and  month(RDate)= " & Month(Format(Me.DtpToDate.Value, "dd/MMM/yyyy")) & " and year(RDate)=" & Year(Format(Me.DtpToDate.Value, "dd/MMM/yyyy")) & "  and Remarks='SALARY ADJT' and Cuscode=" & Val(.Item(.Row, 4) & "") & " group by isnull(Flag,''),isnull(BType,'') ", conset.TranCon)
          While DataRs.Read

            If UCase(Trim(DataRs.Item("Btype") & "")) = "BREC" Or UCase(Trim(DataRs.Item("Btype") & "")) = "BPAY" Then
              AmountRec = AmountRec + Val(DataRs.Item("BalAmount") & "")
            Else
              AmountInC = AmountInC + Val(DataRs.Item("BalAmount") & "")
            End If

            If UCase(Trim(DataRs.Item("Flag") & "")) = "PB" Then
              .Item(.Row, 54) = Val(.Item(.Row, 54) & "") + Val(DataRs.Item("BalAmount") & "")
            Else
              .Item(.Row, 55) = Val(.Item(.Row, 55) & "") + Val(DataRs.Item("BalAmount") & "")
            End If
          End While

          ' Column 22 was cleared earlier, so it adds 0 here. The bank payout is reduced by the
          ' bank-side adjustments.
          Adjv = Adjv + Val(.Item(.Row, 22) & "") - Val(AmountRec)

          ' Total deductions are advance, jewel, the minus amount and the shortfall.
          .Item(.Row, 58) = Val(.Item(.Row, 54) & "") + Val(.Item(.Row, 55) & "") + Val(.Item(.Row, 56) & "") + Val(.Item(.Row, 57) & "")

          .Item(.Row, 59) = Adjv

          ' The balance is the total less deductions and the bank payout. With 1000, 300 and 500
          ' it is 200.
          .Item(.Row, 60) = Val(.Item(.Row, 53) & "") - Val(Val(.Item(.Row, 58) & "") + Val(Adjv))
          .Item(.Row, 40) = Adjv
          ' The cash-side adjustments are taken off column 41 only when it is positive.
          If Val(.Item(.Row, 41) & "") > 0 Then .Item(.Row, 41) = Val(.Item(.Row, 41) & "") - AmountInC

          ' Column 45 holds both kinds of adjustment together. It is rounded just below.
          .Item(.Row, 45) = AmountRec + AmountInC

          .Item(.Row, 41) = Format(Val(.Item(.Row, 41) & ""), "0")
          .Item(.Row, 60) = Format(Val(.Item(.Row, 60) & ""), "0")
          .Item(.Row, 58) = Format(Val(.Item(.Row, 58) & ""), "0")
          .Item(.Row, 45) = Format(Val(.Item(.Row, 45) & ""), "0")

          Dim OpeJelAmount, CurJelAmount, AdjJelAmount, BalJelAmount As Double
          Dim OpeAdvAmount, CurAdvAmount, AdjAdvAmount, BalAdvAmount As Double
          OpeAdvAmount = 0 : OpeJelAmount = 0 : CurAdvAmount = 0 : CurJelAmount = 0
          AdjAdvAmount = 0 : AdjJelAmount = 0 : BalAdvAmount = 0 : BalJelAmount = 0

          ' For this code, current and adjusted jewel start from column 55, and the queries below
          ' add to that.
          If Trim(UCase(conset.compcode)) = "SRR74" Then
            CurJelAmount = Val(.Item(.Row, 55) & "")
            AdjJelAmount = Val(.Item(.Row, 55) & "")
          End If

          ' Builds the first day of the To date's month as text in the form "01", month
          ' abbreviation, year, and parses it with CDate. The opening balances cover entries
          ' before this cutoff.
          DtpTmpDate.Value = CDate("01" & Format(Me.DtpToDate.Value, "MMM") & Format(Me.DtpToDate.Value, "yyyy"))

          ' The opening balance counts issues as positive and anything else as negative. Flag PB
          ' goes to advances and any other flag to jewels.
          DataRs = conset.SKDATA("Select sum(case when RecIss='I' then Amount else -Amount end) BalAmount,isnull(Flag,'') Flag from outstanding where isnull(de,'')<>'Y' and RDate<'" & Format(DtpTmpDate.Value, "dd/MMM/yyyy") & "'  and Cuscode=" & Val(.Item(.Row, 4) & "") & " group by isnull(Flag,'') ", conset.TranCon)
          While DataRs.Read
            If UCase(Trim(DataRs.Item("Flag") & "")) = "PB" Then
              OpeAdvAmount = Val(OpeAdvAmount) + Val(DataRs.Item("BalAmount") & "")
            Else
              OpeJelAmount = Val(OpeJelAmount) + Val(DataRs.Item("BalAmount") & "")
            End If
          End While

          ' The current movement is the month's entries other than SALARY ADJT, with issues
          ' counted as positive.
          DataRs = conset.SKDATA("Select sum(case when RecIss='I' then Amount else -Amount end) BalAmount,isnull(Flag,'') Flag from outstanding where isnull(de,'')<>'Y' and month(RDate)= " & Month(Format(Me.DtpToDate.Value, "dd/MMM/yyyy")) & " and year(RDate)=" & Year(Format(Me.DtpToDate.Value, "dd/MMM/yyyy")) & " and isnull(Remarks,'')<>'SALARY ADJT' and Cuscode=" & Val(.Item(.Row, 4) & "") & " group by isnull(Flag,'') ", conset.TranCon)
          While DataRs.Read

            If UCase(Trim(DataRs.Item("Flag") & "")) = "PB" Then
              CurAdvAmount = Val(CurAdvAmount) + Val(DataRs.Item("BalAmount") & "")
            Else
              CurJelAmount = Val(CurJelAmount) + Val(DataRs.Item("BalAmount") & "")
            End If
          End While

          ' The adjustments are the month's SALARY ADJT entries, with receipts counted as
          ' positive. This is the opposite sign to the other three queries.
          DataRs = conset.SKDATA("Select sum(case when RecIss='R' then Amount else -Amount end) BalAmount,isnull(Flag,'') Flag from outstanding where isnull(de,'')<>'Y' and month(RDate)= " & Month(Format(Me.DtpToDate.Value, "dd/MMM/yyyy")) & " and year(RDate)=" & Year(Format(Me.DtpToDate.Value, "dd/MMM/yyyy")) & " and Remarks='SALARY ADJT' and Cuscode=" & Val(.Item(.Row, 4) & "") & " group by isnull(Flag,'') ", conset.TranCon)
          While DataRs.Read

            If UCase(Trim(DataRs.Item("Flag") & "")) = "PB" Then
              AdjAdvAmount = Val(AdjAdvAmount) + Val(DataRs.Item("BalAmount") & "")
            Else
              AdjJelAmount = Val(AdjJelAmount) + Val(DataRs.Item("BalAmount") & "")
            End If
          End While

          DtpTmpDate.Value = CDate("01" & Format(Me.DtpToDate.Value, "MMM") & Format(Me.DtpToDate.Value, "yyyy"))
          ' Moving the cutoff to the first day of the next month makes the closing balance include
          ' the whole To month.
          DtpTmpDate.Value = DateAdd(DateInterval.Month, 1, DtpTmpDate.Value)

          DataRs = conset.SKDATA("Select sum(case when RecIss='I' then Amount else -Amount end) BalAmount,isnull(Flag,'') Flag from outstanding where isnull(de,'')<>'Y' and RDate<'" & Format(DtpTmpDate.Value, "dd/MMM/yyyy") & "'  and Cuscode=" & Val(.Item(.Row, 4) & "") & " group by isnull(Flag,'') ", conset.TranCon)
          While DataRs.Read
            If UCase(Trim(DataRs.Item("Flag") & "")) = "PB" Then
              BalAdvAmount = Val(BalAdvAmount) + Val(DataRs.Item("BalAmount") & "")
            Else
              BalJelAmount = Val(BalJelAmount) + Val(DataRs.Item("BalAmount") & "")
            End If
          End While

          ' Columns 63 to 70 are the ones F3 posts to StaffSalary as the opening, current,
          ' adjusted and balance figures.
          .Item(.Row, 63) = OpeAdvAmount
          .Item(.Row, 64) = CurAdvAmount
          .Item(.Row, 65) = AdjAdvAmount
          .Item(.Row, 66) = BalAdvAmount
          .Item(.Row, 67) = OpeJelAmount
          .Item(.Row, 68) = CurJelAmount
          .Item(.Row, 69) = AdjJelAmount
          .Item(.Row, 70) = BalJelAmount

        End With
      End If

    ElseIf e.KeyCode = Keys.A And StrType = "FINAL" Then

      Dim m, N As Integer

      Dim s As C1.Win.C1FlexGrid.CellStyle

      Dim st As C1.Win.C1FlexGrid.CellStyle

      With Msf

        st = Nothing
        st = .Styles.Add("Yellow")
        st.BackColor = Color.Yellow

        s = Nothing
        s = .Styles.Add("White")
        s.BackColor = Color.White

        ' Row 0 is the header and is skipped. Every data row is marked "Y" and every cell in it,
        ' including fixed columns, is shaded yellow.
        For m = 1 To .Rows.Count - 1
          .Item(m, 20) = "Y"
          For N = 0 To .Cols.Count - 1
            .SetCellStyle(m, N, st)
          Next
        Next
      End With
    ElseIf e.KeyCode = Keys.R And StrType = "FINAL" Then

      Dim m, N As Integer

      Dim s As C1.Win.C1FlexGrid.CellStyle

      Dim st As C1.Win.C1FlexGrid.CellStyle

      With Msf

        st = Nothing
        st = .Styles.Add("Yellow")
        st.BackColor = Color.Yellow

        s = Nothing
        s = .Styles.Add("White")
        s.BackColor = Color.White

        ' Clears the mark on every data row and shades every cell white, so F3 then posts nothing.
        For m = 1 To .Rows.Count - 1
          .Item(m, 20) = "N"
          For N = 0 To .Cols.Count - 1
            .SetCellStyle(m, N, s)
          Next
        Next
      End With
    ElseIf e.KeyCode = Keys.Space And StrType = "FINAL" Then

      Dim N, R As Integer
      Dim s As C1.Win.C1FlexGrid.CellStyle
      Dim st As C1.Win.C1FlexGrid.CellStyle

      With Msf

        st = Nothing
        st = .Styles.Add("Yellow")
        st.BackColor = Color.Yellow

        s = Nothing
        s = .Styles.Add("White")
        s.BackColor = Color.White

        N = .Row

        ' The comparison is exact, so a mark other than "Y" is treated as unmarked and becomes
        ' "Y".
        If .Item(.Row, 20) = "Y" Then

          .Item(.Row, 20) = "N"
          For R = 0 To .Cols.Count - 1
            .SetCellStyle(N, R, s)
          Next

        Else
          .Item(.Row, 20) = "Y"
          For R = 0 To .Cols.Count - 1
            .SetCellStyle(N, R, st)
          Next
        End If

      End With

    ElseIf e.KeyCode = Keys.F1 Then

      With Msf

        Dim BankAdjt, CashAdjt As Double

        BankAdjt = 0 : CashAdjt = 0

        Dim AdjRs As SqlDataReader
        ' Reads the same SALARY ADJT receipts that L uses, for the current row's customer and the
        ' To date's month, and splits them into bank and cash the same way. The grid is not
        ' changed.
        AdjRs = conset.SKDATA("Select sum(case when RecIss='R' then Amount else 0 end) BalAmount,isnull(Flag,'') Flag,isnull(BType,'') Btype from outstanding where isnull(de,'')<>'Y' and month(RDate)= " & Month(Format(Me.DtpToDate.Value, "dd/MMM/yyyy")) & " and year(RDate)=" & Year(Format(Me.DtpToDate.Value, "dd/MMM/yyyy")) & " and Remarks='SALARY ADJT' and Cuscode=" & Val(.Item(.Row, 4) & "") & " group by isnull(Flag,''),isnull(BType,'') ", conset.TranCon)
        While AdjRs.Read
          If UCase(Trim(AdjRs.Item("Btype") & "")) = "BREC" Or UCase(Trim(AdjRs.Item("Btype") & "")) = "BPAY" Then
            BankAdjt = BankAdjt + Val(AdjRs.Item("BalAmount") & "")
          Else
            CashAdjt = CashAdjt + Val(AdjRs.Item("BalAmount") & "")
          End If
        End While
        ' The reader is closed before the message box opens.
        AdjRs.Close()
        MsgBox("Cash Adjt : " & CashAdjt & vbCrLf & " Bank Adjt : " & BankAdjt)
      End With

    End If

  End Sub

End Class
