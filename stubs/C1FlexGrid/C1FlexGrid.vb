' Stand-in for ComponentOne C1FlexGrid (C1.Win.C1FlexGrid): the grid control on a DataGridView. The grid's rows and
' columns are the DataGridView's own, the fixed (header) ones included, so grid(row, col) is cell (col, row).
Namespace Global.C1.Win.C1FlexGrid
    Partial Public Class C1FlexGrid
        Inherits DataGridView
        Public Shadows ReadOnly Property Rows As RowCollection
        Public ReadOnly Property Cols As ColumnCollection
        Public ReadOnly Property Styles As New CellStyleCollection
        Public ReadOnly Property PrintParameters As New GridPrinter
        ''' <summary>
        ''' Only Free and FixedOnly merge cells here (see MergeRect). Any other mode, such as Spill
        ''' or RestrictRows, draws every cell alone, unlike C1FlexGrid.
        ''' </summary>
        Public Property AllowMerging As AllowMergingEnum
        Friend ReadOnly Merging As New HashSet(Of DataGridViewBand)
        ''' <summary>
        ''' FocusRect is stored but never read, so it changes no drawing, unlike C1FlexGrid, where
        ''' it sets how the cursor cell is outlined.
        ''' </summary>
        Public Property FocusRect As FocusRectEnum
        ''' <summary>
        ''' StyleInfo is only stored, and the styles it lists are never applied, unlike C1FlexGrid,
        ''' where setting it loads them into Styles.
        ''' </summary>
        Public Property StyleInfo As String
        Private _row As Integer = -1, _col As Integer = -1, _quiet As Integer, _marked As Integer, _dirty As Boolean
        Public Event RowColChange As EventHandler
        Public Event EnterCell As EventHandler
        Public Event LeaveCell As EventHandler
        Public Event SelChange As EventHandler
        Public Event AfterSelChange As EventHandler(Of RangeEventArgs)
        Public Event KeyPressEdit As EventHandler(Of KeyPressEditEventArgs)
        ''' <summary>
        ''' GetRowErrorInfo is never raised in this stub, unlike C1FlexGrid, which raises it for
        ''' rows when ShowErrors is on.
        ''' </summary>
        Public Event GetRowErrorInfo As EventHandler(Of GetErrorInfoEventArgs)

        Public Sub New()
            _Rows = New RowCollection(Me) : _Cols = New ColumnCollection(Me)
            VirtualMode = True : AllowUserToAddRows = False : AllowUserToDeleteRows = False : AllowUserToResizeRows = False : MultiSelect = False
            ColumnHeadersVisible = False : RowHeadersVisible = False : BackgroundColor = SystemColors.Window
            Cols.Count = 10 : Rows.Count = 50
            Quiet(Sub()
                      _row = 1 : _col = 1
                  End Sub)
        End Sub

        Friend ReadOnly Property GridRows As DataGridViewRowCollection
            Get
                Return MyBase.Rows
            End Get
        End Property

        ''' <summary>A cell's value. Each row keeps its values in its Tag and the DataGridView asks for them (VirtualMode):
        ''' Mono's DataGridView takes a pass over all rows for every value set into a cell.</summary>
        Default Public Shadows Property Item(row As Integer, col As Integer) As Object
            Get
                Dim a() As Object = TryCast(GridRows(row).Tag, Object())
                If col < 0 OrElse col >= ColumnCount Then Throw New ArgumentOutOfRangeException(NameOf(col))
                Return If(a Is Nothing OrElse col >= a.Length, Nothing, a(col))
            End Get
            Set(value As Object)
                Dim r As DataGridViewRow = GridRows(row), a() As Object = TryCast(r.Tag, Object())
                If col < 0 OrElse col >= ColumnCount Then Throw New ArgumentOutOfRangeException(NameOf(col))
                If a Is Nothing OrElse a.Length < ColumnCount Then ReDim Preserve a(ColumnCount - 1) : r.Tag = a
                a(col) = value
                Invalidate()
            End Set
        End Property
        Default Public Shadows Property Item(row As Integer, colName As String) As Object
            Get
                Return Item(row, Cols.IndexOf(colName))
            End Get
            Set(value As Object)
                Item(row, Cols.IndexOf(colName)) = value
            End Set
        End Property

        Public Property Row As Integer
            Get
                Return _row
            End Get
            Set(v As Integer)
                MoveTo(v, _col)
            End Set
        End Property
        Public Property Col As Integer
            Get
                Return _col
            End Get
            Set(v As Integer)
                MoveTo(_row, v)
            End Set
        End Property
        ''' <summary>
        ''' TopRow can only be set here, unlike C1FlexGrid, where it can also be read to find the
        ''' first shown row.
        ''' </summary>
        Public WriteOnly Property TopRow As Integer
            Set(v As Integer)
                If v >= Rows.Fixed AndAlso v < GridRows.Count AndAlso GridRows(v).Visible Then FirstDisplayedScrollingRowIndex = v
            End Set
        End Property

        ''' <summary>
        ''' AllowEditing, AllowResizing and SelectionMode can only be set in this stub. C1FlexGrid
        ''' lets each of them also be read.
        ''' </summary>
        Public WriteOnly Property AllowEditing As Boolean
            Set(v As Boolean)
                [ReadOnly] = Not v : _marked = GridRows.Count : MarkFixed()
            End Set
        End Property
        Public WriteOnly Property AllowResizing As AllowResizingEnum
            Set(v As AllowResizingEnum)
                AllowUserToResizeColumns = (v And AllowResizingEnum.Columns) <> 0 : AllowUserToResizeRows = (v And AllowResizingEnum.Rows) <> 0
            End Set
        End Property
        ''' <summary>
        ''' Only Row selects whole rows. Every other mode, such as RowRange, ListBox or Column,
        ''' becomes single-cell selection with MultiSelect off, unlike C1FlexGrid.
        ''' </summary>
        Public Shadows WriteOnly Property SelectionMode As SelectionModeEnum
            Set(v As SelectionModeEnum)
                MyBase.SelectionMode = If(v = SelectionModeEnum.Row, DataGridViewSelectionMode.FullRowSelect, DataGridViewSelectionMode.CellSelect)
            End Set
        End Property
        ''' <summary>The designer's layout "cols,fixedCols,0,0,0,defaultWidth,Columns:".</summary>
        Public WriteOnly Property ColumnInfo As String
            Set(v As String)
                ' Only the column count, the fixed count and the default width are read. The
                ' per-column settings after "Columns:" are ignored and each column gets the
                ' default width, unlike C1FlexGrid. ColumnInfo also cannot be read back here.
                Dim p() As String = v.Split(","c)
                If Val(p(5)) > 0 Then Cols.DefaultWidth = CInt(Val(p(5)))
                Cols.Count = CInt(Val(p(0))) : Cols.Fixed = CInt(Val(p(1)))
                For Each c As DataGridViewColumn In Columns
                    c.Width = Cols.DefaultWidth
                Next
            End Set
        End Property

        ''' <summary>A DataTable: a header row of its column names, then its rows, after the fixed columns.</summary>
        Public Shadows WriteOnly Property DataSource As Object
            Set(v As Object)
                ' Only a DataTable is taken, so any other source, such as a DataView or
                ' BindingSource, leaves just the fixed rows and columns. The values are copied
                ' once, so later changes to the table do not show and grid edits do not reach it,
                ' unlike C1FlexGrid's live binding.
                Dim t As DataTable = TryCast(v, DataTable)
                Quiet(Sub()
                          Rows.Want = 0 : Columns.Clear()
                          Dim f As Integer = Cols.Fixed, n As Integer = If(t Is Nothing, 0, t.Columns.Count)
                          Cols.Count = f + n : Rows.Count = Rows.Fixed
                          If t Is Nothing Then Return
                          For j As Integer = 0 To n - 1
                              Columns(f + j).Name = t.Columns(j).ColumnName
                              If Rows.Fixed > 0 Then Item(0, f + j) = t.Columns(j).Caption
                              If Array.IndexOf({GetType(Decimal), GetType(Double), GetType(Single), GetType(Integer), GetType(Long), GetType(Short)}, t.Columns(j).DataType) >= 0 Then Columns(f + j).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                          Next
                          Rows.Count = Rows.Fixed + t.Rows.Count
                          For i As Integer = 0 To t.Rows.Count - 1
                              Dim vals(f + n - 1) As Object
                              Array.Copy(t.Rows(i).ItemArray, 0, vals, f, n)
                              GridRows(Rows.Fixed + i).Tag = vals
                          Next
                          _row = If(GridRows.Count > Rows.Fixed, Rows.Fixed, -1) : _col = f
                      End Sub)
            End Set
        End Property

        Public Sub SetCellStyle(row As Integer, col As Integer, style As CellStyle)
            GridRows(row).Cells(col).Style = style
        End Sub
        Public Sub Clear()
            For Each r As DataGridViewRow In GridRows
                r.Tag = Nothing
                For Each c As DataGridViewCell In r.Cells
                    If c.HasStyle Then c.Style = Nothing
                Next
            Next
            Invalidate()
        End Sub
        Public Sub RemoveItem(row As Integer)
            Quiet(Sub() GridRows.RemoveAt(row))
            Rows.Want = GridRows.Count
        End Sub
        Public Sub AutoSizeCols()
            AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCells)
        End Sub
        Public Sub AutoSizeCol(col As Integer)
            AutoResizeColumn(col, DataGridViewAutoSizeColumnMode.AllCells)
        End Sub
        Public Sub AutoSizeRows()
            AutoResizeRows(DataGridViewAutoSizeRowsMode.AllCells)
        End Sub
        ''' <summary>The style the cell is drawn with (its own over its row's, column's and the grid's).</summary>
        Public Function GetCellStyleDisplay(row As Integer, col As Integer) As CellStyle
            Return New CellStyle(GridRows(row).Cells(col).InheritedStyle)
        End Function
        ''' <summary>Sorts the rows below the fixed ones by a column: numbers as numbers, text without case, empty first.</summary>
        Public Sub ShowSortAt(order As SortFlags, col As Integer)
            ' The order argument is never used, so rows always sort ascending. C1FlexGrid's
            ' ShowSortAt only draws the sort glyph on the column, while this stub reorders the
            ' rows and draws no glyph.
            Dim body As List(Of DataGridViewRow) = GridRows.Cast(Of DataGridViewRow).Skip(Rows.Fixed).ToList()
            Dim key As Func(Of DataGridViewRow, Object) = Function(r) If(IsDBNull(Item(r.Index, col)), Nothing, Item(r.Index, col))
            Dim cmp As Comparer(Of Object) = Comparer(Of Object).Create(Function(a, b) If(a Is Nothing OrElse b Is Nothing, If(a Is Nothing, 0, 1) - If(b Is Nothing, 0, 1), If(IsNumeric(a) AndAlso IsNumeric(b), Val(a).CompareTo(Val(b)), String.Compare(CStr(a), CStr(b), StringComparison.OrdinalIgnoreCase))))
            body = body.OrderBy(key, cmp).ToList()
            Quiet(Sub()
                      For Each r As DataGridViewRow In body
                          GridRows.Remove(r)
                      Next
                      GridRows.AddRange(body.ToArray())
                  End Sub)
        End Sub

        ''' <summary>Runs a change of rows or columns without the cursor events, then keeps the cursor inside the grid.</summary>
        Friend Sub Quiet(a As Action)
            _quiet += 1
            Try
                a()
            Finally
                _quiet -= 1
            End Try
            _row = Math.Min(_row, GridRows.Count - 1) : _col = Math.Min(_col, ColumnCount - 1)
            ShowCursor()
        End Sub
        ''' <summary>Fixed rows and columns: frozen, read-only, drawn like headers.</summary>
        Friend Sub MarkFixed()
            For i As Integer = 0 To Math.Min(Math.Max(_marked, Rows.Fixed), GridRows.Count) - 1
                Fix(GridRows(i), i < Rows.Fixed)
            Next
            _marked = Rows.Fixed
            For Each c As DataGridViewColumn In Columns
                Fix(c, c.Index < Cols.Fixed)
            Next
        End Sub
        Private Sub Fix(b As DataGridViewBand, fixd As Boolean)
            If b.Frozen <> fixd Then b.Frozen = fixd
            If b.ReadOnly <> fixd AndAlso (fixd OrElse Not [ReadOnly]) Then b.ReadOnly = fixd
            If b.DefaultCellStyle.BackColor <> If(fixd, SystemColors.Control, Color.Empty) Then b.DefaultCellStyle.BackColor = If(fixd, SystemColors.Control, Color.Empty)
        End Sub

        Private Sub MoveTo(r As Integer, c As Integer)
            If r = _row AndAlso c = _col Then Return
            RaiseEvent LeaveCell(Me, EventArgs.Empty)
            _row = r : _col = c
            ShowCursor()
            RaiseEvent RowColChange(Me, EventArgs.Empty)
            RaiseEvent EnterCell(Me, EventArgs.Empty)
            RaiseEvent SelChange(Me, EventArgs.Empty)
            RaiseEvent AfterSelChange(Me, New RangeEventArgs)
        End Sub
        ''' <summary>Lays any column editor over the cell at Row/Col. The DataGridView's current cell follows at once
        ''' under an editor, else before the next paint, key or click (each move of it costs Mono a pass over all rows).</summary>
        Friend Sub ShowCursor()
            _dirty = True
            For Each dc As DataGridViewColumn In Columns
                Dim ed As Control = TryCast(dc.Tag, Control)
                If ed Is Nothing OrElse ed.Parent Is Nothing Then Continue For
                ed.Visible = dc.Index = _col AndAlso _row >= Rows.Fixed AndAlso _row < GridRows.Count
                If ed.Visible Then SyncCell() : ed.Bounds = ed.Parent.RectangleToClient(RectangleToScreen(GetCellDisplayRectangle(_col, _row, False))) : ed.BringToFront()
            Next
        End Sub
        ''' <summary>Puts the DataGridView's current cell on Row/Col, or on the first shown column of Row.</summary>
        Private Sub SyncCell()
            _quiet += 1 : _dirty = False
            Try
                If _row < 0 OrElse Not GridRows(_row).Visible Then Exit Try
                Dim c As Integer = _col
                If c < 0 OrElse Not Columns(c).Visible Then c = Columns.Cast(Of DataGridViewColumn).Where(Function(x) x.Visible).Select(Function(x) x.Index).DefaultIfEmpty(-1).First()
                If c >= 0 AndAlso (CurrentCell Is Nothing OrElse CurrentCell.RowIndex <> _row OrElse CurrentCell.ColumnIndex <> c) Then CurrentCell = GridRows(_row).Cells(c)
            Catch ex As InvalidOperationException
            Finally
                _quiet -= 1
            End Try
        End Sub
        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            If _dirty AndAlso _quiet = 0 Then SyncCell()   ' Mono paints amid a change of rows (Quiet): the cursor waits for its end
            MyBase.OnPaint(e)
        End Sub
        Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
            If _dirty Then SyncCell()
            MyBase.OnKeyDown(e)
        End Sub
        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            If _dirty Then SyncCell()
            MyBase.OnMouseDown(e)
        End Sub

        Protected Overrides Sub OnCurrentCellChanged(e As EventArgs)
            MyBase.OnCurrentCellChanged(e)
            If _quiet = 0 AndAlso CurrentCell IsNot Nothing Then MoveTo(CurrentCell.RowIndex, CurrentCell.ColumnIndex)
        End Sub
        Protected Overrides Sub OnHandleCreated(e As EventArgs)
            Quiet(Sub() MyBase.OnHandleCreated(e))
        End Sub
        Protected Overrides Sub OnBindingContextChanged(e As EventArgs)
            Quiet(Sub() MyBase.OnBindingContextChanged(e))
        End Sub
        Protected Overrides Sub OnCellValueNeeded(e As DataGridViewCellValueEventArgs)
            e.Value = Item(e.RowIndex, e.ColumnIndex)
        End Sub
        Protected Overrides Sub OnCellValuePushed(e As DataGridViewCellValueEventArgs)
            Item(e.RowIndex, e.ColumnIndex) = e.Value
        End Sub
        Protected Overrides Sub OnEditingControlShowing(e As DataGridViewEditingControlShowingEventArgs)
            MyBase.OnEditingControlShowing(e)
            RemoveHandler e.Control.KeyPress, AddressOf EditKeyPress
            AddHandler e.Control.KeyPress, AddressOf EditKeyPress
            RemoveHandler e.Control.KeyDown, AddressOf EditKeyDown
            AddHandler e.Control.KeyDown, AddressOf EditKeyDown
        End Sub
        Private Sub EditKeyPress(sender As Object, e As KeyPressEventArgs)
            Dim a As New KeyPressEditEventArgs(e.KeyChar)
            RaiseEvent KeyPressEdit(Me, a)
            e.Handled = a.Handled
        End Sub
        ''' <summary>Enter in the cell editor keeps the text and moves down; Escape drops it.</summary>
        Private Sub EditKeyDown(sender As Object, e As KeyEventArgs)
            If e.KeyCode <> Keys.Enter AndAlso e.KeyCode <> Keys.Escape Then Return
            If e.KeyCode = Keys.Escape Then CancelEdit()
            EndEdit() : e.Handled = True : Focus()
            If e.KeyCode = Keys.Enter AndAlso _row + 1 < GridRows.Count Then Row = _row + 1
        End Sub
        ''' <summary>Draws each cell itself, so that text shows in rows lower than Mono's own padding allows, merged
        ''' blocks show as one, and text of a style with TextDirection Up is turned upwards.</summary>
        Protected Overrides Sub OnCellPainting(e As DataGridViewCellPaintingEventArgs)
            MyBase.OnCellPainting(e)
            If e.Handled OrElse e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Return
            Dim sel As Boolean = (e.State And DataGridViewElementStates.Selected) <> 0
            DrawCell(e.Graphics, e.RowIndex, e.ColumnIndex, e.CellBounds, e.CellStyle, If(sel, e.CellStyle.SelectionBackColor, e.CellStyle.BackColor), If(sel, e.CellStyle.SelectionForeColor, e.CellStyle.ForeColor), GridColor)
            e.Handled = True
        End Sub
        Friend Sub DrawCell(g As Graphics, row As Integer, col As Integer, r As RectangleF, st As DataGridViewCellStyle, back As Color, fore As Color, line As Color)
            Dim m As RectangleF = MergeRect(row, col, r), cell As DataGridViewCell = GridRows(row).Cells(col)
            Using b As New SolidBrush(back), f As New SolidBrush(fore), p As New Pen(line), sf As StringFormat = TextFormat(st.Alignment)
                g.FillRectangle(b, r)
                If m.Bottom <= r.Bottom + 0.5 Then g.DrawLine(p, r.Left, r.Bottom - 1, r.Right - 1, r.Bottom - 1)
                If m.Right <= r.Right + 0.5 Then g.DrawLine(p, r.Right - 1, r.Top, r.Right - 1, r.Bottom - 1)
                Dim state As Drawing2D.GraphicsState = g.Save(), box As New RectangleF(m.Left + 2, m.Top, m.Width - 4, m.Height - 1)
                g.IntersectClip(r)
                If cell.HasStyle AndAlso TypeOf cell.Style Is CellStyle AndAlso DirectCast(cell.Style, CellStyle).TextDirection = TextDirectionEnum.Up Then
                    g.TranslateTransform(m.Left, m.Bottom) : g.RotateTransform(-90) : box = New RectangleF(2, 0, m.Height - 4, m.Width - 1)
                End If
                g.DrawString(CStr(If(cell.FormattedValue, "")), st.Font, f, box, sf)
                g.Restore(state)
            End Using
        End Sub
        ''' <summary>The block of equal neighbours that a cell merges into (AllowMerging Free, or FixedOnly among fixed
        ''' cells; along rows and columns whose AllowMerging is set), from the cell's own rectangle.</summary>
        Private Function MergeRect(r As Integer, c As Integer, rc As RectangleF) As RectangleF
            Dim t As String = CStr(Item(r, c) & "")
            Dim joins As Func(Of Integer, Integer, Boolean) = Function(i, j) CStr(Item(i, j) & "") = t AndAlso (AllowMerging = AllowMergingEnum.Free OrElse (AllowMerging = AllowMergingEnum.FixedOnly AndAlso (i < Rows.Fixed OrElse j < Cols.Fixed)))
            If t = "" OrElse Not joins(r, c) Then Return rc
            If Merging.Contains(GridRows(r)) Then
                For Each j As Integer In {-1, 1}
                    Dim k As Integer = c + j
                    Do While k >= 0 AndAlso k < ColumnCount AndAlso (Not Columns(k).Visible OrElse joins(r, k))
                        If Columns(k).Visible Then rc.Width += Columns(k).Width : rc.X -= If(j < 0, Columns(k).Width, 0)
                        k += j
                    Loop
                Next
            End If
            If Merging.Contains(Columns(c)) Then
                For Each j As Integer In {-1, 1}
                    Dim k As Integer = r + j
                    Do While k >= 0 AndAlso k < GridRows.Count AndAlso (Not GridRows(k).Visible OrElse joins(k, c))
                        If GridRows(k).Visible Then rc.Height += GridRows(k).Height : rc.Y -= If(j < 0, GridRows(k).Height, 0)
                        k += j
                    Loop
                Next
            End If
            Return rc
        End Function
        Friend Shared Function TextFormat(a As DataGridViewContentAlignment) As StringFormat
            Dim n As String = a.ToString()
            Return New StringFormat With {.Trimming = StringTrimming.EllipsisCharacter, .FormatFlags = StringFormatFlags.NoWrap,
                .Alignment = If(n.EndsWith("Right"), StringAlignment.Far, If(n.EndsWith("Center"), StringAlignment.Center, StringAlignment.Near)),
                .LineAlignment = If(n.StartsWith("Bottom"), StringAlignment.Far, If(n.StartsWith("Top"), StringAlignment.Near, StringAlignment.Center))}
        End Function
        Protected Overrides Sub OnDataError(displayErrorDialogIfNoHandler As Boolean, e As DataGridViewDataErrorEventArgs)
            MyBase.OnDataError(False, e)
        End Sub
        Protected Overrides Sub OnBackColorChanged(e As EventArgs)
            MyBase.OnBackColorChanged(e)
            DefaultCellStyle.BackColor = BackColor : BackgroundColor = BackColor
        End Sub
        Protected Overrides Sub OnForeColorChanged(e As EventArgs)
            MyBase.OnForeColorChanged(e)
            DefaultCellStyle.ForeColor = ForeColor
        End Sub
        Protected Overrides Sub OnFontChanged(e As EventArgs)
            MyBase.OnFontChanged(e)
            DefaultCellStyle.Font = Font
        End Sub
    End Class
End Namespace
