' Handles keyboard commands on two report grids of the salary reports form, fills printer option
' lists, and fetches text from a URL. On MsfBata, C asks for an amount, writes it to StaffLatePay
' for the current row's Rno through SKCREATE, and copies it into the grid only when that call
' returns True. P prints a grid and F4 saves it as .xls and opens it in Excel through late-bound
' COM; MsfBetaAbstruct shares both paths and hides on Escape. The print-settings button rebuilds
' three combos from the printer chosen in SKPrintDialog, and Apicall returns a response body or
' "0".
Imports System.Drawing.Printing.PrinterSettings
Imports C1.Win.C1FlexGrid
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Management
Imports Microsoft.SqlServer.Management.Smo
Imports Microsoft.SqlServer.Management.Common
Imports System.IO
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices
Imports System.Math
Imports System.Net

Partial Public Class FrmSalaryReportsQ
    Inherits System.Windows.Forms.Form

#Region " Beta "
    ''' <summary>
    ''' The help text lists the keys that MsfBata_KeyDown acts on.
    ''' </summary>
    Private Sub MsfBata_Enter(sender As Object, e As EventArgs) Handles MsfBata.Enter
        LblHelp.Text = "[C] CHANGE BETA AMOUNT  [P] PRINT  [F4] EXCEL POSTING"
    End Sub
    Private Sub MsfBata_KeyDown(sender As Object, e As KeyEventArgs) Handles MsfBata.KeyDown
        If e.KeyCode = Keys.C Then

            With MsfBata
                ' Val turns text that does not start with a number, including the empty string
                ' from a cancelled InputBox, into 0, and reads only the leading number, so "12abc"
                ' gives 12.
                Dim Cgbeta As Double = Val(InputBox("Enter the Change Amount", "J.Smith"))
                If MsgBox("Confrim Update Beta Amount " & Val(Cgbeta), vbCritical + vbYesNo, "J.Smith") = vbYes Then
                    ' The grid cell changes only when SKCREATE reports success. Concatenating ""
                    ' turns a Nothing or DBNull Rno into an empty string, which Val reads as 0.
                    If SKCREATE("Update StaffLatePay set Wages=" & Val(Cgbeta) & " where Rno=" & Val(.Item(.Row, "Rno") & ""), MainCon) Then
                        .Item(.Row, "Wages") = Val(Cgbeta)
                    Else
                        MsgBox("Failed Kindly Retry")
                    End If
                End If
            End With

        ElseIf e.KeyCode = Keys.P Then
            ' DefaultPageSettings hands back the document's own settings object, so setting
            ' Landscape through the local variable changes the grid's print document; setting the
            ' variable to Nothing afterwards only drops the reference.
            Dim Print As System.Drawing.Printing.PrintDocument = MsfBata.PrintParameters.PrintDocument
            Dim PageSetting As PageSettings = Print.DefaultPageSettings
            PageSetting.Landscape = False
            PageSetting = Nothing
            Dim Title As String = "STAFF BETA LIST : " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " - " & Format(DtpToDate.Value, "dd/MMM/yyyy")
            ' The combined flags show page setup, preview and print dialogs in turn and scale the
            ' grid to the page width. In the footer, {0} and {1} are filled with the page number
            ' and the page count.
            MsfBata.PrintGrid("STAFFBETALIST", PrintGridFlags.FitToPageWidth + PrintGridFlags.ShowPageSetupDialog + PrintGridFlags.ShowPreviewDialog + PrintGridFlags.ShowPrintDialog, Title, vbTab & vbTab & "Page {0} of {1}")
        ElseIf e.KeyCode = Keys.F4 Then
            Dim ofd = New SaveFileDialog
            Dim fname As String = ""
            ofd.Filter = "(*.xls)|*.xls"
            If ofd.ShowDialog() = Windows.Forms.DialogResult.OK Then
                fname = ofd.FileName
            End If
            ofd.Dispose()
            ' A cancelled or closed dialog leaves fname empty, so nothing is saved and Excel is
            ' never started.
            Select Case Trim(fname)
                Case ""
                    MsgBox("InValid File")
                    Exit Sub
            End Select

            ' IncludeFixedCells writes the fixed header rows and columns into the sheet as well.
            MsfBata.SaveExcel(fname, "STAFFBETALIST", FileFlags.IncludeFixedCells)

            Dim xlApp As [Object]
            ' CreateObject binds to Excel at run time, and any failure to create it is treated as
            ' Excel being absent.
            Try
                xlApp = CreateObject("Excel.Application")
            Catch
                xlApp = Nothing
            End Try


            If xlApp Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                Exit Sub
            End If

            ' Opens the file just saved and shows Excel, leaving the workbook open for the user.
            xlApp.Workbooks.Open(fname)
            xlApp.Visible = True
        End If

    End Sub
    Private Sub MsfBata_Click(sender As Object, e As EventArgs) Handles MsfBata.Click


    End Sub
#End Region


    Private Sub MsfBetaAbstruct_Click(sender As Object, e As EventArgs) Handles MsfBetaAbstruct.Click

    End Sub
    Private Sub MsfBetaAbstruct_KeyDown(sender As Object, e As KeyEventArgs) Handles MsfBetaAbstruct.KeyDown
        If e.KeyCode = Keys.Escape Then
            ' Escape only hides the grid, so its rows are kept for the next time it is shown.
            MsfBetaAbstruct.Visible = False

        ElseIf e.KeyCode = Keys.P Then

            Dim print As System.Drawing.Printing.PrintDocument = MsfBetaAbstruct.PrintParameters.PrintDocument
            Dim pagesetting As PageSettings = print.DefaultPageSettings
            pagesetting.Landscape = False
            pagesetting = Nothing
            ' Same print path as MsfBata, with a different document name and title over the same
            ' date range.
            Dim Title As String = "BETA LIST OF  " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " - " & Format(DtpToDate.Value, "dd/MMM/yyyy")
            MsfBetaAbstruct.PrintGrid("BETALIST", PrintGridFlags.FitToPageWidth + PrintGridFlags.ShowPageSetupDialog + PrintGridFlags.ShowPreviewDialog + PrintGridFlags.ShowPrintDialog, Title, vbTab & vbTab & "Page {0} of {1}")
        ElseIf e.KeyCode = Keys.F4 Then
            Dim ofd = New SaveFileDialog
            Dim fname As String = ""
            ofd.Filter = "(*.xls)|*.xls"
            If ofd.ShowDialog() = Windows.Forms.DialogResult.OK Then
                fname = ofd.FileName
                ofd.Dispose()
            End If
            Select Case Trim(fname)
                Case ""
                    MsgBox("InValid File")
                    Exit Sub
            End Select

            MsfBetaAbstruct.SaveExcel(fname, "BETALIST", FileFlags.IncludeFixedCells)
            Dim xlApp As [Object]
            Try
                xlApp = CreateObject("Excel.Application")
            Catch
                xlApp = Nothing
            End Try
            If xlApp Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                Exit Sub
            End If
            xlApp.Workbooks.Open(fname)
            xlApp.Visible = True
        End If

    End Sub
    Private Sub cmdPrintSettings_Click(sender As Object, e As EventArgs) Handles cmdPrintSettings.Click

        ' The printer named in SKPrintDialog is copied to SKPrint, and the three combos are then
        ' rebuilt from that printer's lists.
        SKPrintDialog.ShowDialog()
        SKPrint.PrinterSettings.PrinterName = SKPrintDialog.PrinterSettings.PrinterName
        SKPrint.PrinterSettings.Copies = 1
        comboPaperSize.Items.Clear()
        comboPaperSource.Items.Clear()
        comboPrintResolution.Items.Clear()
        ' With DisplayMember set, the combo shows PaperName while each item stays a whole
        ' PaperSize object.
        comboPaperSize.DisplayMember = "PaperName"
        Dim pnames As Int32
        For pnames = 0 To SKPrint.PrinterSettings.PaperSizes.Count - 1
            Dim pap As PaperSize
            pap = SKPrint.PrinterSettings.PaperSizes.Item(pnames)
            comboPaperSize.Items.Add(pap)
        Next

        ' PaperSize sizes are in hundredths of an inch, so this entry is 1 by 2 inches and always
        ' comes after the printer's own sizes.
        Dim customPaper As PaperSize = _
            New PaperSize("Custom Paper Size", 100, 200)

        comboPaperSize.Items.Add(customPaper)

        comboPaperSource.DisplayMember = "SourceName"
        For pnames = 0 To SKPrint.PrinterSettings.PaperSources.Count - 1
            Dim ppk As PaperSource
            ppk = SKPrint.PrinterSettings.PaperSources.Item(pnames)
            comboPaperSource.Items.Add(ppk)
        Next
        ' comboPrintResolution has no DisplayMember, so each PrinterResolution is shown by its
        ' ToString text.
        For pnames = 0 To SKPrint.PrinterSettings.PrinterResolutions.Count - 1
            Dim ppk As PrinterResolution
            ppk = SKPrint.PrinterSettings.PrinterResolutions.Item(pnames)
            comboPrintResolution.Items.Add(ppk)
        Next

    End Sub


    ''' <summary>
    ''' Enter moves focus from paper size to resolution, then to paper source; Enter on paper source
    ''' does nothing.
    ''' </summary>
    Private Sub comboPaperSize_KeyDown(sender As Object, e As KeyEventArgs) Handles comboPaperSize.KeyDown
        If e.KeyCode = Keys.Enter Then
            comboPrintResolution.Focus()
        End If
    End Sub

    Private Sub comboPrintResolution_KeyDown(sender As Object, e As KeyEventArgs) Handles comboPrintResolution.KeyDown
        If e.KeyCode = Keys.Enter Then
            comboPaperSource.Focus()
        End If
    End Sub

    Private Sub comboPaperSource_KeyDown(sender As Object, e As KeyEventArgs) Handles comboPaperSource.KeyDown
        If e.KeyCode = Keys.Enter Then
        End If
    End Sub

    Public Function Apicall(url As String) As String
        ' Create runs outside the Try, so an exception from a malformed URL reaches the caller
        ' instead of becoming "0".
        Dim request As HttpWebRequest = HttpWebRequest.Create(url)
        Try
            ' GetResponse raises a WebException for failed requests and error status codes, so
            ' every failure ends in the Catch, and a caller cannot tell a body of "0" from a
            ' failure.
            Dim response As HttpWebResponse = DirectCast(request.GetResponse, HttpWebResponse)
            Dim sr As StreamReader = New StreamReader(response.GetResponseStream)
            Dim text As String = ""
            text = sr.ReadToEnd
            sr.Close()
            Return (text)
        Catch ex As Exception
            Return "0"
        End Try
    End Function

End Class
