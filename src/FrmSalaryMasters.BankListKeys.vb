' Handles keys pressed in the report grid: Escape hides it, P prints it with page setup and
' preview under a title built from the two date pickers, and F4 saves it as an Excel file and then
' opens that file in Excel.
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.IO
Imports Microsoft.SqlServer.Management.Smo
Imports Microsoft.SqlServer.Management.Common

Imports System.Windows.Forms
Imports System.Drawing.Printing
Imports C1.Win.C1FlexGrid

Partial Public Class FrmSalaryMasters
    Inherits System.Windows.Forms.Form

    Private Sub MsfReport1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MsfReport1.Click
    End Sub

    Private Sub MsfReport1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfReport1.KeyDown
        If e.KeyCode = Keys.Escape Then
            MsfReport1.Visible = False
        ElseIf e.KeyCode = Keys.P Then
            Dim objPrintDocument As PrintDocument = MsfReport1.PrintParameters.PrintDocument
            ' Each date is formatted as a two-digit day, an abbreviated month name and a
            ' four-digit year, joined by " - ".
            Dim strTitle As String = "SALARY" & " " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " - " & Format(DtpToDate.Value, "dd/MMM/yyyy")
            ' The two tabs place the footer text in the rightmost section, where the grid fills
            ' {0} with the page number and {1} with the page count.
            MsfReport1.PrintGrid("REPORT", PrintGridFlags.ExtendLastCol Or PrintGridFlags.FitToPage Or PrintGridFlags.ShowPageSetupDialog Or PrintGridFlags.ShowPreviewDialog, strTitle, vbTab & vbTab & "Page {0} of {1}")
        ElseIf e.KeyCode = Keys.F4 Then
            Dim Fname As New SaveFileDialog
            Dim Sfname As String : Sfname = ""
            Fname.Filter = "(*.xls)|*.xls"
            ' The assignment after Then runs only on OK. After Cancel, Sfname stays empty and the
            ' check below exits.
            If Fname.ShowDialog() = Windows.Forms.DialogResult.OK Then Sfname = Fname.FileName
            Fname.Dispose()
            If Trim(Sfname) = "" Then MsgBox("InValid File") : Exit Sub
            ' IncludeFixedCells also writes the fixed header rows and columns to the workbook.
            MsfReport1.SaveExcel(Sfname, "REPORT", FileFlags.IncludeFixedCells)
            Dim excel As Object
            Try
                ' CreateObject throws when Excel is not registered, and the Catch turns that into
                ' Nothing for the check below; the file has already been saved by then.
                excel = CreateObject("Excel.Application")
            Catch
                excel = Nothing
            End Try
            If excel Is Nothing Then MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical) : Exit Sub
            ' Declaring excel As Object makes these calls late-bound, which needs Option Strict to
            ' be off.
            excel.Workbooks.Open(Sfname)
            excel.Visible = True

        End If
    End Sub
End Class
