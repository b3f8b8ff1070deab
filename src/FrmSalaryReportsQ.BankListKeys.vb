' Handles keystrokes on the report grid MsfReport1: Escape hides it, P prints it after showing
' page setup and preview dialogs, and F4 saves it to an .xls file and then opens that file in
' Excel. The printed header takes its date range from the form's DtpFrDate and DtpToDate pickers.
' The click handler does nothing.
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports C1.Win.C1FlexGrid

Partial Public Class FrmSalaryReportsQ
    Inherits System.Windows.Forms.Form

#Region "Paste Report Code"

    Private Sub MsfReport1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MsfReport1.Click

    End Sub


    ''' <summary>
    ''' Keys are checked in order, and any key other than Escape, P or F4 is ignored.
    ''' </summary>
    Private Sub MsfReport1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfReport1.KeyDown
        If e.KeyCode = Keys.Escape Then
            MsfReport1.Visible = False
        ElseIf e.KeyCode = Keys.P Then
            With MsfReport1.PrintParameters.PrintDocument
                With .DefaultPageSettings
                    .Landscape = False
                    .Margins.Left = 50
                    .Margins.Top = 100
                    .Margins.Bottom = 100
                    .Margins.Right = 10
                End With
                Dim STRREPORTHEADER As String
                ' The header reads "SALARY " followed by both dates in dd/MMM/yyyy form, joined by
                ' " - ".
                STRREPORTHEADER = "SALARY " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " - " & Format(DtpToDate.Value, "dd/MMM/yyyy")
                ' The footer's {0} and {1} are filled with the page number and page count, and the
                ' two tabs push the footer to the right.
                MsfReport1.PrintGrid("REPORT", PrintGridFlags.FitToPage Or PrintGridFlags.ExtendLastCol Or PrintGridFlags.ShowPageSetupDialog Or PrintGridFlags.ShowPreviewDialog, STRREPORTHEADER, vbTab & vbTab & "Page {0} of {1}")
            End With
        ElseIf e.KeyCode = Keys.F4 Then
            Dim sav As New System.Windows.Forms.SaveFileDialog
            Dim filename As String = ""
            Dim xlAppType As Object
            sav.Filter = ("(*.xls)|*.xls")
            If sav.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                filename = sav.FileName
            End If
            sav.Dispose()
            ' A cancelled dialog leaves filename empty, so the export stops here before anything
            ' is written.
            If Trim(filename) = "" Then MsgBox("InValid File") : Exit Sub
            ' The file is written before Excel is looked for, so it stays on disk even when Excel
            ' cannot be started.
            MsfReport1.SaveExcel(filename, "REPORT", FileFlags.IncludeFixedCells)
            Try
                ' Late binding through CreateObject needs no Excel reference at build time, and a
                ' failure leaves xlAppType as Nothing.
                xlAppType = CreateObject("Excel.Application") 'Creating Excel.Application Object
            Catch
                xlAppType = Nothing
            End Try
            If xlAppType Is Nothing Then 'Error Message If Excel Is Not Installed
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                Return
            Else
                ' Opens the saved workbook and makes the Excel window visible to the user.
                xlAppType.Workbooks.Open(filename)
                xlAppType.Visible = True
            End If
        End If
    End Sub

#End Region


End Class
