' Handles keystrokes on the MsfReport grid for marking rows, printing and exporting. When StrType
' is "SALARYSLIP", the A, R and Space keys set the "Sele" column to "Y" or "N" and colour rows
' yellow or white to match. P sends slips through SKPrint, or prints the grid itself for other
' report types. F4 saves the grid as an .xls file and opens it through a late-bound
' Excel.Application object.
Imports System.IO.IsolatedStorage
Imports System.Data.SqlClient
Imports VB = Microsoft.VisualBasic
Imports System.Windows.Forms
Partial Public Class FrmSalaryS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Escape hides the grid, and the other keys act on it in place; any unlisted key does nothing.
    ''' </summary>
    Private Sub MsfReport_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfReport.KeyDown
        If e.KeyCode = Keys.Escape Then
            MsfReport.Visible = False
        ElseIf e.KeyCode = Keys.A And StrType = "SALARYSLIP" Then
            With MsfReport
                Dim myCellStyle As C1.Win.C1FlexGrid.CellStyle
                Dim myStyle As C1.Win.C1FlexGrid.CellStyle
                myCellStyle = Nothing
                ' Both styles are added on each keypress; yellow marks selected rows and white
                ' marks cleared ones.
                myCellStyle = .Styles.Add("Yellow")
                myCellStyle.BackColor = Color.Yellow
                myStyle = Nothing
                myStyle = .Styles.Add("White")
                myStyle.BackColor = Color.White
                Dim i As Integer
                Dim j As Integer
                For i = 1 To .Rows.Count - 1
                    .Item(i, "Sele") = "Y"
                    For j = 0 To .Cols.Count - 1
                        .SetCellStyle(i, j, myCellStyle)
                    Next
                Next
            End With
        ElseIf e.KeyCode = Keys.R And StrType = "SALARYSLIP" Then
            With MsfReport
                Dim myCellStyle As C1.Win.C1FlexGrid.CellStyle
                Dim myStyle As C1.Win.C1FlexGrid.CellStyle
                myCellStyle = Nothing
                myCellStyle = .Styles.Add("Yellow")
                myCellStyle.BackColor = Color.Yellow
                myStyle = Nothing
                myStyle = .Styles.Add("White")
                myStyle.BackColor = Color.White
                Dim i As Integer
                Dim j As Integer
                For i = 1 To .Rows.Count - 1
                    .Item(i, "Sele") = "N"
                    For j = 0 To .Cols.Count - 1
                        .SetCellStyle(i, j, myStyle)
                    Next
                Next
            End With
        ElseIf e.KeyCode = Keys.Space And StrType = "SALARYSLIP" Then
            With MsfReport
                Dim myCellStyle As C1.Win.C1FlexGrid.CellStyle
                Dim myStyle As C1.Win.C1FlexGrid.CellStyle
                myCellStyle = Nothing
                myCellStyle = .Styles.Add("Yellow")
                myCellStyle.BackColor = Color.Yellow
                myStyle = Nothing
                myStyle = .Styles.Add("White")
                myStyle.BackColor = Color.White
                Dim i As Integer
                Dim j As Integer
                ' Space toggles only the current row. A row that is not "Y", including a blank
                ' one, becomes "Y" and turns yellow.
                i = .Row
                If .Item(.Row, "Sele") = "Y" Then
                    .Item(.Row, "Sele") = "N"
                    For j = 0 To .Cols.Count - 1
                        .SetCellStyle(i, j, myStyle)
                    Next
                Else
                    .Item(.Row, "Sele") = "Y"
                    For j = 0 To .Cols.Count - 1
                        .SetCellStyle(i, j, myCellStyle)
                    Next
                End If
            End With
        ElseIf e.KeyCode = Keys.P Then
            If StrType = "SALARYSLIP" Then
                ' Only for this company code, a prompt appears first. Answering No jumps to
                ' NewPrint, so the grid is printed as a report instead of slips.
                If UCase(Trim(compcode)) = "SRR74" Then
                    If MsgBox("Slip Print", vbYesNo + vbQuestion + vbDefaultButton2, "J.Miller") = vbNo Then GoTo NewPrint
                End If
                ' These counters are reset before each slip print run. TotalRecord excludes row 0,
                ' so a grid of 11 rows gives 10 records.
                TotalRecord = 0
                TotalRecord = MsfReport.Rows.Count - 1
                currow = 0
                ' Cancelling the printer dialog ends the handler with nothing printed.
                If SKPrintDialog.ShowDialog() <> DialogResult.OK Then
                    Exit Sub
                End If
                SKPrint.PrinterSettings.PrinterName = SKPrintDialog.PrinterSettings.PrinterName
                SKPrint.PrinterSettings.Copies = 1
                SKPrint.DefaultPageSettings.Landscape = True
                SKPrint.Print()
            Else
NewPrint:
                Dim ppd As Drawing.Printing.PrintDocument = MsfReport.PrintParameters.PrintDocument
                Dim PrintTitle As String
                ' The title prefix comes from StrPType, and any unmatched value falls to
                ' "SUMMARY". For example, "ESIPF" with dates 1 Jan to 31 Jan gives "ESI_PF
                ' 01/Jan/yyyy - 31/Jan/yyyy".
                If StrPType = "PERFOMANCE" Then
                    PrintTitle = "PERFOMANCE " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " - " & Format(DtpToDate.Value, "dd/MMM/yyyy")
                ElseIf StrPType = "ESIPF" Then
                    PrintTitle = "ESI_PF " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " - " & Format(DtpToDate.Value, "dd/MMM/yyyy")
                ElseIf StrPType = "SALARYSLIP" Then
                    PrintTitle = "SALARYSLIP " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " - " & Format(DtpToDate.Value, "dd/MMM/yyyy")
                Else
                    PrintTitle = "SUMMARY " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " - " & Format(DtpToDate.Value, "dd/MMM/yyyy")
                End If

                ' The grid is fitted to the page width, with page setup, preview and print
                ' dialogs. The footer's {0} and {1} receive the page number and page count.
                MsfReport.PrintGrid("REPORT", C1.Win.C1FlexGrid.PrintGridFlags.FitToPageWidth Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPrintDialog, PrintTitle, vbTab & vbTab & "Page {0} of {1}")
            End If
        ElseIf e.KeyCode = Keys.F4 Then
            ' F4 exports the grid, including its fixed cells, to a sheet named REPORT.
            Dim StrFName1 As String
            Dim SaveExcelFile As New SaveFileDialog
            Dim objApp As Object
            StrFName1 = ""
            SaveExcelFile.Filter = "(*.xls)|*.xls"
            If SaveExcelFile.ShowDialog() = DialogResult.OK Then
                StrFName1 = SaveExcelFile.FileName
            End If
            SaveExcelFile.Dispose()
            ' A cancelled save dialog leaves the name empty, so the export stops here with a
            ' message.
            If Trim(StrFName1) = "" Then MsgBox("InValid File") : Exit Sub
            MsfReport.SaveExcel(StrFName1, "REPORT", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)
            ' CreateObject fails when no Excel.Application is registered. The catch turns that
            ' failure into Nothing, so the user sees a message and the saved file stays on disk.
            Try
                objApp = CreateObject("Excel.Application")
            Catch
                objApp = Nothing
            End Try
            If objApp Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                Exit Sub
            End If
            ' The saved file is opened in a visible instance so the user can work with it.
            objApp.Workbooks.Open(StrFName1)
            objApp.Visible = True
        End If
    End Sub
End Class
