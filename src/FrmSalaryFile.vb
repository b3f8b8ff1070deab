''' <summary>
''' Loads a named sheet of an .xls workbook into the grid through the Jet OLE DB provider, lets the
''' user flag rows with the Space key, and prints a salary slip for each flagged row. cmdPrint_Click
''' counts the printable rows into TotalRecord, resets currow and pageno, reads two spacing values
''' and starts the print job. SKPrint_PrintPage then runs once per page: it resumes after currow,
''' draws up to two slips, each as a left and a right copy, saves the last printed row in currow,
''' and asks for another page while TotalRecord is above zero. The paper, source and resolution
''' combos are filled by cmdPrintSettings_Click, and cmdPrint_Click maps their selections back onto
''' the printer. Button1_Click reuses the grid rows to write salary records to SQL Server through
''' SalaryUpDate, and a timer ends the application when the main form's from-date is later than its
''' to-date.
''' </summary>
Public Class FrmSalaryFile
    ''' <summary>
    ''' Grid index of the last row printed on the previous page. PrintPage resumes at currow + 1, so
    ''' cmdPrint_Click sets it to -1 to start at row 0.
    ''' </summary>
    Dim currow As Long
    Dim curprint As Long
    Dim startodd As Boolean
    ''' <summary>
    ''' Incremented each time a page fills with two slips, and reset to 0 before each print job.
    ''' </summary>
    Dim pageno As Long
    ''' <summary>
    ''' Number of blank 20-unit rows drawn above each slip. It is read from the first input box in
    ''' cmdPrint_Click.
    ''' </summary>
    Dim linespace As Long
    ''' <summary>
    ''' Number of blank 20-unit rows drawn below each slip. It is read from the second input box.
    ''' </summary>
    Dim Flinespace As Long
    ''' <summary>
    ''' Flagged rows still to print. It is set by cmdPrint_Click and decremented by PrintPage for
    ''' each slip drawn, and PrintPage requests another page only while it stays above zero.
    ''' </summary>
    Dim TotalRecord As Long
    ''' <summary>
    ''' Makes this form an MDI child of MainForm and shows MainForm, so the form always opens inside
    ''' the main window.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.MdiParent = MainForm
        MainForm.Show()

    End Sub

    ''' <summary>
    ''' Reapplies the fixed size each time the form is activated. KeyPreview lets the form receive
    ''' key events before its controls do.
    ''' </summary>
    Private Sub FrmSalaryFile_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        Me.Width = 1020
        Me.Height = 685
        Me.KeyPreview = True
    End Sub

    ''' <summary>
    ''' Starting the timer here means the license check in SkTimer_Tick runs for as long as this
    ''' form is loaded.
    ''' </summary>
    Private Sub FrmSalaryFile_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = 1020
        Me.Height = 685
        Me.KeyPreview = True

        SkTimer.Enabled = True
    End Sub

    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        ' Checks run in order, and the first failure stops the handler with a message. The salary
        ' period is not checked here, only in TxtSalaryPeriod_KeyDown.
        If Trim(TxtFileName.Text) = "" Then
            MsgBox("Invalid File Name")
            Exit Sub
        End If
        If Trim(TxtSheetName.Text) = "" Then
            MsgBox("Invalid Sheet Name")
            Exit Sub
        End If
        ' Dir returns an empty string when no file matches the path, so this rejects names of
        ' files that don't exist.
        If Dir(TxtFileName.Text) = "" Then
            MsgBox("Invalid File Name")
            Exit Sub
        End If
        ' Takes the last four characters of the trimmed name. For "pay.xls" (length 7), Mid starts
        ' at 4 and gives ".xls", which UCase turns into ".XLS". A name ending in ".xlsx" fails,
        ' because its last four characters are "xlsx".
        If UCase(Mid(Trim(TxtFileName.Text), Len(Trim(TxtFileName.Text)) - 3)) <> ".XLS" Then
            MsgBox("Invaild File")
            Exit Sub
        End If
        Dim ConExcel As New System.Data.OleDb.OleDbConnection("provider=Microsoft.Jet.OLEDB.4.0;data source=" & Trim(TxtFileName.Text) & ";Extended Properties=Excel 8.0")
        ' The sheet is queried as [Name$], so "Jan" becomes select * from [Jan$]. Any "]" typed by
        ' the user is removed so it cannot close the bracket early.
        Dim dscmd As New System.Data.OleDb.OleDbDataAdapter("select * from [" & Replace(Trim(TxtSheetName.Text), "]", "") & "$]", ConExcel)
        Dim ds As New DataSet()
        ' Fill opens the closed connection itself and closes it again afterwards. The first table
        ' of the DataSet then becomes the grid source.
        dscmd.Fill(ds)
        DataGrid.DataSource = ds.Tables(0)
        ' Viewing goes straight on to printing, so the user is asked for both spacing values and
        ' the job is sent immediately.
        cmdPrint_Click(cmdPrint, e)
    End Sub

    ''' <summary>
    ''' The dialog result is not checked, so the text box receives whatever FileName holds once the
    ''' dialog closes.
    ''' </summary>
    Private Sub CmdBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdBrowse.Click
        SKOpenFileDialog.ShowDialog()
        TxtFileName.Text = SKOpenFileDialog.FileName
        TxtFileName.Focus()
    End Sub

    Private Sub cmdPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrint.Click
        ' Must equal the number of slips PrintPage will draw, because PrintPage counts it down to
        ' decide whether another page follows.
        TotalRecord = 0
        ' Starts at 0, as the print loop does, so grid row 0 is counted and printed. Jet
        ' reads the first sheet row as headers, so row 0 is the first data row.
        For RowCnt As Integer = 0 To DataGrid.RowCount - 1
            ' The test has to match the one in PrintPage exactly: a positive number in column 0
            ' and exactly "Y" in column 19. If they differ, the count and the pages printed
            ' disagree. Because "And" does not short-circuit, both cells are read for every row.
            If Val(Trim(DataGrid.Item(0, RowCnt).Value & "")) > 0 And Trim(DataGrid.Item(19, RowCnt).Value & "") = "Y" Then
                TotalRecord = TotalRecord + 1
            End If
        Next
        ' The paper size combo holds PaperSize objects, so the selected one is used directly. The
        ' other indexes go straight into the printer's collections. They only line up while the
        ' combos hold those collections in the order cmdPrintSettings_Click added them.
        If (comboPaperSize.SelectedIndex <> -1) Then
            SKPrint.DefaultPageSettings.PaperSize = CType(comboPaperSize.SelectedItem, Drawing.Printing.PaperSize)
        End If
        If (comboPaperSource.SelectedIndex <> -1) Then
            SKPrint.DefaultPageSettings.PaperSource = SKPrint.PrinterSettings.PaperSources(comboPaperSource.SelectedIndex)
        End If
        If (comboPrintResolution.SelectedIndex <> -1) Then
            SKPrint.DefaultPageSettings.PrinterResolution = SKPrint.PrinterSettings.PrinterResolutions(comboPrintResolution.SelectedIndex)
        End If
        ' Starting at -1 makes the first page begin at grid row 0.
        currow = -1
        pageno = 0
        ' CLng throws on empty or non-numeric input, for example when the box is cancelled. Both
        ' prompts show the same text. The first answer sets the space above each slip and the
        ' second the space below it.
        linespace = CLng(InputBox("Line Space of between Record"))
        Flinespace = CLng(InputBox("Line Space of between Record"))
        SKPrint.PrinterSettings.Copies = CType(1, Short)
        ' Print raises PrintPage once per page, repeating for as long as the handler sets
        ' HasMorePages.
        SKPrint.Print()
        DataGrid.Focus()
    End Sub

    ''' <summary>
    ''' Each line is drawn at x = 0 and y = vYposition + PrintCount * 20. PrintCount keeps growing
    ''' across both slips on a page, so the second slip falls below the first. A slip takes
    ''' linespace + 21 + Flinespace rows. With linespace 2 and Flinespace 3 that is 26 rows, so the
    ''' first heading sits at y = 50 and the second slip starts at y = 10 + 26 * 20 = 530.
    ''' </summary>
    Private Sub SKPrint_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles SKPrint.PrintPage
        Dim Amt1 As String
        Dim Amt2 As String
        Dim Amt3 As String
        Dim Amt4 As String
        Dim Amt5 As String
        Dim Amt6 As String
        Dim Amt8 As String
        Dim Amt9 As String
        Dim Amt13 As String
        Dim Amt14 As String
        Dim Amt15 As String
        Dim PrintCount As Integer
        Dim vYposition As Integer
        Dim SlipOnPage As Integer
        Dim cnt As Integer
        With DataGrid
            ' LSet pads with spaces or cuts to the given width, so LSet("abc", 5) gives "abc  ".
            ' The fixed widths keep the right-hand copy of every line at the same column.
            Dim KeyHead1 As String = LSet("FORM-T  Salary Slip/ Leave Register           ", 50)
            Dim KeyHead2 As String = LSet("See sub rule (6) of rule(1)                       ", 53)
            Dim KeyHead3 As String = LSet("1: Name of the Company    Sample Traders    ", 52)
            Dim KeyHead4 As String = LSet("   Address                12/3 Main road    ", 54)
            Dim KeyHead5 As String = LSet("                          Sampletown(600000)", 54)
            Dim Amt16 As String = LSet("6: Salary(Period) " & Trim(TxtSalaryPeriod.Text), 54)
            Dim Amt17 As String = LSet("6: Salary(Period) " & Trim(TxtSalaryPeriod.Text), 54)
            Dim Amt18 As String = LSet("7: Salary Details                     Deduction   ", 54)
            Dim Amt19 As String = LSet("7: Salary Details                     Deduction   ", 54)
            Dim Amt20 As String = LSet("  Leave occupied      CL        SL      EL       M", 54)
            Dim Amt21 As String = LSet("  Leave  Balance      CL        SL      EL       M", 54)
            Dim Amt22 As String = LSet("  Employer'S Signature          Employee Signature", 54)
            Dim Amt23 As String = LSet("  Employer'S Signature          Employee Signature", 54)
            ' These are locals, so every page starts again at the top with no slips counted.
            PrintCount = 0
            vYposition = 10
            SlipOnPage = 0
            Amt1 = ""
            Amt2 = ""
            Amt3 = ""
            Amt4 = ""
            Amt5 = ""
            Amt6 = ""
            Amt13 = ""
            Amt14 = ""
            Amt9 = ""
            Amt8 = ""
            Amt15 = ""

            ' Resumes one row after the last row printed on the previous page.
            For RowCnt As Integer = CInt(currow + 1) To .RowCount - 1
                If Val(Trim(.Item(0, RowCnt).Value & "")) > 0 And Trim(.Item(19, RowCnt).Value & "") = "Y" Then
                    TotalRecord = TotalRecord - 1
                    ' SlipOnPage is 1 for the upper slip on the page and 2 for the lower one.
                    If SlipOnPage = 2 Then
                        SlipOnPage = 0
                    End If
                    SlipOnPage = SlipOnPage + 1
                    vYposition = 10
                    ' Both branches build and draw the same lines. Only the running PrintCount
                    ' places the second slip lower on the page.
                    If SlipOnPage = 1 Or SlipOnPage = 3 Then
                        ' Grid columns used: 1 name, 17 relation, 18 post, 16 joining date, 2
                        ' basic plus DA, 8 PF, 4 conveyance, 9 ESI, 3 HRA, 5 extra and 12 total.
                        ' Format with "0" rounds to a whole number, so "1234.6" prints as 1235,
                        ' and an empty cell gives Val 0.
                        Amt8 = LSet("2: Employee(Name) " & Trim(.Item(1, RowCnt).Value & ""), 54)
                        Amt4 = LSet("3: F/o,S/o,W/o    " & Trim(.Item(17, RowCnt).Value & ""), 54)
                        Amt13 = LSet("4: Post           " & Trim(.Item(18, RowCnt).Value & ""), 54)
                        Amt3 = LSet("5: Date of Join   " & Trim(.Item(16, RowCnt).Value & ""), 54)
                        ' Lines with two columns put earnings in the left 30 characters and
                        ' deductions in the right 24, for 54 characters in all.
                        Amt1 = LSet("a Basic Pay + DA " & Format(Val(Trim(.Item(2, RowCnt).Value & "")), "0"), 30) & LSet("  i) PF     " & Format(Val(Trim(.Item(8, RowCnt).Value & "")), "0"), 24)
                        Amt2 = LSet("b Convey         " & Format(Val(Trim(.Item(4, RowCnt).Value & "")), "0"), 30) & LSet(" ii) ESI    " & Format(Val(Trim(.Item(9, RowCnt).Value & "")), "0"), 24)
                        Amt6 = LSet("c HRA            " & Format(Val(Trim(.Item(3, RowCnt).Value & "")), "0"), 30) & LSet("iii) Others ", 24)
                        Amt14 = LSet("d Over time", 54)
                        Amt9 = LSet("e Leave Salary   ", 54)
                        Amt5 = LSet("f (Extra)        " & Format(Val(Trim(.Item(5, RowCnt).Value & "")), "0"), 54)
                        Amt15 = LSet("  Total(Salary)  " & Format(Val(Trim(.Item(12, RowCnt).Value & "")), "0"), 54)

                        ' Each empty DrawString only advances PrintCount by one 20-unit row. A
                        ' linespace of zero or less skips the loop.
                        For cnt = 1 To linespace
                            e.Graphics.DrawString(Space(6), TxtAmount.Font, Brushes.Black, 0, vYposition + (PrintCount * 20))
                            PrintCount = PrintCount + 1
                        Next
                        ' Each line is drawn as left copy, gap, right copy. The gap is 6 spaces on
                        ' most lines, 2 on the company block, 10 on the post line and none on the
                        ' title. The title and company lines borrow fonts from two other text
                        ' boxes.
                        e.Graphics.DrawString(KeyHead1 + KeyHead1, TxtAmount1.Font, Brushes.Black, 0, vYposition + (PrintCount * 20))
                        PrintCount = PrintCount + 1
                        e.Graphics.DrawString(KeyHead2 + Space(6) + KeyHead2, TxtAmount.Font, Brushes.Black, 0, vYposition + (PrintCount * 20))
                        PrintCount = PrintCount + 1
                        e.Graphics.DrawString(KeyHead3 + Space(2) + KeyHead3, TxtAmount2.Font, Brushes.Black, 0, vYposition + (PrintCount * 20))
                        PrintCount = PrintCount + 1
                        e.Graphics.DrawString(KeyHead4 + Space(2) + KeyHead4, TxtAmount2.Font, Brushes.Black, 0, vYposition + (PrintCount * 20))
                        PrintCount = PrintCount + 1
                        e.Graphics.DrawString(KeyHead5 + Space(2) + KeyHead5, TxtAmount2.Font, Brushes.Black, 0, vYposition + (PrintCount * 20))
                        PrintCount = PrintCount + 1
                        e.Graphics.DrawString(Amt8 + Space(6) + Amt8, TxtAmount.Font, Brushes.Black, 0, vYposition + (PrintCount * 20))
                        PrintCount = PrintCount + 1
                        e.Graphics.DrawString(Amt4 + Space(6) + Amt4, TxtAmount.Font, Brushes.Black, 0, vYposition + (PrintCount * 20))
                        PrintCount = PrintCount + 1
                        e.Graphics.DrawString(Amt13 + Space(10) + Amt13, TxtAmount.Font, Brushes.Black, 0, vYposition + (PrintCount * 20))
                        PrintCount = PrintCount + 1
                        e.Graphics.DrawString(Amt3 + Space(6) + Amt3, TxtAmount.Font, Brushes.Black, 0, vYposition + (PrintCount * 20))
                        PrintCount = PrintCount + 1
                        e.Graphics.DrawString(Amt16 + Space(6) + Amt16, TxtAmount.Font, Brushes.Black, 0, vYposition + (PrintCount * 20))
                        PrintCount = PrintCount + 1
                        e.Graphics.DrawString(Amt18 + Space(6) + Amt18, TxtAmount.Font, Brushes.Black, 0, vYposition + (PrintCount * 20))
                        PrintCount = PrintCount + 1
                        e.Graphics.DrawString(Amt1 + Space(6) + Amt1, TxtAmount.Font, Brushes.Black, 0, vYposition + (PrintCount * 20))
                        PrintCount = PrintCount + 1
                        e.Graphics.DrawString(Amt2 + Space(6) + Amt2, TxtAmount.Font, Brushes.Black, 0, vYposition + (PrintCount * 20))
                        PrintCount = PrintCount + 1
                        e.Graphics.DrawString(Amt6 + Space(6) + Amt6, TxtAmount.Font, Brushes.Black, 0, vYposition + (PrintCount * 20))
                        PrintCount = PrintCount + 1
                        e.Graphics.DrawString(Amt14 + Space(6) + Amt14, TxtAmount.Font, Brushes.Black, 0, vYposition + (PrintCount * 20))
                        PrintCount = PrintCount + 1
                        e.Graphics.DrawString(Amt9 + Space(6) + Amt9, TxtAmount.Font, Brushes.Black, 0, vYposition + (PrintCount * 20))
                        PrintCount = PrintCount + 1
                        e.Graphics.DrawString(Amt5 + Space(6) + Amt5, TxtAmount.Font, Brushes.Black, 0, vYposition + (PrintCount * 20))
                        PrintCount = PrintCount + 1
                        e.Graphics.DrawString(Amt15 + Space(6) + Amt15, TxtAmount.Font, Brushes.Black, 0, vYposition + (PrintCount * 20))
                        PrintCount = PrintCount + 1
                        e.Graphics.DrawString(Amt20 + Space(6) + Amt20, TxtAmount.Font, Brushes.Black, 0, vYposition + (PrintCount * 20))
                        PrintCount = PrintCount + 1
                        e.Graphics.DrawString(Amt21 + Space(6) + Amt21, TxtAmount.Font, Brushes.Black, 0, vYposition + (PrintCount * 20))
                        PrintCount = PrintCount + 1
                        e.Graphics.DrawString(Amt22 + Space(6) + Amt22, TxtAmount.Font, Brushes.Black, 0, vYposition + (PrintCount * 20))
                        PrintCount = PrintCount + 1
                        ' Trailing blank rows separate this slip from the next one on the page.
                        For cnt = 1 To Flinespace
                            e.Graphics.DrawString(Space(6), TxtAmount.Font, Brushes.Black, 0, vYposition + (PrintCount * 20))
                            PrintCount = PrintCount + 1
                        Next
                    Else
                        Amt8 = LSet("2: Employee(Name) " & Trim(.Item(1, RowCnt).Value & ""), 54)
                        Amt4 = LSet("3: F/o,S/o,W/o    " & Trim(.Item(17, RowCnt).Value & ""), 54)
                        Amt13 = LSet("4: Post           " & Trim(.Item(18, RowCnt).Value & ""), 54)
                        Amt3 = LSet("5: Date of Join   " & Trim(.Item(16, RowCnt).Value & ""), 54)
                        Amt1 = LSet("a Basic Pay + DA " & Format(Val(Trim(.Item(2, RowCnt).Value & "")), "0"), 30) & LSet("  i) PF     " & Format(Val(Trim(.Item(8, RowCnt).Value & "")), "0"), 24)
                        Amt2 = LSet("b Convey         " & Format(Val(Trim(.Item(4, RowCnt).Value & "")), "0"), 30) & LSet(" ii) ESI    " & Format(Val(Trim(.Item(9, RowCnt).Value & "")), "0"), 24)
                        Amt6 = LSet("c HRA            " & Format(Val(Trim(.Item(3, RowCnt).Value & "")), "0"), 30) & LSet("iii) Others ", 24)
                        Amt14 = LSet("d Over time", 54)
                        Amt9 = LSet("e Leave Salary   ", 54)
                        Amt5 = LSet("f (Extra)        " & Format(Val(Trim(.Item(5, RowCnt).Value & "")), "0"), 54)
                        Amt15 = LSet("  Total(Salary)  " & Format(Val(Trim(.Item(12, RowCnt).Value & "")), "0"), 54)

                        For cnt = 1 To linespace
                            e.Graphics.DrawString(Space(6), TxtAmount.Font, Brushes.Black, 0, vYposition + (PrintCount * 20))
                            PrintCount = PrintCount + 1
                        Next
                        e.Graphics.DrawString(KeyHead1 + KeyHead1, TxtAmount1.Font, Brushes.Black, 0, vYposition + (PrintCount * 20))
                        PrintCount = PrintCount + 1
                        e.Graphics.DrawString(KeyHead2 + Space(6) + KeyHead2, TxtAmount.Font, Brushes.Black, 0, vYposition + (PrintCount * 20))
                        PrintCount = PrintCount + 1
                        e.Graphics.DrawString(KeyHead3 + Space(2) + KeyHead3, TxtAmount2.Font, Brushes.Black, 0, vYposition + (PrintCount * 20))
                        PrintCount = PrintCount + 1
                        e.Graphics.DrawString(KeyHead4 + Space(2) + KeyHead4, TxtAmount2.Font, Brushes.Black, 0, vYposition + (PrintCount * 20))
                        PrintCount = PrintCount + 1
                        e.Graphics.DrawString(KeyHead5 + Space(2) + KeyHead5, TxtAmount2.Font, Brushes.Black, 0, vYposition + (PrintCount * 20))
                        PrintCount = PrintCount + 1
                        e.Graphics.DrawString(Amt8 + Space(6) + Amt8, TxtAmount.Font, Brushes.Black, 0, vYposition + (PrintCount * 20))
                        PrintCount = PrintCount + 1
                        e.Graphics.DrawString(Amt4 + Space(6) + Amt4, TxtAmount.Font, Brushes.Black, 0, vYposition + (PrintCount * 20))
                        PrintCount = PrintCount + 1
                        e.Graphics.DrawString(Amt13 + Space(10) + Amt13, TxtAmount.Font, Brushes.Black, 0, vYposition + (PrintCount * 20))
                        PrintCount = PrintCount + 1
                        e.Graphics.DrawString(Amt3 + Space(6) + Amt3, TxtAmount.Font, Brushes.Black, 0, vYposition + (PrintCount * 20))
                        PrintCount = PrintCount + 1
                        e.Graphics.DrawString(Amt16 + Space(6) + Amt16, TxtAmount.Font, Brushes.Black, 0, vYposition + (PrintCount * 20))
                        PrintCount = PrintCount + 1
                        e.Graphics.DrawString(Amt18 + Space(6) + Amt18, TxtAmount.Font, Brushes.Black, 0, vYposition + (PrintCount * 20))
                        PrintCount = PrintCount + 1
                        e.Graphics.DrawString(Amt1 + Space(6) + Amt1, TxtAmount.Font, Brushes.Black, 0, vYposition + (PrintCount * 20))
                        PrintCount = PrintCount + 1
                        e.Graphics.DrawString(Amt2 + Space(6) + Amt2, TxtAmount.Font, Brushes.Black, 0, vYposition + (PrintCount * 20))
                        PrintCount = PrintCount + 1
                        e.Graphics.DrawString(Amt6 + Space(6) + Amt6, TxtAmount.Font, Brushes.Black, 0, vYposition + (PrintCount * 20))
                        PrintCount = PrintCount + 1
                        e.Graphics.DrawString(Amt14 + Space(6) + Amt14, TxtAmount.Font, Brushes.Black, 0, vYposition + (PrintCount * 20))
                        PrintCount = PrintCount + 1
                        e.Graphics.DrawString(Amt9 + Space(6) + Amt9, TxtAmount.Font, Brushes.Black, 0, vYposition + (PrintCount * 20))
                        PrintCount = PrintCount + 1
                        e.Graphics.DrawString(Amt5 + Space(6) + Amt5, TxtAmount.Font, Brushes.Black, 0, vYposition + (PrintCount * 20))
                        PrintCount = PrintCount + 1
                        e.Graphics.DrawString(Amt15 + Space(6) + Amt15, TxtAmount.Font, Brushes.Black, 0, vYposition + (PrintCount * 20))
                        PrintCount = PrintCount + 1
                        e.Graphics.DrawString(Amt20 + Space(6) + Amt20, TxtAmount.Font, Brushes.Black, 0, vYposition + (PrintCount * 20))
                        PrintCount = PrintCount + 1
                        e.Graphics.DrawString(Amt21 + Space(6) + Amt21, TxtAmount.Font, Brushes.Black, 0, vYposition + (PrintCount * 20))
                        PrintCount = PrintCount + 1
                        e.Graphics.DrawString(Amt22 + Space(6) + Amt22, TxtAmount.Font, Brushes.Black, 0, vYposition + (PrintCount * 20))
                        PrintCount = PrintCount + 1
                        For cnt = 1 To Flinespace
                            e.Graphics.DrawString(Space(6), TxtAmount.Font, Brushes.Black, 0, vYposition + (PrintCount * 20))
                            PrintCount = PrintCount + 1
                        Next
                    End If
                    ' A page holds two slips. After the second one, currow remembers where to
                    ' resume. Another page is requested only if flagged rows remain: with 3
                    ' flagged rows, page 1 leaves TotalRecord at 1 and asks for page 2, which
                    ' prints the last slip and ends the job.
                    If SlipOnPage >= 2 Then
                        pageno = pageno + 1
                        PrintCount = 0
                        vYposition = 10
                        currow = RowCnt
                        If TotalRecord > 0 Then
                            e.HasMorePages = True
                        End If
                        Exit For
                    End If
                End If
            Next
            ' Reached when the loop runs out of rows, including after a single slip on the last
            ' page, and ends the job.
            If TotalRecord = 0 Then
                e.HasMorePages = False
            End If
        End With
    End Sub


    ''' <summary>
    ''' Minimizes the form instead of closing it, so the loaded grid and printer choices stay in
    ''' place. It then shows the main form's picture and calls its ViewSet.
    ''' </summary>
    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        MainForm.Picture1.Visible = True
        Me.WindowState = FormWindowState.Minimized
        Call MainForm.ViewSet()
    End Sub

    ''' <summary>
    ''' Pressing Enter moves through file name, sheet name and salary period. From there the print
    ''' settings open, then paper size, resolution and source, and finally the grid.
    ''' </summary>
    Private Sub TxtFileName_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtFileName.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtSheetName.Focus()
        End If
    End Sub

    Private Sub TxtSheetName_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtSheetName.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtSalaryPeriod.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Unlike CmdView_Click, this path also requires a salary period. It loads the sheet and opens
    ''' the print settings instead of printing.
    ''' </summary>
    Private Sub TxtSalaryPeriod_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtSalaryPeriod.KeyDown

        If e.KeyCode = Keys.Enter Then
            If Trim(TxtFileName.Text) = "" Then
                MsgBox("Invalid File Name")
                Exit Sub
            End If
            If Trim(TxtSheetName.Text) = "" Then
                MsgBox("Invalid Sheet Name")
                Exit Sub
            End If
            If Trim(TxtSalaryPeriod.Text) = "" Then
                MsgBox("Invalid Salary Period")
                Exit Sub
            End If
            If Dir(TxtFileName.Text) = "" Then
                MsgBox("Invalid File Name")
                Exit Sub
            End If
            If UCase(Mid(Trim(TxtFileName.Text), Len(Trim(TxtFileName.Text)) - 3)) <> ".XLS" Then
                MsgBox("Invaild File")
                Exit Sub
            End If
            Dim ConExcel As New System.Data.OleDb.OleDbConnection("provider=Microsoft.Jet.OLEDB.4.0;data source=" & Trim(TxtFileName.Text) & ";Extended Properties=Excel 8.0")
            Dim dscmd As New System.Data.OleDb.OleDbDataAdapter("select * from [" & Replace(Trim(TxtSheetName.Text), "]", "") & "$]", ConExcel)
            Dim ds As New DataSet()
            dscmd.Fill(ds)
            DataGrid.DataSource = ds.Tables(0)
            ' Fills the three printer combos before focus moves to them. cmdPrint_Click depends on
            ' their order.
            cmdPrintSettings_Click(cmdPrintSettings, e)
            comboPaperSize.Focus()
        End If
    End Sub

    Private Sub TxtSalaryPeriod_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtSalaryPeriod.TextChanged

    End Sub

    ''' <summary>
    ''' Space toggles the print flag in column 19 of the current row and colors the row to match.
    ''' The compare uses UCase, so a lowercase "y" from the sheet is also cleared. Printing reads
    ''' only the cell value, never the color.
    ''' </summary>
    Private Sub DataGrid_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataGrid.KeyDown
        Dim Srow As Integer
        With DataGrid
            If e.KeyCode = Keys.Space Then
                Srow = .CurrentRow.Index
                If UCase(Trim(.Item(19, Srow).Value & "")) = "Y" Then
                    .Item(19, Srow).Value = ""
                    With DataGrid.CurrentRow.DefaultCellStyle
                        .BackColor = Color.White
                        .ForeColor = Color.Black
                    End With
                Else
                    .Item(19, Srow).Value = "Y"
                    With DataGrid.CurrentRow.DefaultCellStyle
                        .BackColor = Color.Yellow
                        .ForeColor = Color.Red
                    End With
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Copies the chosen printer name onto SKPrint whatever the dialog returns. It then rebuilds
    ''' all three combos from that printer's capabilities, clearing them first so repeated calls
    ''' don't add duplicates.
    ''' </summary>
    Private Sub cmdPrintSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrintSettings.Click
        Dim cnt As Integer
        Dim PapSize As Drawing.Printing.PaperSize
        Dim Papsource As Drawing.Printing.PaperSource
        Dim Papresolution As Drawing.Printing.PrinterResolution
        SKPrintDialog.ShowDialog()
        SKPrint.PrinterSettings.PrinterName = SKPrintDialog.PrinterSettings.PrinterName
        SKPrint.PrinterSettings.Copies = CType(1, Short)
        ' The combo holds PaperSize objects and shows their PaperName property.
        comboPaperSize.DisplayMember = "PaperName"
        comboPaperSize.Items.Clear()
        comboPaperSource.Items.Clear()
        comboPrintResolution.Items.Clear()
        ' Get the paper sizes and add them to the combobox.
        For cnt = 0 To SKPrint.PrinterSettings.PaperSizes.Count - 1
            PapSize = SKPrint.PrinterSettings.PaperSizes.Item(cnt)
            comboPaperSize.Items.Add(PapSize)
        Next
        ' Add a custom paper size.

        PapSize = New Drawing.Printing.PaperSize("Custom Paper Size", 100, 200)
        ' Appended after the printer's own sizes. It is 100 by 200, in hundredths of an inch.
        ' cmdPrint_Click reads paper size from SelectedItem, so this extra entry does not shift
        ' any index.
        comboPaperSize.Items.Add(PapSize)
        ' Display the source names in the ComboBox.
        ' Get the paper sources and add them to the ComboBox.
        comboPaperSource.DisplayMember = "SourceName"

        ' Item i of this combo is item i of PaperSources, which is the match cmdPrint_Click relies
        ' on.
        For cnt = 0 To SKPrint.PrinterSettings.PaperSources.Count - 1
            Papsource = SKPrint.PrinterSettings.PaperSources.Item(cnt)
            comboPaperSource.Items.Add(Papsource)
        Next

        ' Get the printer resolutions and add them to the 
        ' ComboBox.

        For cnt = 0 To SKPrint.PrinterSettings.PrinterResolutions.Count - 1
            ' Item i of this combo is item i of PrinterResolutions, for the same reason.
            Papresolution = SKPrint.PrinterSettings.PrinterResolutions.Item(cnt)
            comboPrintResolution.Items.Add(Papresolution)
        Next

    End Sub

    Private Sub comboPaperSize_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles comboPaperSize.KeyDown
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
            DataGrid.Focus()
        End If
    End Sub

    ''' <summary>
    ''' When the main form's from-date passes its to-date, the timer is stopped first so the message
    ''' shows only once. End then terminates the whole application.
    ''' </summary>
    Private Sub SkTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then
            SkTimer.Enabled = False
            MsgBox("License Expired")
            End
        End If
    End Sub

    Private Sub DataGrid_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGrid.CellContentClick

    End Sub

    ''' <summary>
    ''' For each grid row with a nonzero column 0, looks up the operator whose attncode equals that
    ''' value, reading Basic from column 3 and DA from column 2. Rows with no matching operator are
    ''' skipped.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim OperCode As Double
        Dim CusCode As Double
        TotalRecord = 0
        For RowCnt As Integer = 0 To DataGrid.RowCount - 1
            If Val(Trim(DataGrid.Item(0, RowCnt).Value & "")) <> 0 Then
                Dim Basic As Double
                Dim DA As Double
                Dim Designation As String = ""
                Dim rs As SqlClient.SqlDataReader
                Basic = Val(Trim(DataGrid.Item(3, RowCnt).Value & ""))
                DA = Val(Trim(DataGrid.Item(2, RowCnt).Value & ""))
                rs = SKDATA("select * from operator where attncode=" & Val(Trim(DataGrid.Item(0, RowCnt).Value & "")), MainCon)
                ' Only the first matching operator row is used.
                If rs.Read = True Then
                    OperCode = rs.Item("Oper_Code")
                    CusCode = rs.Item("CusCode")
                Else
                    ' The reader is closed before the row is skipped.
                    rs.Close()
                    Continue For
                End If
                ' Gets the operator's designation, ignoring designations marked inactive with 'N'.
                ' It is packed as "Name`Code", for example "CLERK`12", which SalaryUpDate splits
                ' at the backtick. With no match it stays empty and its code becomes 0.
                rs = SKDATA("select Designation Name,DesignationCode Code from Designation where isnull(active,'')<>'N' and DesignationCode=(select Top 1 Designationcode from Operator where Oper_Code=" & Val(OperCode) & ") ", MainCon)
                If rs.Read = True Then
                    Designation = Trim(rs.Item("Name") & "") & "`" & Val((rs.Item("Code") & ""))
                End If
                rs.Close()
                Call SalaryUpDate(OperCode, Basic, DA, CusCode, Designation)
            End If
        Next
        MsgBox("UpDate Over")
    End Sub

    ''' <summary>
    ''' Builds a column list and a value list side by side, so each Sql entry and its SqlC entry
    ''' must be added together and in the same order. In one transaction it then sets De to 'Y' on
    ''' this operator's existing SalaryMaster rows and inserts the new row.
    ''' </summary>
    Private Sub SalaryUpDate(ByVal OperCode As Double, ByVal Basic As Double, ByVal DA As Double, ByVal CusCode As Double, ByVal Designation As String)
        Dim Sql As String
        Dim SqlC As String
        Dim conn As SqlClient.SqlConnection
        Dim trn As SqlClient.SqlTransaction
        Dim cmd As SqlClient.SqlCommand
        Dim Rs As SqlClient.SqlDataReader
        Sql = "Oper_Code,"
        SqlC = Val(OperCode) & ","
        Sql = Sql & "Post,"
        ' Post receives the whole packed string in upper case, so "Clerk`12" is stored as
        ' "CLERK`12". Single quotes are doubled to keep the literal intact.
        SqlC = SqlC & "'" & Replace(UCase(Trim(Designation)), "'", "''") & "',"

        Sql = Sql & "DesignationCode,"
        ' Takes the text after the backtick. For "CLERK`12", InStr gives 6, Mid starts at 7, and
        ' Val("12") is 12. Without a backtick, InStr gives 0, Mid starts at 1, and Val of a name
        ' gives 0.
        SqlC = SqlC & Val(Mid(Trim(Designation), InStr(Trim(Designation), "`") + 1)) & ","

        Sql = Sql & "Basic,"
        ' Basic is written with one decimal place, while DA and the totals use two.
        SqlC = SqlC & Format(Val(Basic), "0.0") & ","

        Sql = Sql & "DA,"
        SqlC = SqlC & Format(Val(DA), "0.00") & ","

        Sql = Sql & "HRA,"
        SqlC = SqlC & "0,"

        Sql = Sql & "PFDEDUCT,"
        SqlC = SqlC & "0,"

        Sql = Sql & "ESIDEDUCT,"
        SqlC = SqlC & "0,"

        Sql = Sql & "OTHERDUDUCT,"
        SqlC = SqlC & "0,"

        Sql = Sql & "PF,"
        SqlC = SqlC & "0,"

        Sql = Sql & "ESI,"
        SqlC = SqlC & "0,"

        Sql = Sql & "OTHERS,"
        SqlC = SqlC & "0,"

        Sql = Sql & "CONVEYANCE,"
        SqlC = SqlC & "0,"

        Sql = Sql & "TOTAL,"
        ' TOTAL and NETAMT both store Basic + DA, since every allowance and deduction column is
        ' written as 0. For 8000 and 1500 both become "9500.00".
        SqlC = SqlC & Format(Val(Basic) + Val(DA), "0.00") & ","

        Sql = Sql & "NETAMT,"
        SqlC = SqlC & Format(Val(Basic) + Val(DA), "0.00") & ","

        Sql = Sql & "LEAVECL,"
        SqlC = SqlC & "0,"

        Sql = Sql & "LEAVESL,"
        SqlC = SqlC & "0,"

        Sql = Sql & "LEAVEEL,"
        SqlC = SqlC & "0,"

        Sql = Sql & "LEAVEML,"
        SqlC = SqlC & "0,"

        Sql = Sql & "LEAVETAKENCL,"
        SqlC = SqlC & "0,"

        Sql = Sql & "LEAVETAKENSL,"
        SqlC = SqlC & "0,"

        Sql = Sql & "LEAVETAKENEL,"
        SqlC = SqlC & "0,"

        Sql = Sql & "LEAVETAKENML,"
        SqlC = SqlC & "0,"

        Sql = Sql & "LEAVEPERMONTH,"
        SqlC = SqlC & "0,"

        Sql = Sql & "LEAVEBONUSPERDAY,"
        SqlC = SqlC & "0,"

        Sql = Sql & "Active,"
        SqlC = SqlC & "'Y',"

        Sql = Sql & "UpStaff,"
        SqlC = SqlC & Val(upstaff) & ","

        Sql = Sql & "updated,"
        SqlC = SqlC & "'" & Now.ToString("dd/MMM/yyyy") & "',"

        Sql = Sql & "uptime,"
        ' Hour, minute and second are joined without padding, so 09:05:07 is written as "9:5:7".
        SqlC = SqlC & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"

        Sql = Sql & "edi,"
        SqlC = SqlC & "'N',"

        Sql = Sql & "de,"
        SqlC = SqlC & "'N',"

        Sql = Sql & "CashPayment,"
        ' CashPayment is 'Y' only when DA is zero.
        If Val(DA) = 0 Then
            SqlC = SqlC & "'Y',"
        Else
            SqlC = SqlC & "'N',"
        End If

        Sql = Sql & "FromDate,"
        ' FromDate and ToDate are fixed literals and do not come from the form.
        SqlC = SqlC & "'01/Apr/2000',"

        Sql = Sql & "ToDate,"
        SqlC = SqlC & "'31/Dec/2020',"

        Sql = Sql & "CusCode"
        SqlC = SqlC & Val(CusCode)
        ' Any error from here on jumps to returnn. On success, execution falls through to the same
        ' label with an empty Err.Description and goes on to commit.
        On Error GoTo returnn
        conn = New SqlClient.SqlConnection(MainStr)
        conn.Open()
        cmd = New SqlClient.SqlCommand("Select * from sysobjects", conn)
        Rs = cmd.ExecuteReader
        ' The reader must be closed before the same connection begins a transaction, because a
        ' SqlConnection allows only one open reader here.
        If Rs.IsClosed = False Then Rs.Close()
        trn = conn.BeginTransaction
        cmd.Transaction = trn
        ' The update and the insert share the transaction, so the De marking of old rows and the
        ' new row are committed or rolled back together.
        cmd.CommandText = "Update SalaryMaster set De='Y',DeStaff=" & Val(upstaff) & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where  isnull(de,'')<>'Y' and Oper_Code=" & Val(OperCode) & " "
        cmd.ExecuteNonQuery()
        cmd.CommandText = "insert into SalaryMaster(" & Sql & ") values (" & SqlC & ")"
        cmd.ExecuteNonQuery()
returnn:
        ' On error the message is shown and the transaction rolled back. trn is still Nothing if
        ' the failure came before BeginTransaction, which is why it is checked first.
        If Trim(Err.Description) <> "" Then
            MsgBox(Err.Description)
            If trn IsNot Nothing Then trn.Rollback()
            If conn IsNot Nothing Then conn.Close()
            Exit Sub
        End If
        trn.Commit()
        conn.Close()
    End Sub

End Class
