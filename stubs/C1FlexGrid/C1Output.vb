' Stand-in for ComponentOne C1FlexGrid (C1.Win.C1FlexGrid): printing the grid (PrintGrid, through a PrintDocument)
' and saving it as an Excel .xls sheet (SaveExcel, through NPOI).
Imports System.Drawing.Printing
Imports NPOI.HSSF.UserModel
Imports NPOI.SS.Util

Namespace Global.C1.Win.C1FlexGrid
    Public Class GridPrinter
        Public ReadOnly Property PrintDocument As New PrintDocument
    End Class

    Partial Public Class C1FlexGrid
        ''' <summary>Prints the shown rows and columns, the fixed rows and columns on every page (columns past the page
        ''' width on the pages after, down then across); header and footer are "left[TAB]center[TAB]right" with {0} the
        ''' page and {1} the page count.</summary>
        Public Sub PrintGrid(docName As String, Optional flags As PrintGridFlags = 0, Optional header As String = "", Optional footer As String = "")
            ' PrintGrid is a Sub in this stub and gives back no result, unlike C1FlexGrid, where
            ' it is a function whose Boolean result tells whether the grid was printed; here a
            ' cancelled dialog just returns.
            Dim doc As PrintDocument = PrintParameters.PrintDocument
            doc.DocumentName = docName
            If (flags And PrintGridFlags.ShowPageSetupDialog) <> 0 Then
                Using d As New PageSetupDialog With {.Document = doc}
                    If d.ShowDialog() <> DialogResult.OK Then Return
                End Using
            End If
            If (flags And PrintGridFlags.ShowPrintDialog) <> 0 Then
                Using d As New PrintDialog With {.Document = doc}
                    If d.ShowDialog() <> DialogResult.OK Then Return
                End Using
            End If
            Dim cols As New List(Of Integer), fixedRows As New List(Of Integer), starts As New List(Of Integer), body As New List(Of Integer), bands As New List(Of List(Of Integer))
            For c As Integer = 0 To ColumnCount - 1
                If Columns(c).Visible Then cols.Add(c)
            Next
            For r As Integer = 0 To GridRows.Count - 1
                If GridRows(r).Visible AndAlso r < Rows.Fixed Then fixedRows.Add(r) Else If GridRows(r).Visible Then body.Add(r)
            Next
            Dim page As Integer, scale As Single, extra As Single, hh As Single
            Dim begin As PrintEventHandler = Sub(s, e) page = 0
            Dim print As PrintPageEventHandler =
                Sub(s, e)
                    Dim m As Rectangle = e.MarginBounds, g As Graphics = e.Graphics
                    hh = Font.GetHeight(100) * 1.5F          ' in 1/100 inch, the units the page is drawn in
                    If page = 0 Then
                        Dim w As Single = cols.Sum(Function(c) Columns(c).Width), fh As Single = fixedRows.Sum(Function(r) GridRows(r).Height)
                        scale = If((flags And (PrintGridFlags.FitToPageWidth Or PrintGridFlags.FitToPage)) <> 0 AndAlso w > 0, Math.Min(1.0F, m.Width / w), 1.0F)
                        If (flags And PrintGridFlags.FitToPage) <> 0 Then scale = Math.Min(scale, (m.Height - 2 * hh) / Math.Max(1.0F, fh + body.Sum(Function(r) GridRows(r).Height)))
                        extra = If((flags And PrintGridFlags.ExtendLastCol) <> 0, Math.Max(0, m.Width / scale - w), 0)
                        starts.Clear() : starts.Add(0)
                        Dim y As Single = fh
                        For i As Integer = 0 To body.Count - 1
                            If (y + GridRows(body(i)).Height) * scale > m.Height - 2 * hh AndAlso i > starts.Last Then starts.Add(i) : y = fh
                            y += GridRows(body(i)).Height
                        Next
                        Dim fixedCols As List(Of Integer) = cols.Where(Function(c) c < Me.Cols.Fixed).ToList()
                        bands.Clear() : bands.Add(New List(Of Integer)(fixedCols))
                        For Each c As Integer In cols.Except(fixedCols)
                            If (bands.Last.Sum(Function(k) Columns(k).Width) + Columns(c).Width) * scale > m.Width AndAlso bands.Last.Count > fixedCols.Count Then bands.Add(New List(Of Integer)(fixedCols))
                            bands.Last.Add(c)
                        Next
                    End If
                    page += 1
                    Dim pages As Integer = starts.Count * bands.Count, at As Integer = (page - 1) Mod starts.Count, band As List(Of Integer) = bands((page - 1) \ starts.Count)
                    Banner(g, header, New RectangleF(m.Left, m.Top, m.Width, hh), page, pages)
                    Banner(g, footer, New RectangleF(m.Left, m.Bottom - hh, m.Width, hh), page, pages)
                    Dim state As Drawing2D.GraphicsState = g.Save()
                    g.TranslateTransform(m.Left, m.Top + hh) : g.ScaleTransform(scale, scale)
                    Dim top As Single = 0, last As Integer = If(at + 1 < starts.Count, starts(at + 1), body.Count)
                    For Each r As Integer In fixedRows.Concat(body.Skip(starts(at)).Take(last - starts(at)))
                        DrawRow(g, r, band, top, extra) : top += GridRows(r).Height
                    Next
                    g.DrawRectangle(Pens.Gray, 0, 0, band.Sum(Function(c) Columns(c).Width) + extra - 1, top - 1)
                    g.Restore(state)
                    e.HasMorePages = page < pages
                End Sub
            AddHandler doc.BeginPrint, begin
            AddHandler doc.PrintPage, print
            Try
                ' This also drops the controller that Mono's print dialog sets, through which its preview would print.
                ALLABEX.PrintInPlace(doc)
                If (flags And PrintGridFlags.ShowPreviewDialog) <> 0 Then
                    Using p As New PrintPreviewDialog With {.Document = doc, .Width = 900, .Height = 700}
                        ' Mono's preview leaves its print button (tag 0) undone: it prints here.
                        For Each bar As ToolBar In p.Controls.OfType(Of ToolBar)()
                            AddHandler bar.ButtonClick, Sub(s, e) If Equals(e.Button.Tag, 0) Then ALLABEX.PrintInPlace(doc) : doc.Print()
                        Next
                        p.ShowDialog()
                    End Using
                Else
                    doc.Print()
                End If
            Finally
                RemoveHandler doc.BeginPrint, begin
                RemoveHandler doc.PrintPage, print
            End Try
        End Sub

        Private Sub Banner(g As Graphics, text As String, rc As RectangleF, page As Integer, pages As Integer)
            Dim parts() As String = String.Format(If(text, ""), page, pages).Split(ControlChars.Tab)
            For i As Integer = 0 To Math.Min(parts.Length, 3) - 1
                Using sf As New StringFormat With {.Alignment = CType(i, StringAlignment), .LineAlignment = StringAlignment.Center}
                    g.DrawString(parts(i), Font, Brushes.Black, rc, sf)
                End Using
            Next
        End Sub

        Private Sub DrawRow(g As Graphics, r As Integer, cols As List(Of Integer), y As Single, extra As Single)
            Dim x As Single = 0
            For Each c As Integer In cols
                Dim st As DataGridViewCellStyle = GridRows(r).Cells(c).InheritedStyle
                Dim rc As New RectangleF(x, y, Columns(c).Width + If(c = cols.Last, extra, 0), GridRows(r).Height)
                DrawCell(g, r, c, rc, st, st.BackColor, st.ForeColor, Color.Gray)
                x += rc.Width
            Next
        End Sub

        ''' <summary>Writes the grid's cells (the fixed ones too with IncludeFixedCells) to a new .xls file: numbers and
        ''' dates as such, hidden columns and rows hidden, the fixed cells bold.</summary>
        Public Sub SaveExcel(fileName As String, sheetName As String, Optional flags As FileFlags = FileFlags.None)
            Dim wb As New HSSFWorkbook, sh = wb.CreateSheet(WorkbookUtil.CreateSafeSheetName(sheetName))
            Dim r0 As Integer = If((flags And FileFlags.IncludeFixedCells) <> 0, 0, Rows.Fixed), c0 As Integer = If(r0 = 0, 0, Cols.Fixed)
            Dim bold = wb.CreateCellStyle(), font = wb.CreateFont(), day = wb.CreateCellStyle(), stamp = wb.CreateCellStyle()
            font.IsBold = True : bold.SetFont(font)
            day.DataFormat = wb.CreateDataFormat().GetFormat("dd/mm/yyyy") : stamp.DataFormat = wb.CreateDataFormat().GetFormat("dd/mm/yyyy hh:mm")
            For c As Integer = c0 To ColumnCount - 1
                sh.SetColumnWidth(c - c0, Math.Min(255 * 256, Columns(c).Width * 256 \ 7))
                sh.SetColumnHidden(c - c0, Not Columns(c).Visible)
            Next
            For r As Integer = r0 To GridRows.Count - 1
                Dim xr = sh.CreateRow(r - r0)
                xr.ZeroHeight = Not GridRows(r).Visible
                For c As Integer = c0 To ColumnCount - 1
                    Dim v As Object = Item(r, c)
                    If v Is Nothing OrElse IsDBNull(v) Then Continue For
                    Dim xc = xr.CreateCell(c - c0)
                    Select Case Type.GetTypeCode(v.GetType())
                        Case TypeCode.SByte To TypeCode.Decimal : xc.SetCellValue(CDbl(v))
                        Case TypeCode.DateTime : xc.SetCellValue(CDate(v)) : xc.CellStyle = If(CDate(v).TimeOfDay.Ticks = 0, day, stamp)
                        Case TypeCode.Boolean : xc.SetCellValue(CBool(v))
                        Case Else : xc.SetCellValue(CStr(v))
                    End Select
                    If r < Rows.Fixed OrElse c < Cols.Fixed Then xc.CellStyle = bold
                Next
            Next
            Using fs As New IO.FileStream(fileName, IO.FileMode.Create)
                wb.Write(fs)
            End Using
        End Sub
    End Class
End Namespace
