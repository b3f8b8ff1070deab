' Handles keyboard-driven bulk attendance entry in a grid, then saves it in one database
' transaction. Enter in the grid moves between the in-time column 3 and the out-time column 4 and
' hands focus to the in-time or out-time picker. Each picker's Enter handler preloads the
' operator's stored time, and Return in a picker writes the picker text into the grid and re-runs
' the grid's key handler. Escape checks the user, date and shift, asks for confirmation, and
' inserts one StaffAttnd row for each filled in or out cell. The handlers share form state such as
' EntMode, upstaff, StrColumn, StrInsert and R, reading and overwriting it.
Imports System
Imports System.Management.ManagementBaseObject
Imports System.Security
Imports System.Data
Imports System.ComponentModel
Imports System.ComponentModel.Design
Partial Public Class FrmAttendanceTran
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Escape saves the grid, Enter steps through the time columns, Down returns to column 3, and R
    ''' clears the current row's times. Column 5 of each row holds the operator code and column 6
    ''' the designation code.
    ''' </summary>
    Private Sub MsfBulk_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfBulk.KeyDown
        Dim cmd As SqlClient.SqlCommand
        Dim con As SqlClient.SqlConnection
        Dim trnx As SqlClient.SqlTransaction
        Dim reader As SqlClient.SqlDataReader
        Dim i As Integer
        Dim ans As String
        With MsfBulk
            If e.KeyCode = Keys.Escape Then
                ans = ""
                ' Val turns non-numeric label text into 0, which the check below rejects.
                upstaff = Val(lblUserCode.Text)
                ' Formatting to day text and assigning it back drops the time of day, so the
                ' comparisons below work on whole dates.
                DtpDate1.Value = Format(DtpDate.Value, "dd/MMM/yyyy")

                DtpChkDate.Value = Format(DateAdd(DateInterval.Day, -2, DtpRecDate.Value), "dd/MMM/yyyy")
                If DtpDate1.Value < DtpChkDate.Value Then
                End If
                ' Dates after DtpRecDate are refused; the same day passes because DtpDate1 is at
                ' midnight.
                If DtpDate1.Value > DtpRecDate.Value Then
                    MsgBox("Not Accept Future Date") : Exit Sub
                End If

                i = 0
                If Val(upstaff) = 0 Then
                    MsgBox("Invalid User") : Exit Sub
                End If
                ' The shift code is the number after the first backtick, e.g. "Morning`2" gives
                ' InStr 8, Mid from 9 gives "2", so the code is 2. With no backtick, InStr returns
                ' 0, Mid starts at 1, and "Morning" gives Val 0, which is rejected.
                If Val(Trim(Mid(CboShift.Text, InStr(Trim(CboShift.Text), "`") + 1))) = 0 Then
                    MsgBox("Invalid Shift") : CboShift.Focus() : Exit Sub
                End If

                ' ans holds the MsgBoxResult as text, and Val compares it with vbYes. If EntMode
                ' is neither 1 nor 2, ans stays empty, Val gives 0, and nothing is saved.
                If EntMode = 1 Then ans = MsgBox("Do You Want Add Record", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Lantalor Question?")
                If EntMode = 2 Then ans = MsgBox("Do You Want Edit Record", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Lantalor Question?")
                If Val(ans) = vbYes Then
                    ' Any runtime error from here on jumps to label 1, where a non-empty error
                    ' description causes a rollback.
                    On Error GoTo 1
                    con = New SqlClient.SqlConnection(MainStr)
                    con.Open()
                    ' The reader is closed before the transaction starts because the same
                    ' connection and command object then run every insert.
                    cmd = New SqlClient.SqlCommand("Select * from sysobjects", con)
                    reader = cmd.ExecuteReader
                    If reader.IsClosed = False Then reader.Close()
                    trnx = con.BeginTransaction
                    cmd.Transaction = trnx
                    ' Starting at 1 skips row 0, the grid's header row.
                    For R = 1 To MsfBulk.Rows.Count - 1
                        With MsfBulk
                            ' A filled in-time cell gives an 'I' record. A row with both times
                            ' gives two inserts, and a row with neither gives none.
                            If Trim(.Item(R, 3)) <> "" Then
                                StrColumn = "Oper_Code,"
                                ' Val gives 0 for an empty operator or designation cell.
                                StrInsert = Val(Trim(.Item(R, 5) & "")) & ","
                                StrColumn = StrColumn & "DesignationCode,"
                                StrInsert = StrInsert & Val(Trim(.Item(R, 6) & "")) & ","
                                StrColumn = StrColumn & "INOUT,"
                                StrInsert = StrInsert & "'I'" & ","
                                StrColumn = StrColumn & "SUBCode,"
                                ' The vehicle code is parsed from CboVehicle the same way as the
                                ' shift code.
                                StrInsert = StrInsert & Val(Mid(Trim(CboVehicle.Text), InStr(Trim(CboVehicle.Text), "`") + 1)) & ","
                                StrColumn = StrColumn & "StartHrs,"
                                ' Hours are written with two decimals, e.g. "7.5" becomes 7.50 and
                                ' an empty box becomes 0.00.
                                StrInsert = StrInsert & Format(Val(TxtStartHrs.Text), "0.00") & ","
                                StrColumn = StrColumn & "EndHrs,"
                                StrInsert = StrInsert & Format(Val(TxtEndHrs.Text), "0.00") & ","
                                StrColumn = StrColumn & "Shifts,"
                                StrInsert = StrInsert & Val(Mid(Trim(CboShift.Text), InStr(Trim(CboShift.Text), "`") + 1)) & ","
                                StrColumn = StrColumn & "AInOut,"
                                StrInsert = StrInsert & "'I'" & ","
                                StrColumn = StrColumn & "ADate,"
                                StrInsert = StrInsert & "'" & Format(DtpDate.Value, "dd/MMM/yyyy") & "',"
                                StrColumn = StrColumn & "ATime,"
                                If Trim(.Item(R, 3) & "") <> "" Then
                                    ' The cell text is parsed through the in-time picker and then
                                    ' joined with the entry date. For example, "09:15 AM" becomes
                                    ' the entry date at 09:15 AM.
                                    DtpInTime.Text = Trim(.Item(R, 3))
                                    DtpDate1.Value = Format(DtpDate.Value, "dd/MMM/yyyy") & " " & Format(DtpInTime.Value, "hh:mm tt")
                                    StrInsert = StrInsert & "'" & Format(DtpDate1.Value, "dd/MMM/yyyy hh:mm tt") & "',"
                                Else
                                    StrInsert = StrInsert & "Null" & ","
                                End If
                                StrColumn = StrColumn & "Remarks,"
                                ' Only the remarks go in as a parameter; every other value is
                                ' concatenated into the SQL text.
                                StrInsert = StrInsert & "@Remarks,"
                                StrColumn = StrColumn & "UpStaff,"
                                StrInsert = StrInsert & Val(upstaff) & ","
                                StrColumn = StrColumn & "updated,"
                                StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                                StrColumn = StrColumn & "uptime,"
                                ' The parts are not zero-padded, so 9:05:07 is stored as "9:5:7".
                                StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                                StrColumn = StrColumn & "edi,"
                                StrInsert = StrInsert & "'N'" & ","
                                StrColumn = StrColumn & "de"
                                StrInsert = StrInsert & "'N'"
                                cmd.CommandText = "insert into StaffAttnd(" & StrColumn & ") values (" & StrInsert & ")"
                                ' The command is reused for each insert, so its parameters are
                                ' cleared before @Remarks is added again.
                                cmd.Parameters.Clear()
                                cmd.Parameters.AddWithValue("@Remarks", Trim(TxtRemarks.Text))
                                cmd.ExecuteNonQuery()
                            End If
                            ' A filled out-time cell gives an 'O' record, built the same way as
                            ' the 'I' record.
                            If Trim(.Item(R, 4)) <> "" Then
                                StrColumn = "Oper_Code,"
                                StrInsert = Val(Trim(.Item(R, 5) & "")) & ","
                                StrColumn = StrColumn & "DesignationCode,"
                                StrInsert = StrInsert & Val(Trim(.Item(R, 6) & "")) & ","
                                StrColumn = StrColumn & "INOUT,"
                                StrInsert = StrInsert & "'O'" & ","
                                StrColumn = StrColumn & "SUBCode,"
                                StrInsert = StrInsert & Val(Mid(Trim(CboVehicle.Text), InStr(Trim(CboVehicle.Text), "`") + 1)) & ","
                                StrColumn = StrColumn & "StartHrs,"
                                StrInsert = StrInsert & Format(Val(TxtStartHrs.Text), "0.00") & ","
                                StrColumn = StrColumn & "EndHrs,"
                                StrInsert = StrInsert & Format(Val(TxtEndHrs.Text), "0.00") & ","
                                StrColumn = StrColumn & "Shifts,"
                                StrInsert = StrInsert & Val(Mid(Trim(CboShift.Text), InStr(Trim(CboShift.Text), "`") + 1)) & ","
                                StrColumn = StrColumn & "AInOut,"
                                StrInsert = StrInsert & "'O'" & ","
                                StrColumn = StrColumn & "ADate,"
                                StrInsert = StrInsert & "'" & Format(DtpDate.Value, "dd/MMM/yyyy") & "',"
                                StrColumn = StrColumn & "ATime,"
                                If Trim(.Item(R, 4) & "") <> "" Then
                                    ' The out-time cell is parsed through the in-time picker as
                                    ' well, then joined with the entry date.
                                    DtpInTime.Text = Trim(.Item(R, 4) & "")
                                    DtpDate1.Value = Format(DtpDate.Value, "dd/MMM/yyyy") & " " & Format(DtpInTime.Value, "hh:mm tt")
                                    StrInsert = StrInsert & "'" & Format(DtpDate1.Value, "dd/MMM/yyyy hh:mm tt") & "',"
                                Else
                                    StrInsert = StrInsert & "Null" & ","
                                End If
                                StrColumn = StrColumn & "Remarks,"
                                StrInsert = StrInsert & "@Remarks,"
                                StrColumn = StrColumn & "UpStaff,"
                                StrInsert = StrInsert & Val(upstaff) & ","
                                StrColumn = StrColumn & "updated,"
                                StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                                StrColumn = StrColumn & "uptime,"
                                StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                                StrColumn = StrColumn & "edi,"
                                StrInsert = StrInsert & "'N'" & ","
                                StrColumn = StrColumn & "de"
                                StrInsert = StrInsert & "'N'"
                                cmd.CommandText = "insert into StaffAttnd(" & StrColumn & ") values (" & StrInsert & ")"
                                ' The parameters are cleared here for the same reason as in the
                                ' in-time insert.
                                cmd.Parameters.Clear()
                                cmd.Parameters.AddWithValue("@Remarks", Trim(TxtRemarks.Text))
                                cmd.ExecuteNonQuery()
                            End If
                        End With
                    Next
                    ' On success, execution falls through to label 1 with no error description, so
                    ' the transaction is committed.
                    On Error GoTo 0
1:
                    If Trim(Err.Description) <> "" Then
                        MsgBox(Err.Description)
                        ' trnx is Nothing when the error happened before BeginTransaction, for
                        ' example when opening the connection failed.
                        If trnx IsNot Nothing Then trnx.Rollback()
                        If con IsNot Nothing Then con.Close()
                        Exit Sub
                    End If
                    trnx.Commit()
                    con.Close()
                    MsgBox("Attendance SAVED ", MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground, "LantaLor Message")
                    ' After saving, the Add button handler runs and the grid is hidden.
                    CmdAdd_Click(CmdAdd, SKClick)
                    MsfBulk.Visible = False
                End If
            ElseIf e.KeyCode = Keys.Return Then
                ' In column 3, an empty cell sends focus to the in-time picker. A filled cell
                ' moves the grid to column 4 and focus to the out-time picker. Columns below 3 do
                ' nothing.
                If .Col < 4 Then
                    If .Col = 3 Then
                        If Trim(.Item(.Row, 3)) = "" Then
                            MsfBulk.Focus()
                            DtpInTime.Focus()
                            Exit Sub
                        Else
                            .Col = 4
                            MsfBulk.Focus()
                            DtpOutTime.Focus()
                            Exit Sub
                        End If
                    End If
                End If
                ' In column 4, a filled cell is overwritten with the picker text, and the grid
                ' moves to column 3 of the next row, staying on the last row. Entry therefore
                ' alternates in and out down the rows.
                If .Col = 4 Then
                    If Trim(.Item(.Row, 4)) = "" Then
                        MsfBulk.Focus()
                        DtpOutTime.Focus()
                        Exit Sub
                    Else
                        .Item(.Row, 4) = DtpOutTime.Text
                        If .Row < .Rows.Count - 1 Then .Row = .Row + 1
                        .Col = 3
                        MsfBulk.Focus()
                        DtpInTime.Focus()
                        Exit Sub
                    End If
                End If
            ElseIf e.KeyCode = Keys.Down Then
                ' Down always puts the cursor back in the in-time column.
                .Col = 3
            ElseIf e.KeyCode = Keys.R Then
                ' Clearing both cells means this row produces no inserts on save.
                .Item(.Row, 3) = ""
                .Item(.Row, 4) = ""
            End If
        End With
    End Sub

    ''' <summary>
    ''' Every character other than carriage return is marked handled, so cells cannot be typed into
    ''' and times come only from the pickers.
    ''' </summary>
    Private Sub MsfBulk_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MsfBulk.KeyPress
        If MsfBulk.Col <> 4 Or MsfBulk.Col <> 3 Then
            If e.KeyChar = ControlChars.Cr Then
                e.Handled = False
            Else
                e.Handled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' The same filtering applies while a cell editor is open.
    ''' </summary>
    Private Sub MsfBulk_KeyPressEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.KeyPressEditEventArgs) Handles MsfBulk.KeyPressEdit
        If MsfBulk.Col <> 4 Or MsfBulk.Col <> 3 Then
            If e.KeyChar = ControlChars.Cr Then
                e.Handled = False
            Else
                e.Handled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Preloads the picker with the operator's stored SOutTime, looked up by the code in column 5.
    ''' If there is no row or the value is empty, the picker keeps its previous value.
    ''' </summary>
    Private Sub DtpOutTime_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtpOutTime.Enter
        Dim reader As SqlClient.SqlDataReader
        reader = SKDATA("select * from operator where oper_code=" & Val(MsfBulk.Item(MsfBulk.Row, 5) & "") & " and isnull(SOutTime,'')<>'' ", MainCon)
        If reader.Read Then
            DtpOutTime.Value = Format(reader.Item("SOutTime"), "dd/MMM/yyyy hh:mm tt")
        End If
    End Sub

    ''' <summary>
    ''' Return copies the picker text into column 4 and runs the grid handler with the same key.
    ''' Because the cell is now filled, the grid moves on to the next row's in-time.
    ''' </summary>
    Private Sub DtpOutTime_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpOutTime.KeyDown
        If e.KeyCode = Keys.Return Then MsfBulk.Item(MsfBulk.Row, 4) = DtpOutTime.Text : MsfBulk_KeyDown(MsfBulk, e)
    End Sub

    ''' <summary>
    ''' Preloads the in-time picker from the operator's FInTime in the same way.
    ''' </summary>
    Private Sub DtpInTime_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtpInTime.Enter
        Dim reader As SqlClient.SqlDataReader
        reader = SKDATA("select * from operator where oper_code=" & Val(MsfBulk.Item(MsfBulk.Row, 5) & "") & " and isnull(FInTime,'')<>'' ", MainCon)
        If reader.Read Then
            DtpInTime.Value = Format(reader.Item("FInTime"), "dd/MMM/yyyy hh:mm tt")
        End If
    End Sub

    ''' <summary>
    ''' Return fills column 3 and hands on to the grid handler, which moves to column 4 and the
    ''' out-time picker. Other keys are left unhandled so the picker processes them.
    ''' </summary>
    Private Sub DtpInTime_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpInTime.KeyDown
        If e.KeyCode = Keys.Return Then
            MsfBulk.Item(MsfBulk.Row, 3) = DtpInTime.Text : MsfBulk_KeyDown(MsfBulk, e)
        Else
            e.Handled = False
        End If
    End Sub

End Class
