' Records bulk staff attendance from a grid in which each row carries an in time (column 3), an
' out time (column 4), an operator code (column 5) and a designation code (column 6). Times are
' picked in two date-time pickers whose Enter key copies the value into the grid and steps the
' cursor from the in column to the out column and on to the next row. Escape checks the header
' date, user and shift, asks to confirm, then inserts one StaffAttnd row per filled time inside a
' single transaction. The handlers share the grid's current row and column, both pickers, and the
' form-level upstaff, EntMode, StrColumn and StrInsert.
Imports System.Data.SqlClient

Partial Public Class FrmStaffShifts
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Also invoked directly by the picker KeyDown handlers after they write a time, so its Enter
    ''' branch sees the cell already filled and moves on.
    ''' </summary>
    Private Sub MsfBulk_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfBulk.KeyDown
        Dim Grid As C1.Win.C1FlexGrid.C1FlexGrid
        Dim i As Integer
        Dim Choice As String
        Dim Sql As SqlConnection
        Dim Trans As SqlTransaction
        Dim Reader As SqlDataReader
        Dim xcount As Integer
        If e.KeyCode = Keys.Escape Then
            Grid = MsfBulk
            Choice = ""
            ' Val turns a blank or non-numeric label into 0, which is rejected below as an invalid
            ' user.
            upstaff = Val(lblUserCode.Text)
            DtpDate1.Value = Format(DtpDate.Value, "dd/MMM/yyyy")
            ' The check date is two days before the record date, e.g. a record date of the 10th
            ' gives the 8th.
            DtpChkDate.Value = Format(DateAdd(DateInterval.Day, -2, DtpRecDate.Value), "dd/MMM/yyyy")
            If Me.DtpDate1.Value < Me.DtpChkDate.Value Then
            End If
            ' Only the attendance date is compared, so any day after DtpRecDate stops the save.
            If Me.DtpDate1.Value > Me.DtpRecDate.Value Then
                MsgBox("Not Accept Future Date")
                Exit Sub
            End If
            xcount = 0
            If Val(upstaff) = 0 Then
                MsgBox("Invalid User")
                Exit Sub
            End If
            ' Combo text has the form Name`Code; Mid from one past the backtick yields the code,
            ' e.g. "Morning`3" gives 3. Without a backtick InStr returns 0, Mid takes the whole
            ' text, and Val of a name is usually 0, so it is rejected.
            If Val(Trim(Mid(CboShift.Text, InStr(Trim(CboShift.Text), "`") + 1))) = 0 Then
                MsgBox("Invalid Shift")
                CboShift.Focus()
                Exit Sub
            End If
            ' Choice stays empty when EntMode is neither 1 nor 2, so nothing is saved.
            If EntMode = 1 Then Choice = MsgBox("Do You Want Add Record", MsgBoxStyle.ApplicationModal + MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Lantalor Question?")
            If EntMode = 2 Then Choice = MsgBox("Do You Want Edit Record", MsgBoxStyle.ApplicationModal + MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Lantalor Question?")
            If Choice = vbYes Then
                ' Any runtime error from here jumps to SaveFailed; a run that ends without error
                ' also falls through to that label, where an empty Err.Description selects commit.
                On Error GoTo SaveFailed
                Sql = New SqlConnection(MainStr)
                Sql.Open()
                Dim Cmd As New SqlCommand("Select * from sysobjects", Sql)
                Reader = Cmd.ExecuteReader
                ' The reader must be closed before BeginTransaction, because SqlClient will not
                ' start a transaction on a connection with an open data reader.
                If Reader.IsClosed = False Then Reader.Close()
                Trans = Sql.BeginTransaction
                ' SqlClient requires the command to carry the pending transaction, otherwise
                ' ExecuteNonQuery throws.
                Cmd.Transaction = Trans
                ' Added once and reused by every insert below, since each CommandText refers to
                ' @Remarks.
                Cmd.Parameters.AddWithValue("@Remarks", Trim(TxtRemarks.Text))
                ' Row 0 is the header row, so data rows start at 1.
                For I = 1 To Grid.Rows.Count - 1
                    ' A row with an in time produces an insert flagged 'I' in both INOUT and
                    ' AInOut.
                    If Trim(Grid(I, 3)) <> "" Then
                        StrColumn = "Oper_Code,"
                        StrInsert = Val(Trim(Grid(I, 5) & "")) & ","
                        StrColumn = StrColumn & "DesignationCode,"
                        StrInsert = StrInsert & Val(Trim(Grid(I, 6) & "")) & ","
                        StrColumn = StrColumn & "INOUT,"
                        StrInsert = StrInsert & "'I',"
                        StrColumn = StrColumn & "SUBCode,"
                        ' The vehicle code is parsed from the combo text by the same backtick rule
                        ' as the shift.
                        StrInsert = StrInsert & Val(Mid(Trim(CboVehicle.Text), InStr(Trim(CboVehicle.Text), "`") + 1)) & ","
                        StrColumn = StrColumn & "StartHrs,"
                        ' Hours are written with two decimals, e.g. "7.5" becomes 7.50.
                        StrInsert = StrInsert & Format(Val(TxtStartHrs.Text), "0.00") & ","
                        StrColumn = StrColumn & "EndHrs,"
                        StrInsert = StrInsert & Format(Val(TxtEndHrs.Text), "0.00") & ","
                        StrColumn = StrColumn & "Shifts,"
                        StrInsert = StrInsert & Val(Mid(Trim(CboShift.Text), InStr(Trim(CboShift.Text), "`") + 1)) & ","
                        StrColumn = StrColumn & "AInOut,"
                        StrInsert = StrInsert & "'I',"
                        StrColumn = StrColumn & "ADate,"
                        StrInsert = StrInsert & "'" & Format(DtpDate.Value, "dd/MMM/yyyy") & "',"
                        StrColumn = StrColumn & "ATime,"
                        If Trim(Grid.Item(I, 3) & "") <> "" Then
                            ' DtpInTime is used here to parse the cell's time text, and it keeps
                            ' the last row's time afterwards.
                            Me.DtpInTime.Text = Trim(Grid.Item(I, 3))
                            ' The cell's time is joined to DtpDate's day, so 9:15 AM becomes that
                            ' day at 09:15 AM.
                            Me.DtpDate1.Value = Format(DtpDate.Value, "dd/MMM/yyyy") & " " & Format(DtpInTime.Value, "hh:mm tt")
                            StrInsert = StrInsert & "'" & Format(DtpDate1.Value, "dd/MMM/yyyy hh:mm tt") & "',"
                        Else
                            StrInsert = StrInsert & "Null,"
                        End If
                        StrColumn = StrColumn & "Remarks,"
                        StrInsert = StrInsert & "@Remarks,"
                        StrColumn = StrColumn & "UpStaff,"
                        StrInsert = StrInsert & Val(upstaff) & ","
                        StrColumn = StrColumn & "updated,"
                        StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                        StrColumn = StrColumn & "uptime,"
                        ' Parts are not zero-padded, e.g. five past nine and three seconds is
                        ' written as 9:5:3.
                        StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                        StrColumn = StrColumn & "edi,"
                        StrInsert = StrInsert & "'N',"
                        ' Both the edi and de flags start as 'N' for new rows.
                        StrColumn = StrColumn & "de"
                        StrInsert = StrInsert & "'N'"
                        Cmd.CommandText = "insert into StaffAttnd(" & StrColumn & ") values (" & StrInsert & ")"
                        Cmd.ExecuteNonQuery()
                    End If
                    ' The out-time insert mirrors the in-time block but reads column 4 and writes
                    ' 'O' to INOUT and AInOut; it still parses through DtpInTime.
                    If Trim(Grid.Item(I, 4)) <> "" Then
                        StrColumn = "Oper_Code,"
                        StrInsert = Val(Trim(Grid(I, 5) & "")) & ","
                        StrColumn = StrColumn & "DesignationCode,"
                        StrInsert = StrInsert & Val(Trim(Grid(I, 6) & "")) & ","
                        StrColumn = StrColumn & "INOUT,"
                        StrInsert = StrInsert & "'O',"
                        StrColumn = StrColumn & "SUBCode,"
                        StrInsert = StrInsert & Val(Mid(Trim(CboVehicle.Text), InStr(Trim(CboVehicle.Text), "`") + 1)) & ","
                        StrColumn = StrColumn & "StartHrs,"
                        StrInsert = StrInsert & Format(Val(TxtStartHrs.Text), "0.00") & ","
                        StrColumn = StrColumn & "EndHrs,"
                        StrInsert = StrInsert & Format(Val(TxtEndHrs.Text), "0.00") & ","
                        StrColumn = StrColumn & "Shifts,"
                        StrInsert = StrInsert & Val(Mid(Trim(CboShift.Text), InStr(Trim(CboShift.Text), "`") + 1)) & ","
                        StrColumn = StrColumn & "AInOut,"
                        StrInsert = StrInsert & "'O',"
                        StrColumn = StrColumn & "ADate,"
                        StrInsert = StrInsert & "'" & Format(DtpDate.Value, "dd/MMM/yyyy") & "',"
                        StrColumn = StrColumn & "ATime,"
                        If Trim(Grid.Item(I, 4) & "") <> "" Then
                            Me.DtpInTime.Text = Trim(Grid.Item(I, 4) & "")
                            Me.DtpDate1.Value = Format(DtpDate.Value, "dd/MMM/yyyy") & " " & Format(DtpInTime.Value, "hh:mm tt")
                            StrInsert = StrInsert & "'" & Format(DtpDate1.Value, "dd/MMM/yyyy hh:mm tt") & "',"
                        Else
                            StrInsert = StrInsert & "Null,"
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
                        StrInsert = StrInsert & "'N',"
                        StrColumn = StrColumn & "de"
                        StrInsert = StrInsert & "'N'"
                        Cmd.CommandText = "insert into StaffAttnd(" & StrColumn & ") values (" & StrInsert & ")"
                        Cmd.ExecuteNonQuery()
                    End If
                Next
SaveFailed:
                ' Rolling back discards every insert of this batch, so a failure on one row saves
                ' no row at all.
                If Trim(Err.Description) <> "" Then
                    MsgBox(Err.Description)
                    Trans.Rollback()
                Else
                    Trans.Commit()
                    MsgBox("Attendance SAVED ", MsgBoxStyle.MsgBoxSetForeground + MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "LantaLor Message")
                    ' CmdAdd_Click is reused to reset the form for a fresh entry before the grid
                    ' is hidden.
                    CmdAdd_Click(CmdAdd, SKClick)
                    MsfBulk.Visible = False
                End If
                ' Reached on both the commit and the rollback path.
                Sql.Close()
            End If
        ElseIf e.KeyCode = Keys.Enter Then
            If MsfBulk.Col < 4 Then
                ' An empty in cell sends focus to DtpInTime so a time can be chosen; a filled one
                ' moves the cursor to the out column and DtpOutTime.
                If MsfBulk.Col = 3 Then
                    If Trim(MsfBulk.Item(MsfBulk.Row, 3)) = "" Then
                        MsfBulk.Focus()
                        DtpInTime.Focus()
                    Else
                        MsfBulk.Col = 4
                        MsfBulk.Focus()
                        DtpOutTime.Focus()
                        Exit Sub
                    End If
                End If
            End If
            If MsfBulk.Col = 4 Then
                If Trim(MsfBulk.Item(MsfBulk.Row, 4)) = "" Then
                    MsfBulk.Focus()
                    DtpOutTime.Focus()
                Else
                    ' The cell is overwritten with the picker's current text even when it already
                    ' held a value.
                    MsfBulk.Item(MsfBulk.Row, 4) = Me.DtpOutTime.Text
                    ' On the last row the cursor stays put and only the column returns to 3.
                    If MsfBulk.Row < MsfBulk.Rows.Count - 1 Then MsfBulk.Row = MsfBulk.Row + 1
                    MsfBulk.Col = 3
                    MsfBulk.Focus()
                    DtpInTime.Focus()
                    Exit Sub
                End If
            End If
        ElseIf e.KeyCode = Keys.Down Then
            ' Down puts the cursor back on the in column so entry on the new row starts with the
            ' in time.
            MsfBulk.Col = 3
        ElseIf e.KeyCode = Keys.R Then
            ' Clearing both times makes the save loop skip this row entirely.
            MsfBulk.Item(MsfBulk.Row, 3) = ""
            MsfBulk.Item(MsfBulk.Row, 4) = ""
        End If
    End Sub

    Private Sub MsfBulk_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MsfBulk.KeyPress
        ' Only Enter reaches the grid as a typed key; every other character is marked handled, so
        ' cell text changes come from the pickers and the R key.
        If Not MsfBulk.Col = 4 Or Not MsfBulk.Col = 3 Then
            If e.KeyChar = ControlChars.Cr Then
                e.Handled = False
            Else
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub MsfBulk_KeyPressEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.KeyPressEditEventArgs) Handles MsfBulk.KeyPressEdit
        ' Applies the same key rule to characters typed while a cell editor is open.
        If Not MsfBulk.Col = 4 Or Not MsfBulk.Col = 3 Then
            If e.KeyChar = ControlChars.Cr Then
                e.Handled = False
            Else
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub DtpOutTime_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtpOutTime.Enter
        Dim Reader As SqlDataReader
        ' Preloads the picker with the operator's stored SOutTime, looked up by the code in column
        ' 5; when no such non-empty value exists, the picker keeps whatever value it held before.
        Reader = SKDATA("select * from operator where oper_code=" & Val(MsfBulk.Item(MsfBulk.Row, 5) & "") & " and isnull(SOutTime,'')<>'' ", MainCon)
        If Reader.Read Then
            Me.DtpOutTime.Value = Format(Reader.Item("SOutTime"), "dd/MMM/yyyy hh:mm tt")
        End If
    End Sub

    Private Sub DtpOutTime_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpOutTime.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' After the copy, the grid handler finds column 4 filled and advances to the in column
            ' of the next row.
            MsfBulk.Item(MsfBulk.Row, 4) = Me.DtpOutTime.Text
            MsfBulk_KeyDown(MsfBulk, e)
        End If
    End Sub

    Private Sub DtpInTime_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtpInTime.Enter
        Dim Reader As SqlDataReader
        ' Preloads the in-time picker from the operator's FInTime, by the same lookup rule as
        ' DtpOutTime_Enter.
        Reader = SKDATA("select * from operator where oper_code=" & Val(MsfBulk.Item(MsfBulk.Row, 5) & "") & " and isnull(FInTime,'')<>'' ", MainCon)
        If Reader.Read Then
            Me.DtpInTime.Value = Format(Reader.Item("FInTime"), "dd/MMM/yyyy hh:mm tt")
        End If
    End Sub

    Private Sub DtpInTime_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpInTime.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' After the copy, the grid handler finds column 3 filled and moves to the out column.
            MsfBulk.Item(MsfBulk.Row, 3) = Me.DtpInTime.Text
            MsfBulk_KeyDown(MsfBulk, e)
        Else
            ' Other keys are left to the picker so arrows and digits still edit the time.
            e.Handled = False
        End If
    End Sub

    Private Sub CboDepartment_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboDepartment.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboDepartment_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboDepartment.KeyDown
        If e.KeyCode = Keys.Enter Then
            Dim Str As String
            Str = ""
            ' The department filter is added only when the combo's code part is positive;
            ' otherwise staff from every department are listed.
            If Val(Trim(Mid(cboDepartment.Text, InStr(Trim(cboDepartment.Text), "`") + 1))) > 0 Then Str = " and DepartmentCode=" & Val(Trim(Mid(cboDepartment.Text, InStr(Trim(cboDepartment.Text), "`") + 1)))
            ' A blank or ALL branch lists all staff who are not deleted or retired; a specific
            ' branch keeps only those with an open, undeleted OperDepartMent assignment in that
            ' branch.
            If Trim(CboBranch1.Text) = "" Or Trim(CboBranch1.Text) = "ALL" Then CboStaff1 = FillComboBox1(CboStaff1, "select OperName Name,Oper_Code Code from Operator where isnull(de,'')<>'Y' and isnull(Retd,'')<>'Y' " & Str & " order by OperName", MainCon, "", 1) Else CboStaff1 = FillComboBox1(CboStaff1, "select OperName Name,Oper_Code Code from Operator where isnull(de,'')<>'Y'  and isnull(Retd,'')<>'Y'  " & Str & " and Oper_Code in(Select Oper_Code from OperDepartMent where Branch in(" & Val(Trim(Mid(Trim(CboBranch1.Text), InStr(Trim(CboBranch1.Text), "`") + 1))) & ")  and isnull(EndDate,'')='' and isnull(De,'')<>'Y' )  order by OperName", MainCon, "", 1)
            ' Preselects the first staff member so the staff combo never starts empty when the
            ' list has entries.
            If CboStaff1.Items.Count > 0 Then CboStaff1.Text = CboStaff1.Items(0)
            CboStaff1.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 reloads the department list, leaving out departments marked inactive with 'N'.
            cboDepartment = FillComboBox(cboDepartment, "select Department Name,DepartmentCode Code from Department where isnull(active,'')<>'N' order by Department", MainCon, "")
        End If
    End Sub

    Private Sub CboDepartment_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboDepartment.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub DtpToDate_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtpToDate.ValueChanged
    End Sub
End Class
