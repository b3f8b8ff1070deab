Imports System.IO
Imports System.Drawing.Printing
Imports C1.Win.C1FlexGrid
Imports System.Data.SqlClient
Partial Public Class FrmSalaryReports
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Keyboard commands for the report grid. Escape hides the grid. For salary slips, A, R and
    ''' Space mark rows through the "Sele" column and recolour them, M edits a phone number, and S
    ''' texts the marked rows. P prints, and F4 exports the grid to Excel. A, R, M, S and Space act
    ''' only when StrType is "SALARYSLIP"; P and F4 act for every report type.
    ''' </summary>
    Private Sub MsfReport_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfReport.KeyDown
        If e.KeyCode = Keys.Escape Then
            MsfReport.Visible = False
        ElseIf e.KeyCode = Keys.A And StrType = "SALARYSLIP" Then
            Dim Yellow As CellStyle = Nothing
            Dim White As CellStyle = Nothing
            Dim j As Integer
            Yellow = MsfReport.Styles.Add("Yellow")
            Yellow.BackColor = Color.Yellow
            White = MsfReport.Styles.Add("White")
            White.BackColor = Color.Cyan
            ' Each data row gets "Y" and the yellow style across all columns, including fixed
            ' column 0.
            For j = 1 To MsfReport.Rows.Count - 2
                MsfReport.Item(j, "Sele") = "Y"
                For i As Integer = 0 To MsfReport.Cols.Count - 1
                    MsfReport.SetCellStyle(j, i, Yellow)
                Next i
            Next j

            ' When the For loop ends, j equals Rows.Count - 1, so this colours only the last row
            ' with the style that was given a cyan back colour. With 12 rows, data rows 1 to 10
            ' turn yellow and row 11 turns cyan.
            For i As Integer = 0 To MsfReport.Cols.Count - 1
                MsfReport.SetCellStyle(j, i, White)
            Next i

        ElseIf e.KeyCode = Keys.R And StrType = "SALARYSLIP" Then
            Dim Yellow As CellStyle = Nothing
            Dim White As CellStyle = Nothing
            Dim j As Integer
            Yellow = MsfReport.Styles.Add("Yellow")
            Yellow.BackColor = Color.Cyan
            White = MsfReport.Styles.Add("White")
            White.BackColor = Color.White
            For j = 1 To MsfReport.Rows.Count - 2
                MsfReport.Item(j, "Sele") = "N"
                For i As Integer = 0 To MsfReport.Cols.Count - 1
                    MsfReport.SetCellStyle(j, i, White)
                Next i
            Next j

            ' As in the A branch, j is now Rows.Count - 1, so the last row gets the cyan back
            ' colour set on the style added as "Yellow".
            For i As Integer = 0 To MsfReport.Cols.Count - 1
                MsfReport.SetCellStyle(j, i, Yellow)
            Next i

        ElseIf e.KeyCode = Keys.M And StrType = "SALARYSLIP" Then

            ' Editing a phone number is limited to one company code; for every other code the key
            ' does nothing.
            If UCase(Trim(compcode)) <> "SRR34" Then
                Exit Sub
            End If
            Dim Strcell, aa, dd As String
            ' The prompt starts with the current row's "Cell" value. A cancelled or blank entry
            ' comes back as an empty string and stops the edit with no database change.
            Strcell = Trim(InputBox("Enter the Cell Number", "T.Arjun", Trim(MsfReport.Item(MsfReport.Row, "Cell") & "")))
            If Strcell = "" Then
                Exit Sub
            End If
            ' Single quotes are doubled so the number stays inside the SQL string literal. Val
            ' turns the grid's operator code into a number, so a non-numeric cell gives 0.
            If SKCREATE("UpDate Operator Set Cell='" & Replace(Strcell, "'", "''") & "' where Oper_Code=" & Val(MsfReport.Item(MsfReport.Row, "Oper_Code") & ""), MainCon) = False Then
                MsgBox("Error Kindly ReTry")
                Exit Sub
            End If
            ' The linked Customer row, found through the operator's CusCode, gets the same number.
            ' If this update fails, the Operator update above has already been applied and is not
            ' undone here.
            If SKCREATE("UpDate Customer Set Cell='" & Replace(Strcell, "'", "''") & "' where CusCode=(Select top 1 CusCode from Operator where Oper_Code=" & Val(MsfReport.Item(MsfReport.Row, "Oper_Code") & "") & ")", MainCon) = False Then
                MsgBox("Error Kindly ReTry")
                Exit Sub
            End If
            ' The grid is updated only after both database writes succeed, so what is on screen
            ' matches the saved data.
            MsfReport.Item(MsfReport.Row, "Cell") = Trim(Strcell)
            MsgBox("Cell No UpDate Success")

        ElseIf e.KeyCode = Keys.S And StrType = "SALARYSLIP" Then
            ' Sending SMS is limited to the same company code as the M key.
            If UCase(Trim(compcode)) <> "SRR34" Then
                Exit Sub
            End If
            Dim Strcell, SmsResult, dd, SmsText As String
            Strcell = "" : dd = "" : SmsText = ""
            With MsfReport
                Strcell = "MONTH : " & Format(DtpToDate.Value, "MMM/yyyy")
                ' Goes through the data rows only, using the same 1 to Rows.Count - 2 range as the
                ' select keys.
                For i As Integer = 1 To .Rows.Count - 2
                    ' A row is sent only if it is marked "Y" and its trimmed phone number has at
                    ' least 10 characters. Marked rows with shorter numbers are skipped without
                    ' any message.
                    If .Item(i, "Sele") = "Y" And Len(Trim(.Item(i, "Cell") & "")) >= 10 Then
                        SmsText = ""
                        ' TotalRecord is a form-level count that the P key sets; here it goes down
                        ' by one for each message built.
                        TotalRecord = TotalRecord - 1

                        dd = "MONTH : "
                        SmsText = dd
                        dd = Format(DtpToDate.Value, "MMM/yyyy")
                        SmsText = SmsText & dd

                        dd = " EMP ID"
                        SmsText = SmsText & dd
                        dd = ": " & .Item(i, "AttnCode") & ""
                        SmsText = SmsText & dd

                        dd = " STAFF NAME"
                        SmsText = SmsText & dd
                        dd = ": " & .Item(i, "StaffName") & ""
                        SmsText = SmsText & dd
                        dd = " DESIGNATION"
                        SmsText = SmsText & dd
                        dd = ": " & .Item(i, "DESIGNATION") & ""
                        SmsText = SmsText & dd

                        dd = " DEPARTMENT"
                        SmsText = SmsText & dd
                        dd = ": " & .Item(i, "DEPARTMENT") & ""
                        SmsText = SmsText & dd

                        dd = " PRESENT DAYS"
                        SmsText = SmsText & dd
                        dd = ": " & .Item(i, "OpeLeave") & ""
                        SmsText = SmsText & dd
                        dd = " (" & Format(DtpToDate.Value, "MMM/yyyy") & ")"
                        SmsText = SmsText & dd
                        dd = " MONTHLY SALARY"
                        SmsText = SmsText & dd

                        ' An amount of zero shows as an empty value after the colon, not "0".
                        ' Format "0" rounds to whole units, so 12499.6 shows as "12500".
                        dd = ": " & IIf(Val(.Item(i, "SALARY") & "") = 0, "", Format(Val(.Item(i, "SALARY") & ""), "0"))
                        SmsText = SmsText & dd
                        dd = " LEAVE SALARY"
                        SmsText = SmsText & dd
                        ' Leave days appear as days at the per-day rate before the colon. LEAVE
                        ' 2.5 with SALPERDAY 400 gives " LEAVE SALARY2.5 @ 400", followed by ": "
                        ' and the LEAVEAMT value.
                        dd = IIf(Val(.Item(i, "LEAVE") & "") = 0, "", Format(Val(.Item(i, "LEAVE") & ""), "0.0") & " @ " & Val(.Item(i, "SALPERDAY") & ""))
                        SmsText = SmsText & dd
                        dd = ": " & IIf(Val(.Item(i, "LEAVEAMT") & "") = 0, "", Format(Val(.Item(i, "LEAVEAMT") & ""), "0"))
                        SmsText = SmsText & dd
                        dd = " ADVANCE"
                        SmsText = SmsText & dd
                        ' The two deduction columns are added together and shown negative.
                        ' ADJJEWEL 300 plus ADJADVANCE 200 gives ": -500"; if their sum is 0 the
                        ' value is left empty.
                        dd = ": " & IIf(Val(.Item(i, "ADJJEWEL") & "") + Val(.Item(i, "ADJADVANCE") & "") = 0, "", "-" & Format(Val(.Item(i, "ADJJEWEL") & "") + Val(.Item(i, "ADJADVANCE") & ""), "0"))
                        SmsText = SmsText & dd
                        dd = " FINE"
                        SmsText = SmsText & dd
                        dd = ": " & IIf(Val(.Item(i, "Fine") & "") = 0, "", "-" & Format(Val(.Item(i, "Fine") & ""), "0"))
                        SmsText = SmsText & dd

                        dd = " BATA"
                        SmsText = SmsText & dd
                        ' Incentive is shown with one decimal and a fixed rate of 5 written into
                        ' the text, for example "4.0 @ 5". BATAAMT comes from its own column and
                        ' is not worked out from these figures.
                        dd = IIf(Val(.Item(i, "Incentive") & "") = 0, "", Format(Val(.Item(i, "Incentive") & ""), "0.0") & " @ 5")
                        SmsText = SmsText & dd
                        dd = ": " & IIf(Val(.Item(i, "BATAAMT") & "") = 0, "", Format(Val(.Item(i, "BATAAMT") & ""), "0"))
                        SmsText = SmsText & dd

                        ' The PF and bank lines appear only when the value is not zero. PF is
                        ' negated without formatting, so 180 prints as ": -180".
                        If Val(.Item(i, "PF") & "") <> 0 Then
                            dd = " PF"
                            SmsText = SmsText & dd
                            dd = ": " & Val(.Item(i, "PF") & "") * -1
                            SmsText = SmsText & dd
                        End If

                        If Val(.Item(i, "AdjtBANK") & "") <> 0 Then
                            dd = " BANK.PAY"
                            SmsText = SmsText & dd
                            dd = ": " & IIf(Val(.Item(i, "AdjtBANK") & "") = 0, "", Format(Val(.Item(i, "AdjtBANK") & ""), "0"))
                            SmsText = SmsText & dd
                        End If

                        dd = " NET.PAY"
                        SmsText = SmsText & dd
                        dd = ": " & IIf(Val(.Item(i, "Balance") & "") = 0, "", Format(Val(.Item(i, "Balance") & ""), "0"))
                        SmsText = SmsText & dd

                        If Trim(SmsText) <> "" Then
                            ' The text is percent-encoded with Uri.EscapeDataString, so spaces,
                            ' colons and "@" are safe to place in the query string. The call is
                            ' synchronous and runs once per qualifying row.
                            SmsResult = Apicall("http://trsms.krispal.in/API/pushsms.aspx?username=payroll.user@mail.example&password=YOUR_SMS_PASSWORD&senderid=YOUR_SENDER_ID&mobile=" & Trim(.Item(i, "Cell") & "") & "&text=" & Uri.EscapeDataString(SmsText) & "")
                            ' A reply of "0", or any reply that does not contain the "sent"
                            ' phrase, is shown with the staff name and grid row index. A success
                            ' reply produces no message.
                            If SmsResult = "0" Then
                                MsgBox("This Staff " & Trim(.Item(i, "StaffName") & "") & " At Line " & i & " SMS Result = " & SmsResult)
                            ElseIf InStr(Trim(SmsResult), "The messages has been sent") > 0 Then
                            Else
                                MsgBox("This Staff " & Trim(.Item(i, "StaffName") & "") & " At Line " & i & " SMS Result = " & SmsResult)
                            End If
                        End If
                    End If
                Next i
            End With
        ElseIf e.KeyCode = Keys.Space And StrType = "SALARYSLIP" Then
            ' Toggles the selection of the current row only and sets its colour to match the new
            ' state.
            With MsfReport
                Dim Yellow As CellStyle = Nothing
                Dim White As CellStyle = Nothing
                Yellow = .Styles.Add("Yellow")
                Yellow.BackColor = Color.Yellow
                White = .Styles.Add("White")
                White.BackColor = Color.White
                Dim ii As Integer = .Row

                ' Any value other than "Y", including an empty cell, counts as not selected, so
                ' the first Space press selects the row.
                If .Item(.Row, "Sele") = "Y" Then
                    .Item(.Row, "Sele") = "N"
                    For i As Integer = 0 To .Cols.Count - 1
                        .SetCellStyle(ii, i, White)
                    Next i
                Else
                    .Item(.Row, "Sele") = "Y"
                    For i As Integer = 0 To .Cols.Count - 1
                        .SetCellStyle(ii, i, Yellow)
                    Next i
                End If
            End With
        ElseIf e.KeyCode = Keys.P Then

            ' Salary slips are printed through the SKPrint document, one slip per marked row. If
            ' the user answers No, the code continues to the grid print further down.
            If StrType = "SALARYSLIP" Then
                If MsgBox("Salary Slip Print", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "T.Arjun") = MsgBoxResult.Yes Then
                    ' Counts the marked data rows so an empty selection stops before any printer
                    ' dialog opens.
                    TotalRecord = 0
                    With MsfReport
                        For i As Integer = 1 To .Rows.Count - 2
                            If .Item(i, "Sele") = "Y" Then
                                TotalRecord = TotalRecord + 1
                            End If
                        Next i
                    End With

                    If TotalRecord <= 0 Then
                        MsgBox("No Record Selected [Single Record--> SpaceBar All Record--> Ctrl+A] ")
                        Exit Sub
                    Else
                        MsgBox("[" & TotalRecord & "] Records Selected")
                    End If

                    ' currow and CoverPrint are form-level values, set here before SKPrint.Print()
                    ' starts the job.
                    currow = 0
                    CoverPrint = False
                    If MsgBox("Cover Print", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "T.Arjun") = MsgBoxResult.Yes Then
                        CoverPrint = True
                    End If

                    ' Cover printing skips the printer dialog and uses the default printer. It
                    ' applies the paper size, source and resolution picked in the combo boxes, in
                    ' landscape.
                    If CoverPrint = True Then
                        ' A SelectedIndex of -1 means nothing was picked, so the printer's own
                        ' setting is kept.
                        If comboPaperSize.SelectedIndex <> -1 Then
                            Me.SKPrint.DefaultPageSettings.PaperSize = Me.SKPrint.PrinterSettings.PaperSizes(comboPaperSize.SelectedIndex)
                        End If
                        If comboPaperSource.SelectedIndex <> -1 Then
                            Me.SKPrint.DefaultPageSettings.PaperSource = Me.SKPrint.PrinterSettings.PaperSources(comboPaperSource.SelectedIndex)
                        End If
                        If comboPrintResolution.SelectedIndex <> -1 Then
                            Me.SKPrint.DefaultPageSettings.PrinterResolution = Me.SKPrint.PrinterSettings.PrinterResolutions(comboPrintResolution.SelectedIndex)
                        End If

                        Me.SKPrint.DefaultPageSettings.Landscape = True
                        Me.SKPrint.PrinterSettings.Copies = 1
                    Else

                        ' For normal slips the user must confirm a printer. Cancelling the dialog
                        ' ends the command with nothing printed.
                        If Me.SKPrintDialog.ShowDialog() <> DialogResult.OK Then
                            Exit Sub
                        End If
                        Me.SKPrint.PrinterSettings.PrinterName = Me.SKPrintDialog.PrinterSettings.PrinterName

                        ' These three company codes also apply the combo-box paper settings and
                        ' print in portrait. The combo indexes are used to look up the chosen
                        ' printer's size, source and resolution lists.
                        If UCase(Trim(compcode)) = "SRR34" Or UCase(Trim(compcode)) = "SRRM0" Or UCase(Trim(compcode)) = "SRRD2" Then
                            If comboPaperSize.SelectedIndex <> -1 Then
                                Me.SKPrint.DefaultPageSettings.PaperSize = Me.SKPrint.PrinterSettings.PaperSizes(comboPaperSize.SelectedIndex)
                            End If
                            If comboPaperSource.SelectedIndex <> -1 Then
                                Me.SKPrint.DefaultPageSettings.PaperSource = Me.SKPrint.PrinterSettings.PaperSources(comboPaperSource.SelectedIndex)
                            End If
                            If comboPrintResolution.SelectedIndex <> -1 Then
                                Me.SKPrint.DefaultPageSettings.PrinterResolution = Me.SKPrint.PrinterSettings.PrinterResolutions(comboPrintResolution.SelectedIndex)
                            End If

                            Me.SKPrint.DefaultPageSettings.Landscape = False
                            Me.SKPrint.PrinterSettings.Copies = 1
                        Else
                            Me.SKPrint.PrinterSettings.Copies = 1
                            ' CoverPrint is False on this path, so the page is set to portrait.
                            If CoverPrint = False Then
                                Me.SKPrint.DefaultPageSettings.Landscape = False
                            Else
                                Me.SKPrint.DefaultPageSettings.Landscape = True
                            End If
                        End If
                    End If


                    Me.SKPrint.Print()
                    Exit Sub
                End If
            End If
            ' Any other report, or a salary slip the user chose not to print, is printed through
            ' the grid's own print document in portrait.
            Dim sP As PrintDocument = MsfReport.PrintParameters.PrintDocument
            With sP.DefaultPageSettings
                .Landscape = False
            End With
            Dim st As String
            ' The title names the report type and the From and To dates. Any StrPType other than
            ' the two checked here is titled "SUMMARY".
            If StrPType = "PERFOMANCE" Then
                st = "PERFOMANCE " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " - " & Format(DtpToDate.Value, "dd/MMM/yyyy")
            ElseIf StrPType = "ESIPF" Then
                st = "ESI_PF " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " - " & Format(DtpToDate.Value, "dd/MMM/yyyy")
            Else
                st = "SUMMARY " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " - " & Format(DtpToDate.Value, "dd/MMM/yyyy")
            End If
            ' The grid is scaled to the page width, and the preview, page setup and print dialogs
            ' are shown in turn. The two tabs place the page counter in the third section of the
            ' page heading.
            MsfReport.PrintGrid("REPORT", PrintGridFlags.FitToPageWidth Or PrintGridFlags.ShowPreviewDialog Or PrintGridFlags.ShowPageSetupDialog Or PrintGridFlags.ShowPrintDialog, st, "" & vbTab & vbTab & "Page {0} of {1}")
        ElseIf e.KeyCode = Keys.F4 Then
            ' Saves the grid as an .xls file and then opens it in Excel when Excel is available.
            Dim OSave As New SaveFileDialog()
            Dim FName As String
            Dim oXL As Object
            FName = ""
            OSave.Filter = "(*.xls)|*.xls"
            If OSave.ShowDialog() = DialogResult.OK Then
                FName = OSave.FileName
                OSave.Dispose()
            End If
            ' A cancelled save dialog leaves FName empty, and the export stops with a message.
            If Trim(FName) = "" Then
                MsgBox("InValid File") : Exit Sub
            End If
            ' IncludeFixedCells writes the header row and fixed columns too, so the sheet keeps
            ' the column titles.
            MsfReport.SaveExcel(FName, "REPORT", FileFlags.IncludeFixedCells)

            Try
                ' Excel is reached through late binding, so the project does not need a reference
                ' to it. If no Excel COM server is registered, CreateObject throws and the code
                ' shows the not-installed message, but the file has already been saved.
                oXL = CreateObject("Excel.Application")
            Catch ex As Exception
                oXL = Nothing
            End Try
            If oXL Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", vbCritical)
                Exit Sub
            End If
            oXL.Workbooks.Open(FName)
            oXL.Visible = True
        End If
    End Sub
End Class
