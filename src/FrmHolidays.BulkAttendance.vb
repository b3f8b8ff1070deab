' Records bulk staff attendance from the MsfBulk grid, where column 3 holds an in time, column 4
' an out time, column 5 the operator code and column 6 the designation code. The Enter key in the
' grid and in the DtpInTime and DtpOutTime pickers passes focus back and forth, so each row's in
' and out times are filled in turn. The pickers are preloaded from the operator table. Escape in
' the grid checks the header fields, then writes one StaffAttnd row for each filled time cell
' inside a single transaction. The department and branch combos narrow which operators appear in
' CboStaff1, and TxtDays leads on to the remarks box.
Imports System.Data.SqlClient
Partial Public Class FrmHolidays
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Escape saves the grid, while Enter, Down and R move between cells or clear them.
    ''' </summary>
    Private Sub MsfBulk_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfBulk.KeyDown
        If e.KeyCode = Keys.Escape Then
            With MsfBulk
                Dim MyTrans As SqlTransaction
                Dim ObjRd As SqlDataReader
                Dim Str As String
                Dim ObjCmd1 As SqlCommand
                Dim j, i As Integer
                Str = ""
                upstaff = Val(lblUserCode.Text)
                ' Formatting to dd/MMM/yyyy drops the time, so only the day is compared: DtpDate
                ' on the record day at 00:00 is not greater than DtpRecDate at 14:00 and is
                ' accepted.
                DtpDate1.Value = Format(DtpDate.Value, "dd/MMM/yyyy")
                ' DtpChkDate becomes two days before DtpRecDate, e.g. a record date of 10 Mar
                ' gives 08 Mar.
                DtpChkDate.Value = Format(DateAdd(DateInterval.Day, -2, DtpRecDate.Value), "dd/MMM/yyyy")
                If DtpDate1.Value > DtpRecDate.Value Then
                    MsgBox("Not Accept Future Date", MsgBoxStyle.OkOnly) : Exit Sub
                End If
                j = 0
                If Val(upstaff) = 0 Then
                    MsgBox("Invalid User", MsgBoxStyle.OkOnly) : Exit Sub
                End If

                ' The shift code is the number after the backtick in CboType, so "Night`2" yields
                ' 2. A label with no backtick and no leading digits yields 0, because InStr
                ' returns 0 and Mid then returns the whole text.
                If Val(Trim(Mid(CboType.Text, InStr(Trim(CboType.Text), "`") + 1))) = 0 Then
                    MsgBox("Invalid Shift", MsgBoxStyle.OkOnly) : CboType.Focus() : Exit Sub
                End If
                ' Str stays empty unless EntMode is 1 or 2, so in any other mode no prompt appears
                ' and nothing is saved.
                If EntMode = 1 Then Str = MsgBox("Do You Want Add Record", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Lantalor Question?")
                If EntMode = 2 Then Str = MsgBox("Do You Want Edit Record", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Lantalor Question?")
                If Str = vbYes Then
                    ' From here on, any runtime error jumps to Bye, where a non-empty
                    ' Err.Description chooses rollback over commit.
                    On Error GoTo Bye
                    Dim ObjCon As New SqlConnection(MainStr)
                    ObjCon.Open()
                    ' The sysobjects reader is closed before the transaction starts, because the
                    ' same connection and command run every insert afterwards and an open reader
                    ' would hold the connection.
                    ObjCmd1 = New SqlCommand("Select * from sysobjects", ObjCon)
                    ObjRd = ObjCmd1.ExecuteReader
                    If ObjRd.IsClosed = False Then ObjRd.Close()
                    MyTrans = ObjCon.BeginTransaction()
                    ObjCmd1.Transaction = MyTrans
                    ' @Remarks is added once and reused by every insert in the loop, so all rows
                    ' saved in one pass share the same remarks text.
                    ObjCmd1.Parameters.AddWithValue("@Remarks", Trim(TxtRemarks.Text))
                    ' The loop starts at row 1 and leaves row 0 out. Each row can give up to two
                    ' inserts: an 'I' record from column 3 and an 'O' record from column 4.
                    For i = 1 To .Rows.Count - 1
                        If Not Trim(.Item(i, 3)) = "" Then
                            StrColumn = "Oper_Code,"
                            ' Val turns an empty or non-numeric cell into 0, so the operator and
                            ' designation codes are always numeric in the statement.
                            StrInsert = Val(Trim(.Item(i, 5) & "")) & ","
                            StrColumn = StrColumn & "DesignationCode,"
                            StrInsert = StrInsert & Val(Trim(.Item(i, 6) & "")) & ","
                            StrColumn = StrColumn & "INOUT,"
                            StrInsert = StrInsert & "'" & "I" & "',"
                            StrColumn = StrColumn & "SUBCode,"
                            ' SUBCode is the number after the backtick in CboVehicle, parsed the
                            ' same way as the shift code.
                            StrInsert = StrInsert & Val(Mid(Trim(CboVehicle.Text), InStr(Trim(CboVehicle.Text), "`") + 1)) & ","
                            StrColumn = StrColumn & "StartHrs,"
                            ' Hours are written with two decimals, so "8.5" becomes 8.50 and a
                            ' blank box becomes 0.00.
                            StrInsert = StrInsert & Format(Val(TxtStartHrs.Text), "0.00") & ","
                            StrColumn = StrColumn & "EndHrs,"
                            StrInsert = StrInsert & Format(Val(TxtEndHrs.Text), "0.00") & ","
                            StrColumn = StrColumn & "Shifts,"
                            StrInsert = StrInsert & Val(Mid(Trim(CboType.Text), InStr(Trim(CboType.Text), "`") + 1)) & ","
                            StrColumn = StrColumn & "AInOut,"
                            StrInsert = StrInsert & "'" & "I" & "',"
                            StrColumn = StrColumn & "ADate,"
                            StrInsert = StrInsert & "'" & Format(DtpDate.Value, "dd/MMM/yyyy") & "',"
                            StrColumn = StrColumn & "ATime,"
                            If Not Trim(.Item(i, 3) & "") = "" Then
                                ' The cell text is parsed through DtpInTime and joined to
                                ' DtpDate's day. For example, 05 Mar and "09:30 AM" give a value
                                ' in dd/MMM/yyyy hh:mm tt form carrying that day and time. Setting
                                ' the Text also changes the picker itself.
                                DtpInTime.Text = Trim(.Item(i, 3))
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
                            ' uptime is built without zero padding, so 9:05:07 is stored as
                            ' '9:5:7'.
                            StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                            StrColumn = StrColumn & "edi,"
                            StrInsert = StrInsert & "'" & "N" & "',"
                            StrColumn = StrColumn & "de"
                            StrInsert = StrInsert & "'" & "N" & "'"
                            ObjCmd1.CommandText = "insert into StaffAttnd(" & StrColumn & ") values (" & StrInsert & ")"
                            ObjCmd1.ExecuteNonQuery()
                        End If
                        ' The out-time block mirrors the in-time one, with 'O' in INOUT and AInOut
                        ' and the time taken from column 4, still parsed through DtpInTime.
                        If Not Trim(.Item(i, 4) & "") = "" Then
                            StrColumn = "Oper_Code,"
                            StrInsert = Val(Trim(.Item(i, 5) & "")) & ","
                            StrColumn = StrColumn & "DesignationCode,"
                            StrInsert = StrInsert & Val(Trim(.Item(i, 6) & "")) & ","
                            StrColumn = StrColumn & "INOUT,"
                            StrInsert = StrInsert & "'" & "O" & "',"
                            StrColumn = StrColumn & "SUBCode,"
                            StrInsert = StrInsert & Val(Mid(Trim(CboVehicle.Text), InStr(Trim(CboVehicle.Text), "`") + 1)) & ","

                            StrColumn = StrColumn & "StartHrs,"
                            StrInsert = StrInsert & Format(Val(TxtStartHrs.Text), "0.00") & ","
                            StrColumn = StrColumn & "EndHrs,"
                            StrInsert = StrInsert & Format(Val(TxtEndHrs.Text), "0.00") & ","

                            StrColumn = StrColumn & "Shifts,"
                            StrInsert = StrInsert & Val(Mid(Trim(CboType.Text), InStr(Trim(CboType.Text), "`") + 1)) & ","
                            StrColumn = StrColumn & "AInOut,"
                            StrInsert = StrInsert & "'" & "O" & "',"
                            StrColumn = StrColumn & "ADate,"
                            StrInsert = StrInsert & "'" & Format(DtpDate.Value, "dd/MMM/yyyy") & "',"
                            StrColumn = StrColumn & "ATime,"
                            If Not Trim(.Item(i, 4) & "") = "" Then
                                DtpInTime.Text = Trim(.Item(i, 4) & "")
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
                            StrInsert = StrInsert & "'" & "N" & "',"
                            StrColumn = StrColumn & "de"
                            StrInsert = StrInsert & "'" & "N" & "'"
                            ObjCmd1.CommandText = "insert into StaffAttnd(" & StrColumn & ") values (" & StrInsert & ")"
                            ObjCmd1.ExecuteNonQuery()
                        End If
                    Next
' Bye is reached both by leaving the loop normally and by an error jump. Err.Description is empty
' only on the normal path.
Bye:
                    If Trim(Err.Description) <> "" Then
                        MsgBox(Err.Description, MsgBoxStyle.OkOnly)
                        If MyTrans IsNot Nothing Then MyTrans.Rollback()
                        If ObjCon IsNot Nothing Then ObjCon.Close()
                        Exit Sub
                    Else
                        ' The commit comes only after every row has been inserted. CmdAdd_Click is
                        ' then invoked with SKClick, and the grid is hidden.
                        MyTrans.Commit()
                        ObjCon.Close()
                        MsgBox("Attendance SAVED ", MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground, "LantaLor Message")
                        CmdAdd_Click(CmdAdd, SKClick)
                        MsfBulk.Visible = False
                    End If
                End If
            End With
        ElseIf e.KeyCode = Keys.Enter Then
            ' Enter in column 3 sends an empty cell to DtpInTime to pick a time. A filled cell
            ' moves on to column 4 and DtpOutTime.
            If MsfBulk.Col < 4 Then
                If MsfBulk.Col = 3 Then
                    If Trim(MsfBulk.Item(MsfBulk.Row, 3)) = "" Then
                        ' Focusing the grid first makes the picker gain focus anew, so its Enter
                        ' handler runs and preloads the operator's time even if the picker already
                        ' had focus.
                        MsfBulk.Focus()
                        DtpInTime.Focus()
                        Exit Sub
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
                    Exit Sub
                End If
                ' Column 4 is rewritten from DtpOutTime, and the cursor goes to the next row's
                ' column 3. On the last row, the row stays where it is.
                MsfBulk.Item(MsfBulk.Row, 4) = DtpOutTime.Text
                If MsfBulk.Row < MsfBulk.Rows.Count - 1 Then MsfBulk.Row = MsfBulk.Row + 1
                MsfBulk.Col = 3
                MsfBulk.Focus()
                DtpInTime.Focus()
                Exit Sub
            End If
        ElseIf e.KeyCode = Keys.Down Then
            ' Down forces column 3, so the next Enter starts with the in time.
            MsfBulk.Col = 3
        ElseIf e.KeyCode = Keys.R Then
            ' R clears both times of the current row, which leaves that row out of the save loop.
            MsfBulk.Item(MsfBulk.Row, 3) = ""
            MsfBulk.Item(MsfBulk.Row, 4) = ""
        End If
    End Sub
    Private Sub MsfBulk_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MsfBulk.KeyPress
        ' Every typed character except Enter is marked handled, so times are entered through the
        ' pickers rather than typed into cells.
        If Not MsfBulk.Col = 4 Or Not MsfBulk.Col = 3 Then
            If e.KeyChar = ControlChars.Cr Then
                e.Handled = False
            Else
                e.Handled = True
            End If
        End If

    End Sub
    ''' <summary>
    ''' The same filtering applies to characters typed while a cell editor is open.
    ''' </summary>
    Private Sub MsfBulk_KeyPressEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.KeyPressEditEventArgs) Handles MsfBulk.KeyPressEdit
        If Not MsfBulk.Col = 4 Or Not MsfBulk.Col = 3 Then
            If e.KeyChar = ControlChars.Cr Then
                e.Handled = False
            Else
                e.Handled = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' Presets DtpOutTime with the stored SOutTime of the operator whose code is in column 5. When
    ''' the operator has none, the picker keeps its previous value.
    ''' </summary>
    Private Sub DtpOutTime_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtpOutTime.Enter
        Dim ObJRd As SqlDataReader
        ObJRd = SKDATA("select * from operator where oper_code=" & Val("" & MsfBulk.Item(MsfBulk.Row, 5)) & " and isnull(SOutTime,'')<>'' ", MainCon)
        If ObJRd.Read Then
            DtpOutTime.Value = Format(ObJRd("SOutTime"), "dd/MMM/yyyy hh:mm tt")
        End If
    End Sub
    ''' <summary>
    ''' Enter stores the picked out time in column 4 and replays the key through MsfBulk_KeyDown,
    ''' which then advances to the next row.
    ''' </summary>
    Private Sub DtpOutTime_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpOutTime.KeyDown
        If e.KeyCode = Keys.Enter Then
            MsfBulk.Item(MsfBulk.Row, 4) = DtpOutTime.Text
            MsfBulk_KeyDown(MsfBulk, e)
        End If
    End Sub
    ''' <summary>
    ''' Presets DtpInTime from the operator's FInTime in the same way.
    ''' </summary>
    Private Sub DtpInTime_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtpInTime.Enter
        Dim ObjRd As SqlDataReader
        ObjRd = SKDATA("select * from operator where oper_code=" & Val("" & MsfBulk.Item(MsfBulk.Row, 5)) & " and isnull(FInTime,'')<>'' ", MainCon)
        If ObjRd.Read Then
            DtpInTime.Value = Format(ObjRd("FInTime"), "dd/MMM/yyyy hh:mm tt")
        End If
    End Sub
    ''' <summary>
    ''' Enter stores the in time in column 3 and replays the key through the grid handler. Since the
    ''' cell is now filled, that handler moves on to column 4 and DtpOutTime. Other keys are left
    ''' unhandled so the picker processes them.
    ''' </summary>
    Private Sub DtpInTime_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpInTime.KeyDown
        If e.KeyCode = Keys.Enter Then
            MsfBulk.Item(MsfBulk.Row, 3) = DtpInTime.Text
            MsfBulk_KeyDown(MsfBulk, e)
        Else
            e.Handled = False
        End If
    End Sub
    Private Sub CboDepartment_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboDepartment.Enter
        ' BackColorSk is called with 1 on entry here and with 0 on leave, for both the department
        ' combo and TxtDays.
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboDepartment_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles _
    cboDepartment.KeyDown
        If e.KeyCode = Keys.Enter Then
            Dim DepartmentStr As String
            DepartmentStr = ""
            ' A positive department code after the backtick adds a DepartmentCode filter. A code
            ' of 0, or a label without one, lists operators from all departments.
            If Val(Trim(Mid(cboDepartment.Text, InStr(Trim(cboDepartment.Text), "`") + 1))) > 0 Then
                DepartmentStr = " and DepartmentCode=" & Val(Trim(Mid(cboDepartment.Text, InStr(Trim(cboDepartment.Text), "`") + 1)))
            End If
            ' A blank or ALL branch lists every operator not marked deleted or retired. A specific
            ' branch also requires an OperDepartMent row in that branch that has no EndDate and is
            ' not deleted.
            If Trim(CboBranch1.Text) = "" Or Trim(CboBranch1.Text) = "ALL" Then
                CboStaff1 = FillComboBox1(CboStaff1, "select OperName Name,Oper_Code Code from Operator where isnull(de,'')<>'Y' and isnull(Retd,'')<>'Y' " & DepartmentStr & " order by OperName", MainCon, "", 1)
            Else
                CboStaff1 = FillComboBox1(CboStaff1, "select OperName Name,Oper_Code Code from Operator where isnull(de,'')<>'Y' " & _
                    " and isnull(Retd,'')<>'Y'  " & DepartmentStr & " and Oper_Code in(Select Oper_Code from OperDepartMent where Branch in(" & _
                    Val(Trim(Mid(CboBranch1.Text, InStr(Trim(CboBranch1.Text), "`") + 1))) & ") " & _
                    " and isnull(EndDate,'')='' and isnull(De,'')<>'Y' ) " & _
                   " order by OperName", MainCon, "", 1)
            End If

            ' The first operator is preselected when the list is not empty, then focus moves to
            ' CboStaff1.
            If CboStaff1.Items.Count > 0 Then CboStaff1.Text = CboStaff1.Items(0)
            CboStaff1.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 reloads the department list, leaving out departments whose active flag is N.
            cboDepartment = FillComboBox(cboDepartment, _
            "select Department Name,DepartmentCode Code from Department where isnull(active,'')<>'N' order by Department", MainCon, "")
        End If
    End Sub

    Private Sub CboDepartment_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboDepartment.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub DtpToDate_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtpToDate.ValueChanged
    End Sub

    Private Sub TxtDays_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDays.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtDays_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles _
    TxtDays.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Zero days, which includes blank or non-numeric text read through Val, asks for
            ' confirmation. Answering No keeps focus in TxtDays; otherwise the remarks are cleared
            ' and focused.
            If Val(TxtDays.Text) = 0 Then
                If MsgBox("Invalid Days Are You Allow", MsgBoxStyle.YesNo, "S.Solsatro") = MsgBoxResult.No Then Exit Sub
            End If
            TxtRemarks.Text = ""
            TxtRemarks.Focus()
        End If
    End Sub

    Private Sub TxtDays_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDays.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtDays_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDays.TextChanged
    End Sub

End Class
