' Handles keyboard commands on the form's two grids and on its department and name inputs. On the
' late-arrivals grid, F3 asks for confirmation and a typed password. It then flags the date
' range's existing StaffLatePay rows as deleted and inserts one row per qualifying grid line, all
' in one transaction. C edits an amount, F1 toggles detail columns, P prints, F4 exports to Excel,
' and Escape hands focus back to the other grid, whose Enter handler shows the key help. The name
' box searches that other grid, continuing from the row after the current one.
Imports System.Data.OleDb
Partial Public Class FrmAttendance
    Inherits System.Windows.Forms.Form

    Private Sub MsfAttnd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfAttnd.KeyDown
        ' Escape swaps the visible grid; focusing C1FlexGrid1 raises its Enter event, which
        ' refreshes the help line.
        If e.KeyCode = Keys.Escape Then
            MsfAttnd.Visible = False
            C1FlexGrid1.Visible = True
            C1FlexGrid1.Focus()
        ElseIf e.KeyCode = Keys.F3 Then
            ' The entry is trimmed and upper-cased before the check, so " upd " is accepted; any
            ' other text, or an empty return, stops before the database is touched.
            If MsgBox("Do You Want UpDate", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "J.Sample") = MsgBoxResult.Yes Then
                MsgReturn = ""
                MsgMessage = "Enter Password"
                MsgTitle = "J.Sample"
                FrmMsgBox.TxtInput.PasswordChar = "*"
                FrmMsgBox.TxtInput.Text = ""
                MsgShow = "3"
                FrmMsgBox.ShowDialog()
                ' The mask is cleared after the dialog closes so later uses of the same input box
                ' show plain text.
                FrmMsgBox.TxtInput.PasswordChar = ""
                If UCase(Trim(MsgReturn)) <> "UPD" Then
                    MsgBox("Invalid  Password")
                    Exit Sub
                End If
                ' Every statement of the posting runs in one transaction on a connection of its own,
                ' opened by the first statement. A statement that fails shows its error and returns
                ' False; the Exit Sub after its message leaves before the commit, and Finally rolls
                ' back everything this posting marked or wrote, earlier rows included.
                Dim TrnCon As New SqlClient.SqlConnection(MainStr), Trn As SqlClient.SqlTransaction = Nothing
                Try
                With MsfAttnd
                    ' Marks every row in the range that is not already flagged, recording the user
                    ' code, date and time, so earlier postings stay in the table but are
                    ' superseded by the inserts below. The range includes both end dates. The time
                    ' is built without padding, so 9:05:07 is written as 9:5:7.
                    If SKCREATE("Update StaffLatePay set De='Y',DeDated='" & Now.ToString("dd/MMM/yyyy") & "',DeStaff=" & Val(frmRENVARA.lblusercode.Text) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "', DelReason='Previous Data' where RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(De,'')<>'Y' ", Trn, TrnCon) Then
                    Else
                        MsgBox("Create Error Kindly ReTry")
                        Exit Sub
                    End If
                    ' Row 0 is the fixed header, so the scan starts at 1. Only rows whose column 2
                    ' is a positive number are posted; Val turns a blank or text cell into 0,
                    ' which skips the row.
                    For R = 1 To .Rows.Count - 1
                        If Val(.Item(R, 2) & "") > 0 Then
                            StrColumn = "RDate" & ","
                            ' For a single day every row takes the from-date. For a longer range
                            ' each row supplies its own date in column 0, and a row with no date
                            ' there is skipped.
                            If DtpFrDate.Value <> DtpToDate.Value Then
                                If Trim(.Item(R, 0) & "") = "" Then GoTo NEXT_ROW
                                StrInsert = "'" & Replace(Trim(.Item(R, 0) & ""), "'", "''") & "',"
                            Else
                                StrInsert = "'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "',"
                            End If
                            ' Each column name is paired with the grid cell on the next line, so
                            ' the two lists stay in the same order. Text cells are quoted with
                            ' single quotes doubled; numeric cells pass through Val, so a blank
                            ' cell becomes 0.
                            StrColumn = StrColumn + "Branch" + ","
                            StrInsert = StrInsert & Val(.Item(R, 22) & "") & ","
                            StrColumn = StrColumn + "Designation" + ","
                            StrInsert = StrInsert + "'" & Replace(Trim(.Item(R, 23) & ""), "'", "''") & "',"
                            StrColumn = StrColumn + "Department" + ","
                            StrInsert = StrInsert + "'" & Replace(Trim(.Item(R, 1) & ""), "'", "''") & "',"
                            StrColumn = StrColumn + "Oper_Code" + ","
                            StrInsert = StrInsert & Val(.Item(R, 2) & "") & ","
                            StrColumn = StrColumn + "AttnCode" + ","
                            StrInsert = StrInsert + "'" & Replace(Trim(.Item(R, 3) & ""), "'", "''") & "',"
                            StrColumn = StrColumn + "FInTime" + ","
                            StrInsert = StrInsert + "'" & Replace(Trim(.Item(R, 18) & ""), "'", "''") & "',"
                            StrColumn = StrColumn + "FOutTime" + ","
                            StrInsert = StrInsert + "'" & Replace(Trim(.Item(R, 19) & ""), "'", "''") & "',"
                            StrColumn = StrColumn + "SInTime" + ","
                            StrInsert = StrInsert + "'" & Replace(Trim(.Item(R, 20) & ""), "'", "''") & "',"
                            StrColumn = StrColumn + "SOutTime" + ","
                            StrInsert = StrInsert + "'" & Replace(Trim(.Item(R, 21) & ""), "'", "''") & "',"
                            StrColumn = StrColumn + "Couns" + ","
                            StrInsert = StrInsert & Val(.Item(R, 9) & "") & ","
                            StrColumn = StrColumn + "Extra" + ","
                            StrInsert = StrInsert & Val(.Item(R, 10) & "") & ","
                            StrColumn = StrColumn + "AMLate" + ","
                            StrInsert = StrInsert & Val(.Item(R, 11) & "") & ","
                            StrColumn = StrColumn + "PMLate" + ","
                            StrInsert = StrInsert & Val(.Item(R, 12) & "") & ","
                            StrColumn = StrColumn + "LuLate" + ","
                            StrInsert = StrInsert & Val(.Item(R, 13) & "") & ","
                            StrColumn = StrColumn + "NILate" + ","
                            StrInsert = StrInsert & Val(.Item(R, 24) & "") & ","
                            StrColumn = StrColumn + "ActWages" + ","
                            StrInsert = StrInsert & Val(.Item(R, 17) & "") & ","
                            StrColumn = StrColumn + "Wages" + ","
                            StrInsert = StrInsert & Val(.Item(R, 14) & "") & ","
                            StrColumn = StrColumn + "DepartmentCode" + ","
                            StrInsert = StrInsert & Val(.Item(R, 16) & "") & ","
                            StrColumn = StrColumn + "UpStaff" + ","
                            StrInsert = StrInsert & Val(frmRENVARA.lblusercode.Text) & ","
                            StrColumn = StrColumn + "UpDated" + ","
                            StrInsert = StrInsert + "'" & Now.ToString("dd/MMM/yyyy") & "',"
                            ' The last column and value carry no trailing comma, which keeps both
                            ' lists the same length for the insert.
                            StrColumn = StrColumn + "UpTime"

                            StrInsert = StrInsert + "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "'"

                            ' A failed insert leaves through Exit Sub inside the Try, so Finally
                            ' rolls back the flagging and every row inserted so far.
                            If SKCREATE("Insert into StaffLatePay (" & StrColumn & ") values (" & StrInsert & ") ", Trn, TrnCon) = False Then
                                MsgBox("Insert Failed Kindly ReTry")
                                Exit Sub
                            End If
                        End If
' TopRow is set for every row, skipped ones included, so the grid scrolls along as the posting
' runs.
NEXT_ROW:               .TopRow = R
                    Next
                End With
                ' Trn is cleared right after the commit so that Finally does not try to roll back
                ' a finished transaction.
                If Trn IsNot Nothing Then Trn.Commit() : Trn = Nothing
                Finally
                If Trn IsNot Nothing Then Trn.Rollback()
                TrnCon.Close()
                End Try
                ' Reached only when every statement succeeded, because each failure path exits
                ' earlier.
                MsgBox("Update Success")
            End If
        ElseIf e.KeyCode = Keys.C Then
            ' A cancelled or empty entry leaves the row as it was; otherwise Val of the entry is
            ' written to column 14, the value saved as Wages.
            Dim AA As String = Trim(InputBox("Enter the Change Amount", "J.Sample"))
            If AA = "" Then Exit Sub
            MsfAttnd.Item(MsfAttnd.Row, 14) = Val(AA)
        ElseIf e.KeyCode = Keys.F1 Then
            ' Only the listed company codes can toggle; for any other code F1 does nothing. The
            ' visibility of column 5 decides the direction, so columns 5 to 8 always show or hide
            ' together.
            If UCase(Trim(compcode)) = "SRR34" Or UCase(Trim(compcode)) = "SRRM0" Or UCase(Trim(compcode)) = "SRRD2" Or UCase(Trim(compcode)) = "SRR50" Or UCase(Trim(compcode)) = "SRRA2" Or UCase(Trim(compcode)) = "SRR76" Or UCase(Trim(compcode)) = "SRR55" Or UCase(Trim(compcode)) = "SRR74" Or UCase(Trim(compcode)) = "SRR54" Or UCase(Trim(compcode)) = "KPAYR" Or UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR99" Then
                With MsfAttnd
                    If .Cols(5).Visible = True Then
                        .Cols(5).Visible = False
                        .Cols(6).Visible = False
                        .Cols(7).Visible = False
                        .Cols(8).Visible = False
                    Else
                        .Cols(5).Visible = True
                        .Cols(6).Visible = True
                        .Cols(7).Visible = True
                        .Cols(8).Visible = True
                    End If
                End With
            End If
        ElseIf e.KeyCode = Keys.P Then
            Dim SPS As Printing.PrintDocument
            SPS = MsfAttnd.PrintParameters.PrintDocument
            Dim Str As String
            Str = "LATE COMMERS " + Format(DtpFrDate.Value, "dd/MMM/yyyy") + " - " + Format(DtpToDate.Value, "dd/MMM/yyyy")
            ' The title carries the selected date range. In the footer, the page text follows two
            ' tab characters, and {0} and {1} receive the page number and the page count. Page
            ' setup, preview and print dialogs are all shown.
            MsfAttnd.PrintGrid("LATECOMMERS", C1.Win.C1FlexGrid.PrintGridFlags.FitToPageWidth Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPrintDialog, Str, "" & Chr(9) & Chr(9) & "Page {0} of {1}")


        ElseIf e.KeyCode = Keys.F4 Then

            Dim fd As New SaveFileDialog
            Dim stFileName As String = ""

            fd.Filter = "(*.xls)|*.xls"

            ' Cancelling leaves the name empty, which is reported as an invalid file, and nothing
            ' is saved.
            If fd.ShowDialog = Windows.Forms.DialogResult.OK Then
                stFileName = fd.FileName
            End If
            fd.Dispose()
            If Trim(stFileName) = "" Then
                MsgBox("InValid File")
                Exit Sub
            End If
            ' The header rows are written with the data.
            MsfAttnd.SaveExcel(stFileName, "LATECOMMERS", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)

            Dim vobject As Object
            Try
                ' Excel is reached by late binding. A failure to create it is caught and turned
                ' into Nothing, which gives the message below; the .xls file has already been
                ' saved by then.
                vobject = CreateObject("Excel.Application")
            Catch ex As Exception
                vobject = Nothing
            End Try
            If vobject Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine." & " This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                Exit Sub
            End If

            vobject.Workbooks.Open(stFileName)
            vobject.Visible = True
        End If
    End Sub

    Private Sub MsfAttnd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfAttnd.Click

    End Sub

    Private Sub CboDepartment_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboDepartment.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpFrDate.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' Reloads the departments ordered by name. Only rows whose active flag is 'N' are left
            ' out, so a null flag counts as active.
            CboDepartment = FillComboBox(CboDepartment, "select Department Name,DepartmentCode Code from Department where isnull(active,'')<>'N' order by Department", MainCon, "ALL")
        End If
    End Sub

    Private Sub CboDepartment_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboDepartment.Enter
        ' Called with 1 on entry and with 0 by the Leave handler below, so the two calls always
        ' come in pairs.
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboDepartment_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboDepartment.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtName.KeyDown
        If e.KeyCode = Keys.Enter Then
            Dim R As Integer
            Dim FND As String
            ' Each Enter first moves one row forward, wrapping from the last row back to 1, so
            ' pressing it again finds the next match instead of the same one. With data rows 1 to
            ' 5 (Rows.Count 6) and row 5 current, the search restarts at row 1.
            If C1FlexGrid1.Rows.Count - 1 = C1FlexGrid1.Row Then
                C1FlexGrid1.Row = 1
            Else
                C1FlexGrid1.Row = C1FlexGrid1.Row + 1
            End If
FIRSTS:
            If Trim(TxtName.Text) = "" Then Exit Sub
            With C1FlexGrid1
                FND = ""
                If .Row < 1 Then Exit Sub
                ' Matches a case-insensitive substring of column 2, from the current row to the
                ' end; blank cells are skipped.
                For R = .Row To .Rows.Count - 1
                    If Trim(.Item(R, 2) & "") <> "" Then
                        FND = InStr(UCase(Trim(.Item(R, 2) & "")), UCase(Trim(TxtName.Text)))
                        If FND > 0 Then
                            .Row = R
                            .Focus()
                            Exit Sub
                        End If
                    End If
                Next R
                ' With no match, the row returns to 1. Answering Yes repeats the search from row 1
                ' through FIRSTS, and No leaves the selection at row 1.
                .Row = 1
                If MsgBox("No Record Found Are You Find First", MsgBoxStyle.YesNo, "J.Sample") = MsgBoxResult.Yes Then GoTo FIRSTS
            End With
        End If
    End Sub

    Private Sub C1FlexGrid1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles C1FlexGrid1.Enter
        ' Shown whenever this grid gets focus, including when Escape returns from the
        ' late-arrivals grid.
        LblHelp.Text = "[F4] EXCEL POSTING  [P] PRINT  [A] SELECT ALL  [R] REMOVE ALL  [SPACEBAR] SELECT/UNSELECT PARTICULAR RECORD [F3] UPDATE [F1] DETAILS "
    End Sub

End Class
