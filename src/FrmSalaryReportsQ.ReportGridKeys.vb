' Handles key presses on the report grid: Escape hides it, and when StrType is "SALARYSLIP", A, R
' and Space mark or clear staff rows by writing "Y" or "N" to the "Sele" column and colouring the
' row yellow or white. The marks drive the M, S and P keys: M saves a phone number to two tables,
' S sends one SMS per marked row, and P counts marked rows into TotalRecord, resets currow and
' CoverPrint, then starts SKPrint. Any other P press prints the grid itself, and F4 saves it as an
' .xls file and opens that in Excel.
Partial Public Class FrmSalaryReportsQ
    Inherits System.Windows.Forms.Form

    Private Sub MsfReport_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfReport.KeyDown

        Dim J As Integer
        Dim d As String
        Dim Fs As String
        If e.KeyCode = Keys.Escape Then
            MsfReport.Visible = False
            Exit Sub
        End If
        Dim S As Integer
        Dim c As Integer
        ' KeyCode ignores modifier keys, so A alone or Ctrl+A both mark every row, matching the
        ' Ctrl+A hint shown by the print key.
        If e.KeyCode = Keys.A And StrType = "SALARYSLIP" Then
            With MsfReport
                Dim style2 As C1.Win.C1FlexGrid.CellStyle = Nothing
                style2 = .Styles.Add("Yellow")
                style2.BackColor = Color.Yellow
                ' Row 0 is the heading; every staff row from 1 to Rows.Count - 1 is marked "Y".
                For S = 1 To .Rows.Count - 1
                    .Item(S, "Sele") = "Y"
                    For c = 0 To .Cols.Count - 1
                        .SetCellStyle(S, c, style2)
                    Next
                Next
            End With
            Exit Sub
        ElseIf e.KeyCode = Keys.R And StrType = "SALARYSLIP" Then
            With MsfReport
                Dim NMASTER As C1.Win.C1FlexGrid.CellStyle = Nothing
                NMASTER = .Styles.Add("White")
                NMASTER.BackColor = Color.White

                ' Row 0 is the heading, so clearing runs from row 1 and leaves the heading's style
                ' alone.
                For J = 1 To .Rows.Count - 1
                    .Item(J, "Sele") = "N"
                    For c = 0 To .Cols.Count - 1
                        .SetCellStyle(J, c, NMASTER)
                    Next
                Next

            End With
            Exit Sub
        ElseIf e.KeyCode = Keys.M And StrType = "SALARYSLIP" Then
            ' Editing the phone number is only allowed when the company code, trimmed and
            ' upper-cased, equals this value; otherwise the key does nothing.
            If UCase(Trim(conset.compcode)) <> "SRR34" Then
                Exit Sub
            End If
            Dim Cellno As String
            ' The prompt is pre-filled with the current row's "Cell" value, and a blank answer or
            ' Cancel ends the edit without touching the database.
            Cellno = Trim(InputBox("Enter the Cell Number", "S.Solsatro", Trim(MsfReport.Item(MsfReport.Row, "Cell") & "")))
            If Cellno = "" Then
                Exit Sub
            End If
            ' Single quotes are doubled so a typed apostrophe stays inside the SQL string. Val
            ' turns an empty Oper_Code into 0, so that row's update matches operator code 0.
            If conset.SKCREATE("UpDate Operator Set Cell='" & Replace(Cellno, "'", "''") & "' where Oper_Code=" & Val(MsfReport.Item(MsfReport.Row, "Oper_Code") & ""), conset.MainCon) = False Then
                MsgBox("Error Kindly ReTry")
                Exit Sub
            End If
            ' The customer linked to the same operator gets the same number. If this second update
            ' fails, the Operator change already made stays in place and the grid is not
            ' refreshed.
            If conset.SKCREATE("UpDate Customer Set Cell='" & Replace(Cellno, "'", "''") & "' where CusCode=(Select top 1 CusCode from Operator where Oper_Code=" & Val(MsfReport.Item(MsfReport.Row, "Oper_Code") & "") & ")", conset.MainCon) = False Then
                MsgBox("Error Kindly ReTry")
                Exit Sub
            End If
            ' The grid cell is updated only after both statements report success, so the screen
            ' matches the stored value.
            MsfReport.Item(MsfReport.Row, "Cell") = Trim(Cellno)
            MsgBox("Cell No UpDate Success")
            Exit Sub
        ElseIf e.KeyCode = Keys.S And StrType = "SALARYSLIP" Then
            ' Sending SMS uses the same company-code gate as the phone-number edit.
            If UCase(Trim(conset.compcode)) <> "SRR34" Then
                Exit Sub
            End If
            Dim SmsText As String = ""
            Dim SmsResult As String = ""
            Dim msg As String = ""
            With MsfReport
                SmsText = "MONTH : " & Format(DtpToDate.Value, "MMM/yyyy")
                ' The loop stops at Rows.Count - 2, so the last grid row is never visited, even
                ' when it is marked.
                For J = 1 To .Rows.Count - 2
                    ' A row is sent only when it is marked "Y" and its trimmed cell number has at
                    ' least 10 characters; other rows are skipped silently.
                    If .Item(J, "Sele") = "Y" And Len(Trim(.Item(J, "Cell") & "")) >= 10 Then
                        SmsResult = ""
                        TotalRecord = TotalRecord - 1
                        ' The message is rebuilt from scratch for each row, so text from the
                        ' previous staff member never carries over.
                        msg = "MONTH : "
                        SmsText = msg
                        msg = Format(DtpToDate.Value, "MMM/yyyy")
                        SmsText = SmsText & msg
                        msg = " EMP ID"
                        SmsText = SmsText & msg
                        msg = ": " & .Item(J, "AttnCode") & ""
                        SmsText = SmsText & msg
                        msg = " STAFF NAME"
                        SmsText = SmsText & msg
                        msg = ": " & .Item(J, "StaffName") & ""
                        SmsText = SmsText & msg
                        msg = " DESIGNATION"
                        SmsText = SmsText & msg
                        msg = ": " & .Item(J, "DESIGNATION") & ""
                        SmsText = SmsText & msg
                        msg = " DEPARTMENT"
                        SmsText = SmsText & msg
                        msg = ": " & .Item(J, "DEPARTMENT") & ""
                        SmsText = SmsText & msg
                        msg = " PRESENT DAYS"
                        SmsText = SmsText & msg
                        msg = ": " & .Item(J, "OpeLeave") & ""
                        SmsText = SmsText & msg

                        msg = Format(DtpToDate.Value, "MMM/yyyy")

                        SmsText = SmsText & msg

                        msg = " MONTHLY SALARY"
                        SmsText = SmsText & msg

                        ' Zero amounts print as an empty value after the colon. Other amounts are
                        ' rounded to whole numbers, e.g. 12500.6 becomes ": 12501".
                        msg = ": " & IIf(Val(.Item(J, "SALARY") & "") = 0, "", Format(Val(.Item(J, "SALARY") & ""), "0"))
                        SmsText = SmsText & msg

                        msg = " LEAVE SALARY"
                        SmsText = SmsText & msg
                        ' Leave days appear with one decimal and the per-day rate, e.g. LEAVE 2
                        ' and SALPERDAY 400 give "2.0 @ 400". The amount that follows comes from
                        ' LEAVEAMT, not from this product.
                        msg = IIf(Val(.Item(J, "LEAVE") & "") = 0, "", Format(Val(.Item(J, "LEAVE") & ""), "0.0") & " @ " & Val(.Item(J, "SALPERDAY") & ""))

                        SmsText = SmsText & msg

                        msg = ": " & IIf(Val(.Item(J, "LEAVEAMT") & "") = 0, "", Format(Val(.Item(J, "LEAVEAMT") & ""), "0"))
                        SmsText = SmsText & msg

                        msg = " ADVANCE"
                        SmsText = SmsText & msg
                        ' Jewel and advance adjustments are summed and shown as a deduction, e.g.
                        ' 300 + 200 gives ": -500".
                        msg = ": " & IIf(Val(.Item(J, "ADJJEWEL") & "") + Val(.Item(J, "ADJADVANCE") & "") = 0, "", "-" & Format(Val(.Item(J, "ADJJEWEL") & "") + Val(.Item(J, "ADJADVANCE") & ""), "0"))
                        SmsText = SmsText & msg

                        msg = " FINE"
                        SmsText = SmsText & msg
                        msg = ": " & IIf(Val(.Item(J, "Fine") & "") = 0, "", "-" & Format(Val(.Item(J, "Fine") & ""), "0"))
                        SmsText = SmsText & msg

                        msg = " BATA"
                        SmsText = SmsText & msg
                        ' Nights appear with one decimal and a fixed rate of 5, e.g. 3 nights
                        ' gives "3.0 @ 5". The amount is taken separately from BATAAMT.
                        msg = IIf(Val(.Item(J, "NIGHTS") & "") = 0, "", Format(Val(.Item(J, "NIGHTS") & ""), "0.0") & " @ 5")
                        SmsText = SmsText & msg

                        msg = ": " & IIf(Val(.Item(J, "BATAAMT") & "") = 0, "", Format(Val(.Item(J, "BATAAMT") & ""), "0"))
                        SmsText = SmsText & msg


                        ' PF is added only when non-zero and is shown negated without rounding,
                        ' e.g. 450 gives ": -450".
                        If Val(.Item(J, "PF") & "") <> 0 Then
                            msg = " PF"
                            SmsText = SmsText & msg
                            msg = ": " & Val(.Item(J, "PF") & "") * -1
                            SmsText = SmsText & msg
                        End If

                        ' The bank-paid part is added only when non-zero, so the zero branch
                        ' inside the IIf never fires here.
                        If Val(.Item(J, "AdjtBANK") & "") <> 0 Then
                            msg = " BANK.PAY"
                            SmsText = SmsText & msg
                            msg = ": " & IIf(Val(.Item(J, "AdjtBANK") & "") = 0, "", Format(Val(.Item(J, "AdjtBANK") & ""), "0"))
                            SmsText = SmsText & msg
                        End If

                        msg = " NET.PAY"
                        SmsText = SmsText & msg
                        msg = ": " & IIf(Val(.Item(J, "Balance") & "") = 0, "", Format(Val(.Item(J, "Balance") & ""), "0"))
                        SmsText = SmsText & msg

                        If Trim(SmsText) <> "" Then
                            ' The number and message text are URL-escaped before being placed in
                            ' the query string, and the service's reply is kept for checking.
                            SmsResult = Apicall("http://trsms.krispal.in/API/pushsms.aspx?username=YOUR_USERNAME&password=YOUR_PASSWORD&senderid=YOUR_SENDERID&mobile=" & System.Uri.EscapeDataString(Trim(.Item(J, "Cell") & "")) & "&text=" & System.Uri.EscapeDataString(SmsText) & "")
                            ' A reply of "0", or any reply lacking the success phrase, is reported
                            ' with the staff name and grid row number. Successful sends show
                            ' nothing, and the loop carries on either way.
                            If SmsResult = "0" Then
                                MsgBox("This Staff " & Trim(.Item(J, "StaffName") & "") & " At Line " & J & " SMS Result = " & SmsResult & "")
                            Else
                                If InStr(Trim(SmsResult), "The messages has been sent") > 0 Then

                                Else
                                    MsgBox("This Staff " & Trim(.Item(J, "StaffName") & "") & " At Line " & J & " SMS Result = " & SmsResult & "")
                                End If
                            End If


                        Else

                        End If
                    Else


                    End If
                Next
            End With
            Exit Sub
        ElseIf e.KeyCode = Keys.Space And StrType = "SALARYSLIP" Then
            With MsfReport
                Dim style2 As C1.Win.C1FlexGrid.CellStyle = Nothing
                Dim NMASTER As C1.Win.C1FlexGrid.CellStyle = Nothing
                style2 = .Styles.Add("Yellow")
                style2.BackColor = Color.Yellow
                NMASTER = .Styles.Add("White")
                NMASTER.BackColor = Color.White
                Dim XR As Integer
                XR = .Row
                If .Item(.Row, "Sele") = "Y" Then
                    .Item(.Row, "Sele") = "N"
                    For c = 0 To .Cols.Count - 1
                        .SetCellStyle(XR, c, NMASTER)
                    Next
                Else
                    .Item(.Row, "Sele") = "Y"
                    For c = 0 To .Cols.Count - 1
                        .SetCellStyle(XR, c, style2)
                    Next
                End If
            End With
            Exit Sub
        ElseIf e.KeyCode = Keys.P Then
            If StrType = "SALARYSLIP" Then
                ' Answering No here does not cancel. Control falls through to the plain grid
                ' printout below.
                If MsgBox("Salary Slip Print", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "S.Solsatro") = MsgBoxResult.Yes Then
                    Dim AI As Integer

                    ' TotalRecord is recounted from the "Sele" marks on every print, so earlier
                    ' counts or SMS changes do not carry into printing.
                    TotalRecord = 0
                    With MsfReport
                        For AI = 1 To .Rows.Count - 1
                            If .Item(AI, "Sele") = "Y" Then TotalRecord = TotalRecord + 1
                        Next
                    End With
                    ' With nothing marked, the user is reminded how to mark rows and nothing is
                    ' printed.
                    If TotalRecord <= 0 Then
                        MsgBox("No Record Selected [Single Record--> SpaceBar All Record--> Ctrl+A] ")
                        Exit Sub
                    End If
                    MsgBox("[" & TotalRecord & "] Records Selected")
                    ' currow and CoverPrint are reset before SKPrint.Print starts, so each print
                    ' begins from its initial state.
                    currow = 0
                    CoverPrint = False
                    ' DefaultButton2 makes No the default, so pressing Enter gives a normal slip
                    ' print.
                    If MsgBox("Cover Print", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "S.Solsatro") = MsgBoxResult.Yes Then CoverPrint = True
                    If CoverPrint = True Then
                        ' Each combo's selected index is used as a position in the current
                        ' printer's size, source and resolution lists. An index of -1 leaves the
                        ' existing page setting unchanged.
                        If Not comboPaperSize.SelectedIndex = -1 Then SKPrint.DefaultPageSettings.PaperSize = SKPrint.PrinterSettings.PaperSizes.Item(comboPaperSize.SelectedIndex)
                        If Not comboPaperSource.SelectedIndex = -1 Then SKPrint.DefaultPageSettings.PaperSource = SKPrint.PrinterSettings.PaperSources.Item(comboPaperSource.SelectedIndex)
                        If Not comboPrintResolution.SelectedIndex = -1 Then SKPrint.DefaultPageSettings.PrinterResolution = SKPrint.PrinterSettings.PrinterResolutions.Item(comboPrintResolution.SelectedIndex)
                        SKPrint.DefaultPageSettings.Landscape = True
                        SKPrint.PrinterSettings.Copies = 1
                    Else
                        ' A normal slip print asks for a printer first, and cancelling the dialog
                        ' stops the print. Cover printing skips the dialog and uses the combo
                        ' settings instead.
                        If SKPrintDialog.ShowDialog() <> DialogResult.OK Then
                            Exit Sub
                        End If
                        SKPrint.PrinterSettings.PrinterName = SKPrintDialog.PrinterSettings.PrinterName
                        SKPrint.PrinterSettings.Copies = 1
                        SKPrint.DefaultPageSettings.Landscape = True
                    End If
                    SKPrint.Print()
                    Exit Sub
                End If
            End If
            ' Reached for every P press outside salary-slip mode, and for a salary-slip P press
            ' answered No. The grid is printed in portrait.
            With MsfReport.PrintParameters.PrintDocument
                With .DefaultPageSettings
                    .Landscape = False
                End With
            End With
            ' The page header names the report from StrPType, then adds the from and to dates,
            ' e.g. "ESI_PF 01/Jan/2024 - 31/Jan/2024". Any other type is labelled SUMMARY.
            If StrPType = "PERFOMANCE" Then
                d = "PERFOMANCE " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " - " & Format(DtpToDate.Value, "dd/MMM/yyyy")
            ElseIf StrPType = "ESIPF" Then
                d = "ESI_PF " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " - " & Format(DtpToDate.Value, "dd/MMM/yyyy")
            Else
                d = "SUMMARY " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " - " & Format(DtpToDate.Value, "dd/MMM/yyyy")
            End If
            ' The grid is shrunk to one page width, and the last column is widened to fill it.
            ' Page setup and preview dialogs are shown before printing, and the tab characters
            ' place the "Page n of m" footer text.
            MsfReport.PrintGrid("REPORT", C1.Win.C1FlexGrid.PrintGridFlags.FitToPageWidth + C1.Win.C1FlexGrid.PrintGridFlags.ExtendLastCol + C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog + C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog, d, vbTab & vbTab & "Page {0} of {1}")
        ElseIf e.KeyCode = Keys.F4 Then
            Dim sfd As New System.Windows.Forms.SaveFileDialog
            Fs = ""
            sfd.Filter = "(*.xls)|*.xls"
            ' Fs stays empty when the dialog is cancelled, so the check below also catches a
            ' cancel.
            If sfd.ShowDialog() = DialogResult.OK Then
                Fs = sfd.FileName
            End If
            sfd.Dispose()
            If Trim(Fs) = "" Then
                MsgBox("InValid File")
                Exit Sub
            End If
            ' IncludeFixedCells writes the heading row along with the data, so the saved sheet
            ' keeps the column titles.
            MsfReport.SaveExcel(Fs, "REPORT", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)

            Dim xlApp As Object
            Try
                ' Excel is started through late-bound COM. Any failure to create it is treated as
                ' Excel not being installed.
                xlApp = CreateObject("Excel.Application")
            Catch
                xlApp = Nothing
            End Try
            ' The file has already been saved at this point, so a missing Excel only skips opening
            ' it.
            If xlApp Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                Exit Sub
            End If
            xlApp.Workbooks.Open(Fs)
            xlApp.Visible = True
        End If

    End Sub

End Class
