Imports System.Data
Imports System.Drawing
Imports System.IO
Imports System.Windows.Forms
Imports C1.Win.C1FlexGrid
Imports NPOI.HSSF.UserModel
Imports Xunit

' The C1FlexGrid stand-in (stubs/C1FlexGrid): cells by number and name, sizing, binding, Excel, keys.
Public Class C1FlexGridTests
    ''' <summary>A grid that takes key messages as the message loop hands them on.</summary>
    Private Class KeyGrid
        Inherits C1FlexGrid
        ''' <summary>
        ''' Builds a WM_KEYDOWN message for the grid's own handle and gives PreProcessMessage the
        ''' first look, as the message loop does; WndProc handles the message only when
        ''' preprocessing did not take it.
        ''' </summary>
        Public Sub Key(k As Keys)
            Dim m As Message = Message.Create(Handle, &H100, New IntPtr(k), IntPtr.Zero)
            If Not PreProcessMessage(m) Then WndProc(m)
        End Sub
    End Class

    ''' <summary>
    ''' The third row's Name is DBNull, so the binding test can check that a null comes through as
    ''' DBNull rather than as empty text.
    ''' </summary>
    Private Shared Function Staff() As DataTable
        Dim t As New DataTable
        t.Columns.Add("Sno", GetType(Integer)) : t.Columns.Add("Name", GetType(String)) : t.Columns.Add("Amount", GetType(Decimal))
        t.Rows.Add(1, "Anand", 1500.5D) : t.Rows.Add(2, "Bala", 200D) : t.Rows.Add(3, DBNull.Value, 0D)
        Return t
    End Function

    <Fact>
    Public Sub IndexesCellsByNumberAndByName()
        Dim g As New C1FlexGrid With {.ColumnInfo = "4,1,0,0,0,80,Columns:"}
        g.Rows.Count = 1
        g(0, 1) = "StaffName" : g(0, 2) = "InTime" : g(0, 3) = "Code"
        For i As Integer = 1 To 3
            ' Each pass adds one row and moves the cursor Row onto it, so both writes below land
            ' on the new row; after three passes Row is 3 and rows 1 to 3 hold S1 to S3.
            g.Rows.Count = g.Rows.Count + 1 : g.Row = g.Rows.Count - 1
            g(g.Row, "StaffName") = "S" & i : g.Item(g.Row, 3) = i * 10
        Next
        Assert.Equal("S2", g(2, 1))
        ' Column names match without regard to case: the header written as "Code" is found by
        ' "CODE".
        Assert.Equal(30, g(3, "CODE"))
        Assert.Equal(3, g.Row)
        ' An unknown column name throws ArgumentException instead of adding a column.
        Assert.Throws(Of ArgumentException)(Sub() g.Item(1, "NoSuchColumn") = 1)
    End Sub

    <Fact>
    Public Sub SizesByRowsCountKeepingTheFixedRow()
        Dim g As New C1FlexGrid With {.ColumnInfo = "7,1,0,0,0,95,Columns:"}
        ' Before any resize, the grid built from this ColumnInfo holds 50 rows and 7 columns.
        Assert.Equal(50, g.Rows.Count)
        Assert.Equal(7, g.Cols.Count)
        g(0, 1) = "Name" : g(5, 1) = "old"
        ' Shrinking to one row keeps only the fixed header row, so its "Name" survives while row
        ' 5's "old" is dropped; growing again gives empty cells.
        g.Rows.Count = 1
        Assert.Equal(1, g.Rows.Count)
        Assert.Equal("Name", g(0, 1))
        g.Rows.Count = 4 : g.Cols.Count = 3
        Assert.Equal(4, g.Rows.Count)
        Assert.Null(g(3, 1))
        Assert.Equal(1, g.Rows.Fixed)
        ' RemoveItem(2) drops a single row, taking the count from 4 to 3.
        g.RemoveItem(2)
        Assert.Equal(3, g.Rows.Count)
    End Sub

    <Fact>
    Public Sub DataSourceShowsAHeaderRowThenTheRows()
        Dim g As New C1FlexGrid With {.ColumnInfo = "7,1,0,0,0,95,Columns:"}
        ' Binding puts the table's column names in fixed row 0 and its rows from row 1 on; after
        ' the leading fixed column, the 3 table columns fill columns 1 to 3.
        g.DataSource = Staff()
        Assert.Equal(4, g.Rows.Count)
        Assert.Equal(4, g.Cols.Count)
        Assert.Equal("Sno", g(0, 1))
        Assert.Equal("Bala", g(2, "Name"))
        Assert.Equal(1500.5D, g(1, 3))
        Assert.True(IsDBNull(g(3, "Name")))
        ' This grid has no leading fixed column, so the 3 table columns become columns 0 to 2 and
        ' Name is column 1.
        Dim flat As New C1FlexGrid With {.ColumnInfo = "15,0,0,0,0,85,Columns:"}
        flat.DataSource = Staff()
        Assert.Equal(3, flat.Cols.Count)
        Assert.Equal("Anand", flat(1, 1))
    End Sub

    <Fact>
    Public Sub SaveExcelWritesASheetThatReadsBack()
        Dim g As New C1FlexGrid With {.ColumnInfo = "7,1,0,0,0,95,Columns:"}
        g.DataSource = Staff()
        Dim file As String = Path.Combine(Path.GetTempPath(), "c1grid" & Guid.NewGuid().ToString("N") & ".xls")
        Try
            ' With IncludeFixedCells the header row and fixed column are written too, so Name is
            ' cell 2 of sheet row 0 and LastRowNum 3 is the third data row.
            g.SaveExcel(file, "STAFF REPORT", FileFlags.IncludeFixedCells)
            Using fs As New FileStream(file, FileMode.Open)
                Dim sh = New HSSFWorkbook(fs).GetSheet("STAFF REPORT")
                Assert.Equal("Name", sh.GetRow(0).GetCell(2).StringCellValue)
                Assert.Equal("Anand", sh.GetRow(1).GetCell(2).StringCellValue)
                Assert.Equal(1500.5, sh.GetRow(1).GetCell(3).NumericCellValue)
                Assert.Equal(3, sh.LastRowNum)
            End Using
            ' Without the flag only data cells go out, so "Anand" moves to row 0, cell 1.
            g.SaveExcel(file, "DATA")
            Using fs As New FileStream(file, FileMode.Open)
                Dim sh = New HSSFWorkbook(fs).GetSheetAt(0)
                Assert.Equal("Anand", sh.GetRow(0).GetCell(1).StringCellValue)
            End Using
        Finally
            ' Deleting in Finally removes the temporary file even when an assertion fails.
            IO.File.Delete(file)
        End Try
    End Sub

    <Fact>
    Public Sub KeyDownReachesTheFormsHandler()
        Dim seen As New List(Of Keys)
        ' The grid sits on a shown form and takes the focus so that its handle exists when the key
        ' messages arrive.
        Using f As New Form With {.ShowInTaskbar = False}
            Dim g As New KeyGrid With {.Dock = DockStyle.Fill, .ColumnInfo = "4,1,0,0,0,80,Columns:", .AllowEditing = False}
            f.Controls.Add(g)
            AddHandler g.KeyDown, Sub(s, e) seen.Add(e.KeyCode)
            f.Show() : g.Focus()
            Dim pressed() As Keys = {Keys.F3, Keys.F4, Keys.P, Keys.A, Keys.R, Keys.Space, Keys.Delete, Keys.Enter}
            For Each k As Keys In pressed
                g.Key(k)
            Next
            ' Each key, including Enter, Delete and Space, must reach KeyDown exactly once and in
            ' the order pressed.
            Assert.Equal(pressed, seen.ToArray())
        End Using
    End Sub
End Class
