' Keyboard handlers let the user act on two FlexGrid report grids on this form. On MsfBata, C
' writes a new Wages amount to StaffLatePay through conset.SKCREATE, P opens a print preview
' headed with the DtpFrDate to DtpToDate range, and F4 saves the grid as an .xls file and opens it
' in Excel through COM. MsfBetaAbstruct has the same print and export keys, prints in landscape,
' and hides itself on Escape. A settings button fills three combo boxes from the printer chosen in
' SKPrintDialog, and Enter moves focus through them. Apicall fetches a URL as text.
#Region "IMPORTS"
Imports System.Net
Imports System.IO
Imports C1.Win.C1FlexGrid
#End Region
Partial Public Class FrmSalaryReports
    Inherits System.Windows.Forms.Form

    Private Sub MsfBata_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfBata.Enter
        LblHelp.Text = "[C] CHANGE BETA AMOUNT  [P] PRINT  [F4] EXCEL POSTING"
    End Sub
    Private Sub MsfBata_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfBata.KeyDown
        If e.KeyCode = Keys.C Then
            With MsfBata
                Dim CHAMT As Double
                ' Val turns cancelled or non-numeric input into 0, so a cancelled InputBox still
                ' reaches the confirm prompt with 0; "12.5x" gives 12.5.
                CHAMT = Val(InputBox("Enter the Change Amount", "S.Solsatro"))
                If MsgBox("Confrim Update Beta Amount " _
                & Val(CHAMT), MsgBoxStyle.Critical + MsgBoxStyle.YesNo, "S.Solsatro") = MsgBoxResult.Yes Then
                    ' The row is matched by the Rno of the current grid row, and an empty Rno cell
                    ' becomes 0. The grid cell changes only when SKCREATE returns True, so the
                    ' grid shows the stored value.
                    If conset.SKCREATE("Update StaffLatePay set Wages=" & Val(CHAMT) & " where Rno=" & Val(.Item(.Row, "Rno") & ""), conset.MainCon) Then
                        .Item(.Row, "Wages") = Val(CHAMT)
                    Else
                        MsgBox("Failed Kindly Retry")
                    End If
                End If
            End With
        End If
        If e.KeyCode = Keys.P Then
            ' Page settings go on the grid's own PrintDocument so that PrintGrid below uses them.
            Dim mdoc As Printing.PrintDocument = MsfBata.PrintParameters.PrintDocument
            With mdoc.DefaultPageSettings
                .Landscape = False
            End With
            Dim Y As String = "STAFF BETA LIST : " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " - " & Format(DtpToDate.Value, "dd/MMM/yyyy")
            ' The footer's tab characters split it into sections, so the page text lands in the
            ' third section. The grid fills {0} and {1} with the page number and page count.
            MsfBata.PrintGrid("STAFFBETALIST", PrintGridFlags.FitToPage Or PrintGridFlags.ShowPreviewDialog Or PrintGridFlags.ShowPageSetupDialog Or PrintGridFlags.ExtendLastCol, Y, "" & vbTab & vbTab & "Page {0} of {1}")
        End If

        If e.KeyCode = Keys.F4 Then
            Dim dialog As New SaveFileDialog
            Dim filename As String = ""
            dialog.Filter = "(*.xls)|*.xls"
            ' On Cancel the filename stays empty and the Trim check below exits before anything is
            ' written.
            If dialog.ShowDialog = Windows.Forms.DialogResult.OK Then
                filename = dialog.FileName
                dialog.Dispose()
            End If
            If Trim(filename) = "" Then
                MsgBox("InValid File") : Exit Sub
            End If
            ' The file is written before Excel is looked for, so the .xls stays on disk even when
            ' Excel is missing.
            MsfBata.SaveExcel(filename, "STAFFBETALIST", FileFlags.IncludeFixedCells)
            Dim objEx As Object
            ' CreateObject throws when no Excel COM server is registered. The Catch turns that
            ' into Nothing, so one check handles both outcomes.
            Try
                objEx = CreateObject("Excel.Application")
            Catch
                objEx = Nothing
            End Try
            If objEx Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", vbCritical) : Exit Sub
            End If
            ' These are late-bound calls on the COM object. They open the saved file and show the
            ' Excel window to the user.
            objEx.Workbooks.Open(filename)
            objEx.Visible = True
        End If
    End Sub
    Private Sub MsfBata_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfBata.Click
    End Sub

    Private Sub MsfBetaAbstruct_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfBetaAbstruct.Click
    End Sub

    Private Sub MsfBetaAbstruct_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfBetaAbstruct.KeyDown
        If e.KeyCode = Keys.Escape Then
            ' Escape only hides the grid. The checks for P and F4 below still run for the same
            ' key.
            MsfBetaAbstruct.Visible = False
        End If
        If e.KeyCode = Keys.P Then
            Dim mdoc As Printing.PrintDocument = MsfBetaAbstruct.PrintParameters.PrintDocument
            With mdoc.DefaultPageSettings
                ' PrintDocument margins are in hundredths of an inch, so 100 gives a one-inch
                ' margin on each side.
                .Landscape = True
                .Margins.Left = 100
                .Margins.Top = 100
                .Margins.Bottom = 100
                .Margins.Right = 100
            End With
            Dim Y As String = "BETA LIST OF  " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " - " & Format(DtpToDate.Value, "dd/MMM/yyyy")
            MsfBetaAbstruct.PrintGrid("BETALIST", PrintGridFlags.FitToPage Or PrintGridFlags.ShowPreviewDialog Or PrintGridFlags.ShowPageSetupDialog Or PrintGridFlags.ExtendLastCol, Y, "" & vbTab & vbTab & "Page {0} of {1}")
        End If

        If e.KeyCode = Keys.F4 Then
            Dim dialog As New SaveFileDialog
            Dim filename As String = ""
            dialog.Filter = "(*.xls)|*.xls"
            If dialog.ShowDialog = Windows.Forms.DialogResult.OK Then
                filename = dialog.FileName
                dialog.Dispose()
            End If
            If Trim(filename) = "" Then
                MsgBox("InValid File") : Exit Sub
            End If
            MsfBetaAbstruct.SaveExcel(filename, "BETALIST", FileFlags.IncludeFixedCells)
            Dim objEx As Object
            Try
                objEx = CreateObject("Excel.Application")
            Catch
                objEx = Nothing
            End Try
            If objEx Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", vbCritical) : Exit Sub
            End If
            objEx.Workbooks.Open(filename)
            objEx.Visible = True
        End If
    End Sub

    Private Sub cmdPrintSettings_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPrintSettings.Click
        SKPrintDialog.ShowDialog()
        SKPrint.PrinterSettings.PrinterName = SKPrintDialog.PrinterSettings.PrinterName
        SKPrint.PrinterSettings.Copies = 1

        ' The lists are cleared first, so clicking again after choosing another printer does not
        ' mix in the old entries.
        comboPaperSize.Items.Clear()
        comboPaperSource.Items.Clear()
        comboPrintResolution.Items.Clear()

        'print papersize 
        Dim item As System.Drawing.Printing.PaperSize
        Dim i As Integer
        ' DisplayMember shows each PaperSize by name, while the items stay whole PaperSize
        ' objects.
        comboPaperSize.DisplayMember = "PaperName"
        For i = 0 To SKPrint.PrinterSettings.PaperSizes().Count - 1
            item = SKPrint.PrinterSettings.PaperSizes.Item(i)
            comboPaperSize.Items.Add(item)
        Next

        ' Add a custom pape size to combobox 
        Dim cust As New System.Drawing.Printing.PaperSize("Custom Paper Size", 100, 200)
        ' PaperSize dimensions are in hundredths of an inch, so this entry is 1 by 2 inches. It is
        ' added after the loop and is always the last item.
        comboPaperSize.Items.Add(cust)

        'prints sources
        Dim item1 As System.Drawing.Printing.PaperSource
        Dim i1 As Integer
        comboPaperSource.DisplayMember = "SourceName"
        For i1 = 0 To SKPrint.PrinterSettings.PaperSources().Count - 1
            item1 = SKPrint.PrinterSettings.PaperSources.Item(i1)
            comboPaperSource.Items.Add(item1)
        Next
        'prints resoulations 
        Dim item2 As System.Drawing.Printing.PrinterResolution
        Dim i2 As Integer
        ' No DisplayMember is set here, so each resolution shows its own ToString text.
        For i2 = 0 To SKPrint.PrinterSettings.PrinterResolutions().Count - 1
            item2 = SKPrint.PrinterSettings.PrinterResolutions.Item(i2)
            comboPrintResolution.Items.Add(item2)
        Next
    End Sub

    Private Sub comboPaperSize_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles comboPaperSize.KeyDown
        ' Enter moves focus from paper size to resolution to source. Enter on the source box does
        ' nothing.
        If e.KeyCode = Keys.Enter Then
            comboPrintResolution.Focus()
        End If
    End Sub

    Private Sub comboPrintResolution_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles comboPrintResolution.KeyDown
        If e.KeyCode = Keys.Enter Then
            comboPaperSource.Focus()
        End If
    End Sub

    Private Sub comboPaperSource_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles comboPaperSource.KeyDown
        If e.KeyCode = Keys.Enter Then

        End If
    End Sub

    Public Function Apicall(ByVal url As String) As String
        Dim _HttpWebRequest As HttpWebRequest
        ' WebRequest.Create runs outside the Try, so an invalid URL raises its exception to the
        ' caller instead of returning "0".
        _HttpWebRequest = WebRequest.Create(url)
        Try
            Dim objStream As Stream
            ' Using disposes the response even though the method returns from inside the block.
            Using objResponse As HttpWebResponse = _HttpWebRequest.GetResponse()
                Dim objReader As StreamReader
                Dim ResponseText As String
                objStream = objResponse.GetResponseStream
                Using objReader2 As New StreamReader(objStream)
                    objReader = objReader2
                    ResponseText = objReader.ReadToEnd
                    objReader.Close()
                End Using
                Return ResponseText
            End Using
        Catch
            ' A failed request, a non-success HTTP status or a read error all return "0", which
            ' callers cannot tell apart from a response body of "0".
            Return "0"
        End Try
    End Function

End Class
