' Records bulk staff attendance from a grid in which each row carries an in time (column 3), an
' out time (column 4), an operator code (column 5) and a designation code (column 6). Enter moves
' between the two time pickers and the grid, writing each picked time back into the current row.
' Escape checks the date, user and shift, then inserts the rows into StaffAttnd inside one
' transaction. The department and days handlers on the same form fill the staff list for the
' chosen department and branch, and move focus on to the remarks box.
Imports System.Data.SqlClient

Partial Public Class FrmStaffPermission
    Inherits System.Windows.Forms.Form

    Private Sub MsfBulk_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfBulk.KeyDown
        Dim I, j As Integer
        If e.KeyCode = Keys.Escape Then
            With MsfBulk
                Dim Choice As String = ""
                ' The user code from the label is stored in the shared conset object, which the
                ' check below reads back and every inserted row uses as UpStaff.
                conset.upstaff = Val(lblUserCode.Text)
                ' Formatting to dd/MMM/yyyy drops the time of day, so the future-date test
                ' compares the chosen day at midnight with DtpRecDate.
                DtpDate1.Value = Format(DtpDate.Value, "dd/MMM/yyyy")
                DtpChkDate.Value = Format(DateAdd(DateInterval.Day, -2, DtpRecDate.Value), "dd/MMM/yyyy")
                If DtpDate1.Value < DtpChkDate.Value Then
                End If
                If DtpDate1.Value > DtpRecDate.Value Then
                    MsgBox("Not Accept Future Date")
                    Exit Sub
                End If
                j = 0
                If Val(conset.upstaff) = 0 Then
                    MsgBox("Invalid User")
                    Exit Sub
                End If
                ' Combo entries hold text followed by a backtick and a numeric code: for "Night`3"
                ' InStr finds the backtick at 6, Mid starts at 7 and Val gives 3. With no
                ' backtick, Mid starts at 1 and Val of a leading name gives 0, which is rejected
                ' here.
                If Val(Trim(Mid(CboType.Text, InStr(Trim(CboType.Text), "`") + 1))) = 0 Then
                    MsgBox("Invalid Shift")
                    CboType.Focus()
                    Exit Sub
                End If
                ' If EntMode is neither 1 nor 2, Choice stays empty and nothing is saved.
                If EntMode = 1 Then
                    Choice = MsgBox("Do You Want Add Record", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Lantalor Question?")
                End If
                If EntMode = 2 Then
                    Choice = MsgBox("Do You Want Edit Record", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Lantalor Question?")
                End If
                If Choice = vbYes Then
                    ' Any runtime error from here on jumps to SaveError. The loop also falls into
                    ' that label when it ends, and Err.Description alone decides between rollback
                    ' and commit.
                    On Error GoTo SaveError
                    Dim TmpCon As SqlConnection
                    TmpCon = New SqlConnection(MainStr)
                    TmpCon.Open()
                    Dim TmpCmd As SqlCommand = New SqlCommand("Select * from sysobjects", TmpCon)
                    Dim TmpDr As SqlDataReader = TmpCmd.ExecuteReader
                    ' The reader is closed before the transaction starts, because TmpCmd and its
                    ' connection are reused for every insert and cannot run another command while
                    ' a reader is open on them.
                    If Not TmpDr.IsClosed Then
                        TmpDr.Close()
                    End If
                    Dim trans As SqlTransaction
                    trans = TmpCon.BeginTransaction
                    TmpCmd.Transaction = trans

                    ' Row 0 is the header row, so data starts at row 1. Each grid row can produce
                    ' up to two StaffAttnd rows: an 'I' row when the in time is filled and an 'O'
                    ' row when the out time is filled.
                    For I = 1 To .Rows.Count - 1
                        If Trim(.Item(I, 3)) <> "" Then
                            StrColumn = "Oper_Code,"
                            ' Operator and designation codes are written as bare numbers; Val
                            ' turns a blank cell into 0.
                            StrInsert = Val(Trim(.Item(I, 5) & "")) & ","
                            StrColumn = StrColumn & "DesignationCode,"
                            StrInsert = StrInsert & Val(Trim(.Item(I, 6) & "")) & ","
                            StrColumn = StrColumn & "INOUT,"
                            StrInsert = StrInsert & "'" & "I" & "',"
                            StrColumn = StrColumn & "SUBCode,"
                            ' The same text-then-backtick-then-code parsing gives SUBCode from the
                            ' vehicle combo and Shifts from the type combo.
                            StrInsert = StrInsert & Val(Mid(Trim(CboVehicle.Text), InStr(Trim(CboVehicle.Text), "`") + 1)) & ","
                            StrColumn = StrColumn & "StartHrs,"
                            ' Hours are written with two decimals, so a start of 8 becomes 8.00
                            ' and a blank box becomes 0.00.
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
                            If Trim(.Item(I, 3) & "") <> "" Then
                                ' The cell text is parsed through the in-time picker. Its time of
                                ' day is then joined to the attendance date, so the stored ATime
                                ' carries the chosen date and not the date the picker held.
                                DtpInTime.Text = Trim(.Item(I, 3))
                                DtpDate1.Value = Format(DtpDate.Value, "dd/MMM/yyyy") & " " & Format(DtpInTime.Value, "hh:mm tt")
                                StrInsert = StrInsert & "'" & Format(DtpDate1.Value, "dd/MMM/yyyy hh:mm tt") & "',"
                            Else
                                StrInsert = StrInsert & "Null,"
                            End If
                            StrColumn = StrColumn & "Remarks,"
                            ' Remarks is the only value passed as a parameter. Parameters are
                            ' cleared before it is added because the same command object is reused
                            ' for every insert.
                            StrInsert = StrInsert & "@Remarks,"
                            StrColumn = StrColumn & "UpStaff,"
                            StrInsert = StrInsert & Val(conset.upstaff) & ","
                            StrColumn = StrColumn & "updated,"
                            StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                            StrColumn = StrColumn & "uptime,"
                            ' The parts are joined without zero padding, so 9 hours 5 minutes 3
                            ' seconds is stored as "9:5:3".
                            StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                            StrColumn = StrColumn & "edi,"
                            StrInsert = StrInsert & "'" & "N" & "',"
                            StrColumn = StrColumn & "de"
                            StrInsert = StrInsert & "'" & "N" & "'"
                            TmpCmd.CommandText = "insert into StaffAttnd(" & StrColumn & ") values (" & StrInsert & ")"
                            TmpCmd.Parameters.Clear()
                            TmpCmd.Parameters.AddWithValue("@Remarks", Trim(TxtRemarks.Text))
                            TmpCmd.ExecuteNonQuery()
                        End If
                        ' This block repeats the in-time insert with 'O' for INOUT and AInOut and
                        ' the out time from column 4.
                        If Trim(.Item(I, 4)) <> "" Then
                            StrColumn = "Oper_Code,"
                            StrInsert = Val(Trim(.Item(I, 5) & "")) & ","
                            StrColumn = StrColumn & "DesignationCode,"
                            StrInsert = StrInsert & Val(Trim(.Item(I, 6) & "")) & ","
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
                            If Trim(.Item(I, 4) & "") <> "" Then
                                DtpInTime.Text = Trim(.Item(I, 4) & "")
                                DtpDate1.Value = Format(DtpDate.Value, "dd/MMM/yyyy") & " " & Format(DtpInTime.Value, "hh:mm tt")
                                StrInsert = StrInsert & "'" & Format(DtpDate1.Value, "dd/MMM/yyyy hh:mm tt") & "',"
                            Else
                                StrInsert = StrInsert & "Null,"
                            End If
                            StrColumn = StrColumn & "Remarks,"
                            StrInsert = StrInsert & "@Remarks,"
                            StrColumn = StrColumn & "UpStaff,"
                            StrInsert = StrInsert & Val(conset.upstaff) & ","
                            StrColumn = StrColumn & "updated,"
                            StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                            StrColumn = StrColumn & "uptime,"
                            StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                            StrColumn = StrColumn & "edi,"
                            StrInsert = StrInsert & "'" & "N" & "',"
                            StrColumn = StrColumn & "de"
                            StrInsert = StrInsert & "'" & "N" & "'"
                            TmpCmd.CommandText = "insert into StaffAttnd(" & StrColumn & ") values (" & StrInsert & ")"
                            TmpCmd.Parameters.Clear()
                            TmpCmd.Parameters.AddWithValue("@Remarks", Trim(TxtRemarks.Text))
                            TmpCmd.ExecuteNonQuery()
                        End If
                    Next
' An error jumps here without closing the loop or finishing the current insert. Rows already
' inserted stay inside the transaction until the Rollback or Commit below.
SaveError:

                    If Trim(Err.Description) <> "" Then
                        MsgBox(Err.Description)
                        trans.Rollback()
                    Else
                        ' After a successful commit the add handler runs and the grid is hidden.
                        ' The connection is closed in both branches.
                        trans.Commit()
                        MsgBox("Attendance SAVED ", MsgBoxStyle.MsgBoxSetForeground + MsgBoxStyle.Information, "LantaLor Message")
                        CmdAdd_Click(CmdAdd, SKClick)
                        MsfBulk.Visible = False
                    End If
                    TmpCon.Close()
                End If
            End With
        Else
            ' Enter is a two-step cycle per row. In column 3, an empty cell sends focus to the
            ' in-time picker; a filled cell moves to column 4 and the out-time picker. In column
            ' 4, a filled cell moves down one row (never past the last) and back to column 3. A
            ' column below 3 other than 3 itself falls through without any action.
            If e.KeyCode = Keys.Enter Then
                If MsfBulk.Col < 4 Then
                    If MsfBulk.Col = 3 Then
                        If Trim(MsfBulk.Item(MsfBulk.Row, 3)) = "" Then
                            ' Focusing the grid first and then the picker makes the picker's Enter
                            ' handler run, which may preload the operator's stored time.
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
                        ' The picker text is copied into the cell again, so the cell holds the
                        ' picker's text even if the KeyDown handler was reached some other way.
                        MsfBulk.Item(MsfBulk.Row, 4) = DtpOutTime.Text
                        If MsfBulk.Row < MsfBulk.Rows.Count - 1 Then MsfBulk.Row = MsfBulk.Row + 1
                        MsfBulk.Col = 3
                        MsfBulk.Focus()
                        DtpInTime.Focus()
                        Exit Sub
                    End If
                End If
            ElseIf e.KeyCode = Keys.Down Then
                MsfBulk.Col = 3
            ElseIf e.KeyCode = Keys.R Then
                MsfBulk.Item(MsfBulk.Row, 3) = ""
                MsfBulk.Item(MsfBulk.Row, 4) = ""
            End If
        End If
    End Sub

    Private Sub MsfBulk_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MsfBulk.KeyPress
        ' Col cannot be 3 and 4 at once, so this test holds in every column. Every key except
        ' Enter is marked handled, and Enter still reaches the KeyDown navigation.
        If Not (MsfBulk.Col = 4) Or Not (MsfBulk.Col = 3) Then
            If e.KeyChar = ControlChars.Cr Then
                e.Handled = False
            Else
                e.Handled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' This applies the same key filter while a cell editor is open, so typed characters do not
    ''' reach the cell being edited.
    ''' </summary>
    Private Sub MsfBulk_KeyPressEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.KeyPressEditEventArgs) Handles MsfBulk.KeyPressEdit
        If Not (MsfBulk.Col = 4) Or Not (MsfBulk.Col = 3) Then
            If e.KeyChar = ControlChars.Cr Then
                e.Handled = False
            Else
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub DtpOutTime_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtpOutTime.Enter
        Dim dr1 As SqlDataReader
        ' Looks up the operator in column 5 of the current row. When that operator has a non-empty
        ' SOutTime, it is preloaded into the out-time picker; otherwise the picker keeps its
        ' value.
        dr1 = SKDATA("select * from operator where oper_code=" & Val(MsfBulk.Item(MsfBulk.Row, 5) & "") & " and isnull(SOutTime,'')<>'' ", MainCon)
        If dr1.Read Then
            DtpOutTime.Value = Format(dr1.Item("SOutTime"), "dd/MMM/yyyy hh:mm tt")
        End If
    End Sub
    Private Sub DtpOutTime_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpOutTime.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The picked time is stored in column 4 before the grid handler runs with the same
            ' Enter event, so the grid sees a filled cell and moves to the next row.
            MsfBulk.Item(MsfBulk.Row, 4) = DtpOutTime.Text
            MsfBulk_KeyDown(MsfBulk, e)
        End If
    End Sub
    Private Sub DtpInTime_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtpInTime.Enter
        Dim dr1 As SqlDataReader
        ' This works like the out-time preload, but reads the operator's FInTime into the in-time
        ' picker.
        dr1 = SKDATA("select * from operator where oper_code=" & Val(MsfBulk.Item(MsfBulk.Row, 5) & "") & " and isnull(FInTime,'')<>'' ", MainCon)
        If dr1.Read Then
            DtpInTime.Value = Format(dr1.Item("FInTime"), "dd/MMM/yyyy hh:mm tt")
        End If
    End Sub
    Private Sub DtpInTime_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpInTime.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Stores the in time in column 3 and reuses the grid's Enter handling, which then
            ' moves on to the out-time picker.
            MsfBulk.Item(MsfBulk.Row, 3) = DtpInTime.Text
            MsfBulk_KeyDown(MsfBulk, e)
        Else
            e.Handled = False
        End If
    End Sub
    Private Sub CboDepartment_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboDepartment.Enter
        ' BackColorSk is called with 1 on Enter and 0 on Leave for this control, as it is for
        ' TxtDays.
        BackColorSk(sender, 1)
    End Sub
    Private Sub CboDepartment_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboDepartment.KeyDown
        If e.KeyCode = Keys.Enter Then
            Dim DepCom As String = ""
            ' A department code above 0 adds a DepartmentCode filter. Without a code the staff
            ' list is not limited by department.
            If Val(Trim(Mid(cboDepartment.Text, InStr(Trim(cboDepartment.Text), "`") + 1))) > 0 Then
                DepCom = " and DepartmentCode=" & Val(Trim(Mid(cboDepartment.Text, InStr(Trim(cboDepartment.Text), "`") + 1)))
            End If
            ' A blank branch or "ALL" lists every operator not marked deleted or retired. Any
            ' other branch keeps only operators with an OperDepartMent row for that branch that
            ' has no EndDate and is not marked deleted.
            If Trim(CboBranch1.Text) = "" Or Trim(CboBranch1.Text) = "ALL" Then
                CboStaff1 = FillComboBox1(CboStaff1, "select OperName Name,Oper_Code Code from Operator where isnull(de,'')<>'Y' and isnull(Retd,'')<>'Y' " & DepCom & " order by OperName", MainCon, "", 1)
            Else
                CboStaff1 = FillComboBox1(CboStaff1, "select OperName Name,Oper_Code Code from Operator where isnull(de,'')<>'Y'  and isnull(Retd,'')<>'Y'  " & DepCom & " and Oper_Code in(Select Oper_Code from OperDepartMent where Branch in(" & Val(Trim(Mid(Trim(CboBranch1.Text), InStr(Trim(CboBranch1.Text), "`") + 1))) & ")  and isnull(EndDate,'')='' and isnull(De,'')<>'Y' )  order by OperName", MainCon, "", 1)

            End If
            ' The first staff entry is selected so the staff combo never opens empty when the
            ' query returned rows.
            If CboStaff1.Items.Count > 0 Then
                CboStaff1.Text = CboStaff1.Items(0)
            End If
            CboStaff1.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 reloads the department list, leaving out departments whose active flag is 'N'.
            cboDepartment = FillComboBox(cboDepartment, "select Department Name,DepartmentCode Code from Department where isnull(active,'')<>'N' order by Department", MainCon, "")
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
    Private Sub TxtDays_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtDays.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' A zero or non-numeric day count asks for confirmation. Answering No keeps focus
            ' here; Yes goes on as for a valid count.
            If Val(TxtDays.Text) = 0 Then
                If MsgBox("Invalid Days Are You Allow", MsgBoxStyle.YesNo, "S.Solsatro") = MsgBoxResult.No Then Exit Sub
            End If
            ' The remarks box is cleared before it takes focus, so text from an earlier entry is
            ' not carried into the next save.
            TxtRemarks.Text = ""
            TxtRemarks.Focus()
        End If
    End Sub
    Private Sub TxtDays_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtDays.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtDays_TextChanged(sender As Object, e As EventArgs) Handles TxtDays.TextChanged
    End Sub
End Class
