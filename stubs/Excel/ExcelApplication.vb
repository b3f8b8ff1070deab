' Stands in for Excel.Application (Microsoft Excel's automation object). Visual Basic's CreateObject
' on Mono makes the program's class whose ProgId fits; Workbooks.Open reads the file with NPOI and
' Visible shows its sheets' cells in a window.
Imports System.Runtime.InteropServices
Imports NPOI.SS.UserModel

<ProgId("Excel.Application")>
Public Class ExcelApplication
    Public ReadOnly Property Workbooks As New ExcelWorkbooks
    Private Window As Form

    Public Property Visible() As Boolean
        Get
            Return Window IsNot Nothing AndAlso Window.Visible
        End Get
        Set(ByVal value As Boolean)
            If Not value Then
                If Window IsNot Nothing Then Window.Hide()
                Return
            End If
            If Window Is Nothing Then Window = New Form With {.Text = "Excel", .Width = 800, .Height = 500}
            ' Each time Visible is set to True the window is rebuilt from every opened workbook as
            ' read-only text grids, one tab per sheet, where Excel shows its own editable workbook
            ' windows.
            Dim Tabs As New TabControl With {.Dock = DockStyle.Fill}
            Dim Fmt As New DataFormatter
            For Each Book In Workbooks.Books
                For I = 0 To Book.NumberOfSheets - 1
                    Dim Sheet = Book.GetSheetAt(I)
                    Dim Grid As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False}
                    Dim Width = Enumerable.Range(0, Sheet.LastRowNum + 1).Select(Function(R) If(Sheet.GetRow(R) Is Nothing, 0, CInt(Sheet.GetRow(R).LastCellNum))).DefaultIfEmpty(0).Max()
                    For C = 0 To Width - 1
                        Grid.Columns.Add("C" & C, CellReferenceColumn(C))
                    Next
                    For R = 0 To If(Width = 0, -1, Sheet.LastRowNum)
                        Dim Row = Sheet.GetRow(R)
                        Grid.Rows.Add(Enumerable.Range(0, Width).Select(Function(C) If(Row Is Nothing OrElse Row.GetCell(C) Is Nothing, "", Fmt.FormatCellValue(Row.GetCell(C)))).ToArray())
                    Next
                    Dim Page As New TabPage(Sheet.SheetName)
                    Page.Controls.Add(Grid)
                    Tabs.TabPages.Add(Page)
                Next
            Next
            Window.Controls.Clear()
            Window.Controls.Add(Tabs)
            Window.Show()
        End Set
    End Property

    Private Shared Function CellReferenceColumn(ByVal C As Integer) As String
        Return If(C < 26, "", CellReferenceColumn(C \ 26 - 1)) & ChrW(65 + C Mod 26)
    End Function
End Class

Public Class ExcelWorkbooks
    Friend ReadOnly Books As New List(Of IWorkbook)

    ' A missing file fails as Excel's Open does (0x800A03EC).
    Public Function Open(ByVal Filename As String) As IWorkbook
        If Not IO.File.Exists(Filename) Then Throw New COMException("'" & Filename & "' could not be found. Check the spelling of the file name, and verify that the file location is correct.", &H800A03EC)
        Using S As New IO.FileStream(Filename, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite)
            Books.Add(WorkbookFactory.Create(S))
        End Using
        ' This returns the NPOI IWorkbook just read, where Excel's Workbooks.Open returns an Excel
        ' Workbook object.
        Return Books(Books.Count - 1)
    End Function
End Class
