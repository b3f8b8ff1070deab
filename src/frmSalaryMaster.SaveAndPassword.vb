' Saves a staff member's salary master record and gates data entry behind an operator password.
' The password box's key handler builds a hidden string from key presses and looks up the operator
' by it. It then checks SK2 rights and sets conset.upstaff, which Save requires and stamps on
' every row it writes. Save validates the combo selections, asks for confirmation, and runs one
' transaction: it soft-deletes the staff member's live SalaryMaster rows, inserts the new row, and
' for non-fixed staff may add a StaffShifts row. On success it commits and resets the form through
' CmdAdd_Click and emp.
Imports System.Data.Sql
Imports System.Data.SqlClient

Partial Public Class frmSalaryMaster
    Inherits System.Windows.Forms.Form

    Private Sub Save()
        Dim Trans As SqlTransaction
        Dim Sqlcon1 As SqlConnection
        Dim SaveKeyStroke As String = ""
        ' Each combo's text carries a numeric code after a backtick, and Mid from InStr+1 takes
        ' what follows it, e.g. "Manager`12" gives InStr 8, Mid from 9, Val 12. With no backtick
        ' InStr is 0, so Val reads the whole text from position 1 and usually gives 0.
        If Val(Trim(Mid(cboPost.Text, InStr(Trim(cboPost.Text), "`") + 1))) = 0 Then MsgBox("Invalid Post", MsgBoxStyle.OkOnly, Me.Text) : Exit Sub
        If Val(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1)) = 0 Then MsgBox("Invalid Staff Details", MsgBoxStyle.OkOnly, Me.Text) : CmbParty.Focus() : Exit Sub
        If Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1)) = 0 Then MsgBox("Invalid Staff Name", MsgBoxStyle.OkOnly, Me.Text) : cboStaff.Focus() : Exit Sub
        ' Save is refused until a password lookup has left a nonzero operator code in
        ' conset.upstaff.
        If Val(conset.upstaff) = 0 Then MsgBox("You Are Not Authorised Kindly ReEnter Password", MsgBoxStyle.OkOnly, Me.Text) : Exit Sub
        Dim ShiftRowExists As Boolean = False
        ' A shift code is demanded only when Fixed reads "NO". The single-line nested If shows the
        ' message only when that shift code is 0.
        If UCase(Trim(CboFixed.Text)) = "NO" Then If Val(Trim(Mid(CboShift.Text, InStr(Trim(CboShift.Text), "`") + 1))) = 0 Then MsgBox("Invalid Shifts", MsgBoxStyle.OkOnly, Me.Text) : Exit Sub
        Dim SqlCheck As SqlCommand
        ' A live StaffShifts row for this staff member and from-date sets ShiftRowExists, and then
        ' no second shift row is inserted.
        Dim Rs As SqlDataReader = conset.SKDATA("Select * from StaffShifts where isnull(de,'')<>'Y' and Oper_Code=" & Val(Trim(Mid(cboStaff.Text, InStr(Trim(cboStaff.Text), "`") + 1))) & " and RDate='" & Format(DtpSalaryFrDate.Value, "dd/MMM/yyyy") & "'", MainCon)
        If Rs.Read Then ShiftRowExists = True
        Rs.Close()
        ' EntMode 1 is set by CmdAdd_Click; EntMode 2 asks the edit question. With any other
        ' EntMode, SaveKeyStroke stays empty and the Yes check below exits.
        If EntMode = 1 Then SaveKeyStroke = MsgBox("Do You Want Add Record", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Contoso Question?")
        If EntMode = 2 Then SaveKeyStroke = MsgBox("Do You Want Edit Record", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Contoso Question?")
        ' Any answer other than Yes leaves without saving.
        If SaveKeyStroke <> MsgBoxResult.Yes Then Exit Sub
        ' StrColumn and StrInsert are built in parallel, so every column name appended needs
        ' exactly one value at the same position. Every pair ends in a comma except the last
        ' (CusCode). Post is sent as the @Post parameter that is attached to SqlCheck later.
        StrColumn = "Oper_Code,"
        StrInsert = "" & Val(Trim(Mid(cboStaff.Text, InStr(Trim(cboStaff.Text), "`") + 1))) & ","
        StrColumn = StrColumn & "Post,"
        StrInsert = StrInsert & "@Post,"

        StrColumn = StrColumn & "DesignationCode,"
        StrInsert = StrInsert & "" & Val(Mid(Trim(cboPost.Text), InStr(Trim(cboPost.Text), "`") + 1)) & ","

        StrColumn = StrColumn & "Basic,"
        ' Val of a blank box is 0, so empty amounts are saved as 0.0 here and 0.00 in the
        ' two-decimal columns below.
        StrInsert = StrInsert & "" & Format(Val(TxtBasic.Text), "0.0") & ","


        StrColumn = StrColumn & "BankAmt,"
        StrInsert = StrInsert & "" & Format(Val(TxtBank.Text), "0.0") & ","

        StrColumn = StrColumn & "DA,"
        StrInsert = StrInsert & "" & Format(Val(TxtDA.Text), "0.00") & ","
        StrColumn = StrColumn & "HRA,"
        StrInsert = StrInsert & "" & Format(Val(TxtHRA.Text), "0.00") & ","

        StrColumn = StrColumn & "PFDEDUCT,"
        StrInsert = StrInsert & "" & Format(Val(TxtPF.Text), "0.00") & ","
        StrColumn = StrColumn & "ESIDEDUCT,"
        StrInsert = StrInsert & "" & Format(Val(TxtESI.Text), "0.00") & ","
        StrColumn = StrColumn & "OTHERDUDUCT,"
        StrInsert = StrInsert & "" & Format(Val(TxtOthDeductions.Text), "0.00") & ","

        StrColumn = StrColumn & "PF,"
        StrInsert = StrInsert & "" & Format(Val(TxtEmployerPF.Text), "0.00") & ","
        StrColumn = StrColumn & "ESI,"
        StrInsert = StrInsert & "" & Format(Val(TxtEmployerESI.Text), "0.00") & ","
        StrColumn = StrColumn & "OTHERS,"
        StrInsert = StrInsert & "" & Format(Val(TxtOthers.Text), "0.00") & ","
        StrColumn = StrColumn & "CONVEYANCE,"
        StrInsert = StrInsert & "" & Format(Val(TxtConveyance.Text), "0.00") & ","
        StrColumn = StrColumn & "TOTAL,"
        StrInsert = StrInsert & "" & Format(Val(TxtTotal.Text), "0.00") & ","
        StrColumn = StrColumn & "NETAMT,"
        StrInsert = StrInsert & "" & Format(Val(TxtBalance.Text), "0.00") & ","

        StrColumn = StrColumn & "LEAVECL,"
        StrInsert = StrInsert & "" & Format(Val(TxtBCL.Text), "0.00") & ","
        StrColumn = StrColumn & "LEAVESL,"
        StrInsert = StrInsert & "" & Format(Val(TxtBSL.Text), "0.00") & ","
        StrColumn = StrColumn & "LEAVEEL,"
        StrInsert = StrInsert & "" & Format(Val(TxtBEL.Text), "0.00") & ","
        StrColumn = StrColumn & "LEAVEML,"
        StrInsert = StrInsert & "" & Format(Val(TxtBML.Text), "0.00") & ","

        StrColumn = StrColumn & "LEAVETAKENCL,"
        StrInsert = StrInsert & "" & Format(Val(TxtLCL.Text), "0.00") & ","
        StrColumn = StrColumn & "LEAVETAKENSL,"
        StrInsert = StrInsert & "" & Format(Val(TxtLSL.Text), "0.00") & ","
        StrColumn = StrColumn & "LEAVETAKENEL,"
        StrInsert = StrInsert & "" & Format(Val(TxtLEL.Text), "0.00") & ","
        StrColumn = StrColumn & "LEAVETAKENML,"
        StrInsert = StrInsert & "" & Format(Val(TxtLML.Text), "0.00") & ","

        StrColumn = StrColumn & "LEAVEPERMONTH,"
        StrInsert = StrInsert & "" & Format(Val(TxtLeaveMonth.Text), "0.00") & ","
        StrColumn = StrColumn & "LEAVEBONUSPERDAY,"
        StrInsert = StrInsert & "" & Format(Val(TxtLeaveBonus.Text), "0.00") & ","


        StrColumn = StrColumn & "Active,"
        StrInsert = StrInsert & "" & "'" & "Y" & "'" & ","
        StrColumn = StrColumn & "Fixed,"
        ' Only the first character of the Fixed combo is stored, e.g. "NO" becomes 'N'.
        StrInsert = StrInsert & "" & "'" & Trim(Mid(Trim(CboFixed.Text), 1, 1)) & "'" & ","
        StrColumn = StrColumn & "UpStaff,"
        StrInsert = StrInsert & "" & Val(conset.upstaff) & ","
        StrColumn = StrColumn & "updated,"
        StrInsert = StrInsert & "" & "'" & Now.ToString("dd/MMM/yyyy") & "'" & ","
        StrColumn = StrColumn & "uptime,"
        ' Time is built from unpadded parts, e.g. 9 hours, 5 minutes, 3 seconds gives '9:5:3'.
        StrInsert = StrInsert & "" & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "'" & ","

        StrColumn = StrColumn & "edi,"
        StrInsert = StrInsert & "'N',"
        StrColumn = StrColumn & "de,"
        StrInsert = StrInsert & "'N',"
        StrColumn = StrColumn & "CashPayment,"
        ' CashPayment follows the checkbox, which CmdAdd_Click sets to checked.
        If chkCashBank.Checked Then StrInsert = StrInsert & "'Y'," Else StrInsert = StrInsert & "'N',"
        StrColumn = StrColumn & "FromDate,"
        StrInsert = StrInsert & "" & "'" & Format(DtpSalaryFrDate.Value, "dd/MMM/yyyy") & "'" & ","
        StrColumn = StrColumn & "ToDate,"
        StrInsert = StrInsert & "" & "'" & Format(DtpSalaryToDate.Value, "dd/MMM/yyyy") & "'" & ","
        StrColumn = StrColumn & "CusCode"
        StrInsert = StrInsert & "" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1)))

        ' Errors raised before this line are not caught by SaveErr.
        On Error GoTo SaveErr
        ' A separate connection opened from MainStr carries the transaction, so only the commands
        ' on SqlCheck are inside it.
        Sqlcon1 = New SqlConnection(MainStr)
        Sqlcon1.Open()
        SqlCheck = New SqlCommand("Select * from sysobjects", Sqlcon1)
        Rs = SqlCheck.ExecuteReader
        ' The reader is closed before BeginTransaction because SqlClient will not run another
        ' command on a connection with an open reader unless MARS is enabled.
        If Not Rs.IsClosed Then Rs.Close()
        Trans = Sqlcon1.BeginTransaction
        ' SqlClient rejects a command on a connection with a pending transaction unless the
        ' command's Transaction is set, so every later statement on SqlCheck belongs to Trans.
        SqlCheck.Transaction = Trans
        SqlCheck.Parameters.AddWithValue("@Post", UCase(Trim(cboPost.Text)))
        ' Every live row for this staff member is marked deleted, then the new row is inserted.
        ' Add and edit therefore both replace rather than update, leaving the inserted row as the
        ' staff member's live salary row.
        SqlCheck.CommandText = "Update SalaryMaster set De='Y',DeStaff=" & Val(conset.upstaff) & ",dedated='" & (Now.ToString("dd/MMM/yyyy")) & "',DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where  isnull(de,'')<>'Y' and Oper_Code=" & Val(Trim(Mid(cboStaff.Text, InStr(Trim(cboStaff.Text), "`") + 1))) & " "
        SqlCheck.ExecuteNonQuery()
        SqlCheck.CommandText = "insert into SalaryMaster(" & StrColumn & ") values (" & StrInsert & ")"
        SqlCheck.ExecuteNonQuery()

        ' ShiftRowExists was read earlier on MainCon, outside this transaction.
        If UCase(Trim(CboFixed.Text)) = "NO" And ShiftRowExists = False Then
            StrColumn = "Oper_Code,"
            StrInsert = "" & Val(Trim(Mid(cboStaff.Text, InStr(Trim(cboStaff.Text), "`") + 1))) & ","

            StrColumn = StrColumn & "RDate,"
            StrInsert = StrInsert & "'" & Format(DtpSalaryFrDate.Value, "dd/MMM/yyyy") & "',"
            StrColumn = StrColumn & "Shifts,"
            StrInsert = StrInsert & "" & Val(Trim(Mid(CboShift.Text, InStr(Trim(CboShift.Text), "`") + 1))) & ","

            StrColumn = StrColumn & "AutoManual,"
            StrInsert = StrInsert & "'S',"
            StrColumn = StrColumn & "UpStaff,"
            StrInsert = StrInsert & "" & Val(conset.upstaff) & ","
            StrColumn = StrColumn & "updated,"
            StrInsert = StrInsert & "" & "'" & Now.ToString("dd/MMM/yyyy") & "',"
            StrColumn = StrColumn & "uptime,"
            StrInsert = StrInsert & "" & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"

            StrColumn = StrColumn & "edi,"
            StrInsert = StrInsert & "'N',"
            StrColumn = StrColumn & "de,"
            StrInsert = StrInsert & "'N',"
            StrColumn = StrColumn & "CusCode"
            StrInsert = StrInsert & "" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1)))

            SqlCheck.CommandText = "insert into StaffShifts(" & StrColumn & ") values (" & StrInsert & ")"
            SqlCheck.ExecuteNonQuery()
        End If
' On the success path control jumps past the error handler to the commit.
GoTo okk
SaveErr:
        ' Trans is Nothing when the error comes before BeginTransaction (e.g. Open failing); then
        ' there is nothing to roll back and only the message is shown.
        If Trim(Err.Description) <> "" Then
            MsgBox(Err.Description, MsgBoxStyle.OkOnly, Me.Text)
            If Trans IsNot Nothing Then Trans.Rollback()
        End If
        GoTo last
okk:
        ' After the commit, CmdAdd_Click puts the form back into add mode and clears the amounts
        ' through emp.
        Trans.Commit()
        MsgBox("Salary Master SAVED ", vbInformation + vbMsgBoxSetForeground, "A.Sample")
        CmdAdd_Click(CmdAdd, SKClick)
last:
        ' Reached on both paths, so the transaction's connection is released after a commit and
        ' after a rollback.
        If Sqlcon1 IsNot Nothing Then Sqlcon1.Dispose()

    End Sub

    ''' <summary>
    ''' Password characters are not taken from the textbox. Each key is mapped into PassStr, and
    ''' StrPass tells the Leave handler that a verification is pending. On Enter, PassStr replaces
    ''' the box text and is matched against operator.operpass through a parameter.
    ''' </summary>
    Private Sub TxtOper_Pass_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtOper_Pass.KeyDown
        StrPass = True
        If e.KeyCode = Keys.Enter Then

            TxtOper_Pass.Text = PassStr
            PassStr = Nothing
            MainForm.StrSql = New SqlCommand("SELECT * FROM " & "operator" & " WHERE " & "operpass=@pass", MainCon)
            MainForm.StrSql.Parameters.AddWithValue("@pass", Trim(TxtOper_Pass.Text))
            ' State is nonzero when the connection is open, so an open connection is closed first
            ' and every lookup starts on a freshly opened one.
            If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
            MainForm.StrSql.Connection.Open()
            MainForm.StrSql.ExecuteNonQuery()
            MainForm.RSS = MainForm.StrSql.ExecuteReader
            If MainForm.RSS.Read = True Then
                PanelSavMast.Enabled = True
                lblUserName.Text = MainForm.RSS("OperName")
                lblUserCode.Text = MainForm.RSS("Oper_Code")
                ' upstaff is set before the rights checks. AccessDenied then empties lblUserCode,
                ' so the reassignment after it gives Val("") = 0, and Save will refuse.
                conset.upstaff = Val(lblUserCode.Text)
                ' The operator needs both the SK2 access right and the SK2 visible right; the
                ' empty Then branches mean pass.
                If conset.SKAccess("SK2", Val(lblUserCode.Text)) Then
                Else
                    AccessDenied()
                    conset.upstaff = Val(lblUserCode.Text)
                    Exit Sub
                End If
                If conset.SKVisible("SK2", Val(lblUserCode.Text)) Then
                Else
                    AccessDenied()
                    conset.upstaff = Val(lblUserCode.Text)
                    Exit Sub

                End If
                cboStaff.Focus()
            Else
                MsgBox("Invalid Password", MsgBoxStyle.OkOnly)
                lblUserName.Text = ""
                lblUserCode.Text = ""
                ' lblUserCode was just emptied, so upstaff becomes 0.
                conset.upstaff = Val(lblUserCode.Text)
                PanelSavMast.Enabled = False
                TxtOper_Pass.Focus()
            End If
        ElseIf e.KeyCode = Keys.Escape Then
            ' With StrPass False, leaving the box afterwards does not run the lookup again.
            StrPass = False
            PassStr = Nothing
            TxtOper_Pass.Text = ""
            lblUserCode.Text = ""
            lblUserName.Text = ""
            PanelSavMast.Enabled = False
            CmdAdd.Focus()
        ElseIf e.KeyCode = Keys.Back Then
            ' Only the last mapped character is dropped from PassStr; nothing here edits the box's
            ' own text.
            If Len(PassStr) > 0 Then PassStr = PassStr.Substring(0, Len(PassStr) - 1)
        Else
            Dim strh As String
            ' strh holds the resulting code point as text. Key code 65 gives 203 and digit key 57
            ' gives 57+138+48 = 243, both ≤ 255 and so sent through Chr. Key codes above 117 give
            ' more than 255 and go through ChrW.
            If e.KeyCode > 47 And e.KeyCode < 58 Then
                strh = e.KeyCode + 138 + 48
            Else
                strh = e.KeyCode + 138
            End If
            ' Each key other than Enter, Escape and Backspace adds one mapped character. Digit keys
            ' (48–57) get an extra 48 before the mapping.
            If Val(strh) > 255 Then PassStr = PassStr & ChrW(CInt(strh)) Else PassStr = PassStr & Chr(CInt(strh))

        End If
    End Sub

    ''' <summary>
    ''' Add mode is entered here and after each successful save. Without a picture path the form
    ''' closes, and VfrmSalaryMaster is cleared.
    ''' </summary>
    Private Sub CmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAdd.Click
        EntMode = 1
        chkCashBank.Checked = True
        If Trim(TxtPictPath.Text) = "" Then MsgBox("Operator Picture Path Set in Controls", MsgBoxStyle.OkOnly) : VfrmSalaryMaster = False : Me.Close() : Exit Sub
        ' The clicked button is passed 1 and every other button 0, the same pattern as in
        ' cmdPwdClear_Click and CmdExit_Click.
        Call SKimage(CmdAdd, 1)
        Call SKimage(CmdSave, 0)
        Call SKimage(CmdExit, 0)
        Call SKimage(CmdEdit, 0)
        Call SKimage(CmdDelete, 0)
        Call SKimage(CmdView, 0)
        Call SKimage(cmdPwdClear, 0)
        PanelSavMast.Enabled = False
        Dim rs As SqlDataReader = conset.SKDATA("select getdate() RDate", conset.MainCon)
        ' emp clears the entry boxes and reopens the panel only if an operator is still logged in.
        emp()
    End Sub
    Private Sub emp()
        Dim Billnumber As String = ""
        ' TxtLeaveMonth, TxtLeaveBonus and the combos other than CmbParty are not cleared here and
        ' keep their last values.
        TxtBalance.Text = ""
        TxtBasic.Text = ""
        TxtBCL.Text = ""
        TxtBank.Text = ""
        TxtBEL.Text = ""
        TxtBML.Text = ""
        TxtBSL.Text = ""
        TxtConveyance.Text = ""
        TxtDA.Text = ""
        TxtEmployerESI.Text = ""
        TxtEmployerPF.Text = ""
        TxtESI.Text = ""
        TxtHRA.Text = ""
        TxtLCL.Text = ""
        TxtLeaveSalary.Text = ""
        TxtLEL.Text = ""
        TxtLML.Text = ""
        TxtLSL.Text = ""
        TxtOthDeductions.Text = ""
        TxtOthers.Text = ""
        TxtPF.Text = ""
        TxtTotal.Text = ""
        CmbParty.Text = ""
        ' The entry panel is enabled only once a password has been typed and an operator found for it.
        If Trim(TxtOper_Pass.Text) = "" Or Trim(lblUserCode.Text) = "" Then TxtOper_Pass.Focus() : Exit Sub Else PanelSavMast.Enabled = True : cboStaff.Focus()
    End Sub
    ''' <summary>
    ''' The password and operator labels are cleared and SKTimer is stopped. conset.upstaff is not
    ''' touched here.
    ''' </summary>
    Private Sub cmdPwdClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPwdClear.Click
        Call SKimage(CmdAdd, 0)
        Call SKimage(CmdSave, 0)
        Call SKimage(CmdExit, 0)
        Call SKimage(CmdEdit, 0)
        Call SKimage(CmdDelete, 0)
        Call SKimage(CmdView, 0)
        Call SKimage(cmdPwdClear, 1)
        TxtOper_Pass.Text = ""
        lblUserName.Text = ""
        lblUserCode.Text = ""
        PanelSavMast.Enabled = False
        SKTimer.Enabled = False
    End Sub
    ''' <summary>
    ''' Refuses an operator without the SK2 rights: the password is asked for again and the entry
    ''' panel stays shut.
    ''' </summary>
    Private Sub AccessDenied()
        MsgBox("Access Denied", MsgBoxStyle.OkOnly)
        ' Clearing StrPass keeps the Leave handler from re-verifying the refused password when
        ' focus moves.
        StrPass = False
        TxtOper_Pass.Text = ""
        lblUserName.Text = ""
        lblUserCode.Text = ""
        PanelSavMast.Enabled = False
        TxtOper_Pass.Focus()
    End Sub

    ''' <summary>
    ''' When StrPass is set, leaving the box runs the same lookup as Enter. It falls back to the
    ''' box's own text when PassStr is empty. Unlike the Enter path, it does not set conset.upstaff
    ''' and tests both SK2 rights in one condition.
    ''' </summary>
    Private Sub TxtOper_Pass_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtOper_Pass.Leave
        BackColorSk(sender, 0)
        If StrPass = True Then
            If PassStr <> "" Then TxtOper_Pass.Text = PassStr
            PassStr = Nothing
            MainForm.StrSql = New SqlCommand("SELECT * FROM " & "operator" & " WHERE " & "operpass=@pass", MainCon)
            MainForm.StrSql.Parameters.AddWithValue("@pass", Trim(TxtOper_Pass.Text))
            If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
            MainForm.StrSql.Connection.Open()
            MainForm.StrSql.ExecuteNonQuery()
            MainForm.RSS = MainForm.StrSql.ExecuteReader
            If MainForm.RSS.Read = True Then
                PanelSavMast.Enabled = True
                lblUserName.Text = MainForm.RSS("OperName")
                lblUserCode.Text = MainForm.RSS("Oper_Code")
                ' The reader is closed before the rights checks.
                MainForm.RSS.Close()
                If conset.SKAccess("SK2", Val(lblUserCode.Text)) = False Or conset.SKVisible("SK2", Val(lblUserCode.Text)) = False Then
                    AccessDenied()
                End If
            Else
                MainForm.RSS.Close()
                MsgBox("Invalid Password", MsgBoxStyle.OkOnly)
                lblUserName.Text = ""
                lblUserCode.Text = ""
                PanelSavMast.Enabled = False
                TxtOper_Pass.Focus()
            End If
        End If
    End Sub

    Private Sub cls()

    End Sub

    Private Sub LstAdd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstAdd.KeyDown
        With LstAdd
            Dim i As Integer
            ' Delete removes the first selected item, then renumbers the remaining items 1..n
            ' in their Text.
            If e.KeyCode = Keys.Delete And .Items.Count > 0 And .SelectedItems.Count > 0 Then
                .SelectedItems(0).Remove()
                For i = 1 To .Items.Count
                    .Items(i - 1).Text = i
                Next
            End If
        End With
    End Sub

    ''' <summary>
    ''' The form is minimized rather than closed. The password text is cleared and the panel
    ''' disabled, but the operator labels and conset.upstaff keep their values.
    ''' </summary>
    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        Call SKimage(CmdAdd, 0)
        Call SKimage(CmdSave, 0)
        Call SKimage(CmdExit, 1)
        Call SKimage(CmdEdit, 0)
        Call SKimage(CmdDelete, 0)
        Call SKimage(CmdView, 0)
        Call SKimage(cmdPwdClear, 0)
        TxtOper_Pass.Text = ""
        PanelSavMast.Enabled = False
        MainForm.Picture1.Visible = True
        Me.WindowState = FormWindowState.Minimized
        MainForm.ViewSet()
    End Sub

End Class
