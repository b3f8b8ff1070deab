' A staff attendance entry form: the user picks a branch, staff member, type, date, days and
' remarks, and pressing Enter in the remarks box runs Save, which checks the input and inserts one
' StaffAttnds row inside a transaction. Enter keys move focus from field to field, and the Enter
' and Leave events pass 1 and 0 to BackColorSk to mark the focused control. Save depends on shared
' state set elsewhere: EntMode, conset.upstaff, StrColumn/StrInsert, MainStr and MainCon. Choosing
' a vehicle fills the start hours from the highest end hours already recorded in Production and
' StaffAttnd.
Partial Public Class FrmStaffPermission
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Checks run in a fixed order and each failure shows a message and exits: future date, type,
    ''' remarks, user, staff code, duplicate row. Only then does it ask for confirmation and insert.
    ''' </summary>
    Private Sub Save()
        Dim Con As SqlClient.SqlConnection
        Dim TRANS As SqlClient.SqlTransaction
        Dim cmd As SqlClient.SqlCommand
        Dim DR As SqlClient.SqlDataReader
        Dim res As String = ""

        ' Val turns non-numeric label text into 0, which the user check below rejects.
        conset.upstaff = Val(lblUserCode.Text)
        ' Formatting and assigning back drops the time part, so a value at 15:30 becomes 00:00 on
        ' the same day.
        DtpDate1.Value = Format(DtpDate.Value, "dd/MMM/yyyy")
        ' DtpChkDate is set to two days before DtpRecDate, also with the time removed.
        DtpChkDate.Value = Format(DateAdd(DateInterval.Day, -2, DtpRecDate.Value), "dd/MMM/yyyy")
        If DtpDate1.Value < DtpChkDate.Value Then
        End If
        ' Only dates after DtpRecDate are refused. Because DtpDate1 is at midnight, any time on
        ' DtpRecDate's own day passes.
        If DtpDate1.Value > DtpRecDate.Value Then
            MsgBox("Not Accept Future Date")
            Exit Sub
        End If

        If Trim(CboType.Text) = "" Then
            MsgBox("Invalid Type")
            Exit Sub
        End If
        If Trim(TxtRemarks.Text) = "" Then
            MsgBox("Fill Remarks")
            TxtRemarks.Focus()
            Exit Sub
        End If
        Dim n1 As Integer = 0
        If Val(conset.upstaff) = 0 Then
            MsgBox("Invalid User")
            Exit Sub
        End If
        ' Combo text holds the code after a backtick, so "Name`25" gives 25. With no backtick,
        ' InStr returns 0, Mid takes the whole text, Val of a name is 0, and the entry is refused.
        If Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1)) = 0 Then
            MsgBox("Invalid Staff Name")
            cboStaff.Focus()
            Exit Sub
        End If
        ' An existing row that is not deleted, with the same staff code, type text and date,
        ' blocks the save. Single quotes in the type are doubled.
        DR = SKDATA("Select * from StaffAttnds where Oper_Code=" & Val(Trim(Mid(cboStaff.Text, InStr(Trim(cboStaff.Text), "`") + 1))) & " and isnull(De,'')<>'Y' and AttndType='" & Replace(Trim(CboType.Text), "'", "''") & "' and RDate='" & Format(DtpDate.Value, "dd/MMM/yyyy") & "'", MainCon)
        If DR.Read Then
            MsgBox("This Staff Already " & Trim(CboType.Text) & " on This Date " & Format(DtpDate.Value, "dd/MMM/yyyy"))
            Exit Sub
        End If
        ' res stays empty when EntMode is neither 1 nor 2. Val("") is 0, not vbYes, so the else
        ' branch reports that nothing was saved.
        If EntMode = 1 Then
            res = MsgBox("Do You Want Add Record", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Lantalor Question?")
        End If
        If EntMode = 2 Then
            res = MsgBox("Do You Want Edit Record", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Lantalor Question?")
        End If
        If Val(res) = vbYes Then
            ' Each column name is appended together with its value, so both lists keep the same
            ' order. Every pair ends with a comma except the final de pair.
            StrColumn = "Oper_Code,"
            StrInsert = Val(Trim(Mid(cboStaff.Text, InStr(Trim(cboStaff.Text), "`") + 1))) & ","
            StrColumn = StrColumn & "Shifts,"
            ' Shifts comes from the digits after a backtick in the type text. A type without a
            ' backtick gives Val of the whole text, which is 0 for plain words.
            StrInsert = StrInsert & Val(Mid(Trim(CboType.Text), InStr(Trim(CboType.Text), "`") + 1)) & ","
            StrColumn = StrColumn & "RDate,"
            StrInsert = StrInsert & "'" & Format(DtpDate.Value, "dd/MMM/yyyy") & "',"
            StrColumn = StrColumn & "AttndType,"
            ' @AttndType and @Remarks are placeholders. Their values are supplied as command
            ' parameters just before the insert runs.
            StrInsert = StrInsert & "@AttndType,"
            StrColumn = StrColumn & "Nos,"
            StrInsert = StrInsert & Val(TxtDays.Text) & ","
            StrColumn = StrColumn & "Remarks,"
            StrInsert = StrInsert & "@Remarks,"
            StrColumn = StrColumn & "UpStaff,"
            StrInsert = StrInsert & Val(conset.upstaff) & ","
            StrColumn = StrColumn & "updated,"
            ' The time is built from unpadded parts, so 9:05:07 is stored as "9:5:7".
            StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
            StrColumn = StrColumn & "uptime,"
            StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
            ' New rows start with edi and de set to 'N'. The duplicate check above skips only rows
            ' where de is 'Y'.
            StrColumn = StrColumn & "edi,"
            StrInsert = StrInsert & "'" & "N" & "',"
            StrColumn = StrColumn & "de"
            StrInsert = StrInsert & "'" & "N" & "'"


            ' Any runtime error from here on jumps to SaveErr. Without an error, control falls
            ' through to the same label with Err.Description empty.
            On Error GoTo SaveErr
            Con = New SqlClient.SqlConnection(MainStr)
            Con.Open()
            ' The reader on this command is closed before BeginTransaction, because an open reader
            ' on the connection would block the insert that reuses the same command object.
            cmd = New SqlClient.SqlCommand("Select * from sysobjects", Con)
            DR = cmd.ExecuteReader
            If Not DR.IsClosed Then DR.Close()
            TRANS = Con.BeginTransaction
            cmd.Transaction = TRANS
            cmd.CommandText = "insert into StaffAttnds(" & StrColumn & ") values (" & StrInsert & ")"
            ' The type is stored in upper case, while the duplicate check compares the trimmed
            ' text as typed.
            cmd.Parameters.AddWithValue("@AttndType", UCase(Trim(CboType.Text)))
            cmd.Parameters.AddWithValue("@Remarks", Trim(TxtRemarks.Text))
            cmd.ExecuteNonQuery()
' An empty Err.Description means the insert succeeded, so the transaction commits. Otherwise the
' message is shown and the transaction is rolled back.
SaveErr:
            If Trim(Err.Description) <> "" Then
                MsgBox(Err.Description)
                TRANS.Rollback()
            Else
                TRANS.Commit()
                MsgBox("SAVED ", MsgBoxStyle.MsgBoxSetForeground + MsgBoxStyle.Information, "LantaLor Message")
                ' After a commit, the Add button's click handler runs with SKClick as its event
                ' arguments.
                CmdAdd_Click(CmdAdd, SKClick)
            End If
            ' The connection is closed whether the insert committed or rolled back.
            If Not Con Is Nothing Then Con.Close()
        Else
            MsgBox("No Record Save")
        End If


    End Sub


    ''' <summary>
    ''' Repeats Save's future-date check when Enter is pressed, before moving to TxtDays. Save
    ''' checks again because it can be reached without this handler.
    ''' </summary>
    Private Sub DtpDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpDate1.Value = Format(DtpDate.Value, "dd/MMM/yyyy")
            DtpChkDate.Value = Format(DateAdd(DateInterval.Day, -2, DtpRecDate.Value), "dd/MMM/yyyy")
            If DtpDate1.Value < DtpChkDate.Value Then
            End If
            If DtpDate1.Value > DtpRecDate.Value Then
                MsgBox("Not Accept Future Date")
                Exit Sub
            End If
            TxtDays.Focus()

        End If
    End Sub

    Private Sub DtpDate_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtpDate.ValueChanged

    End Sub

    Private Sub CboType_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboType.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboType.SelectedIndexChanged

    End Sub

    Private Sub GroupBox1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles GroupBox1.Enter

    End Sub

    Private Sub DtpFrDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpFrDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpToDate.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Pressing Enter on the end date runs the view handler for the From–To range.
    ''' </summary>
    Private Sub DtpToDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpToDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            CmdView_Click(CmdView, SKClick)
        End If
    End Sub

    Private Sub CboVehicle_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboVehicle.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' F1 reloads active SubProduct rows in the TRANS and LOADS categories with an "ALL" entry and
    ''' selects the first item. Enter fills the start hours for the chosen vehicle.
    ''' </summary>
    Private Sub CboVehicle_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboVehicle.KeyDown
        If e.KeyCode = Keys.F1 Then
            CboVehicle = FillComboBox1(CboVehicle, "select SubProName Name,SubCode Code from SubProduct where isnull(active,'')<>'N' and category in('TRANS','LOADS') order by Name", MainCon, "ALL", 1)
            If CboVehicle.Items.Count > 0 Then
                CboVehicle.Text = CboVehicle.Items(0)
            End If
        ElseIf e.KeyCode = Keys.Enter Then
            Dim dRSplt As SqlClient.SqlDataReader
            Dim SplHrs As Double = 0
            ' Appending "" turns a NULL max into an empty string, so Val gives 0 when the vehicle
            ' has no earlier rows.
            dRSplt = SKDATA("select max(EndHrs) Hrs from Production where isnull(de,'')<>'Y' and machineCode =" & Val(Mid(CboVehicle.Text, InStr(CboVehicle.Text, "`") + 1)) & " and Rdate<='" & Format(DtpDate.Value, "dd/MMM/yyyy") & "' ", TranCon)
            If dRSplt.Read Then
                SplHrs = Val(dRSplt!Hrs & "")
            End If
            dRSplt.Close()
            TxtStartHrs.Text = Val(SplHrs)
            SplHrs = 0
            ' The second maximum comes from StaffAttnd through MainCon. The larger of the two is
            ' kept: Production 120 and StaffAttnd 135 give 135.
            dRSplt = SKDATA("select max(EndHrs) Hrs from StaffAttnd where isnull(de,'')<>'Y' and subcode =" & Val(Mid(CboVehicle.Text, InStr(CboVehicle.Text, "`") + 1)) & " and Adate<='" & Format(DtpDate.Value, "dd/MMM/yyyy") & "' ", MainCon)
            If dRSplt.Read Then
                SplHrs = Val(dRSplt!Hrs & "")
            End If
            dRSplt.Close()
            If Val(SplHrs) > Val(TxtStartHrs.Text) Then
                TxtStartHrs.Text = Val(SplHrs)
            End If
            TxtStartHrs.Focus()
        End If
    End Sub

    Private Sub TxtStartHrs_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtStartHrs.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtStartHrs_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtStartHrs.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The end hours are cleared so that a value left from an earlier entry is not carried
            ' over.
            TxtEndHrs.Text = ""
            TxtEndHrs.Focus()
        End If
    End Sub

    Private Sub TxtStartHrs_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtStartHrs.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtStartHrs_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtStartHrs.TextChanged

    End Sub

    Private Sub TxtRemarks_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRemarks.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' This Enter key is the path into Save. A blank type stops here, and zero days needs a Yes
    ''' answer before Save runs.
    ''' </summary>
    Private Sub TxtRemarks_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRemarks.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(CboType.Text) = "" Then
                MsgBox("Type is not Proper")
                Exit Sub
            End If
            If Val(TxtDays.Text) = 0 Then
                If MsgBox("Invalid Days Are You Allow", MsgBoxStyle.YesNo, "J.Doe") = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If
            Save()
        End If
    End Sub

    Private Sub TxtEndHrs_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtEndHrs.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter on end hours moves focus to the type combo.
    ''' </summary>
    Private Sub TxtEndHrs_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtEndHrs.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboType.Focus()
        End If
    End Sub

    Private Sub CboVehicle_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboVehicle.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboVehicle_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboVehicle.SelectedIndexChanged

    End Sub

    Private Sub cboPost_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboPost.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtEndHrs_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtEndHrs.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboBranch1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch1.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboBranch1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch1.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' A blank or ALL branch loads every operator that is not deleted. Otherwise it loads
            ' only operators with an open (no EndDate), non-deleted department row in the branch
            ' whose code follows the backtick.
            If Trim(CboBranch1.Text) = "" Or Trim(CboBranch1.Text) = "ALL" Then
                cboStaff = FillComboBox1(cboStaff, "select OperName Name,Oper_Code Code from Operator where isnull(de,'')<>'Y' order by OperName", MainCon, "", 1)
            Else
                cboStaff = FillComboBox1(cboStaff, "select OperName Name,Oper_Code Code from Operator where isnull(de,'')<>'Y' and Oper_Code in(Select Oper_Code from OperDepartMent where Branch in(" & Val(Trim(Mid(Trim(CboBranch1.Text), InStr(Trim(CboBranch1.Text), "`") + 1))) & ")  and isnull(EndDate,'')='' and isnull(De,'')<>'Y' )  order by OperName", MainCon, "", 1)
            End If
            cboStaff.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 reloads branches with an ALL entry, selects the first item, and sends F4 to drop
            ' the list open.
            CboBranch1 = FillComboBox1(CboBranch1, "select Branch Name,Branchcode Code from Branch where isnull(active,'')<>'N' order by Name", MainCon, "ALL", 1)
            If CboBranch1.Items.Count > 0 Then
                CboBranch1.Text = CboBranch1.Items(0)
            End If
            SendKeys.Send("{F4}")
        End If
    End Sub

    Private Sub CboBranch1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch1.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboBranch1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch1.SelectedIndexChanged

    End Sub

    Private Sub TxtEndHrs_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtEndHrs.TextChanged

    End Sub

    Private Sub TxtRemarks_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRemarks.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtRemarks_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRemarks.TextChanged

    End Sub

    Private Sub Label26_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label26.Click

    End Sub

    Private Sub CboInOut_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboInOut.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboInOut_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboInOut.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' IN and OUT are accepted in any letter case. Any other text shows "Invalid Input" and
            ' leaves focus where it is.
            If UCase(Trim(CboInOut.Text)) = "IN" Or UCase(Trim(CboInOut.Text)) = "OUT" Then
                ' For every compcode except the one tested here, the date picker is set from the
                ' database server's getdate(), including the time, rather than from the local
                ' clock.
                If Not UCase(Trim(compcode)) = "SRR34" Then
                    Dim dRSplt As SqlClient.SqlDataReader
                    dRSplt = SKDATA("select getdate() Dates from Code", MainCon)
                    If dRSplt.Read Then
                        DtpDate.Value = Format(dRSplt!Dates, "dd/MMM/yyyy hh:mm tt")
                    End If
                    dRSplt.Close()

                End If
                DtpDate.Focus()
            Else
                MsgBox("Invalid Input")

            End If
        End If
    End Sub

    Private Sub CboInOut_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboInOut.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboInOut_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboInOut.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Entering CboStaff1 passes 1 to BackColorSk, like the other Enter handlers on this form.
    ''' </summary>
    Private Sub CboStaff1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboStaff1.Enter
        BackColorSk(sender, 1)
    End Sub

End Class
