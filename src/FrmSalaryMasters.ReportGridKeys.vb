' Handles keys pressed on the report grid MsfReport. Escape hides the grid. When StrType is
' "SALARYSLIP", A, R and Space set the "Sele" column to "Y" or "N" and colour the affected rows
' yellow or white, so the colour always matches the flag. P prints, either through the SKPrint
' document for salary slips or as a direct grid printout. F4 saves the grid as an .xls file and
' opens it in Excel.
Imports VB = Microsoft.VisualBasic
Imports System
Imports System.IO
Imports System.Data
Imports System.Data.SqlClient

Partial Public Class FrmSalaryMasters
    Inherits System.Windows.Forms.Form

    Private Sub MsfReport_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfReport.KeyDown
        ' Hiding the grid is the only effect; its rows and selection flags stay as they are.
        If e.KeyCode = Keys.Escape Then
            MsfReport.Visible = False

        ElseIf e.KeyCode = Keys.A And StrType = "SALARYSLIP" Then
            ' Selects every data row. The white style is created here but only the yellow one is
            ' applied.
            With MsfReport

                Dim DesAddStyle, DesAddStyle1 As C1.Win.C1FlexGrid.CellStyle
                DesAddStyle = Nothing
                DesAddStyle = .Styles.Add("Yellow")
                DesAddStyle.BackColor = Color.Yellow
                DesAddStyle1 = Nothing
                DesAddStyle1 = .Styles.Add("White")
                DesAddStyle1.BackColor = Color.White

                ' The loop starts at 1 so that row 0, the grid's top fixed row, keeps its look and
                ' its "Sele" cell is not written.
                For rowIndex As Integer = 1 To .Rows.Count - 1
                    .Item(rowIndex, "Sele") = "Y"

                    For Col As Integer = 0 To .Cols.Count - 1
                        .SetCellStyle(rowIndex, Col, DesAddStyle)

                    Next
                Next

            End With

        ElseIf e.KeyCode = Keys.R And StrType = "SALARYSLIP" Then
            ' Clears every data row, the mirror of the A branch, using the white style.
            With MsfReport

                Dim DesAddStyle, DesAddStyle1 As C1.Win.C1FlexGrid.CellStyle
                DesAddStyle = Nothing
                DesAddStyle = .Styles.Add("Yellow")
                DesAddStyle.BackColor = Color.Yellow
                DesAddStyle1 = Nothing
                DesAddStyle1 = .Styles.Add("White")
                DesAddStyle1.BackColor = Color.White

                For rowIndex As Integer = 1 To .Rows.Count - 1
                    .Item(rowIndex, "Sele") = "N"

                    For Col As Integer = 0 To .Cols.Count - 1
                        .SetCellStyle(rowIndex, Col, DesAddStyle1)

                    Next
                Next

            End With
        ElseIf e.KeyCode = Keys.Space And StrType = "SALARYSLIP" Then
            ' Toggles only the current row. Any value other than "Y", including an empty cell,
            ' counts as unselected and becomes "Y".
            With MsfReport

                Dim DesAddStyle, DesAddStyle1 As C1.Win.C1FlexGrid.CellStyle
                DesAddStyle = Nothing
                DesAddStyle = .Styles.Add("Yellow")
                DesAddStyle.BackColor = Color.Yellow
                DesAddStyle1 = Nothing
                DesAddStyle1 = .Styles.Add("White")
                DesAddStyle1.BackColor = Color.White

                Dim R As Integer
                ' The row is read once into R so that the flag and the colouring act on the same
                ' row.
                R = .Row
                If MsfReport.Item(.Row, "Sele") = "Y" Then
                    .Item(.Row, "Sele") = "N"


                    For col1 As Integer = 0 To .Cols.Count - 1
                        .SetCellStyle(R, col1, DesAddStyle1)


                    Next
                Else

                    .Item(.Row, "Sele") = "Y"
                    For col1 As Integer = 0 To .Cols.Count - 1
                        .SetCellStyle(R, col1, DesAddStyle)


                    Next
                End If

            End With

        ElseIf e.KeyCode = Keys.P Then
            If StrType = "SALARYSLIP" Then
                ' For one company code the user is asked first. Answering No skips slip printing
                ' and jumps to the plain grid printout below.
                If UCase(Trim(conset.compcode)) = "SRR74" Then
                    If MsgBox("Slip Print", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Question, "R.Devan") = MsgBoxResult.No Then
                        GoTo PrintReport
                    End If
                End If


                ' The count excludes row 0. For example, a grid of 11 rows gives TotalRecord = 10,
                ' and the position restarts at 0 before printing.
                TotalRecord = 0 : TotalRecord = MsfReport.Rows.Count - 1 : currow = 0
                ' Cancelling the printer dialog ends the handler without printing.
                If SKPrintDialog.ShowDialog() <> DialogResult.OK Then Exit Sub
                SKPrint.PrinterSettings.PrinterName = SKPrintDialog.PrinterSettings.PrinterName
                SKPrint.PrinterSettings.Copies = 1
                SKPrint.DefaultPageSettings.Landscape = True
                SKPrint.Print()

                Exit Sub
            End If

' This is reached directly for reports other than salary slips, or by the jump above.
PrintReport:
            Dim Reph As System.Drawing.Printing.PrintDocument
            Dim TStr As String

            Reph = MsfReport.PrintParameters.PrintDocument
            ' The title depends on StrPType, not StrType, and ends with the from and to dates. Any
            ' unmatched value is titled "SUMMARY".
            If StrPType = "PERFOMANCE" Then
                TStr = "PERFOMANCE " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " - " & Format(DtpToDate.Value, "dd/MMM/yyyy")
            ElseIf StrPType = "ESIPF" Then
                TStr = "ESI_PF " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " - " & Format(DtpToDate.Value, "dd/MMM/yyyy")
            ElseIf StrPType = "SALARYSLIP" Then
                TStr = "SALARYSLIP " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " - " & Format(DtpToDate.Value, "dd/MMM/yyyy")
            Else
                TStr = "SUMMARY " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " - " & Format(DtpToDate.Value, "dd/MMM/yyyy")
            End If
            ' The grid prints scaled to the page width, with the preview, page setup and print
            ' dialogs. In the footer, the two tabs place the page text in the right-hand section,
            ' and the grid fills {0} and {1} with the page number and the page count.
            MsfReport.PrintGrid("REPORT", C1.Win.C1FlexGrid.PrintGridFlags.FitToPageWidth Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPrintDialog, TStr, "" & vbTab & vbTab & "Page {0} of {1}")

        ElseIf e.KeyCode = Keys.F4 Then
            Dim OpenFile As New SaveFileDialog
            Dim FILEPATHNAME As String = ""
            OpenFile.Filter = "(*.xls)|*.xls"
            If OpenFile.ShowDialog() = DialogResult.OK Then
                FILEPATHNAME = OpenFile.FileName
            End If
            OpenFile.Dispose()
            ' A cancelled dialog leaves the path empty, which is reported and stops the export.
            If Trim(FILEPATHNAME) = "" Then
                MsgBox("InValid File")
                Exit Sub
            End If
            ' IncludeFixedCells keeps the header row in the saved sheet.
            MsfReport.SaveExcel(FILEPATHNAME, "REPORT", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)
            Dim oExcel As Object

            Try
                ' Excel is reached by late binding, so a failure to create it is caught and
                ' treated as Excel being absent.
                oExcel = CreateObject("Excel.Application")
            Catch ex As Exception
                oExcel = Nothing
            End Try

            If oExcel Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                Exit Sub
            End If
            ' The file just saved is opened and shown to the user.
            oExcel.Workbooks.Open(FILEPATHNAME)
            oExcel.Visible = True

        End If
    End Sub

End Class
