' Handles the keyboard-driven entry of one operator (staff) record, plus two actions: saving a
' master in/out time record and listing staff in a grid. Each input field is highlighted by
' BackColorSk(sender, 1) on Enter and reset with 0 on Leave. Pressing Enter validates the field
' and moves focus to the next field in a fixed order, so the order of the Focus calls is the entry
' order. EntMode, set elsewhere, decides how the duplicate attendance-code check works and where
' focus goes after the designation. CmdMaster_Click builds its insert in the shared StrColumn and
' StrInsert strings.
Imports System.Data.SqlClient
Partial Public Class frmOperator
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' CmdMaster_Click fills StrColumn and StrInsert in step: the nth column name matches the nth
    ''' value, and every item but the last ends with a comma. SkCon is reused in CmdReport_Click to
    ''' hold the answer to a message box.
    ''' </summary>
    Dim SkCon, StrInsert, StrColumn As String
    ''' <summary>
    ''' When this is 1, the attendance-code check searches all live operators and the Retired combo
    ''' is set to "NO". Any other value excludes the current Oper_Code, so a record does not clash
    ''' with its own code.
    ''' </summary>
    Dim EntMode As Integer
    Dim JDate, EndDate As String
    Dim MAINS As SqlTransaction
    Dim hCap As Integer, PictSavname As String

    Private Sub TxtAttnCode_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAttnCode.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' On Enter, a non-blank AttnCode is rejected if another live operator (de not 'Y') already has
    ''' it, and focus stays here. A blank code skips the check and moves on to the UAN box.
    ''' </summary>
    Private Sub TxtAttnCode_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtAttnCode.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(TxtAttnCode.Text) <> "" Then
                Dim RsTemp As SqlDataReader
                ' Single quotes are doubled so that typed text stays inside the SQL literal.
                If EntMode = 1 Then
                    RsTemp = SKDATA("Select * from Operator where isnull(AttnCode,'')='" & Replace(Trim(TxtAttnCode.Text), "'", "''") & "' and isnull(de,'')<>'Y'", MainCon)
                Else
                    RsTemp = SKDATA("Select * from Operator where isnull(AttnCode,'')='" & Replace(Trim(TxtAttnCode.Text), "'", "''") & "' and isnull(de,'')<>'Y' and Oper_Code<>" & Val(TxtOper_Code.Text), MainCon)
                End If
                ' Only whether a row exists matters. The reader is closed on both paths before
                ' control leaves.
                If RsTemp.Read Then
                    MsgBox("This AttnCode Already Exist")
                    RsTemp.Close()
                    Exit Sub
                Else
                    RsTemp.Close()
                End If
            End If
            TxtUANNo.Focus()
        End If
    End Sub

    Private Sub TxtSo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtSo.TextChanged

    End Sub

    Private Sub TxtAttnCode_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAttnCode.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtShName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtShName.TextChanged

    End Sub

    Private Sub Label17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label17.Click

    End Sub

    Private Sub CboBranch_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboBranch.SelectedIndexChanged

    End Sub

    Private Sub CboRetd_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboRetd.SelectedIndexChanged

    End Sub

    Private Sub TxtAttnCode_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtAttnCode.TextChanged

    End Sub

    Private Sub cboGender_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboGender.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Gender is required. Enter on a blank value shows a message and keeps focus here.
    ''' </summary>
    Private Sub cboGender_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboGender.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(cboGender.Text) = "" Then
                MsgBox("Invalid Gender")
                Exit Sub
            End If
            CboBank.Focus()
        End If
    End Sub

    Private Sub cboGender_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboGender.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CboDesignation_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboDesignation.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboDesignation_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboDesignation.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Combo items hold "Name`Code", and the code after the backtick is read with Val. For
            ' "SALES`12", InStr gives 6 and Mid from 7 gives "12", so the code is 12. With no
            ' backtick, InStr is 0 and the whole text goes to Val. That usually gives 0, so the
            ' entry is rejected.
            If Val(Trim(Mid(CboDepartment.Text, InStr(Trim(CboDepartment.Text), "`") + 1))) = 0 Then MsgBox("Invalid Department") : Exit Sub
            If Val(Trim(Mid(CboDesignation.Text, InStr(Trim(CboDesignation.Text), "`") + 1))) = 0 Then MsgBox("Invalid Designation") : Exit Sub
            ' In mode 1 the Retired combo defaults to "NO" and focus jumps to the branch combo.
            ' Otherwise the user passes through the Retired combo.
            If EntMode = 1 Then
                CboRetd.Text = "NO"
                CboBranch.Focus()
            Else
                CboRetd.Focus()
            End If
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 reloads designations that are not inactive from the HeadMainCon connection, as
            ' Name/Code pairs. The filled combo returned by FillComboBox is assigned back.
            CboDesignation = FillComboBox(CboDesignation, "select Designation Name,DesignationCode Code from Designation where isnull(active,'')<>'N' order by Designation", HeadMainCon, "")
        End If
    End Sub

    Private Sub CboDesignation_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboDesignation.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CboDesignation_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboDesignation.SelectedIndexChanged

    End Sub
    ''' <summary>
    ''' Compares MainForm's from-date with its to-date on each tick. The timer is disabled before
    ''' the message box so it cannot fire again while the box is open. End then terminates the whole
    ''' application.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then
            Timer1.Enabled = False
            MsgBox("License Expired")
            End
        End If
    End Sub

    Private Sub CboBank_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBank.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboBank_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBank.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Bank names longer than 30 characters after trimming are refused, and focus stays
            ' here.
            If Len(Trim(CboBank.Text)) > 30 Then MsgBox("Allow 30 Characters Only") : Exit Sub
            CboBankBranch.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 offers the distinct bank names already used on live Customer rows. Sending F4
            ' then drops the list open.
            CboBank = FillComboBoxNormal(CboBank, "select distinct BankName Name from Customer where isnull(de,'')<>'Y' and isnull(BankName,'')<>'' order by BankName", MainCon, "")
            SendKeys.Send("{f4}")
        End If
    End Sub

    Private Sub CboBank_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBank.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtBankAcNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBankAcNo.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtBankAcNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtBankAcNo.KeyDown
        If e.KeyCode = Keys.Enter Then TxtIFSCCode.Focus()
    End Sub

    Private Sub TxtBankAcNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBankAcNo.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtBankAcNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtBankAcNo.TextChanged

    End Sub
    Private Sub TxtIFSCCode_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtIFSCCode.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtIFSCCode_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtIFSCCode.KeyDown
        If e.KeyCode = Keys.Enter Then TxtShName.Focus()
    End Sub

    Private Sub TxtIFSCCode_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtIFSCCode.Leave
        BackColorSk(sender, 0)
    End Sub
    ''' <summary>
    ''' The four time pickers chain first-in, first-out, second-in, second-out, then go on to the
    ''' lunch minutes box.
    ''' </summary>
    Private Sub DtpFInTime_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpFInTime.KeyDown
        If e.KeyCode = Keys.Enter Then DtpFOutTime.Focus()
    End Sub
    Private Sub DtpFOutTime_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpFOutTime.KeyDown
        If e.KeyCode = Keys.Enter Then DtpSInTime.Focus()
    End Sub
    Private Sub DtpSInTime_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpSInTime.KeyDown
        If e.KeyCode = Keys.Enter Then DtpSOutTime.Focus()
    End Sub
    Private Sub DtpSOutTime_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpSOutTime.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Lunch minutes are second-in minus first-out, and are computed only when both pickers
            ' are checked. For first-out 1:00 PM and second-in 1:45 PM the result is 45 and the
            ' label reads "0.45 Hours". For 90 minutes it reads "1.30 Hours", meaning hours and
            ' minutes rather than decimal hours. A result of zero or less leaves the label
            ' unchanged.
            If DtpSInTime.Checked = True And DtpFOutTime.Checked = True Then
                TxtLunchHrs.Text = Val(DateDiff(DateInterval.Minute, DtpFOutTime.Value, DtpSInTime.Value))
                If Val(TxtLunchHrs.Text) > 0 Then LblHrs.Text = Val(TxtLunchHrs.Text) \ 60 & "." & Format(Val(TxtLunchHrs.Text) Mod 60, "00") & " Hours"
            End If
            TxtLunchHrs.Focus()
        End If
    End Sub
    Private Sub TxtLunchHrs_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtLunchHrs.Enter
        BackColorSk(sender, 1)
        ' Selects the whole value so that typing replaces it rather than appending to it.
        TxtLunchHrs.SelectionStart = 0
        TxtLunchHrs.SelectionLength = Len(TxtLunchHrs.Text)
    End Sub

    Private Sub TxtLunchHrs_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtLunchHrs.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The user can override the computed minutes. The label is rebuilt with the same
            ' hours.minutes format.
            If Val(TxtLunchHrs.Text) > 0 Then LblHrs.Text = Val(TxtLunchHrs.Text) \ 60 & "." & Format(Val(TxtLunchHrs.Text) Mod 60, "00") & " Hours"
            cboWeekOff.Focus()
        End If
    End Sub
    Private Sub TxtLunchHrs_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtLunchHrs.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub DtpSOutTime_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DtpSOutTime.ValueChanged

    End Sub

    Private Sub DtpSInTime_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DtpSInTime.ValueChanged

    End Sub

    Private Sub TxtLunchHrs_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtLunchHrs.TextChanged

    End Sub

    ''' <summary>
    ''' After confirmation, writes a new master time record to StaffTimeMaster. In the same
    ''' transaction it first soft-deletes every live master record, so this record becomes the only
    ''' live one written here.
    ''' </summary>
    Private Sub CmdMaster_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdMaster.Click
        Dim cb As New SqlCommandBuilder
        Dim da As New SqlDataAdapter
        Dim DaTrans As SqlClient.SqlTransaction
        Dim DaCon As SqlClient.SqlConnection
        Dim DaCommand As SqlClient.SqlCommand
        Dim RsDa As SqlClient.SqlDataReader
        Dim MyConnect As SqlClient.SqlConnection
        Dim DtBranchTemp As New DataTable
        Dim StrBranchSave As String

        ' Branches are read through HeadMainStr, but the save later uses MainStr. The branch list
        ' only feeds the update's SET clause.
        MyConnect = New SqlClient.SqlConnection
        MyConnect.ConnectionString = HeadMainStr
        MyConnect.Open()


        Dim Ans As String
        StrBranchSave = ""

        DtBranchTemp = New DataTable
        da = New SqlClient.SqlDataAdapter("Select * from branch Order by BranchCode", MyConnect)
        cb = New SqlClient.SqlCommandBuilder(da)
        da.Fill(DtBranchTemp)
        MyConnect.Close()
        R = 0
        ' For each non-zero BranchCode, appends "BRn=''," to clear that branch's column. Codes 1
        ' and 3 give "BR1='',BR3=''," and the trailing comma sits before DeStaff in the update.
        While R <= DtBranchTemp.Rows.Count - 1
            If Val(DtBranchTemp.Rows(R)("BranchCode") & "") <> 0 Then StrBranchSave = StrBranchSave & "BR" & Val(DtBranchTemp.Rows(R)("BranchCode") & "") & "='',"
            R = R + 1
        End While
        Ans = MsgBox("Do You Want Master In / Out Time Details", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "S.Solsatro")
        If Ans = vbYes Then
            StrColumn = "RDate,"
            ' Dates use the dd/MMM/yyyy format with a spelled-out month. Branch, department,
            ' designation and week-off are the codes after the backtick in their combo text.
            StrInsert = "'" & Format(DtpDate.Value, "dd/MMM/yyyy") & "',"
            StrColumn = StrColumn & "Branch,"
            StrInsert = StrInsert & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
            StrColumn = StrColumn & "DepartmentCode,"
            StrInsert = StrInsert & Val(Trim(Mid(CboDepartment.Text, InStr(Trim(CboDepartment.Text), "`") + 1))) & ","
            StrColumn = StrColumn & "DesignationCode,"
            StrInsert = StrInsert & Val(Trim(Mid(CboDesignation.Text, InStr(Trim(CboDesignation.Text), "`") + 1))) & ","
            StrColumn = StrColumn & "LunchHrs,"
            StrInsert = StrInsert & Val(Trim(TxtLunchHrs.Text)) & ","
            StrColumn = StrColumn & "WeekOff,"
            StrInsert = StrInsert & Val(Trim(Mid(cboWeekOff.Text, InStr(Trim(cboWeekOff.Text), "`") + 1))) & ","

            StrColumn = StrColumn & "FInTime,"
            ' An unchecked time picker stores Null instead of its displayed value.
            If DtpFInTime.Checked = True Then
                StrInsert = StrInsert & "'" & Format(DtpFInTime.Value, "dd/MMM/yyyy hh:mm tt") & "',"
            Else
                StrInsert = StrInsert & "Null,"
            End If

            StrColumn = StrColumn & "FOutTime,"
            If DtpFOutTime.Checked = True Then
                StrInsert = StrInsert & "'" & Format(DtpFOutTime.Value, "dd/MMM/yyyy hh:mm tt") & "',"
            Else
                StrInsert = StrInsert & "Null,"
            End If

            StrColumn = StrColumn & "SInTime,"
            If DtpSInTime.Checked = True Then
                StrInsert = StrInsert & "'" & Format(DtpSInTime.Value, "dd/MMM/yyyy hh:mm tt") & "',"
            Else
                StrInsert = StrInsert & "Null,"
            End If

            StrColumn = StrColumn & "SOutTime,"
            If DtpSOutTime.Checked = True Then
                StrInsert = StrInsert & "'" & Format(DtpSOutTime.Value, "dd/MMM/yyyy hh:mm tt") & "',"
            Else
                StrInsert = StrInsert & "Null,"
            End If

            StrColumn = StrColumn & "Gender,"
            ' Gender is stored in upper case, with quotes doubled.
            StrInsert = StrInsert & "'" & UCase(Replace(Trim(cboGender.Text), "'", "''")) & "',"

            StrColumn = StrColumn & "upstaff,"
            StrInsert = StrInsert & Val(upstaff) & ","
            StrColumn = StrColumn & "updated,"
            StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
            StrColumn = StrColumn & "uptime,"
            ' Parts of the time are not zero-padded, so 9:05:03 is stored as "9:5:3". The delete
            ' timestamp in the update uses the same form.
            StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
            StrColumn = StrColumn & "edi,"
            ' The new row starts with both edi and de set to 'N', which marks it live.
            StrInsert = StrInsert & "'N',"
            StrColumn = StrColumn & "de"
            StrInsert = StrInsert & "'N'"

            ' From here on, any runtime error jumps to Errhand. There the transaction, if it was
            ' started, is rolled back.
            On Error GoTo Errhand
            DaCon = New SqlClient.SqlConnection(MainStr)
            DaCon.Open()
            DaCommand = New SqlClient.SqlCommand("Select * from sysobjects", DaCon)
            RsDa = DaCommand.ExecuteReader
            ' The reader is closed before BeginTransaction, because the later commands run on the
            ' same connection.
            If RsDa.IsClosed = False Then RsDa.Close()
            DaTrans = DaCon.BeginTransaction
            DaCommand.Transaction = DaTrans
            ' Marks every live StaffTimeMaster row deleted and stamps the deleting user and time.
            ' This must run before the insert, or the new row would be marked deleted too.
            DaCommand.CommandText = "update StaffTimeMaster set De='Y'," & StrBranchSave & "DeStaff=" & Val(frmRENVARA.lblusercode.Text) & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where isnull(de,'')<>'Y' "
            DaCommand.ExecuteNonQuery()
            DaCommand.CommandText = "insert into StaffTimeMaster(" & StrColumn & ") values (" & StrInsert & ")"
            DaCommand.ExecuteNonQuery()
            ' On success, control skips the handler and goes straight to the commit.
            GoTo done
Errhand:
            ' Shows the error and rolls back both the update and the insert together, so the old
            ' live record survives a failed insert.
            If Trim(Err.Description) <> "" Then
                MsgBox(Err.Description)
                If Not DaTrans Is Nothing Then DaTrans.Rollback()
                If Not DaCon Is Nothing Then DaCon.Close()
                Exit Sub
            End If
done:
            ' Committing here makes the soft-delete and the insert take effect together.
            DaTrans.Commit()
            DaCon.Close()
            MsgBox("Saved", MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground, "S.Solsatro")
        End If
    End Sub

    Private Sub cboWeekOff_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboWeekOff.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub cboWeekOff_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboWeekOff.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The password box is cleared each time it is reached through this path.
            TxtUser_Pass.Text = ""
            TxtUser_Pass.Focus()
        End If
    End Sub
    Private Sub cboWeekOff_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboWeekOff.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub DtpFInTime_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DtpFInTime.ValueChanged

    End Sub

    Private Sub DtpFOutTime_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DtpFOutTime.ValueChanged

    End Sub

    ''' <summary>
    ''' Lists live operators (de not 'Y') in the grid, ordered by name, with an optional retired
    ''' filter. Names for branch, department and designation, and the customer address fields, are
    ''' looked up per row by correlated subqueries. Dates use style 103, which is dd/mm/yyyy.
    ''' </summary>
    Private Sub CmdReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdReport.Click
        Dim i As Integer
        Msf.Visible = True
        Msf.Width = 982
        Msf.Height = 617
        Msf.Refresh()
        Dim StrSql As String
        StrSql = "Select "
        StrSql = StrSql & " (Select top 1 Branch from Branch where BranchCode=D.Branch) BranchName,"
        StrSql = StrSql & " (Select Top 1 Department from Department where DepartmentCode=D.DepartmentCode) Department,"
        StrSql = StrSql & " OperName,(Select Top 1 Designation from Designation where DesignationCode=D.DesignationCode) Designation,"
        StrSql = StrSql & " Gender,AttnCode,convert(varchar,JDate,103) JoinDate,Retd,convert(varchar,RDate,103) RetdDate,convert(varchar,BDate,103) BirthDate,"
        ' Style 100 ends in a time such as "9:30AM". RIGHT(...,7) keeps that part, and LTRIM drops
        ' the space padded before single-digit hours.
        StrSql = StrSql & " LTRIM(RIGHT(CONVERT(VARCHAR(20), FInTime, 100), 7)) FInTime,LTRIM(RIGHT(CONVERT(VARCHAR(20), FOutTime, 100), 7)) FOutTime,LTRIM(RIGHT(CONVERT(VARCHAR(20), SInTime, 100), 7)) SInTime,"
        ' WeekOff numbers 1 to 7 map to SUNDAY through SATURDAY, and any other value shows blank.
        ' This is the same code the save reads from the week-off combo.
        StrSql = StrSql & " LTRIM(RIGHT(CONVERT(VARCHAR(20), SOutTime, 100), 7)) SOutTime,LunchHrs LunchMin,(Case when WeekOff=1 then 'SUNDAY' when WeekOff=2 then 'MONDAY' when WeekOff=3 then 'TUESDAY' when WeekOff=4 then 'WEDNESDAY' when WeekOff=5 then 'THURSDAY' when WeekOff=6 then 'FRIDAY' when WeekOff=7 then 'SATURDAY' else '' end) WeekOff,"
        StrSql = StrSql & " (select top 1 Sof from Customer where CusCode=D.CusCode) SOF,(select top 1 COF from Customer where CusCode=D.CusCode) COF,(select top 1 DOORNO from Customer where CusCode=D.CusCode) DOORNO,"
        StrSql = StrSql & " (select top 1 ADD1 from Customer where CusCode=D.CusCode) ADD1,(select top 1 ADD2 from Customer where CusCode=D.CusCode) ADD2,(select top 1 ADD3 from Customer where CusCode=D.CusCode) ADD3,(select top 1 Area from Customer where CusCode=D.CusCode) Area,"
        StrSql = StrSql & " (select top 1 City from Customer where CusCode=D.CusCode) City,(select top 1 PinCode from Customer where CusCode=D.CusCode) PinCode,(select top 1 Phone from Customer where CusCode=D.CusCode) Phone,(select top 1 Cell from Customer where CusCode=D.CusCode) Cell,Oper_Code,DepartmentCode,Branch,PictPath,CusCode,DesignationCode "
        StrSql = StrSql & " from operator D where isnull(de,'')<>'Y' "
        ' Yes shows only staff not marked retired, No shows only retired staff, and Cancel adds no
        ' filter, so everyone is listed.
        SkCon = MsgBox("LIVE Staff ONLY [YES]  Retired Staff ONLY [NO]  ALL STAFF [CANCEL] ", MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question, "S.Solsatro")
        If SkCon = vbYes Then
            StrSql = StrSql & " and isnull(D.Retd,'')<>'Y' "
        ElseIf SkCon = vbNo Then
            StrSql = StrSql & " and isnull(D.Retd,'')='Y' "
        End If
        StrSql = StrSql & " Order by OperName"
        Dim MyConnect As SqlClient.SqlConnection
        MyConnect = New SqlClient.SqlConnection
        MyConnect.ConnectionString = MainStr
        MyConnect.Open()
        Dim da As New SqlClient.SqlDataAdapter(StrSql, MyConnect)
        Dim ds1 As New DataSet
        ' The table name carries Node_Id, and the grid binds to it by that same name.
        da.Fill(ds1, "SKOPRREP" & Node_Id)
        MyConnect.Close()
        With Msf
            ' The grid is unbound first, so the new table replaces the old binding completely.
            .DataSource = Nothing
            .DataSource = ds1.Tables("SKOPRREP" & Node_Id)
            ' Grid column 0 is the row-number column, so select-list column k appears at grid
            ' column k. Columns 28 to 33 are Oper_Code, DepartmentCode, Branch, PictPath, CusCode
            ' and DesignationCode. Adding a field earlier in the select shifts these indexes.
            .Cols(28).Visible = False
            .Cols(29).Visible = False
            .Cols(30).Visible = False
            .Cols(31).Visible = False
            .Cols(32).Visible = False
            .Cols(33).Visible = False
            .Refresh()
            ' Row 0 is the header, so data rows are numbered from 1 in column 0.
            For i = 1 To .Rows.Count - 1
                .Item(i, 0) = i
            Next
            .Focus()
        End With
    End Sub
    Private Sub Msf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Msf.Click

    End Sub
End Class
