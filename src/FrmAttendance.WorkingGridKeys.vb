' Handles keyboard shortcuts on the working grid: Escape hides it, P prints it with fixed page
' settings and a date-range title, and F4 saves it as an Excel file and then opens that file in
' Excel. A separate button handler empties the Spl field and reports success.
Imports C1.Win.C1FlexGrid

Partial Public Class FrmAttendance
    Inherits System.Windows.Forms.Form

    Private Sub MsfWorking_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfWorking.KeyDown
        If e.KeyCode = Keys.Escape Then
            MsfWorking.Visible = False
        ElseIf e.KeyCode = Keys.P Then
            Dim MyDoc As System.Drawing.Printing.PrintDocument

            ' Cache a reference for easy work below (optional)
            MyDoc = MsfWorking.PrintParameters.PrintDocument

            ' Page settings are changed on the same document PrintGrid uses, before the call, so
            ' this print job picks them up.
            With MyDoc.DefaultPageSettings
                ' If true, prints in landscape mode
                .Landscape = False

                ' Set pre-defined margins (values are in 100ths of an inch)
                .Margins.Left = 150
                .Margins.Top = 150
                .Margins.Bottom = 150
                .Margins.Right = 150
            End With

            Dim ttl1 As String
            ' The title joins both picker dates in day/month-name/year form, after the word ALL.
            ttl1 = "ALL " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " - " & Format(DtpToDate.Value, "dd/MMM/yyyy")

            ' The grid fills {0} and {1} with the current and total page numbers; the leading tabs
            ' shift that text along the footer.
            MsfWorking.PrintGrid("ALL", _
                        CType(29, PrintGridFlags), _
                        ttl1, _
                        vbTab & vbTab & "Page {0} of {1}")

        ElseIf e.KeyCode = Keys.F4 Then

            Dim SaveFileDialog1 As New SaveFileDialog
            Dim FileName As String = ""

            SaveFileDialog1.Filter = "(*.xls)|*.xls"

            If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                FileName = SaveFileDialog1.FileName
            End If
            SaveFileDialog1.Dispose()

            ' A cancelled dialog leaves FileName empty, so this stops before anything is saved.
            If Trim(FileName) = "" Then MsgBox("InValid File") : Exit Sub

            Me.MsfWorking.SaveExcel(FileName, "ALL", FileFlags.IncludeFixedCells)

            Dim excelFile As Object

            ' CreateObject throws when Excel cannot be started; catching it yields Nothing, so the
            ' check below shows a message instead of an unhandled error.
            Try
                excelFile = CreateObject("Excel.Application")
            Catch ex As Exception
                excelFile = Nothing
            End Try

            If excelFile Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. " & _
                      "This operation requires MS Excel to be installed on this machine.", _
                      MsgBoxStyle.Critical)
                Exit Sub
            End If

            ' These calls are late-bound on Object and resolve against the Excel object at run
            ' time.
            excelFile.Workbooks.Open(FileName)
            excelFile.Visible = True
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Spl = ""
        MsgBox("Clear Success")
    End Sub
End Class
