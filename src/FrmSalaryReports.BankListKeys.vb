' Handles keys pressed on the report grid: Escape hides it, P prints it, and F4 exports it to an
' Excel file and then opens that file in Excel. The print title is built from the form's two date
' pickers, so they should hold the report period before printing. Any other key does nothing.
Partial Public Class FrmSalaryReports
    Inherits System.Windows.Forms.Form

    Private Sub MsfReport1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfReport1.Click

    End Sub
    Private Sub MsfReport1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfReport1.KeyDown
        If e.KeyCode = Keys.Escape Then
            MsfReport1.Visible = False
            Exit Sub
        End If
        ' KeyCode ignores modifier keys, so Shift+P or Ctrl+P also print.
        If e.KeyCode = Keys.P Then
            With MsfReport1.PrintParameters.PrintDocument.DefaultPageSettings
                .Landscape = False
                ' Margins are in hundredths of an inch.
                .Margins.Left = 50
                .Margins.Top = 100
                .Margins.Bottom = 100
                .Margins.Right = 10

            End With

            Dim strTitle As String
            strTitle = "SALARY " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " - " & Format(DtpToDate.Value, "dd/MMM/yyyy")
            ' The footer's {0} and {1} become the current page and total pages, and the tabs push
            ' that text right.
            MsfReport1.PrintGrid("REPORT", C1.Win.C1FlexGrid.PrintGridFlags.FitToPageWidth Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPrintDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog, strTitle, vbTab & vbTab & "Page {0} of {1}")

            Exit Sub

        End If
        If e.KeyCode = Keys.F4 Then
            Dim FD As New SaveFileDialog
            Dim FilePath As String = ""
            FD.Filter = "(*.xls)|*.xls"
            If FD.ShowDialog = Windows.Forms.DialogResult.OK Then
                FilePath = FD.FileName
            End If
            FD.Dispose()

            ' Cancelling the dialog leaves FilePath empty, so a cancel also shows this message.
            If Trim(FilePath) = "" Then
                MsgBox("InValid File")
                Exit Sub
            End If
            ' The file is written before Excel is looked for, so the export is kept even when
            ' Excel is missing.
            MsfReport1.SaveExcel(FilePath, "REPORT", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)
            Dim objXL As Object
            Try
                ' Any COM failure here is treated as Excel not being installed.
                objXL = CreateObject("Excel.Application")
            Catch
                objXL = Nothing
            End Try
            If objXL Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. " & "This operation requires MS Excel to be installed on this machine.", _
                 MsgBoxStyle.Critical)
                Exit Sub
            End If
            objXL.Workbooks.Open(FilePath)
            objXL.Visible = True

        End If

        Exit Sub

    End Sub

End Class
