' Keyboard and focus handlers for the shift, fixed-shift and bank fields of the salary master
' form, plus the print and Excel-export keys of the salary view grid. Pressing Enter moves along a
' chain: CboFixed goes to CboShift unless it says "YES", CboShift goes to TxtBank, and TxtBank
' hands on to CmbParty's key handling. The shift is validated only when CboFixed reads "NO". Each
' Enter/Leave pair calls BackColorSk with 1 and 0 to mark the field that has focus.
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid
Imports Microsoft.SqlServer.Management.Smo

Partial Public Class frmSalaryMaster
    Inherits System.Windows.Forms.Form

    Private Sub CboShift_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles CboShift.KeyDown
        Dim eventKeyCode As Integer = eventArgs.KeyCode

        If eventKeyCode = System.Windows.Forms.Keys.Enter Then
            If UCase(Trim(CboFixed.Text)) = "NO" Then
                ' The shift code is read as the text after the first backtick and parsed with Val.
                ' For example, "Night`3" gives 3 and passes. With no backtick, InStr returns 0, so
                ' the whole text is parsed: "Night" gives 0 and is rejected.
                If Val(Trim(Mid(Trim(CboShift.Text), InStr(Trim(CboShift.Text), "`") + 1))) = 0 Then
                    MsgBox("Invalid Shifts")
                    Exit Sub
                End If
            End If
            TxtBank.Focus()
        ElseIf eventKeyCode = System.Windows.Forms.Keys.F1 Then
            ' F1 replaces the combo with the one FillComboBox1 returns, filled from Shifts in
            ' ShiftCode order, then selects the first item when the list is not empty.
            CboShift = conset.FillComboBox1(CboShift, "Select ShiftName Name,ShiftCode Code from Shifts Order by ShiftCode", conset.MainCon, "", 1)
            If CboShift.Items.Count > 0 Then CboShift.Text = CboShift.Items(0)
        End If
    End Sub

    Private Sub CboShift_Layout(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.LayoutEventArgs) Handles CboShift.Layout

    End Sub

    Private Sub CboShift_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CboShift.Leave
        BackColorSk(eventSender, 0)
    End Sub

    Private Sub CboShift_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CboShift.SelectedIndexChanged

    End Sub
    Private Sub CboFixed_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CboFixed.Enter
        BackColorSk(eventSender, 1)
    End Sub

    Private Sub CboFixed_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles CboFixed.KeyDown
        Dim eventKeyCode As Integer = eventArgs.KeyCode

        If eventKeyCode = System.Windows.Forms.Keys.Enter Then
            ' Any text other than "YES", including an empty one, sends focus to CboShift, where
            ' Enter then requires a nonzero shift code.
            If UCase(Trim(CboFixed.Text)) = "YES" Then : TxtBank.Focus()
            Else : CboShift.Focus()
            End If
        End If
    End Sub

    Private Sub CboFixed_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CboFixed.Leave
        BackColorSk(eventSender, 0)
    End Sub

    Private Sub CboFixed_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CboFixed.SelectedIndexChanged

    End Sub
    Private Sub MsfSalView_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MsfSalView.KeyDown
        Dim eventKeyCode As Integer = eventArgs.KeyCode
        Dim Title As String
        If eventKeyCode = System.Windows.Forms.Keys.Escape Then
            ' Escape hides the grid and returns focus to Msf.
            MsfSalView.Visible = False
            Msf.Focus()
        ElseIf eventKeyCode = System.Windows.Forms.Keys.P Then
            ' The title takes the staff name from the current row; appending "" turns a null cell
            ' into an empty string.
            Title = "SALARY REPORT[" + Trim(MsfSalView.Item(MsfSalView.Row, "StaffName") & "") + "] as On " + Now.ToString("dd/MMM/yyyy")
            ' The footer text uses the grid's {0} and {1} placeholders for the page number and
            ' page count.
            MsfSalView.PrintGrid("SALESREPORT", CType(29, C1.Win.C1FlexGrid.PrintGridFlags), Title, vbTab & " Page {0} of {1}")

        ElseIf eventKeyCode = System.Windows.Forms.Keys.F4 Then
            Dim savDig As New SaveFileDialog()
            Dim File As String = ""
            savDig.Filter = "(*.xls)|*.xls"
            If savDig.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                File = savDig.FileName
            End If
            savDig.Dispose()
            ' A cancelled dialog leaves File empty, so nothing is saved or opened.
            If Trim(File) = "" Then MsgBox("InValid File") : Exit Sub
            MsfSalView.SaveExcel(File, "SALARYREPORT", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)
            Dim excel As Object
            ' Excel is late-bound through CreateObject. If creation fails, excel stays Nothing and
            ' the user gets a message instead of an exception.
            Try
                excel = CreateObject("Excel.Application")
            Catch
                excel = Nothing
            End Try
            ' Program ID for Excel
            If excel Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                Exit Sub
            End If
            ' Opens the workbook that SaveExcel has just written.
            excel.Workbooks.Open(File)
            excel.Visible = True
        End If
    End Sub

    Private Sub TxtBank_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtBank.Enter
        BackColorSk(eventSender, 1)

    End Sub

    Private Sub TxtBank_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtBank.KeyDown
        Dim eventKeyCode As Integer = eventArgs.KeyCode
        If eventKeyCode = System.Windows.Forms.Keys.Enter Then
            ' Calls CmbParty's KeyDown handler with CmbParty as the sender and the same key
            ' arguments, so Enter here acts as if it were pressed in CmbParty.
            CmbParty_KeyDown(CmbParty, eventArgs)
        End If
    End Sub

    Private Sub TxtBank_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtBank.Leave
        BackColorSk(eventSender, 0)
    End Sub

    Private Sub cboPost_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboPost.SelectedIndexChanged

    End Sub
End Class
