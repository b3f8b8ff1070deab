Imports System.Data.SqlClient

Partial Public Class FrmAttendanceTran
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Save checks the date, shift, user and staff, then asks to confirm. It writes one StaffAttnd
    ''' row inside a transaction, and for some company codes it also queues three SMSTable rows in
    ''' the same transaction. It commits only if no error was raised, then resets the form through
    ''' CmdAdd_Click.
    ''' </summary>
    Private Sub Save()
        Dim AcMainCon As SqlConnection
        Dim Ans As String = ""
        ' Val of a non-numeric label gives 0, and the user check further down rejects that.
        upstaff = Val(lblUserCode.Text)
        ' DtpDate1 keeps only the date part of DtpDate. An entry on the same day as DtpRecDate
        ' therefore passes the future-date test, while any later day fails it.
        DtpDate1.Value = Format(DtpDate.Value, "dd/MMM/yyyy")
        DtpChkDate.Value = Format(DateAdd(DateInterval.Day, -2, DtpRecDate.Value), "dd/MMM/yyyy")

        If DtpDate1.Value > DtpRecDate.Value Then
            MsgBox("Not Accept Future Date", MsgBoxStyle.OkOnly)
            Exit Sub
        End If

        ' Shifts 3, 4 and 5 need a remark before saving. The shift number is the text after the
        ' backtick, so "Night`3" gives 3. CboShift is read untrimmed here, while InStr looks at
        ' the trimmed text.
        If Val(Trim(Mid(CboShift.Text, InStr(Trim(CboShift.Text), "`") + 1))) = 3 Or Val(Trim(Mid(CboShift.Text, InStr(Trim(CboShift.Text), "`") + 1))) = 4 Or Val(Trim(Mid(CboShift.Text, InStr(Trim(CboShift.Text), "`") + 1))) = 5 Then
            If Trim(TxtRemarks.Text) = "" Then
                MsgBox("Fill Remarks", MsgBoxStyle.OkOnly)
                TxtRemarks.Focus()
                Exit Sub
            End If
        End If

        Dim TMPCMD As SqlCommand
        If Val(upstaff) = 0 Then
            MsgBox("Invalid User", MsgBoxStyle.OkOnly)
            Exit Sub
        End If
        ' Staff code is the number after the backtick, so "Name`12" gives 12. Without a backtick,
        ' InStr returns 0 and Val reads the whole text. For a name that starts with a letter, that
        ' gives 0 and the entry is rejected.
        If Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1)) = 0 Then
            MsgBox("Invalid Staff Name", MsgBoxStyle.OkOnly)
            cboStaff.Focus()
            Exit Sub
        End If
        If Val(Trim(Mid(CboShift.Text, InStr(Trim(CboShift.Text), "`") + 1))) = 0 Then
            MsgBox("Invalid Shift", MsgBoxStyle.OkOnly)
            CboShift.Focus()
            Exit Sub
        End If

        ' Add mode and edit mode both lead to the same insert below. Edit mode builds a new
        ' StaffAttnd row as well.
        If EntMode = 1 Then Ans = MsgBox("Do You Want Add Record", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Lantalor Question?")

        If EntMode = 2 Then Ans = MsgBox("Do You Want Edit Record", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Lantalor Question?")

        If Ans = vbYes Then
            StrColumn = "Oper_Code,"
            StrInsert = Val(Trim(Mid(cboStaff.Text, InStr(Trim(cboStaff.Text), "`") + 1))) & ","

            StrColumn = StrColumn & "DesignationCode,"
            StrInsert = StrInsert & Val(Mid(Trim(cboPost.Text), InStr(Trim(cboPost.Text), "`") + 1)) & ","

            StrColumn = StrColumn & "INOUT,"
            ' INOUT takes the first letter of CboInOut, upper-cased, so "out" gives "O". AInOut,
            ' set below, is always "I".
            StrInsert = StrInsert & "'" & UCase(Trim(Mid(Trim(CboInOut.Text), 1, 1))) & "',"

            StrColumn = StrColumn & "SUBCode,"
            StrInsert = StrInsert & Val(Mid(Trim(CboVehicle.Text), InStr(Trim(CboVehicle.Text), "`") + 1)) & ","

            StrColumn = StrColumn & "StartHrs,"
            StrInsert = StrInsert & Format(Val(TxtStartHrs.Text), "0.00") & ","

            StrColumn = StrColumn & "EndHrs,"
            StrInsert = StrInsert & Format(Val(TxtEndHrs.Text), "0.00") & ","

            StrColumn = StrColumn & "Shifts,"
            StrInsert = StrInsert & Val(Mid(Trim(CboShift.Text), InStr(Trim(CboShift.Text), "`") + 1)) & ","

            StrColumn = StrColumn & "AInOut,"
            StrInsert = StrInsert & "'" & "I" & "',"

            StrColumn = StrColumn & "ADate,"
            StrInsert = StrInsert & "'" & Format(DtpDate.Value, "dd/MMM/yyyy") & "',"

            StrColumn = StrColumn & "ATime,"
            ' ATime uses the same "dd/MMM/yyyy hh:mm tt" layout that the punch import writes and
            ' compares against. Seconds are dropped.
            StrInsert = StrInsert & "'" & Format(DtpDate.Value, "dd/MMM/yyyy hh:mm tt") & "',"

            StrColumn = StrColumn & "Remarks,"
            ' Remarks goes in as the @Remarks parameter rather than as a quoted literal, so quotes
            ' in the text do not break the statement. The parameter is added just before the
            ' insert runs.
            StrInsert = StrInsert & "@Remarks,"

            StrColumn = StrColumn & "UpStaff,"
            StrInsert = StrInsert & Val(upstaff) & ","

            StrColumn = StrColumn & "updated,"
            StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"

            StrColumn = StrColumn & "uptime,"
            ' uptime is not zero-padded, so 09:05:07 is stored as "9:5:7".
            StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"

            StrColumn = StrColumn & "edi,"
            StrInsert = StrInsert & "'" & "N" & "',"

            StrColumn = StrColumn & "de"
            StrInsert = StrInsert & "'" & "N" & "'"
            ' From here on, any runtime error jumps to ErrDetect. That includes errors from
            ' opening the connection, the inserts, and the SMS message building.
            On Error GoTo ErrDetect

            AcMainCon = New SqlConnection(MainStr)
            AcMainCon.Open()
            ' The reader is closed before the transaction starts, because a connection cannot run
            ' another command while a reader on it is still open.
            TMPCMD = New SqlCommand("Select * from sysobjects", AcMainCon)
            Dim TMPEDR As SqlDataReader = TMPCMD.ExecuteReader
            If TMPEDR.IsClosed = False Then TMPEDR.Close()

            ' TRANS is shared with the rest of the form. Every command on this connection must
            ' carry it, or ExecuteNonQuery throws.
            TRANS = AcMainCon.BeginTransaction()
            TMPCMD.Transaction = TRANS
            TMPCMD.Parameters.AddWithValue("@Remarks", Trim(TxtRemarks.Text))
            TMPCMD.CommandText = "insert into StaffAttnd(" & StrColumn & ") values (" & StrInsert & ")"
            TMPCMD.ExecuteNonQuery()
            ' Only these company codes queue SMS rows. The three rows have the same message and
            ' settings and differ only in the Mobile column. All three are inserted in the same
            ' transaction as the attendance row, so they commit or roll back together with it.
            If UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR99" Or UCase(Trim(compcode)) = "SRR13" Or UCase(Trim(compcode)) = "SRR14" Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR16" Or UCase(Trim(compcode)) = "SRR17" Or UCase(Trim(compcode)) = "SRR18" Or UCase(Trim(compcode)) = "SRR19" Or UCase(Trim(compcode)) = "SRR20" Then
                Dim InsertQry As String = ""
                StrColumn = "Message"
                ' The message uses the staff text before the backtick and at most the first 20
                ' characters of the remarks. @Msg stays on TMPCMD, together with @Remarks, and is
                ' reused by all three inserts.
                TMPCMD.Parameters.AddWithValue("@Msg", "Staff Attnd Manual - " & UCase(Trim(Mid(cboStaff.Text, 1, InStr(Trim(cboStaff.Text), "`") - 1))) & " " & Trim(CboInOut.Text) & " " & Format(DtpDate.Value, "dd/MMM/yyyy hh:mm tt") & " " & Trim(Mid(Trim(TxtRemarks.Text), 1, 20)) & " By " & Trim(lblUserName.Text))
                InsertQry = "@Msg"
                StrColumn = StrColumn & ",INSERTDATE"
                InsertQry = InsertQry & ",'" & Now.ToString("dd/MMM/yyyy") & "'"
                StrColumn = StrColumn & ",INSERTTIME"
                InsertQry = InsertQry & ",'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "'"
                StrColumn = StrColumn & ",SEND"
                InsertQry = InsertQry & ",'N'"
                StrColumn = StrColumn & ",PORTNO"
                InsertQry = InsertQry & ",'0'"
                StrColumn = StrColumn & ",Node_Id"
                InsertQry = InsertQry & ",'" & Trim(Node_Id) & "'"
                ' CUSCODE and Mobile are appended in this order, and their values 0 and the number
                ' are appended in the same order below.
                StrColumn = StrColumn & ",CUSCODE"
                StrColumn = StrColumn & ",Mobile"
                InsertQry = InsertQry & "," & 0
                InsertQry = InsertQry & ",'9000000001'"
                TMPCMD.CommandText = "insert into " & MAINDB & ".Dbo.SMSTable(" & StrColumn & ") values (" & InsertQry & ")"
                TMPCMD.ExecuteNonQuery()

                StrColumn = "Message"
                InsertQry = "@Msg"
                StrColumn = StrColumn & ",INSERTDATE"
                InsertQry = InsertQry & ",'" & Now.ToString("dd/MMM/yyyy") & "'"
                StrColumn = StrColumn & ",INSERTTIME"
                InsertQry = InsertQry & ",'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "'"
                StrColumn = StrColumn & ",SEND"
                InsertQry = InsertQry & ",'N'"
                StrColumn = StrColumn & ",PORTNO"
                InsertQry = InsertQry & ",'0'"
                StrColumn = StrColumn & ",Node_Id"
                InsertQry = InsertQry & ",'" & Trim(Node_Id) & "'"
                StrColumn = StrColumn & ",CUSCODE"
                StrColumn = StrColumn & ",Mobile"
                InsertQry = InsertQry & "," & 0
                InsertQry = InsertQry & ",'9000000002'"
                TMPCMD.CommandText = "insert into " & MAINDB & ".Dbo.SMSTable(" & StrColumn & ") values (" & InsertQry & ")"
                TMPCMD.ExecuteNonQuery()

                StrColumn = "Message"
                InsertQry = "@Msg"
                StrColumn = StrColumn & ",INSERTDATE"
                InsertQry = InsertQry & ",'" & Now.ToString("dd/MMM/yyyy") & "'"
                StrColumn = StrColumn & ",INSERTTIME"
                InsertQry = InsertQry & ",'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "'"
                StrColumn = StrColumn & ",SEND"
                InsertQry = InsertQry & ",'N'"
                StrColumn = StrColumn & ",PORTNO"
                InsertQry = InsertQry & ",'0'"
                StrColumn = StrColumn & ",Node_Id"
                InsertQry = InsertQry & ",'" & Trim(Node_Id) & "'"
                StrColumn = StrColumn & ",CUSCODE"
                StrColumn = StrColumn & ",Mobile"
                InsertQry = InsertQry & "," & 0
                InsertQry = InsertQry & ",'9000000003'"
                TMPCMD.CommandText = "insert into " & MAINDB & ".Dbo.SMSTable(" & StrColumn & ") values (" & InsertQry & ")"
                TMPCMD.ExecuteNonQuery()
            End If
            ' On success this jump skips the error block and goes straight to the commit.
            GoTo SKIP
ErrDetect:
            ' The handler acts only when Err.Description is set. Rollback is tried only while
            ' TRANS still has a connection. After a commit or rollback, Connection is Nothing, so
            ' a transaction left over from an earlier save is not rolled back a second time.
            If Trim(Err.Description) <> "" Then
                MsgBox(Err.Description, MsgBoxStyle.OkOnly)
                If TRANS IsNot Nothing AndAlso TRANS.Connection IsNot Nothing Then TRANS.Rollback()
                If AcMainCon IsNot Nothing Then AcMainCon.Close()
                Exit Sub
            End If
SKIP:
            ' Commit, close, confirm, then clear the form for the next entry.
            TRANS.Commit()
            AcMainCon.Close()
            MsgBox("Attendance SAVED ", MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground, "LantaLor Message")
            CmdAdd_Click(CmdAdd, SKClick)
        Else
            MsgBox("No Record Save", MsgBoxStyle.OkOnly)
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Enter on the date repeats the future-date check before calling Save, and Save runs the same
    ''' check again.
    ''' </summary>
    Private Sub DtpDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpDate1.Value = Format(DtpDate.Value, "dd/MMM/yyyy")
            DtpChkDate.Value = Format(DateAdd(DateInterval.Day, -2, DtpRecDate.Value), "dd/MMM/yyyy")
            If DtpDate1.Value > DtpRecDate.Value Then
                MsgBox("Not Accept Future Date", MsgBoxStyle.OkOnly)
                Exit Sub
            End If
            Save()
        End If
    End Sub
    Private Sub DtpDate_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtpDate.ValueChanged

    End Sub
    ''' <summary>
    ''' Shift combo, vehicle combo, start hours, end hours and remarks call BackColorSk with 1 on
    ''' Enter and with 0 on Leave.
    ''' </summary>
    Private Sub CboShift_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboShift.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboShift_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboShift.SelectedIndexChanged

    End Sub
    Private Sub GroupBox1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox1.Enter

    End Sub
    ''' <summary>
    ''' Enter moves from the from-date to the to-date. Enter on the to-date runs CmdView, so the
    ''' range can be viewed from the keyboard alone.
    ''' </summary>
    Private Sub DtpFrDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpFrDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpToDate.Focus()
        End If
    End Sub

    Private Sub DtpToDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpToDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            CmdView_Click(CmdView, SKClick)
        End If
    End Sub

    Private Sub CboVehicle_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboVehicle.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' F1 reloads the vehicle list from active TRANS and LOADS sub-products and selects the first
    ''' entry. Enter proposes the start hours for the chosen vehicle code.
    ''' </summary>
    Private Sub CboVehicle_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboVehicle.KeyDown
        If e.KeyCode = Keys.F1 Then
            CboVehicle = FillComboBox1(CboVehicle, "select SubProName Name,SubCode Code from SubProduct where isnull(active,'')<>'N' and category in('TRANS','LOADS') order by Name", MainCon, "ALL", 1)
            If CboVehicle.Items.Count > 0 Then CboVehicle.Text = CboVehicle.Items(0)
        ElseIf e.KeyCode = Keys.Enter Then
            Dim SQLDR As SqlDataReader
            Dim MAttnHrs As Double
            MAttnHrs = 0
            ' The first candidate is the highest EndHrs in Production for this machine, on or
            ' before the entry date. It is read through TranCon, and rows marked de = 'Y' are
            ' skipped.
            SQLDR = SKDATA("select max(EndHrs) Hrs from Production where isnull(de,'')<>'Y' and machineCode =" & Val(Mid(CboVehicle.Text, InStr(CboVehicle.Text, "`") + 1)) & " and Rdate<='" & Format(DtpDate.Value, "dd/MMM/yyyy") & "' ", TranCon)
            If SQLDR.Read Then MAttnHrs = Val(SQLDR("Hrs") & "")
            SQLDR.Close()
            TxtStartHrs.Text = Val(MAttnHrs)

            MAttnHrs = 0
            ' The second candidate comes from StaffAttnd through MainCon, and the larger of the
            ' two is kept. For example, Production 1200.5 and StaffAttnd 1210 give a start of
            ' 1210. If neither table has rows, the start is 0.
            SQLDR = SKDATA("select max(EndHrs) Hrs from StaffAttnd where isnull(de,'')<>'Y' and subcode =" & Val(Mid(CboVehicle.Text, InStr(CboVehicle.Text, "`") + 1)) & " and Adate<='" & Format(DtpDate.Value, "dd/MMM/yyyy") & "' ", MainCon)
            If SQLDR.Read Then MAttnHrs = Val(SQLDR("Hrs") & "")
            SQLDR.Close()
            If Val(MAttnHrs) > Val(TxtStartHrs.Text) Then
                TxtStartHrs.Text = Val(MAttnHrs)
            End If
            TxtStartHrs.Focus()
        End If
    End Sub
    Private Sub TxtStartHrs_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtStartHrs.Enter
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' End hours are cleared whenever the start is confirmed, so an old end value is never saved
    ''' against a new start.
    ''' </summary>
    Private Sub TxtStartHrs_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtStartHrs.KeyDown
        If e.KeyCode = Keys.Enter Then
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
    Private Sub TxtRemarks_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRemarks.KeyDown
        If e.KeyCode = Keys.Enter Then

            ' The shift is checked here before Save, and Save repeats the check. Enter on remarks
            ' is the usual way to save from the keyboard.
            If Val(Trim(Mid(CboShift.Text, InStr(Trim(CboShift.Text), "`") + 1))) = 0 Then
                MsgBox("Shift is not Proper", MsgBoxStyle.OkOnly)
                Exit Sub
            End If
            Save()
        End If
    End Sub
    Private Sub TxtEndHrs_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtEndHrs.Enter
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' Enter on end hours moves to the shift combo. The keyboard order is vehicle, start, end,
    ''' shift, then remarks.
    ''' </summary>
    Private Sub TxtEndHrs_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtEndHrs.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboShift.Focus()
        End If
    End Sub

    Private Sub CboVehicle_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboVehicle.Leave
        BackColorSk(sender, 0)
    End Sub
End Class
