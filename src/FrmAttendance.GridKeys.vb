' Handles keyboard commands on the attendance grid. Column 16 of each data row holds a Y/N
' selection flag: A, R and Space set or toggle it and colour the row yellow or white to match. F3
' posts the flagged rows. After a count, a confirmation and a password prompt, it marks matching
' stored records as deleted for the range in DtpFrDate and DtpToDate, then inserts one fresh
' record per row, all through SKCREATE in one transaction. F4 exports the grid and opens it in
' Excel, P prints it, and F1, F2 and F7 swap the grid for MsfAttnd.
Imports C1.Win.C1FlexGrid
Partial Public Class FrmAttendance
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The nested Else chain tests e.KeyCode one key at a time, so at most one command runs per
    ''' press, and a key not listed does nothing.
    ''' </summary>
    Private Sub C1FlexGrid1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles C1FlexGrid1.KeyDown

        If e.KeyCode = Keys.F4 Then
            Dim dig As New SaveFileDialog
            Dim SheetPath As String = ""

            dig.Filter = "(*.xlsx)|*.xlsx|(*.xls)|*.xls"
            ' Cancelling the dialog leaves SheetPath empty, and the check below turns that into
            ' the invalid-file message.
            If dig.ShowDialog = Windows.Forms.DialogResult.OK Then
                SheetPath = dig.FileName
            End If
            dig.Dispose()

            ' Trim makes a whitespace-only name count as empty too.
            If Trim(SheetPath) = "" Then MsgBox("InValid File") : Exit Sub
            ' IncludeFixedCells writes the header row and fixed columns as well. The file is saved
            ' before Excel is looked for, so it stays on disk even when Excel cannot be started.
            C1FlexGrid1.SaveExcel(SheetPath, "Attandence", FileFlags.IncludeFixedCells)
            Dim ObjExcel As Object
            Try
                ' CreateObject binds late through COM, so any failure to start Excel is caught
                ' here and reported below as not installed.
                ObjExcel = CreateObject("Excel.Application", )
            Catch ex As Exception
                ObjExcel = Nothing
            End Try
            If ObjExcel Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical) : Exit Sub
            End If
            ' The saved file opens in a visible Excel window, and the workbook is left open there
            ' for the user.
            ObjExcel.Workbooks.Open(SheetPath)
            ObjExcel.Visible = True
        Else
            If e.KeyCode = Keys.A Then

                With C1FlexGrid1
                    Dim Style2 As CellStyle
                    Style2 = Nothing
                    ' Yellow marks a selected row and white an unselected one; the R and Space
                    ' branches build the same pair.
                    Style2 = .Styles.Add("Yellow")
                    Style2.BackColor = Color.Yellow

                    Dim Style1 As CellStyle
                    Style1 = Nothing
                    Style1 = .Styles.Add("White")
                    Style1.BackColor = Color.White

                    ' Row 0 is the header, so the loop starts at 1. Every column, fixed column 0
                    ' included, gets the style so the whole row is coloured.
                    For R As Integer = 1 To .Rows.Count - 1
                        ' Column 16 is the selection flag that F3 counts and posts.
                        .Item(R, 16) = "Y"
                        For C = 0 To .Cols.Count - 1
                            .SetCellStyle(R, C, Style2)
                        Next
                    Next
                End With
            Else


                If e.KeyCode = Keys.R Then
                    With C1FlexGrid1
                        Dim Style2 As CellStyle
                        Style2 = Nothing
                        Style2 = .Styles.Add("Yellow")
                        Style2.BackColor = Color.Yellow

                        Dim Style1 As CellStyle
                        Style1 = Nothing
                        Style1 = .Styles.Add("White")
                        Style1.BackColor = Color.White

                        ' Mirrors the A branch: every data row is cleared to "N" and painted
                        ' white.
                        For R As Integer = 1 To .Rows.Count - 1
                            .Item(R, 16) = "N"
                            For C = 0 To .Cols.Count - 1
                                .SetCellStyle(R, C, Style1)
                            Next
                        Next
                    End With
                Else

                    If e.KeyCode = Keys.Space Then
                        With C1FlexGrid1
                            Dim Style2 As CellStyle
                            Style2 = Nothing
                            Style2 = .Styles.Add("Yellow")
                            Style2.BackColor = Color.Yellow

                            Dim Style1 As CellStyle
                            Style1 = Nothing
                            Style1 = .Styles.Add("White")
                            Style1.BackColor = Color.White

                            ' Only the current row (.Row) is toggled, and R keeps its index for
                            ' the style loops.
                            Dim R As Integer = .Row
                            ' The test is exact. "Y" becomes "N" and turns white, while any other
                            ' value, such as blank, "y" or " Y", becomes "Y" and turns yellow.
                            If .Item(.Row, 16) = "Y" Then
                                .Item(.Row, 16) = "N"
                                For C = 0 To .Cols.Count - 1
                                    .SetCellStyle(R, C, Style1)
                                Next
                            Else
                                .Item(.Row, 16) = "Y"

                                For C = 0 To .Cols.Count - 1
                                    .SetCellStyle(R, C, Style2)
                                Next
                            End If
                        End With

                    Else

                        If e.KeyCode = Keys.P Then
                            Dim obj As Printing.PrintDocument = C1FlexGrid1.PrintParameters.PrintDocument
                            Dim PgSize As Printing.PageSettings = obj.DefaultPageSettings
                            ' Sets portrait orientation on the document's default page settings
                            ' before the page setup dialog opens, where the user can still change
                            ' it.
                            PgSize.Landscape = False
                            PgSize = Nothing
                            ' The printed title carries both picker dates, each as two-digit day,
                            ' three-letter month and four-digit year.
                            Dim Strtit As String = "ABSENT LIST OF  " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " - " & Format(DtpToDate.Value, "dd/MMM/yyyy")
                            ' The PrintGridFlags values are distinct bits, so adding them works
                            ' like Or. The call shows page setup, print and preview dialogs, and
                            ' the footer's {0} and {1} become the page number and page count.
                            C1FlexGrid1.PrintGrid("ABSENTLIST", PrintGridFlags.FitToPageWidth + PrintGridFlags.ShowPreviewDialog + _
                                                PrintGridFlags.ShowPageSetupDialog + PrintGridFlags.ShowPrintDialog, Strtit, vbTab & vbTab & "Page {0} of {1}")
                        Else

                            If e.KeyCode = Keys.F3 Then
                                Dim K As Integer : K = 0
                                With C1FlexGrid1
                                    ' Unlike Space, this count ignores case and padding. Rows
                                    ' holding "Y", " y" and "N" give K = 2.
                                    For R As Integer = 1 To .Rows.Count - 1
                                        If UCase(Trim((.Item(R, 16) & ""))) = "Y" Then K = K + 1
                                    Next
                                End With
                                ' With nothing selected the handler stops before any prompt or
                                ' database work.
                                If K <= 0 Then MsgBox("No Records Selected") : Exit Sub
                                MsgBox(K & " Records Selected")
                                If MsgBox("Do You Want Update", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                                    ' The password dialog is driven through the shared Msg
                                    ' variables set here, and its answer is read back from
                                    ' MsgReturn after ShowDialog returns.
                                    MsgReturn = ""
                                    MsgMessage = "Enter Password"
                                    MsgTitle = "A.Sample"
                                    FrmMsgBox.TxtInput.PasswordChar = "*"
                                    FrmMsgBox.TxtInput.Text = ""
                                    MsgShow = "3"
                                    FrmMsgBox.ShowDialog()
                                    ' The mask is cleared again so later uses of FrmMsgBox show
                                    ' typed text normally.
                                    FrmMsgBox.TxtInput.PasswordChar = ""
                                    ' The entry is trimmed and upper-cased, then compared with a
                                    ' fixed value. A mismatch ends the handler before the
                                    ' connection is created.
                                    If UCase(Trim(MsgReturn)) <> "*1" Then : MsgBox("Invalid  Password") : Exit Sub : End If

                                    ' Every statement of the posting runs in one transaction on a connection of its own,
                                    ' opened by the first statement. A statement that fails shows its error and returns
                                    ' False; the Exit Sub after its message leaves before the commit, and Finally rolls
                                    ' back everything this posting marked or wrote, earlier rows included.
                                    Dim TrnCon As New SqlClient.SqlConnection(MainStr), Trn As SqlClient.SqlTransaction = Nothing
                                    With C1FlexGrid1
                                        Try
                                        For R As Integer = 1 To .Rows.Count - 1
                                            If UCase(Trim((.Item(R, 16) & ""))) = "Y" Then
                                                ' The first pass marks records whose frdate falls in
                                                ' the picked range, and the second marks those whose
                                                ' ToDate does. isnull(De,'')<>'Y' skips records
                                                ' already marked, so their earlier DeDated, DeStaff
                                                ' and DeTime stay as they were. Oper_Code comes from
                                                ' column 14 through Val, so a blank cell matches
                                                ' code 0.
                                                If SKCREATE("Update StaffAttndDetailss set De='Y',DeDated='" & Now.ToString("dd/MMM/yyyy") & "',DeStaff=" & Val(frmRENVARA.lblusercode.Text) & ",DeTime='" & _
                                                            Now.Hour & ":" & Now.Minute & ":" & Now.Second & "', DelReason='Previous Data' where frdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & _
                                                            "' and isnull(De,'')<>'Y' and Oper_Code=" & Val((.Item(R, 14) & "")), Trn, TrnCon) = True Then

                                                    ' A failure in either pass exits, and the rows
                                                    ' processed earlier in this loop are rolled back
                                                    ' with it.
                                                    If SKCREATE("Update StaffAttndDetailss set De='Y',DeDated='" & Now.ToString("dd/MMM/yyyy") & "',DeStaff=" & Val(frmRENVARA.lblusercode.Text) & ",DeTime='" & _
                                                               Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',DelReason='Previous Data' where ToDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & _
                                                             "' and isnull(De,'')<>'Y' and Oper_Code=" & Val((.Item(R, 14) & "")), Trn, TrnCon) = False Then
                                                        MsgBox("Create Error Kindly ReTry") : Exit Sub
                                                    End If
                                                Else
                                                    MsgBox("Create Error Kindly ReTry") : Exit Sub

                                                End If

                                                ' StrColumn and StrInsert are built in step, and
                                                ' each field name must sit at the same position as
                                                ' its value. Numbers pass through Val, so "12abc"
                                                ' gives 12 and "" gives 0. Text is quoted with
                                                ' apostrophes doubled, so it's becomes 'it''s'.
                                                StrColumn = "Oper_Code,"
                                                StrInsert = Val((.Item(R, 14) & "")) & ","

                                                StrColumn += "AttnCode,"
                                                ' AttnCode comes from grid column 0.
                                                StrInsert += "'" & Replace(Trim((.Item(R, 0) & "")), "'", "''") + "',"

                                                StrColumn += "FrDate,"
                                                StrInsert += "'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "',"

                                                StrColumn += "ToDate,"
                                                StrInsert += "'" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "',"

                                                ' From here on the grid maps to fields this way:
                                                ' column 15 is Branch, 3 is Designation, 4 to 13 are
                                                ' the day and night counts in the order listed, and
                                                ' 17 is WorkWeekOff.
                                                StrColumn += "Branch,"
                                                StrInsert += Val((.Item(R, 15) & "")) & ","

                                                StrColumn += "Designation,"
                                                StrInsert += "'" & Replace(Trim((.Item(R, 3) & "")), "'", "''") + "',"

                                                StrColumn += "Dayss,"
                                                StrInsert += Val((.Item(R, 4) & "")) & ","

                                                StrColumn += "Present,"
                                                StrInsert += Val((.Item(R, 5) & "")) & ","

                                                StrColumn += "W_Off,"
                                                StrInsert += Val((.Item(R, 6) & "")) & ","

                                                StrColumn += "ExDW,"
                                                StrInsert += Val((.Item(R, 7) & "")) & ","

                                                StrColumn += "ExNW,"
                                                StrInsert += Val((.Item(R, 8) & "")) & ","

                                                StrColumn += "Extra,"
                                                StrInsert += Val((.Item(R, 9) & "")) & ","

                                                StrColumn += "Overs,"
                                                StrInsert += Val((.Item(R, 10) & "")) & ","

                                                StrColumn += "NightP,"
                                                StrInsert += Val((.Item(R, 11) & "")) & ","

                                                StrColumn += "NightM,"
                                                StrInsert += Val((.Item(R, 12) & "")) & ","

                                                StrColumn += "Nights,"
                                                StrInsert += Val((.Item(R, 13) & "")) & ","

                                                StrColumn += "WorkWeekOff,"
                                                StrInsert += Val((.Item(R, 17) & "")) & ","

                                                StrColumn += "UpStaff,"
                                                ' UpStaff and UpDated record the logged-in user from
                                                ' frmRENVARA.lblusercode and the current date, in
                                                ' the same format as DeStaff and DeDated above.
                                                StrInsert += Val(frmRENVARA.lblusercode.Text) & ","

                                                StrColumn += "UpDated,"
                                                StrInsert += "'" & Now.ToString("dd/MMM/yyyy") & "',"


                                                ' The last field has no trailing comma, so both
                                                ' lists close cleanly inside the parentheses below.
                                                StrColumn += "UpTime"
                                                ' The time parts are not padded, so 9:05:03 is
                                                ' stored as "9:5:3", the same form as DeTime.
                                                StrInsert += "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "'"

                                                If SKCREATE("Insert into StaffAttndDetailss (" & StrColumn & ") values (" & StrInsert & ") ", Trn, TrnCon) = False Then
                                                    ' Exiting here skips "Insert Success", and rows
                                                    ' saved earlier in the loop are rolled back.
                                                    MsgBox("Insert Failed Kindly ReTry") : Exit Sub
                                                End If
                                            End If
                                        Next
                                        ' Setting Trn to Nothing after the commit keeps Finally
                                        ' from rolling back work that is already committed.
                                        If Trn IsNot Nothing Then Trn.Commit() : Trn = Nothing
                                        Finally
                                        ' Runs on every way out of the Try block, including each
                                        ' Exit Sub above, so a posting that stops early leaves no
                                        ' partial changes.
                                        If Trn IsNot Nothing Then Trn.Rollback()
                                        ' The connection is closed on every path, whether the
                                        ' posting committed or not.
                                        TrnCon.Close()
                                        End Try
                                        ' Reached only when the Try block finishes without an Exit
                                        ' Sub or an exception.
                                        MsgBox("Insert Success")
                                    End With


                                End If

                            Else
                                If e.KeyCode = Keys.F1 Then
                                    ' AllStaff = False is set before AttnViews runs. F1 and F2
                                    ' differ only in this flag, and both hide this grid and show
                                    ' MsfAttnd.
                                    AllStaff = False
                                    MsfAttnd.Visible = True
                                    C1FlexGrid1.Visible = False
                                    AttnViews()
                                Else
                                    If e.KeyCode = Keys.F2 Then
                                        AllStaff = True
                                        MsfAttnd.Visible = True
                                        C1FlexGrid1.Visible = False
                                        AttnViews()

                                    Else
                                        If e.KeyCode = Keys.F7 Then
                                            ' F7 leaves AllStaff False and loads LatePayViews into
                                            ' MsfAttnd instead of AttnViews.
                                            AllStaff = False
                                            MsfAttnd.Visible = True
                                            C1FlexGrid1.Visible = False
                                            LatePayViews()
                                        End If
                                    End If
                                End If
                            End If

                        End If
                    End If
                End If
            End If
        End If
    End Sub

End Class
