' Saves a work-schedule entry from the form in one of three ways: marking an existing entry
' finished, re-entering an edited entry, or adding a new one. The save first waits until a
' BControl row with Lok other than 'Y' can be read. It then opens a transaction on the transaction
' connection, flags BControl, reads the running TranID and RefNo counters and writes WorkTran and
' WorkDetails rows with them. Any runtime error jumps to one handler that offers to roll back and
' start over; otherwise the same handler commits, shows the TranID and writes a Print.txt summary.
' Optional mail to the form's addresses is sent before that commit.
Imports System.Data.SqlClient
Imports System.Text
Partial Public Class FrmWorkScheduleTran
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Validates, asks for confirmation, then runs the whole save. The handler at errpart is also
    ''' reached by normal fall-through, where an empty Err.Description means success and leads to
    ''' the commit.
    ''' </summary>
    Private Sub CmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        ' A finished entry must carry finished remarks, because they are stored on WorkTran and
        ' added to the mail body.
        If chkstatus.Checked = True And Trim(TxtFinishedRemarks.Text) = "" Then
            MsgBox("Please Fill Finished Remarks")
            TxtFinishedRemarks.Focus()
            Exit Sub
        End If
        ' MsgBox returns a MsgBoxResult, which is stored here as its number in text and compared
        ' with vbYes below. If EntMode is neither 1 nor 2, no question is asked, mess stays empty
        ' and the method ends in the final Else with "No Record Save".
        Dim mess As String = ""
        If EntMode = 1 Then
            mess = MsgBox("Do You Want Add Record", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Payroll Question?")
        End If
        If EntMode = 2 Then
            mess = MsgBox("Do You Want Edit Record", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Payroll Question?")
        End If
        If mess = vbYes Then
            Dim sql As SqlCommand
            ' The button stays disabled for the rest of the method, including the error and cancel
            ' paths.
            CmdSave.Enabled = False
            On Error GoTo errpart
            sql = New SqlCommand("Select * from " & conset.TRANDB & ".Dbo.BControl", conset.MainCon)
' Target of Resume when the user retries after an error. Everything from here runs again, and the
' Dim initializer resets Firstsave to 0, so an error raised before the new BeginTransaction does
' not roll back the transaction that was already rolled back.
StartSave:
            Dim Firstsave As Integer = 0
            Dim Yearcontrol As String
            Dim TranRefNo As Double
            ' Any reader left open on RSS is closed before new commands run. The transaction
            ' connection is then closed if needed and reopened, so each pass, including a retry,
            ' starts on a freshly opened connection that BeginTransaction can use.
            If MainForm.RSS.IsClosed = False Then MainForm.RSS.Close()
            MainForm.StrSqlT = New SqlCommand("select * from WorkTran", conset.TranCon)
            If MainForm.StrSqlT.Connection.State <> ConnectionState.Closed Then MainForm.StrSqlT.Connection.Close()
            MainForm.StrSqlT.Connection.Open()
            MainForm.StrSqlT.ExecuteNonQuery()
            Dim RetryCnt As Integer = 0
            Dim ovRSS As SqlDataReader
            Dim Mess1 As String
B_Control:
            ' Acts only as a gate: a row comes back when some BControl row has Lok other than 'Y',
            ' and a null Lok counts as not 'Y'. The RefNo and YearControl read here are replaced
            ' by the reads inside the transaction below.
            ovRSS = SKDATA("Select * from BControl where isnull(Lok,'')<>'Y'", conset.TranCon)
            If ovRSS.Read = True Then
                If ovRSS.Item("RefNo") Is DBNull.Value = False Then TranRefNo = ovRSS.Item("RefNo")
                Yearcontrol = IIf(ovRSS.Item("YearControl") & "" = "", "", ovRSS.Item("YearControl"))
                If ovRSS.IsClosed = False Then ovRSS.Close()
            Else
                If ovRSS.IsClosed = False Then ovRSS.Close()
                RetryCnt = RetryCnt + 1
                ' The first 1000 failed reads retry straight away without asking. RetryCnt is never
                ' reset, so after that every further miss shows the retry prompt.
                If RetryCnt < 1000 Then
                    GoTo B_Control
                Else
                    Mess1 = MsgBox("Another Processing Going Do You Want Retry", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Payroll Question?")
                    If Mess1 = vbYes Then
                        GoTo B_Control
                    Else
                        ' Nothing has been written yet and no transaction exists, so leaving here
                        ' needs no rollback.
                        MsgBox("Sorry this Record Not Save")
                        Exit Sub
                    End If
                End If
            End If

            ' From here on an error must be undone; Firstsave = 1 tells the handler that TRANS
            ' exists and needs a rollback.
            TRANS = conset.TranCon.BeginTransaction
            Firstsave = 1

            If sql.Connection.State <> ConnectionState.Closed Then sql.Connection.Close()
            ' The BControl row is locked inside TRANS before the counters are read, and the
            ' counters are read as part of TRANS, so a second save waits here until the first commits.
            sql = New SqlCommand("Select * from " & conset.TRANDB & ".Dbo.BControl", conset.MainCon)
            sql.Connection.Open()
            sql.ExecuteNonQuery()
            ' There is no WHERE clause, so every BControl row is flagged. The reset to 'N' near
            ' the end runs in the same transaction, so a commit leaves Lok as 'N' and a rollback
            ' undoes the 'Y'.
            Dim lockCmd As New SqlCommand("Update Bcontrol set Lok='Y'", conset.TranCon, TRANS)
            lockCmd.ExecuteNonQuery()
            lockCmd.CommandText = "Select * from BControl"
            MainForm.RSS = lockCmd.ExecuteReader
            ' WorkTranID is the last TranID issued and RefNo the last reference number. RefNo is
            ' advanced for every mode here; for example, a stored RefNo of 41 gives TranRefNo 42.
            ' If no row is returned, or RefNo is null, TranRefNo stays 0 rather than 1.
            Dim WorkTranID As Long = 0
            TranRefNo = 0
            Yearcontrol = ""
            If MainForm.RSS.Read = True Then
                If MainForm.RSS.Item("WorkTranID") Is DBNull.Value = False Then WorkTranID = MainForm.RSS.Item("WorkTranID")
                If MainForm.RSS.Item("RefNo") Is DBNull.Value = False Then TranRefNo = MainForm.RSS.Item("RefNo") + 1
                ' A null YearControl concatenated with "" gives an empty string, so it ends up as
                ' an empty value rather than raising an error.
                Yearcontrol = IIf(MainForm.RSS.Item("YearControl") & "" = "", "", MainForm.RSS.Item("YearControl"))
            End If
            If MainForm.RSS.IsClosed = False Then MainForm.RSS.Close()
            ' A new command bound to TRANS is used for every remaining statement, so all writes
            ' commit or roll back together.
            MainForm.StrSqlT = New SqlCommand("select * from WorkTran", conset.TranCon)
            MainForm.StrSqlT.Transaction = TRANS
            ' Finished mode only updates the existing WorkTran row. BControl counters are left
            ' alone and no WorkDetails row is written. WorkTranID takes the entry's own number so
            ' that the message and Print.txt show it.
            If chkstatus.Checked = True Then
                WorkTranID = EReceiptNo
                ' The row is matched on TranID, RefNo, YearControl, branch and the date now in the
                ' picker. If the picker was moved off the stored date, nothing matches and zero
                ' rows are updated without an error. Times are written as unpadded
                ' hour:minute:second, for example 9:5:7.
                MainForm.StrSqlT.CommandText = "Update WorkTran set FinishedRemarks='" & Replace(Trim(TxtFinishedRemarks.Text), "'", "''") & "',Status='Y',FinishedPerson=" & Val(conset.UserCode) & ",Finisheddate='" & Now.ToString("dd/MMM/yyyy") & "',Finishedtime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where TranID=" & Val(EReceiptNo) & " and RefNo=" & Val(ERefNo) & " and YearControl =@YearControl and Trandate='" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "' and Branch=" & Val(EBranch)
                MainForm.StrSqlT.Parameters.AddWithValue("@YearControl", Trim(EYearNo))
                MainForm.StrSqlT.ExecuteNonQuery()
                MainForm.StrSqlT.Parameters.Clear()
            Else
                ' Edit mode keeps the entry's TranID but issues a new RefNo. The old WorkTran and
                ' WorkDetails rows are flagged de='Y', and fresh rows marked edi='Y' are inserted
                ' below.
                If EntMode = 2 Then
                    WorkTranID = EReceiptNo
                    ' Only RefNo advances; the WorkTranID counter in BControl is not changed for
                    ' an edit.
                    MainForm.StrSqlT.CommandText = "Update Bcontrol set lok='Y',RefNo=" & TranRefNo
                    MainForm.StrSqlT.ExecuteNonQuery()

                    MainForm.StrSqlT.CommandText = "Update WorkTran set de='Y',DESTAFF=" & Val(conset.UserCode) & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',DEtime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where TranID=" & Val(EReceiptNo) & " and RefNo=" & Val(ERefNo) & " and YearControl =@YearControl and Trandate='" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "' and Branch=" & Val(EBranch)
                    ' Both updates share this command object, so the one @YearControl parameter
                    ' serves both. It is cleared afterward because the inserts below reuse the
                    ' same command.
                    MainForm.StrSqlT.Parameters.AddWithValue("@YearControl", Trim(EYearNo))
                    MainForm.StrSqlT.ExecuteNonQuery()

                    MainForm.StrSqlT.CommandText = "Update WorkDetails set de='Y',DESTAFF=" & Val(conset.UserCode) & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',DEtime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where TranID=" & Val(EReceiptNo) & " and RefNo=" & Val(ERefNo) & " and YearControl =@YearControl and Trandate='" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "' and Branch=" & Val(EBranch)
                    MainForm.StrSqlT.ExecuteNonQuery()
                    MainForm.StrSqlT.Parameters.Clear()
                Else
                    ' Add mode takes the next TranID, one past the stored counter; for example, 17
                    ' becomes 18. Both counters are then written back.
                    WorkTranID = WorkTranID + 1
                    MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='Y',WorkTranID=" & WorkTranID & ",RefNo=" & TranRefNo
                    MainForm.StrSqlT.ExecuteNonQuery()
                End If
                ' The column list and the value list are built in step. Each column added must be
                ' matched by exactly one value in the same position, and the last pair has no
                ' trailing comma.
                StrColumn = "TranDate,"
                StrInsert = "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "DueDate,"
                StrInsert = StrInsert & "'" & Format(DtpDueDate.Value, "dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "WorkDetail,"
                StrInsert = StrInsert & "'" & Replace(Trim(TxtRemarks.Text), "'", "''") & "',"

                StrColumn = StrColumn & "Department,"
                ' Combo items carry their code after a backquote. For "Sales`12", InStr finds the
                ' backquote at 6, Mid starts at 7 and Val gives 12. With no backquote, InStr
                ' returns 0, Mid takes the whole text and Val of a non-numeric start gives 0.
                StrInsert = StrInsert & Val(Trim(Mid(CboDepartment.Text, InStr(Trim(CboDepartment.Text), "`") + 1))) & ","
                StrColumn = StrColumn & "Branch,"
                StrInsert = StrInsert & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
                StrColumn = StrColumn & "RefNo,"
                StrInsert = StrInsert & TranRefNo & ","
                StrColumn = StrColumn & "TranID,"
                StrInsert = StrInsert & WorkTranID & ","
                StrColumn = StrColumn & "YearControl,"
                ' YearControl comes from BControl, not from the form, so new rows take the current
                ' year setting.
                StrInsert = StrInsert & "'" & Replace(Yearcontrol, "'", "''") & "',"
                StrColumn = StrColumn & "Person,"
                StrInsert = StrInsert & Val(Trim(Mid(cboPerson.Text, InStr(Trim(cboPerson.Text), "`") + 1))) & ","
                StrColumn = StrColumn & "ProjectCode,"
                StrInsert = StrInsert & Val(Trim(Mid(cboProject.Text, InStr(Trim(cboProject.Text), "`") + 1))) & ","

                StrColumn = StrColumn & "Node_Id,"
                StrInsert = StrInsert & "'" & Replace(Trim(conset.Node_Id), "'", "''") & "',"
                StrColumn = StrColumn & "UpStaff,"
                StrInsert = StrInsert & Val(conset.UserCode) & ","
                StrColumn = StrColumn & "updated,"
                StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "uptime,"
                StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                ' edi records whether the row came from an edit. de starts as 'N' here; the edit
                ' branch above sets it to 'Y' on the rows an edit replaces.
                StrColumn = StrColumn & "edi,"
                If EntMode = 2 Then
                    StrInsert = StrInsert & "'Y',"
                Else
                    StrInsert = StrInsert & "'N',"
                End If
                StrColumn = StrColumn & "DepartmentMail,"
                If chkdeparmentmail.Checked = True Then
                    StrInsert = StrInsert & "'Y',"
                Else
                    StrInsert = StrInsert & "'N',"
                End If
                StrColumn = StrColumn & "BranchMail,"
                If chkbranchmail.Checked = True Then
                    StrInsert = StrInsert & "'Y',"
                Else
                    StrInsert = StrInsert & "'N',"
                End If
                StrColumn = StrColumn & "PersonMail,"
                If chkpersonmail.Checked = True Then
                    StrInsert = StrInsert & "'Y',"
                Else
                    StrInsert = StrInsert & "'N',"
                End If
                StrColumn = StrColumn & "DefaultMail,"
                If chkdefaultmail.Checked = True Then
                    StrInsert = StrInsert & "'Y',"
                Else
                    StrInsert = StrInsert & "'N',"
                End If
                StrColumn = StrColumn & "DefaultSMS,"
                If ChkDefaultSMS.Checked = True Then
                    StrInsert = StrInsert & "'Y',"
                Else
                    StrInsert = StrInsert & "'N',"
                End If

                StrColumn = StrColumn & "DepartmentSMS,"
                If chkDepartmentSMS.Checked = True Then
                    StrInsert = StrInsert & "'Y',"
                Else
                    StrInsert = StrInsert & "'N',"
                End If
                StrColumn = StrColumn & "BranchSMS,"
                If chkBranchSMS.Checked = True Then
                    StrInsert = StrInsert & "'Y',"
                Else
                    StrInsert = StrInsert & "'N',"
                End If

                StrColumn = StrColumn & "PersonSMS,"
                If chkPersonSMS.Checked = True Then
                    StrInsert = StrInsert & "'Y',"
                Else
                    StrInsert = StrInsert & "'N',"
                End If

                StrColumn = StrColumn & "OtherMailID,"
                StrInsert = StrInsert & "'" & Replace(Trim(TxtOthMailID.Text), "'", "''") & "',"

                StrColumn = StrColumn & "DepartmentMailID,"
                StrInsert = StrInsert & "'" & Replace(Trim(TxtDepartmentMailID.Text), "'", "''") & "',"
                StrColumn = StrColumn & "DepartmentMailID1,"
                StrInsert = StrInsert & "'" & Replace(Trim(TxtDepartmentMailId1.Text), "'", "''") & "',"
                StrColumn = StrColumn & "DepartmentMailID2,"
                StrInsert = StrInsert & "'" & Replace(Trim(TxtDepartmentMailID2.Text), "'", "''") & "',"

                StrColumn = StrColumn & "PersonMailID,"
                StrInsert = StrInsert & "'" & Replace(Trim(TxtPersonMailID.Text), "'", "''") & "',"

                StrColumn = StrColumn & "BranchMailID,"
                StrInsert = StrInsert & "'" & Replace(Trim(TxtBranchMailID.Text), "'", "''") & "',"
                StrColumn = StrColumn & "BranchMailID1,"
                StrInsert = StrInsert & "'" & Replace(Trim(TxtBranchMailID1.Text), "'", "''") & "',"
                StrColumn = StrColumn & "BranchMailID2,"
                StrInsert = StrInsert & "'" & Replace(Trim(TxtBranchMailID2.Text), "'", "''") & "',"
                StrColumn = StrColumn & "DefaultMailID,"
                StrInsert = StrInsert & "'" & Replace(Trim(TxtDeaultMailID.Text), "'", "''") & "',"

                StrColumn = StrColumn & "DepartmentCell,"
                StrInsert = StrInsert & "'" & Replace(Trim(TxtDepartmentSMS.Text), "'", "''") & "',"

                StrColumn = StrColumn & "PersonCell,"
                StrInsert = StrInsert & "'" & Replace(Trim(TxtPersonSMS.Text), "'", "''") & "',"

                StrColumn = StrColumn & "BranchCell,"
                StrInsert = StrInsert & "'" & Replace(Trim(TxtBranchSMS.Text), "'", "''") & "',"

                StrColumn = StrColumn & "DefaultCell,"
                StrInsert = StrInsert & "'" & Replace(Trim(TxtDefaultSMS.Text), "'", "''") & "',"

                StrColumn = StrColumn & "OtherSMS,"
                StrInsert = StrInsert & "'" & Replace(Trim(TxtOthSMS.Text), "'", "''") & "',"

                StrColumn = StrColumn & "File1,"
                StrInsert = StrInsert & "'" & Replace(Trim(TxtAttachFile1.Text), "'", "''") & "',"
                StrColumn = StrColumn & "File2,"
                StrInsert = StrInsert & "'" & Replace(Trim(TxtAttachFile2.Text), "'", "''") & "',"
                StrColumn = StrColumn & "File3,"
                StrInsert = StrInsert & "'" & Replace(Trim(TxtAttachFile3.Text), "'", "''") & "',"
                StrColumn = StrColumn & "File4,"
                StrInsert = StrInsert & "'" & Replace(Trim(TxtAttachFile4.Text), "'", "''") & "',"
                StrColumn = StrColumn & "File5,"
                StrInsert = StrInsert & "'" & Replace(Trim(TxtAttachFile5.Text), "'", "''") & "',"

                StrColumn = StrColumn & "Status,"
                If chkstatus.Checked = True Then
                    StrInsert = StrInsert & "'Y',"
                Else
                    StrInsert = StrInsert & "'N',"
                End If

                StrColumn = StrColumn & "de"
                StrInsert = StrInsert & "'N'"

                MainForm.StrSqlT.CommandText = "insert into WorkTran(" & StrColumn & ") values (" & StrInsert & ")"
                MainForm.StrSqlT.ExecuteNonQuery()

                ' WorkDetails gets a shorter copy of the same entry. The remarks go into both
                ' Remarks and WorkDetail, with the same RefNo, TranID and YearControl that link it
                ' to the WorkTran row.
                StrColumn = "TranDate,"
                StrInsert = "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "DueDate,"
                StrInsert = StrInsert & "'" & Format(DtpDueDate.Value, "dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "Remarks,"
                StrInsert = StrInsert & "'" & Replace(Trim(TxtRemarks.Text), "'", "''") & "',"
                StrColumn = StrColumn & "WorkDetail,"
                StrInsert = StrInsert & "'" & Replace(Trim(TxtRemarks.Text), "'", "''") & "',"
                StrColumn = StrColumn & "Branch,"
                StrInsert = StrInsert & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
                StrColumn = StrColumn & "RefNo,"
                StrInsert = StrInsert & TranRefNo & ","
                StrColumn = StrColumn & "TranID,"
                StrInsert = StrInsert & WorkTranID & ","
                StrColumn = StrColumn & "YearControl,"
                StrInsert = StrInsert & "'" & Replace(Yearcontrol, "'", "''") & "',"
                StrColumn = StrColumn & "ProjectCode,"
                StrInsert = StrInsert & Val(Trim(Mid(cboProject.Text, InStr(Trim(cboProject.Text), "`") + 1))) & ","

                StrColumn = StrColumn & "Node_Id,"
                StrInsert = StrInsert & "'" & Replace(Trim(conset.Node_Id), "'", "''") & "',"
                StrColumn = StrColumn & "UpStaff,"
                StrInsert = StrInsert & Val(conset.UserCode) & ","
                StrColumn = StrColumn & "updated,"
                StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "uptime,"
                StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                StrColumn = StrColumn & "edi,"
                If EntMode = 2 Then
                    StrInsert = StrInsert & "'Y',"
                Else
                    StrInsert = StrInsert & "'N',"
                End If
                StrColumn = StrColumn & "de"
                StrInsert = StrInsert & "'N'"

                MainForm.StrSqlT.CommandText = "insert into WorkDetails(" & StrColumn & ") values (" & StrInsert & ")"
                MainForm.StrSqlT.ExecuteNonQuery()
            End If
            ' The flag is cleared inside the transaction, so the change becomes visible only with
            ' the commit.
            MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='N'"
            MainForm.StrSqlT.ExecuteNonQuery()
            Dim mailid As String = ""
            Dim pwd As String = ""
            ' Mail settings come from parameter rows; a blank host or port falls back to a default
            ' host and port 587.
            Dim portno As String = Trim(conset.SKPARAMCONTROL("EMAILSERVERPORTNO", "PARAMTEXT"))
            Dim smtpserver As String = Trim(conset.SKPARAMCONTROL("EMAILSERVERNAME", "PARAMTEXT"))
            If Trim(smtpserver) = "" Then smtpserver = "smtp.gmail.com"
            If Trim(portno) = "" Then portno = "587"
            Dim projectemail As String = "Work Scheduler"
            ' Mail is attempted only when both a sender address and a password are set. It runs
            ' before the commit, so a sending error goes to errpart and the save is rolled back or
            ' retried along with it.
            If Trim(mailid) <> "" And Trim(pwd) <> "" Then
                Dim client As New System.Net.Mail.SmtpClient
                client.Credentials = New System.Net.NetworkCredential(mailid, pwd)
                client.Port = portno
                client.Host = smtpserver
                client.EnableSsl = True
                Dim mail As New System.Net.Mail.MailMessage
                mail = New System.Net.Mail.MailMessage
                ' Recipients start with the default address. For an unfinished entry, each
                ' non-blank department, branch, person and other address is appended after a
                ' comma; a finished entry goes to the default address only.
                Dim emailid As String = TxtDeaultMailID.Text
                If chkstatus.Checked = False Then
                    If Trim(TxtDepartmentMailID.Text) <> "" Then
                        emailid = emailid & "," & Trim(TxtDepartmentMailID.Text)
                    End If
                    If Trim(TxtDepartmentMailId1.Text) <> "" Then
                        emailid = emailid & "," & Trim(TxtDepartmentMailId1.Text)
                    End If
                    If Trim(TxtDepartmentMailID2.Text) <> "" Then
                        emailid = emailid & "," & Trim(TxtDepartmentMailID2.Text)
                    End If
                    If Trim(TxtBranchMailID.Text) <> "" Then
                        emailid = emailid & "," & Trim(TxtBranchMailID.Text)
                    End If
                    If Trim(TxtBranchMailID1.Text) <> "" Then
                        emailid = emailid & "," & Trim(TxtBranchMailID1.Text)
                    End If
                    If Trim(TxtBranchMailID2.Text) <> "" Then
                        emailid = emailid & "," & Trim(TxtBranchMailID2.Text)
                    End If
                    If Trim(TxtPersonMailID.Text) <> "" Then
                        emailid = emailid & "," & Trim(TxtPersonMailID.Text)
                    End If
                    If Trim(TxtOthMailID.Text) <> "" Then
                        emailid = emailid & "," & Trim(TxtOthMailID.Text)
                    End If
                End If
                ' Each comma-separated entry becomes a To address. An empty default address gives
                ' an empty first entry, and its Add raises an error that is handled at errpart.
                Dim TOMail() As String = emailid.Split(",")
                mail.From = New System.Net.Mail.MailAddress(mailid, projectemail, System.Text.Encoding.UTF8)
                Dim colIndx As Byte
                For colIndx = 0 To TOMail.Length - 1
                    mail.To.Add(TOMail(colIndx))
                Next
                mail.Subject = "Work Details"
                ' A finished entry's mail carries the work remarks, then two spaces, then the
                ' finished remarks.
                If chkstatus.Checked = True Then
                    mail.Subject = "Finished Work Details"
                    mail.Body = TxtRemarks.Text & "  " & Trim(TxtFinishedRemarks.Text)
                Else
                    mail.Subject = "Work Details"
                    mail.Body = TxtRemarks.Text
                End If
                mail.DeliveryNotificationOptions = System.Net.Mail.DeliveryNotificationOptions.OnFailure
                mail.ReplyTo = New System.Net.Mail.MailAddress(TxtDeaultMailID.Text)
                client.Send(mail)
            End If
errpart:
            If Trim(Err.Description) <> "" Then
                ' Yes rolls back if a transaction was started and goes back to StartSave for a
                ' complete new attempt, including fresh counters. No rolls back and falls through
                ' to the form reset without saving.
                If MsgBox(Err.Description & "Are You Continue", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    Err.Description = ""
                    If Firstsave = 1 Then TRANS.Rollback()
                    Err.Description = ""
                    Resume StartSave
                End If
                Err.Description = ""
                If Firstsave = 1 Then TRANS.Rollback()
            Else
                ' The commit makes the new counters, the row changes and the cleared Lok flag
                ' visible together.
                TRANS.Commit()
                MsgBox("TranID : " & WorkTranID, MsgBoxStyle.MsgBoxSetForeground + MsgBoxStyle.Information, "A.Sample")
                ' Print.txt is overwritten on every successful save using file number 1. Each
                ' label is padded to 12 characters, so the colons line up; for example, "RefNo"
                ' plus 7 spaces is 12.
                ' The record is already committed, so a failure writing Print.txt is passed over
                ' and FileClose still runs.
                On Error Resume Next
                FileOpen(1, conset.SKCurDir & "\Print.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
                PrintLine(1, "RefNo" & Space(7) & ":" & Val(TranRefNo))
                PrintLine(1, "RecIssNo" & Space(4) & ":" & Val(WorkTranID))
                PrintLine(1, "BillType" & Space(4) & ":" & "J")
                PrintLine(1, "YearControl" & Space(1) & ":" & Trim(Yearcontrol))
                PrintLine(1, "BillDate" & Space(4) & ":" & Format(DtpTranDate.Value, "dd/MMM/yyyy"))
                FileClose(1)
            End If
            ' Runs after a commit and after a declined retry alike.
            cls()
            CmdAdd.Focus()

        Else
            ' Reached when the user answers No, or when EntMode led to no question being asked.
            MsgBox("No Record Save")
            CmdSave.Focus()
            Exit Sub
        End If
    End Sub
End Class
