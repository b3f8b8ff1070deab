Imports C1.Win.C1FlexGrid
Imports System.Net.Mail
Imports System.Windows.Forms

''' <summary>
''' Form that runs on a timer to do several jobs. It turns due work-schedule entries into e-mails
''' and queued SMS rows. It sends queued SMSTable rows through an HTTP gateway chosen by compcode.
''' It also lets an operator list, mark, soft-delete, resend and archive those rows. The timer tick
''' does the periodic work, and the Start and Stop buttons only toggle it. The three list buttons
''' switch the timer off before filling the Msf grid.
''' </summary>
Public Class FrmSMS
    ''' <summary>
    ''' Reused message object; WorkSchedule replaces it with a new MailMessage on every call and
    ''' disposes it after sending.
    ''' </summary>
    Dim mail As New MailMessage
    Dim R As Integer
    ''' <summary>
    ''' Counts timer ticks from 0. Log maintenance runs when the count has reached 500 and the count
    ''' is then reset. So maintenance first runs on tick 501 and then on every 500th tick after
    ''' that.
    ''' </summary>
    Private SmsCnt As Integer
    Dim EntMode As Integer
    Dim SkCon As String
    ''' <summary>
    ''' Column list and matching value list (with STRUPDATE) for the SMSTable inserts built in the
    ''' tick handler; columns and values are appended in step, so the nth column takes the nth
    ''' value.
    ''' </summary>
    Dim StrColumn, StrInsert As String
    ''' <summary>
    ''' Which list the Msf grid shows: Pending, Error or Send, set by the three list buttons;
    ''' Msf_KeyDown allows Delete only for Pending and S only for Send or Error.
    ''' </summary>
    Dim StrType As String
    Dim HoCon As Boolean
    ''' <summary>
    ''' SmsDatabase, SmsTable, SmsMobileNo, SmsMessages and SmsSend name an external table and its
    ''' mobile, message and sent-flag columns. They are read from parameters once and kept. If any
    ''' of the five is blank, all five are read again.
    ''' </summary>
    Dim SmsDatabase As String
    Dim SmsTable As String
    Dim SmsMobileNo As String
    Dim SmsInsertDate As String
    Dim SmsCuscode As String
    Dim SmsMessages As String
    Dim SmsSend As String
    Dim SmsPortNoS As String
    Dim SmsInsertTime As String
    Dim STRUPDATE As String
    ''' <summary>
    ''' Does all the periodic work in a fixed order. Every 500 ticks it does database log
    ''' maintenance. Then, for some company codes, it sends work-schedule e-mails, queues SMS rows
    ''' for due and started work and creates the next occurrence of recurring work. Then, for some
    ''' codes, it queues rows from an external SMS table. Finally, if SMSSENDYESNO is Y, it sends
    ''' and marks every unsent, undeleted SMSTable row. Mail, queueing and sending record progress
    ''' in flag columns, so a row left unflagged in one tick is selected again on a later one.
    ''' </summary>
    Private Sub SkTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        Dim SmsText As String
        Dim CellNo As String
        Dim PictPath, MailID, EMAILPASSWORD, EmailServerPortNo, EmailServerName As String
        Dim SmsApiHost, SmsApiMailID, SmsApiPassword As String
        Dim mdbfields As String
        Dim APIcode As String
        Dim UpdateQuery As String
        Dim sdrred, sdrS As SqlClient.SqlDataReader
        Dim cmdS As SqlClient.SqlCommand
        Dim DbName As String
        Dim Dcon As SqlClient.SqlConnection
        Dim sdrdb, sdrBackdb As SqlClient.SqlDataReader
        ' Local loop index for the three databases; it hides the class field R inside this
        ' handler.
        Dim R As Integer
        ' The counter is reset here and incremented below, so after a maintenance tick the count
        ' restarts at 1.
        If SmsCnt >= 500 Then
            SmsCnt = 0
            ' R = 0, 1 and 2 pick the main, transaction and backup databases in turn.
            For R = 0 To 2
                ' An error in the steps for one database jumps to Lekic at the end of the loop
                ' body, which skips that database's remaining steps and moves on to the next one.
                On Error GoTo Lekic
                DbName = ""
                If R = 0 Then
                    DbName = conset.MAINDB
                ElseIf R = 1 Then
                    DbName = conset.TRANDB
                ElseIf R = 2 Then
                    DbName = conset.BACKDB
                End If
                Dcon = New SqlClient.SqlConnection
                Dcon.ConnectionString = conset.MastStr
                Dcon.Open()
                ' Recovery is switched to SIMPLE through a connection built from conset.MastStr,
                ' not one opened on the database being altered. That connection is closed before
                ' one is opened on the database itself.
                sdrdb = conset.SKDATA("ALTER DATABASE [" & Trim(DbName) & "] SET RECOVERY SIMPLE WITH NO_WAIT", Dcon)
                If Dcon.State <> ConnectionState.Closed Then Dcon.Close()
                Dcon = conset.SKConnection(Trim(DbName))
                ' File id 2 in SYSFILES is the database's first log file; its logical name is what
                ' DBCC SHRINKFILE takes.
                sdrdb = conset.SKDATA("SELECT NAME FROM SYSFILES WHERE FILEID = 2", Dcon)
                If sdrdb.Read = True Then
                    Dim LogFileName As String = Trim(sdrdb.Item("Name"))
                    sdrdb.Close()
                    ' Errors from the shrink are ignored so that the database is still put back
                    ' into FULL recovery below; the jump-to-Lekic handler is restored straight
                    ' after.
                    On Error Resume Next
                    ' Shrinks the log file towards a target size of 1 MB.
                    sdrBackdb = conset.SKDATA(" dbcc shrinkfile(" & LogFileName & ",1)", Dcon)
                    On Error GoTo Lekic
                End If
                If Dcon.State <> ConnectionState.Closed Then Dcon.Close()
                Dcon.ConnectionString = conset.MastStr
                Dcon.Open()
                ' Returns the database to FULL recovery, again through the master connection
                ' string.
                sdrdb = conset.SKDATA("ALTER DATABASE [" & Trim(DbName) & "] SET RECOVERY FULL WITH NO_WAIT", Dcon)
                If Dcon.State <> ConnectionState.Closed Then Dcon.Close()
                Dcon.ConnectionString = conset.MastStr
                Dcon.Open()
                Dcon.Close()
Lekic:
            Next
        End If
        ' The counter rises by one on every tick, including the tick that just reset it to 0.
        SmsCnt = Val(SmsCnt) + 1

        'Api URL Parameters
        SmsApiHost = "api.cutesms.in"
        ' Account values used only by the gateway branch whose URL is built from SmsApiHost,
        ' SmsApiMailID, SmsApiPassword and SmsSender.
        SmsApiMailID = "smsaccount@example.com"
        CellNo = ""
        SmsText = ""
        ' Holds the second 160-character part of a long message while the first part is sent;
        ' cleared for every row.
        Dim OldMessage As String
        OldMessage = ""
        SmsApiPassword = "YOUR_API_PASSWORD"
        Dim SmsSender As String
        SmsSender = "YOUR_SENDER_ID"
        mdbfields = ""
        ' Mail settings are read from the parameter table on every tick. They are the folder that
        ' attachment names are resolved against, the sender address (lower-cased) and password,
        ' and the SMTP host and port.
        PictPath = conset.SKPARAMCONTROL("CateloguePictPath", "PARAMTEXT")
        MailID = LCase(conset.SKPARAMCONTROL("EMAIL_ID", "PARAMTEXT"))
        EMAILPASSWORD = conset.SKPARAMCONTROL("EMAIL_PASSWORD", "PARAMTEXT")
        EmailServerPortNo = Trim(conset.SKPARAMCONTROL("EMAILSERVERPORTNO", "PARAMTEXT"))
        EmailServerName = Trim(conset.SKPARAMCONTROL("EMAILSERVERNAME", "PARAMTEXT"))
        ' A blank host or port falls back to fixed defaults; with port 587 WorkSchedule also
        ' switches SSL on.
        If Trim(EmailServerName) = "" Then EmailServerName = "smtp.gmail.com"
        If Trim(EmailServerPortNo) = "" Then EmailServerPortNo = "587"
        ' The work-schedule stage runs only for a fixed list of company codes.
        If UCase(Trim(compcode)) = "ANNAI" Or UCase(Trim(compcode)) = "ANNA0" Or UCase(Trim(compcode)) = "AEJ12" Then
            ' mdbfields is the WorkTran column list, used on both sides of the insert-select
            ' statements so rows move between WorkTran and the temp table column for column.
            mdbfields = conset.FetchCol("worktran", "", conset.TranCon, 1)
            ' SKCLEAR is called on this node's temp table, SKWorkTranTMP plus Node_Id. The table
            ' is then re-created by select into with where 1=2, which copies WorkTran's columns
            ' but no rows. The whole stage runs only when SKCREATE returns True.
            SKCLEAR("SKWorkTranTMP" & Trim(conset.Node_Id), conset.TranCon)
            If SKCREATE("select * into SKWorkTranTMP" & Trim(conset.Node_Id) & " from WorkTran where 1=2 ", conset.TranCon) = True Then

                ' cmdS carries every update and insert in this stage on conset.MainCon, while the
                ' readers run on conset.TranCon. Without MARS a connection cannot run commands
                ' while it has an open reader, so the two connections must differ. The command's
                ' connection is closed if open and then opened.
                sdrS = conset.SKDATA("select * from smstable where 1=2 ", conset.MainCon)
                sdrS.Close()
                cmdS = New SqlClient.SqlCommand("select * from smstable where 1=2", conset.MainCon)
                If cmdS.Connection.State <> ConnectionState.Closed Then
                    cmdS.Connection.Close()
                End If
                cmdS.Connection.Open()

                ' The six mail passes run only when both a sender address and a password are
                ' configured.
                If Trim(MailID) <> "" And Trim(EMAILPASSWORD) <> "" Then
                    ' First pass, reminders to the person, selects rows that meet all of these:
                    ' not yet mailed, due time reached, an address is set, PersonMail is Y, and
                    ' due time differs from work time. WorkTimes is WorkTime as dd/mm/yyyy (style
                    ' 103) plus the trimmed last seven characters of style 100, e.g. 9:05AM.
                    ' PersonName is the first operator whose code matches UpStaff.
                    sdrred = conset.SKDATA("select CONVERT(VARCHAR,D.WorkTime, 103) + ' ' + LTrim(Right(CONVERT(VARCHAR(20), D.WorkTime, 100),7)) WorkTimes,(select Top 1 OperName from " & MAINDB & ".Dbo.operator where Oper_Code=D.UpStaff) PersonName,* from WorkTran D where isnull(DueMailSend,'')<>'Y' and duetime<=GETDATE() and isnull(PersonMailID,'')<>'' and isnull(PersonMail,'')='Y' and DueTime<>WorkTime ", conset.TranCon)
                    Do While sdrred.Read
                        ' The mail body is WorkTimes, a hyphen, WorkDetail, " By " and the
                        ' operator name. WorkSchedule returns True only when the SMTP send did not
                        ' throw.
                        If WorkSchedule(compcode, PictPath, MailID, EMAILPASSWORD, LCase(Trim(sdrred.Item("PersonMailID") & "")), Trim(sdrred.Item("WorkTimes") & "") & "-" & Trim(sdrred.Item("WorkDetail") & "") & " By " & Trim(sdrred.Item("PersonName") & ""), Trim(sdrred.Item("File1") & ""), Trim(sdrred.Item("File2") & ""), EmailServerPortNo, EmailServerName) = True Then
                            ' The flag is set only after a successful send, so a failed mail stays
                            ' eligible on the next tick; cmdS runs on the main connection, so the
                            ' update names TRANDB explicitly.
                            cmdS.CommandText = "UpDate " & conset.TRANDB & ".Dbo.WorkTran Set DueMailSend='Y' where Rno=" & Val(sdrred.Item("Rno") & "")
                            cmdS.ExecuteNonQuery()
                        End If
                    Loop
                    sdrred.Close()
                    ' Branch-address variant of the pass above with its own flag; only a non-empty
                    ' BranchMailID is required, no opt-in column is checked.
                    sdrred = conset.SKDATA("select CONVERT(VARCHAR,D.WorkTime, 103) + ' ' + LTrim(Right(CONVERT(VARCHAR(20), D.WorkTime, 100),7)) WorkTimes,(select Top 1 OperName from " & MAINDB & ".Dbo.operator where Oper_Code=D.UpStaff) PersonName,* from WorkTran D where isnull(DueBranchMailSend,'')<>'Y' and duetime<=GETDATE() and isnull(BranchMailID,'')<>''  and DueTime<>WorkTime ", conset.TranCon)
                    Do While sdrred.Read
                        If WorkSchedule(compcode, PictPath, MailID, EMAILPASSWORD, LCase(Trim(sdrred.Item("BranchMailID") & "")), Trim(sdrred.Item("WorkTimes") & "") & "-" & Trim(sdrred.Item("WorkDetail") & "") & " By " & Trim(sdrred.Item("PersonName") & ""), Trim(sdrred.Item("File1") & ""), Trim(sdrred.Item("File2") & ""), EmailServerPortNo, EmailServerName) = True Then
                            cmdS.CommandText = "UpDate " & conset.TRANDB & ".Dbo.WorkTran Set DueBranchMailSend='Y' where Rno=" & Val(sdrred.Item("Rno") & "")
                            cmdS.ExecuteNonQuery()
                        End If
                    Loop
                    sdrred.Close()
                    ' Department-address variant of the due-time pass, with its own sent flag.
                    sdrred = conset.SKDATA("select CONVERT(VARCHAR,D.WorkTime, 103) + ' ' + LTrim(Right(CONVERT(VARCHAR(20), D.WorkTime, 100),7)) WorkTimes,(select Top 1 OperName from " & MAINDB & ".Dbo.operator where Oper_Code=D.UpStaff) PersonName,* from WorkTran D where isnull(DueDepartmentMailSend,'')<>'Y' and duetime<=GETDATE() and isnull(DepartmentMailID,'')<>''  and DueTime<>WorkTime ", conset.TranCon)
                    Do While sdrred.Read
                        If WorkSchedule(compcode, PictPath, MailID, EMAILPASSWORD, LCase(Trim(sdrred.Item("DepartmentMailID") & "")), Trim(sdrred.Item("WorkTimes") & "") & "-" & Trim(sdrred.Item("WorkDetail") & "") & " By " & Trim(sdrred.Item("PersonName") & ""), Trim(sdrred.Item("File1") & ""), Trim(sdrred.Item("File2") & ""), EmailServerPortNo, EmailServerName) = True Then
                            cmdS.CommandText = "UpDate " & conset.TRANDB & ".Dbo.WorkTran Set DueDepartmentMailSend='Y' where Rno=" & Val(sdrred.Item("Rno") & "")
                            cmdS.ExecuteNonQuery()
                        End If
                    Loop
                    sdrred.Close()
                    ' This and the next two passes repeat the three due-time passes for the work
                    ' time itself. They use WorkTime, the Work… mail flags and no DueTime <>
                    ' WorkTime condition.
                    sdrred = conset.SKDATA("select CONVERT(VARCHAR,D.WorkTime, 103) + ' ' + LTrim(Right(CONVERT(VARCHAR(20), D.WorkTime, 100),7)) WorkTimes,(select Top 1 OperName from " & MAINDB & ".Dbo.operator where Oper_Code=D.UpStaff) PersonName,* from WorkTran D where isnull(WorkMailSend,'')<>'Y' and worktime<=GETDATE()  and isnull(PersonMailID,'')<>'' and isnull(PersonMail,'')='Y' ", conset.TranCon)
                    Do While sdrred.Read
                        If WorkSchedule(compcode, PictPath, MailID, EMAILPASSWORD, LCase(Trim(sdrred.Item("PersonMailID") & "")), Trim(sdrred.Item("WorkTimes") & "") & "-" & Trim(sdrred.Item("WorkDetail") & "") & " By " & Trim(sdrred.Item("PersonName") & ""), Trim(sdrred.Item("File1") & ""), Trim(sdrred.Item("File2") & ""), EmailServerPortNo, EmailServerName) = True Then
                            cmdS.CommandText = "UpDate " & conset.TRANDB & ".Dbo.WorkTran Set WorkMailSend='Y' where Rno=" & Val(sdrred.Item("Rno") & "")
                            cmdS.ExecuteNonQuery()
                        End If
                    Loop
                    sdrred.Close()
                    sdrred = conset.SKDATA("select CONVERT(VARCHAR,D.WorkTime, 103) + ' ' + LTrim(Right(CONVERT(VARCHAR(20), D.WorkTime, 100),7)) WorkTimes,(select Top 1 OperName from " & MAINDB & ".Dbo.operator where Oper_Code=D.UpStaff) PersonName,* from WorkTran D where isnull(WorkBranchMailSend,'')<>'Y' and worktime<=GETDATE()  and isnull(BranchMailID,'')<>'' ", conset.TranCon)
                    Do While sdrred.Read
                        If WorkSchedule(compcode, PictPath, MailID, EMAILPASSWORD, LCase(Trim(sdrred.Item("BranchMailID") & "")), Trim(sdrred.Item("WorkTimes") & "") & "-" & Trim(sdrred.Item("WorkDetail") & "") & " By " & Trim(sdrred.Item("PersonName") & ""), Trim(sdrred.Item("File1") & ""), Trim(sdrred.Item("File2") & ""), EmailServerPortNo, EmailServerName) = True Then
                            cmdS.CommandText = "UpDate " & conset.TRANDB & ".Dbo.WorkTran Set WorkBranchMailSend='Y' where Rno=" & Val(sdrred.Item("Rno") & "")
                            cmdS.ExecuteNonQuery()
                        End If
                    Loop
                    sdrred.Close()
                    sdrred = conset.SKDATA("select CONVERT(VARCHAR,D.WorkTime, 103) + ' ' + LTrim(Right(CONVERT(VARCHAR(20), D.WorkTime, 100),7)) WorkTimes,(select Top 1 OperName from " & MAINDB & ".Dbo.operator where Oper_Code=D.UpStaff) PersonName,* from WorkTran D where isnull(WorkDepartmentMailSend,'')<>'Y' and worktime<=GETDATE()  and isnull(DepartmentMailID,'')<>'' ", conset.TranCon)
                    Do While sdrred.Read
                        If WorkSchedule(compcode, PictPath, MailID, EMAILPASSWORD, LCase(Trim(sdrred.Item("DepartmentMailID") & "")), Trim(sdrred.Item("WorkTimes") & "") & "-" & Trim(sdrred.Item("WorkDetail") & "") & " By " & Trim(sdrred.Item("PersonName") & ""), Trim(sdrred.Item("File1") & ""), Trim(sdrred.Item("File2") & ""), EmailServerPortNo, EmailServerName) = True Then
                            cmdS.CommandText = "UpDate " & conset.TRANDB & ".Dbo.WorkTran Set WorkDepartmentMailSend='Y' where Rno=" & Val(sdrred.Item("Rno") & "")
                            cmdS.ExecuteNonQuery()
                        End If
                    Loop
                    sdrred.Close()
                End If

                ' Due-time SMS queueing, where each selected row yields up to three SMSTable rows:
                ' department, person and branch numbers whose SMS flag is Y. Unlike the mail
                ' passes, the query has no number filter, so rows without any number are still
                ' flagged and copied below.
                sdrred = conset.SKDATA("select CONVERT(VARCHAR,D.WorkTime, 103) + ' ' + LTrim(Right(CONVERT(VARCHAR(20), D.WorkTime, 100),7)) WorkTimes,(select Top 1 OperName from " & MAINDB & ".Dbo.operator where Oper_Code=D.UpStaff) PersonName,* from WorkTran D where isnull(DueSend,'')<>'Y' and duetime<=GETDATE()  and DueTime<>WorkTime ", conset.TranCon)
                Do While sdrred.Read
                    ' Each insert sets the Message text, insert date as dd/MMM/yyyy, and insert
                    ' time as unpadded hours:minutes:seconds (e.g. 9:5:7). It also sets SEND to N
                    ' for the sending stage, an empty PORTNO, this node's id, CUSCODE 0 and the
                    ' number. Single quotes are doubled so the text stays one SQL literal.
                    If Trim(sdrred.Item("DepartmentCell") & "") <> "" And UCase(Trim(sdrred.Item("DepartmentSMS") & "")) = "Y" Then
                        StrColumn = "Message"
                        STRUPDATE = "'" & Replace(Trim(sdrred.Item("WorkTimes") & "") & "-" & Trim(sdrred.Item("WorkDetail") & "") & " By " & Trim(sdrred.Item("PersonName") & ""), "'", "''") & "'"
                        StrColumn = StrColumn & ",INSERTDATE"
                        STRUPDATE = STRUPDATE & ",'" & Now.ToString("dd/MMM/yyyy") & "'"
                        StrColumn = StrColumn & ",INSERTTIME"
                        STRUPDATE = STRUPDATE & ",'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "'"
                        StrColumn = StrColumn & ",SEND"
                        STRUPDATE = STRUPDATE & ",'N'"
                        StrColumn = StrColumn & ",PORTNO"
                        STRUPDATE = STRUPDATE & ",''"
                        StrColumn = StrColumn & ",Node_Id"
                        STRUPDATE = STRUPDATE & ",'" & Trim(conset.Node_Id) & "'"
                        ' CUSCODE and Mobile are named together, then their values 0 and the
                        ' number are appended in the same order, keeping columns and values
                        ' aligned.
                        StrColumn = StrColumn & ",CUSCODE"
                        StrColumn = StrColumn & ",Mobile"
                        STRUPDATE = STRUPDATE & ",0"
                        STRUPDATE = STRUPDATE & ",'" & Replace(Trim(sdrred.Item("DepartmentCell") & ""), "'", "''") & "'"
                        cmdS.CommandText = "insert into SMSTable(" & StrColumn & ") values (" & STRUPDATE & ")"
                        cmdS.ExecuteNonQuery()
                    End If
                    ' Same insert for the person's number.
                    If Trim(sdrred.Item("PersonCell") & "") <> "" And UCase(Trim(sdrred.Item("PersonSMS") & "")) = "Y" Then
                        StrColumn = "Message"
                        STRUPDATE = "'" & Replace(Trim(sdrred.Item("WorkTimes") & "") & "-" & Trim(sdrred.Item("WorkDetail") & "") & " By " & Trim(sdrred.Item("PersonName") & ""), "'", "''") & "'"
                        StrColumn = StrColumn & ",INSERTDATE"
                        STRUPDATE = STRUPDATE & ",'" & Now.ToString("dd/MMM/yyyy") & "'"
                        StrColumn = StrColumn & ",INSERTTIME"
                        STRUPDATE = STRUPDATE & ",'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "'"
                        StrColumn = StrColumn & ",SEND"
                        STRUPDATE = STRUPDATE & ",'N'"
                        StrColumn = StrColumn & ",PORTNO"
                        STRUPDATE = STRUPDATE & ",''"
                        StrColumn = StrColumn & ",Node_Id"
                        STRUPDATE = STRUPDATE & ",'" & Trim(conset.Node_Id) & "'"
                        StrColumn = StrColumn & ",CUSCODE"
                        StrColumn = StrColumn & ",Mobile"
                        STRUPDATE = STRUPDATE & ",0"
                        STRUPDATE = STRUPDATE & ",'" & Replace(Trim(sdrred.Item("PersonCell") & ""), "'", "''") & "'"
                        cmdS.CommandText = "insert into SMSTable(" & StrColumn & ") values (" & STRUPDATE & ")"
                        cmdS.ExecuteNonQuery()
                    End If
                    ' Same insert for the branch number.
                    If Trim(sdrred.Item("BranchCell") & "") <> "" And UCase(Trim(sdrred.Item("BranchSMS") & "")) = "Y" Then
                        StrColumn = "Message"
                        STRUPDATE = "'" & Replace(Trim(sdrred.Item("WorkTimes") & "") & "-" & Trim(sdrred.Item("WorkDetail") & "") & " By " & Trim(sdrred.Item("PersonName") & ""), "'", "''") & "'"
                        StrColumn = StrColumn & ",INSERTDATE"
                        STRUPDATE = STRUPDATE & ",'" & Now.ToString("dd/MMM/yyyy") & "'"
                        StrColumn = StrColumn & ",INSERTTIME"
                        STRUPDATE = STRUPDATE & ",'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "'"
                        StrColumn = StrColumn & ",SEND"
                        STRUPDATE = STRUPDATE & ",'N'"
                        StrColumn = StrColumn & ",PORTNO"
                        STRUPDATE = STRUPDATE & ",''"
                        StrColumn = StrColumn & ",Node_Id"
                        STRUPDATE = STRUPDATE & ",'" & Trim(conset.Node_Id) & "'"
                        StrColumn = StrColumn & ",CUSCODE"
                        StrColumn = StrColumn & ",Mobile"
                        STRUPDATE = STRUPDATE & ",0"
                        STRUPDATE = STRUPDATE & ",'" & Replace(Trim(sdrred.Item("BranchCell") & ""), "'", "''") & "'"
                        cmdS.CommandText = "insert into SMSTable(" & StrColumn & ") values (" & STRUPDATE & ")"
                        cmdS.ExecuteNonQuery()
                    End If
                    ' DueSend is set whether or not any SMS was queued, so each row is handled by
                    ' this pass once.
                    cmdS.CommandText = "UpDate " & conset.TRANDB & ".Dbo.WorkTran Set DueSend='Y' where Rno=" & Val(sdrred.Item("Rno") & "")
                    cmdS.ExecuteNonQuery()
                    ' The row is copied after DueSend is set, so the copy carries that flag until
                    ' the clearing updates below. Only rows handled in this pass are copied, so
                    ' only they can get a next occurrence.
                    cmdS.CommandText = "insert into " & conset.TRANDB & ".Dbo.SKWorkTranTMP" & Trim(conset.Node_Id) & "(" & mdbfields & ") select " & mdbfields & " from " & conset.TRANDB & ".Dbo.WorkTran where Rno=" & Val(sdrred.Item("Rno") & "")
                    cmdS.ExecuteNonQuery()
                Loop
                sdrred.Close()
                ' Work-time SMS queueing: the same three inserts, recorded with WorkSend; these
                ' rows are not copied to the temp table.
                sdrred = conset.SKDATA("select CONVERT(VARCHAR,D.WorkTime, 103) + ' ' + LTrim(Right(CONVERT(VARCHAR(20), D.WorkTime, 100),7)) WorkTimes,(select Top 1 OperName from " & MAINDB & ".Dbo.operator where Oper_Code=D.UpStaff) PersonName,* from WorkTran D where isnull(WorkSend,'')<>'Y' and worktime<=GETDATE() ", conset.TranCon)
                Do While sdrred.Read
                    If Trim(sdrred.Item("DepartmentCell") & "") <> "" And UCase(Trim(sdrred.Item("DepartmentSMS") & "")) = "Y" Then
                        StrColumn = "Message"
                        STRUPDATE = "'" & Replace(Trim(sdrred.Item("WorkTimes") & "") & "-" & Trim(sdrred.Item("WorkDetail") & "") & " By " & Trim(sdrred.Item("PersonName") & ""), "'", "''") & "'"
                        StrColumn = StrColumn & ",INSERTDATE"
                        STRUPDATE = STRUPDATE & ",'" & Now.ToString("dd/MMM/yyyy") & "'"
                        StrColumn = StrColumn & ",INSERTTIME"
                        STRUPDATE = STRUPDATE & ",'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "'"
                        StrColumn = StrColumn & ",SEND"
                        STRUPDATE = STRUPDATE & ",'N'"
                        StrColumn = StrColumn & ",PORTNO"
                        STRUPDATE = STRUPDATE & ",''"
                        StrColumn = StrColumn & ",Node_Id"
                        STRUPDATE = STRUPDATE & ",'" & Trim(conset.Node_Id) & "'"
                        StrColumn = StrColumn & ",CUSCODE"
                        StrColumn = StrColumn & ",Mobile"
                        STRUPDATE = STRUPDATE & ",0"
                        STRUPDATE = STRUPDATE & ",'" & Replace(Trim(sdrred.Item("DepartmentCell") & ""), "'", "''") & "'"
                        cmdS.CommandText = "insert into SMSTable(" & StrColumn & ") values (" & STRUPDATE & ")"
                        cmdS.ExecuteNonQuery()
                    End If
                    If Trim(sdrred.Item("PersonCell") & "") <> "" And UCase(Trim(sdrred.Item("PersonSMS") & "")) = "Y" Then
                        StrColumn = "Message"
                        STRUPDATE = "'" & Replace(Trim(sdrred.Item("WorkTimes") & "") & "-" & Trim(sdrred.Item("WorkDetail") & "") & " By " & Trim(sdrred.Item("PersonName") & ""), "'", "''") & "'"
                        StrColumn = StrColumn & ",INSERTDATE"
                        STRUPDATE = STRUPDATE & ",'" & Now.ToString("dd/MMM/yyyy") & "'"
                        StrColumn = StrColumn & ",INSERTTIME"
                        STRUPDATE = STRUPDATE & ",'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "'"
                        StrColumn = StrColumn & ",SEND"
                        STRUPDATE = STRUPDATE & ",'N'"
                        StrColumn = StrColumn & ",PORTNO"
                        STRUPDATE = STRUPDATE & ",''"
                        StrColumn = StrColumn & ",Node_Id"
                        STRUPDATE = STRUPDATE & ",'" & Trim(conset.Node_Id) & "'"
                        StrColumn = StrColumn & ",CUSCODE"
                        StrColumn = StrColumn & ",Mobile"
                        STRUPDATE = STRUPDATE & ",0"
                        STRUPDATE = STRUPDATE & ",'" & Replace(Trim(sdrred.Item("PersonCell") & ""), "'", "''") & "'"
                        cmdS.CommandText = "insert into SMSTable(" & StrColumn & ") values (" & STRUPDATE & ")"
                        cmdS.ExecuteNonQuery()
                    End If
                    If Trim(sdrred.Item("BranchCell") & "") <> "" And UCase(Trim(sdrred.Item("BranchSMS") & "")) = "Y" Then
                        StrColumn = "Message"
                        STRUPDATE = "'" & Replace(Trim(sdrred.Item("WorkTimes") & "") & "-" & Trim(sdrred.Item("WorkDetail") & "") & " By " & Trim(sdrred.Item("PersonName") & ""), "'", "''") & "'"
                        StrColumn = StrColumn & ",INSERTDATE"
                        STRUPDATE = STRUPDATE & ",'" & Now.ToString("dd/MMM/yyyy") & "'"
                        StrColumn = StrColumn & ",INSERTTIME"
                        STRUPDATE = STRUPDATE & ",'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "'"
                        StrColumn = StrColumn & ",SEND"
                        STRUPDATE = STRUPDATE & ",'N'"
                        StrColumn = StrColumn & ",PORTNO"
                        STRUPDATE = STRUPDATE & ",''"
                        StrColumn = StrColumn & ",Node_Id"
                        STRUPDATE = STRUPDATE & ",'" & Trim(conset.Node_Id) & "'"
                        StrColumn = StrColumn & ",CUSCODE"
                        StrColumn = StrColumn & ",Mobile"
                        STRUPDATE = STRUPDATE & ",0"
                        STRUPDATE = STRUPDATE & ",'" & Replace(Trim(sdrred.Item("BranchCell") & ""), "'", "''") & "'"
                        cmdS.CommandText = "insert into SMSTable(" & StrColumn & ") values (" & STRUPDATE & ")"
                        cmdS.ExecuteNonQuery()
                    End If
                    cmdS.CommandText = "UpDate " & conset.TRANDB & ".Dbo.WorkTran Set WorkSend='Y' where Rno=" & Val(sdrred.Item("Rno") & "")
                    cmdS.ExecuteNonQuery()
                Loop
                sdrred.Close()
                ' Recurrence step for every temp row. All eight sent flags are cleared, and
                ' WorkTime, DueTime, TranDate and DueDate move forward by one unit chosen by
                ' RemainType: D a day, W a week, M a month, Y a year. A W row with work at 10:00
                ' on a Monday gets a copy at 10:00 the following Monday.
                cmdS.CommandText = "UpDate " & conset.TRANDB & ".Dbo.SKWorkTranTMP" & Trim(conset.Node_Id) & " Set DueMailSend='',DueBranchMailSend='',DueDepartmentMailSend='',WorkMailSend='',WorkBranchMailSend='',WorkDepartmentMailSend='', WorkSend='',DueSend='',WorkTime=DATEADD(DAY,1,worktime),DueTime=DATEADD(DAY,1,Duetime),TranDate=DATEADD(DAY,1,TranDate),DueDate=DATEADD(DAY,1,DueDate) where RemainType='D' "
                cmdS.ExecuteNonQuery()
                cmdS.CommandText = "UpDate " & conset.TRANDB & ".Dbo.SKWorkTranTMP" & Trim(conset.Node_Id) & " Set DueMailSend='',DueBranchMailSend='',DueDepartmentMailSend='',WorkMailSend='',WorkBranchMailSend='',WorkDepartmentMailSend='',WorkSend='',DueSend='',WorkTime=DATEADD(WEEK,1,worktime),DueTime=DATEADD(WEEK,1,Duetime),TranDate=DATEADD(WEEK,1,TranDate),DueDate=DATEADD(WEEK,1,DueDate) where RemainType='W' "
                cmdS.ExecuteNonQuery()
                cmdS.CommandText = "UpDate " & conset.TRANDB & ".Dbo.SKWorkTranTMP" & Trim(conset.Node_Id) & " Set DueMailSend='',DueBranchMailSend='',DueDepartmentMailSend='',WorkMailSend='',WorkBranchMailSend='',WorkDepartmentMailSend='',WorkSend='',DueSend='',WorkTime=DATEADD(MONTH,1,worktime),DueTime=DATEADD(MONTH,1,Duetime),TranDate=DATEADD(MONTH,1,TranDate),DueDate=DATEADD(MONTH,1,DueDate) where RemainType='M' "
                cmdS.ExecuteNonQuery()
                cmdS.CommandText = "UpDate " & conset.TRANDB & ".Dbo.SKWorkTranTMP" & Trim(conset.Node_Id) & " Set DueMailSend='',DueBranchMailSend='',DueDepartmentMailSend='',WorkMailSend='',WorkBranchMailSend='',WorkDepartmentMailSend='',WorkSend='',DueSend='',WorkTime=DATEADD(YEAR,1,worktime),DueTime=DATEADD(YEAR,1,Duetime),TranDate=DATEADD(YEAR,1,TranDate),DueDate=DATEADD(YEAR,1,DueDate) where RemainType='Y' "
                cmdS.ExecuteNonQuery()
                ' RemainType N moves the dates by RemainDays days; a null count is treated as 0,
                ' which leaves the dates where they were.
                cmdS.CommandText = "UpDate " & conset.TRANDB & ".Dbo.SKWorkTranTMP" & Trim(conset.Node_Id) & " Set DueMailSend='',DueBranchMailSend='',DueDepartmentMailSend='',WorkMailSend='',WorkBranchMailSend='',WorkDepartmentMailSend='', WorkSend='',DueSend='',WorkTime=DATEADD(DAY,isnull(RemainDays,0),worktime),DueTime=DATEADD(DAY,isnull(RemainDays,0),Duetime),TranDate=DATEADD(DAY,isnull(RemainDays,0),TranDate),DueDate=DATEADD(DAY,isnull(RemainDays,0),DueDate) where RemainType='N' "
                cmdS.ExecuteNonQuery()
                ' RemainType O rows are dropped and get no next occurrence. Rows whose RemainType
                ' is none of D, W, M, Y, N or O keep their dates and the DueSend flag they were
                ' copied with.
                cmdS.CommandText = "Delete from " & conset.TRANDB & ".Dbo.SKWorkTranTMP" & Trim(conset.Node_Id) & " where isnull(RemainType,'')='O' "
                cmdS.ExecuteNonQuery()
                ' Everything left in the temp table goes back into WorkTran as new rows, which the
                ' passes above select once their times come.
                cmdS.CommandText = "insert into " & conset.TRANDB & ".Dbo.WorkTran (" & mdbfields & ") select " & mdbfields & " from " & conset.TRANDB & ".Dbo.SKWorkTranTMP" & Trim(conset.Node_Id) & " "
                cmdS.ExecuteNonQuery()


                If cmdS.Connection.State <> ConnectionState.Closed Then
                    cmdS.Connection.Close()
                End If
            End If
        End If
        ' Queueing from an external table runs only for another fixed list of company codes.
        If UCase(Trim(compcode)) = "ANNAI" Or UCase(Trim(compcode)) = "ANNA0" Or UCase(Trim(compcode)) = "KOVIL" Then
            ' A value still blank after reloading skips straight to the sending stage.
            If Trim(SmsDatabase) = "" Or Trim(SmsTable) = "" Or Trim(SmsMobileNo) = "" Or Trim(SmsMessages) = "" Or Trim(SmsSend) = "" Then
                SmsDatabase = conset.SKPARAMCONTROL("SMSDATABASE", "PARAMTEXT")
                SmsTable = conset.SKPARAMCONTROL("SMSTABLE", "PARAMTEXT")
                SmsMobileNo = conset.SKPARAMCONTROL("SMSMOBILEFIELD", "PARAMTEXT")
                SmsSend = conset.SKPARAMCONTROL("SMSSENDFIELD", "PARAMTEXT")
                SmsMessages = conset.SKPARAMCONTROL("SMSMESSAGE", "PARAMTEXT")
            End If
            If Trim(SmsDatabase) = "" Then GoTo LekicS
            If Trim(SmsTable) = "" Then GoTo LekicS
            If Trim(SmsMobileNo) = "" Then GoTo LekicS
            If Trim(SmsMessages) = "" Then GoTo LekicS
            If Trim(SmsSend) = "" Then GoTo LekicS
            sdrS = conset.SKDATA("select * from smstable where 1=2 ", conset.MainCon)
            sdrS.Close()
            cmdS = New SqlClient.SqlCommand("select * from smstable where 1=2", conset.MainCon)
            If cmdS.Connection.State <> ConnectionState.Closed Then
                cmdS.Connection.Close()
            End If
            cmdS.Connection.Open()
            ' Rows of the configured table whose sent column is null are queued. Database, table
            ' and column names are placed into the SQL text as read. The table must have an Rno
            ' column for the update below.
            sdrred = conset.SKDATA("select * from " & SmsDatabase & ".Dbo." & SmsTable & " where " & SmsSend & " is null ", conset.TranCon)
            Do While sdrred.Read
                StrColumn = "Message"
                ' Message and mobile come from the columns named by SMSMESSAGE and SMSMOBILEFIELD;
                ' the other values match the work-schedule inserts.
                STRUPDATE = "'" & Replace(Trim(sdrred.Item(SmsMessages) & ""), "'", "''") & "'"
                StrColumn = StrColumn & ",INSERTDATE"
                STRUPDATE = STRUPDATE & ",'" & Now.ToString("dd/MMM/yyyy") & "'"
                StrColumn = StrColumn & ",INSERTTIME"
                STRUPDATE = STRUPDATE & ",'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "'"
                StrColumn = StrColumn & ",SEND"
                STRUPDATE = STRUPDATE & ",'N'"
                StrColumn = StrColumn & ",PORTNO"
                STRUPDATE = STRUPDATE & ",''"
                StrColumn = StrColumn & ",Node_Id"
                STRUPDATE = STRUPDATE & ",'" & Trim(conset.Node_Id) & "'"
                StrColumn = StrColumn & ",CUSCODE"
                StrColumn = StrColumn & ",Mobile"
                STRUPDATE = STRUPDATE & ",0"
                STRUPDATE = STRUPDATE & ",'" & Replace(Trim(sdrred.Item(SmsMobileNo) & ""), "'", "''") & "'"
                cmdS.CommandText = "insert into SMSTable(" & StrColumn & ") values (" & STRUPDATE & ")"
                cmdS.ExecuteNonQuery()
                ' The source row's sent column is set to 1 so it is no longer null and is not
                ' selected again.
                cmdS.CommandText = "UpDate " & SmsDatabase & ".Dbo." & SmsTable & " Set " & SmsSend & "=1 where Rno=" & Val(sdrred.Item("Rno") & "")
                cmdS.ExecuteNonQuery()
            Loop
            sdrred.Close()
            If cmdS.Connection.State <> ConnectionState.Closed Then
                cmdS.Connection.Close()
            End If
        End If
LekicS:
        ' Sending runs only when SMSSENDYESNO is Y and uses its own connection from
        ' conset.MainStr, not conset.MainCon.
        If UCase(Trim(conset.SKPARAMCONTROL("SMSSENDYESNO", "PARAMTEXT"))) = "Y" Then


            Dim MainCon As New SqlClient.SqlConnection
            MainCon.ConnectionString = conset.MainStr
            MainCon.Open()
            ' Loads every row not yet sent and not soft-deleted. Rows set back to Send N by the
            ' resend key match this filter again.
            Dim Dadap As New SqlClient.SqlDataAdapter("Select * from SmsTable where isnull(send,'')<>'Y'  and isnull(De,'')<>'Y' ", MainCon)
            Dim DadSKSMS As New DataSet
            Dadap.Fill(DadSKSMS, "SKSMSAPI" & conset.Node_Id)
            ' DataProduct holds the rows being sent; the loop reads Message, Mobile and Rno from
            ' it by column name and row index.
            With DataProduct
                .DataSource = Nothing
                .DataSource = DadSKSMS.Tables("SKSMSAPI" & conset.Node_Id)
                .Refresh()
                lblstatus.Text = "RUNNING ..."
                lblstatus.Refresh()
                ' The code treats the last grid row as holding no record: it needs more than one
                ' row, stops the loop at Rows.Count - 2 and shows RowCount - 1 as the total.
                If .Rows.Count > 1 Then

                    sdrS = conset.SKDATA("select * from smstable where 1=2", MainCon)
                    sdrS.Close()
                    ' cmdS is re-created with each row's update below; this instance only supplies
                    ' the connection closed at the top of the loop.
                    cmdS = New SqlClient.SqlCommand("select * from smstable where 1=2", MainCon)
                    Dim J As Integer
                    For J = 0 To .Rows.Count - 2
                        ' MainCon is opened at the end of each row to run that row's update, so it
                        ' is closed here first and the later Open starts from a closed connection.
                        If cmdS.Connection.State <> ConnectionState.Closed Then
                            cmdS.Connection.Close()
                        End If

                        ' A runtime error while handling a row jumps to ActionHere, leaving the
                        ' row unflagged so a later tick selects it again.
                        On Error GoTo ActionHere
                        OldMessage = ""
                        ' Messages over 160 characters are split. Characters 1-160 go first and
                        ' 161-320 are kept in OldMessage for a second send. Anything past 320 is
                        ' not sent. A 200-character message goes as 160 then 40 characters.
                        If Len(Trim(.Item("Message", J).Value & "")) > 160 Then
                            SmsText = Trim(Mid(Trim(.Item("Message", J).Value & ""), 1, 160))
                            OldMessage = Trim(Mid(Trim(.Item("Message", J).Value & ""), 161, 160))
                        Else
                            SmsText = Trim(Mid(Trim(.Item("Message", J).Value & ""), 1, 160))
                        End If


' Re-entered for the second part of a split message; the labels show the number, the text and
' progress such as Processing 3 Out Of 10.
Line:
                        CellNo = Trim(.Item("Mobile", J).Value & "")
                        lblcell.Text = CellNo
                        lblmsg.Text = SmsText
                        lblstatus.Text = "Processing   " & J + 1 & "  Out Of  " & .RowCount - 1
                        lblcell.Refresh()
                        lblmsg.Refresh()
                        lblstatus.Refresh()
                        ' An empty message is not sent; the jump to LekicOk marks the row sent
                        ' with no error text.
                        If Trim(SmsText) = "" Then GoTo LekicOk
                        ' Gateway URL, account and parameter names depend on compcode. The text is
                        ' percent-encoded with Uri.EscapeDataString, and the number is inserted as
                        ' stored.
                        If UCase(Trim(compcode)) = "ANNAI" Or UCase(Trim(compcode)) = "ANNA0" Or UCase(Trim(compcode)) = "KOVIL" Or UCase(Trim(compcode)) = "HOANN" Then


                            APIcode = Apicall("http://www.smsjust.com/sms/user/urlsms.php?username=SMS_USER_A&pass=SMS_PASSWORD_A&senderid=YOUR_SENDER_ID_A&dest_mobileno=" & CellNo & "&message=" & System.Uri.EscapeDataString(SmsText) & "&response=Y")

                        ElseIf UCase(Trim(compcode)) = "SRILJ" Then

                            APIcode = Apicall("http://msgbox.sendbyt.com/api/pushsms.php?usr=SMS_USER_B&pwd=SMS_PASSWORD_B&ph=" & CellNo & "&text=" & System.Uri.EscapeDataString(SmsText) & "&rpt=1")

                        ElseIf UCase(Trim(compcode)) = "SRR02" Then
                            APIcode = Apicall("http://203.0.113.10:8080/sendsms/bulksms?username=SMS_USER_C&password=SMS_PASSWORD_C&type=0&dlr=1&destination=" & CellNo & "&source=YOUR_SENDER_ID_C&message=" & System.Uri.EscapeDataString(SmsText))
                        ElseIf UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR99" Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR20" Then

                            ''API CALL  
                            APIcode = Apicall("http://www.smsjust.com/sms/user/urlsms.php?username=SMS_USER_D&pass=SMS_PASSWORD_D&senderid=YOUR_SENDER_ID_D&dest_mobileno=" & CellNo & "&message=" & System.Uri.EscapeDataString(SmsText) & "&response=Y")

                        ElseIf UCase(Trim(compcode)) = "SRR11" Then

                            ''API CALL  
                            APIcode = Apicall("http://www.smsjust.com/sms/user/urlsms.php?username=SMS_USER_E&pass=SMS_PASSWORD_E&senderid=YOUR_SENDER_ID_E&dest_mobileno=" & CellNo & "&message=" & System.Uri.EscapeDataString(SmsText) & "&response=Y")

                        ElseIf UCase(Trim(compcode)) = "GIRIS" Or UCase(Trim(compcode)) = "YERCD" Or UCase(Trim(compcode)) = "HEADS" Then

                            ''API CALL 

                            APIcode = Apicall("http://www.smsjust.com/sms/user/urlsms.php?username=SMS_USER_F&pass=SMS_PASSWORD_F&senderid=YOUR_SENDER_ID_F&dest_mobileno=" & CellNo & "&message=" & System.Uri.EscapeDataString(SmsText) & "&response=Y")
                        ElseIf UCase(Trim(compcode)) = "SRR04" Or UCase(Trim(compcode)) = "SRR05" Then
                            ' These codes send one fixed text instead of the row's message.
                            APIcode = Apicall("http://sms-gateway.example/GatewayAPI/rest?method=sendMessage&send_to=" & CellNo & "&msg= Dear Customer, Thank u for shopping with us. Follow 'Our Store' on Facebook for the latest collections and offers.&userid=SMS_USER_G&password=SMS_PASSWORD_G&v=1.1&msg_type=TEXT&auth_scheme=PLAIN")
                        ElseIf UCase(Trim(compcode)) = "AEJ12" Then

                            ''API CALL 
                            APIcode = Apicall("http://" & SmsApiHost & "/sms.aspx?a=submit&email=" & SmsApiMailID & "&pw=" & SmsApiPassword & "&sid=" & SmsSender & "&sno=9000000000&msg=" & System.Uri.EscapeDataString(SmsText) & "&to=" & CellNo)

                        Else
                            ' An unlisted company code shows a message and End stops the whole
                            ' application.
                            MsgBox("Your Company Not Authorised")
                            End
                        End If

                        ' Apicall returns 0 when the request failed; the row then gets no update
                        ' and stays pending.
                        If APIcode = "0" Then GoTo ActionHere
                        ' A pending second part is sent by going back to Line; only the reply to
                        ' the last part sent is checked below.
                        If Trim(OldMessage) = "" Then GoTo SkipLine
                        SmsText = Trim(OldMessage)
                        OldMessage = ""
                        GoTo Line
SkipLine:
                        ' Replies are read per provider; for this group, a reply containing an
                        ' underscore counts as sent. An exceeded-limit or expired-account reply
                        ' shows the text from that phrase on, closes the connection and ends the
                        ' tick, leaving the remaining rows pending. Any other reply still marks
                        ' the row sent but stores the reply in ErrMsg, which is what the Error
                        ' list shows.
                        If UCase(Trim(compcode)) = "ANNAI" Or UCase(Trim(compcode)) = "ANNA0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "HOANN" Or UCase(Trim(compcode)) = "KOVIL" Or UCase(Trim(compcode)) = "GIRIS" Or UCase(Trim(compcode)) = "HEADS" Or UCase(Trim(compcode)) = "YERCD" Or UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR99" Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR20" Then
                            If InStr(APIcode, "_") > 0 Then
                                UpdateQuery = "Update smstable set send='Y',senddate='" & Now.ToString("dd/MMM/yyyy") & "',SendTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' Where Rno=" & Val(.Item("Rno", J).Value & "")
                                cmdS = New SqlClient.SqlCommand("Update smstable set send='Y',senddate='" & Now.ToString("dd/MMM/yyyy") & "',SendTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' Where Rno=" & Val(.Item("Rno", J).Value & ""), MainCon)

                            ElseIf InStr(APIcode, "You have Exceeded your SMS Limit.") > 0 Then
                                MsgBox(Mid(Trim(APIcode), InStr(APIcode, "You have Exceeded your SMS Limit.")))
                                MainCon.Close()
                                Exit Sub

                            ElseIf InStr(APIcode, "Account is Expire") > 0 Then
                                MsgBox(Mid(Trim(APIcode), InStr(APIcode, "Account is Expire")))
                                MainCon.Close()
                                Exit Sub
                            Else
                                Dim ErrMsg As String
                                ErrMsg = Replace(Trim(APIcode), "'", "''")

                                cmdS = New SqlClient.SqlCommand("Update smstable set send='Y',senddate='" & Now.ToString("dd/MMM/yyyy") & "',SendTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',ErrMsg='" & ErrMsg & "' Where Rno=" & Val(.Item("Rno", J).Value & ""), MainCon)
                            End If

                        ElseIf UCase(Trim(compcode)) = "SRILJ" Then

                            ' Success here is recognised by its own phrase; running out of credits
                            ' or an expired account ends the tick.
                            If InStr(APIcode, "Message Sent. Message Id") > 0 Then
                                UpdateQuery = "Update smstable set send='Y',senddate='" & Now.ToString("dd/MMM/yyyy") & "',SendTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' Where Rno=" & Val(.Item("Rno", J).Value & "")
                                cmdS = New SqlClient.SqlCommand("Update smstable set send='Y',senddate='" & Now.ToString("dd/MMM/yyyy") & "',SendTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' Where Rno=" & Val(.Item("Rno", J).Value & ""), MainCon)

                            ElseIf InStr(APIcode, "No More Credits") > 0 Then
                                MsgBox(Mid(Trim(APIcode), InStr(APIcode, "No More Credits")))
                                MainCon.Close()
                                Exit Sub

                            ElseIf InStr(APIcode, "Account is Expire") > 0 Then
                                MsgBox(Mid(Trim(APIcode), InStr(APIcode, "Account is Expire")))
                                MainCon.Close()
                                Exit Sub
                            Else
                                Dim ErrMsg As String
                                ErrMsg = Replace(Trim(APIcode), "'", "''")

                                cmdS = New SqlClient.SqlCommand("Update smstable set send='Y',senddate='" & Now.ToString("dd/MMM/yyyy") & "',SendTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',ErrMsg='" & ErrMsg & "' Where Rno=" & Val(.Item("Rno", J).Value & ""), MainCon)
                            End If

                        ElseIf UCase(Trim(compcode)) = "SRR02" Then
                            ' A reply containing 1701| counts as sent; otherwise a no-credits
                            ' reply ends the tick and any other reply is stored as ErrMsg.
                            If InStr(APIcode, "1701|") > 0 Then
                                cmdS = New SqlClient.SqlCommand("Update smstable set send='Y',senddate='" & Now.ToString("dd/MMM/yyyy") & "',SendTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' Where Rno=" & Val(.Item("Rno", J).Value & ""), MainCon)
                            Else
                                If InStr(APIcode, "No More Credits") > 0 Then
                                    MsgBox(Mid(Trim(APIcode), InStr(APIcode, "No More Credits")))
                                    MainCon.Close()
                                    Exit Sub
                                End If
                                Dim ErrMsg As String
                                ErrMsg = Replace(Trim(APIcode), "'", "''")

                                cmdS = New SqlClient.SqlCommand("Update smstable set send='Y',senddate='" & Now.ToString("dd/MMM/yyyy") & "',SendTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',ErrMsg='" & ErrMsg & "' Where Rno=" & Val(.Item("Rno", J).Value & ""), MainCon)
                            End If
                        ElseIf UCase(Trim(compcode)) = "SRR04" Or UCase(Trim(compcode)) = "SRR05" Then
                            ' Success is any reply containing SUCCESS in any letter case; nothing
                            ' ends the tick for these codes.
                            If InStr(UCase(Trim(APIcode)), "SUCCESS") > 0 Then
                                cmdS = New SqlClient.SqlCommand("Update smstable set send='Y',senddate='" & Now.ToString("dd/MMM/yyyy") & "',SendTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' Where Rno=" & Val(.Item("Rno", J).Value & ""), MainCon)
                            Else
                                Dim ErrMsg As String
                                ErrMsg = Replace(Trim(APIcode), "'", "''")

                                cmdS = New SqlClient.SqlCommand("Update smstable set send='Y',senddate='" & Now.ToString("dd/MMM/yyyy") & "',SendTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',ErrMsg='" & ErrMsg & "' Where Rno=" & Val(.Item("Rno", J).Value & ""), MainCon)
                            End If
                        ElseIf UCase(Trim(compcode)) = "AEJ12" Then

                            Dim S As String
                            Dim MSGS As String
                            ' The status is the text between <STATUS> and </STATUS>, and 8 is the
                            ' length of <STATUS>. For "<STATUS>OK</STATUS>" the opening tag is at
                            ' 1, the text starts at 9 and the closing tag is at 11. So 11 - 9 = 2
                            ' characters give OK. The message is cut the same way using 9, the
                            ' length of <MESSAGE>.
                            S = Mid(Trim(APIcode), InStr(Trim(APIcode), "<STATUS>") + 8, InStr(Trim(APIcode), "</STATUS>") - (InStr(Trim(APIcode), "<STATUS>") + 8))
                            MSGS = Mid(Trim(APIcode), InStr(Trim(APIcode), "<MESSAGE>") + 9, InStr(Trim(APIcode), "</MESSAGE>") - (InStr(Trim(APIcode), "<MESSAGE>") + 9))
                            ' OK marks the row sent; any other status marks it sent with the
                            ' MESSAGE text as ErrMsg.
                            If UCase(Trim(S)) = "OK" Then
' Empty messages also arrive here and get the plain sent update.
LekicOk:
                                cmdS = New SqlClient.SqlCommand("Update smstable set send='Y',senddate='" & Now.ToString("dd/MMM/yyyy") & "',SendTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' Where Rno=" & Val(.Item("Rno", J).Value & ""), MainCon)
                            Else
                                cmdS = New SqlClient.SqlCommand("Update smstable set send='Y',senddate='" & Now.ToString("dd/MMM/yyyy") & "',SendTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',ErrMsg='" & Replace(MSGS, "'", "''") & "' Where Rno=" & Val(.Item("Rno", J).Value & ""), MainCon)
                            End If
                        Else
                            MsgBox("Your Company Not Authorised")
                            End
                        End If
                        ' Runs the update built above on MainCon, which was closed at the top of
                        ' the row.
                        cmdS.Connection.Open()
                        cmdS.ExecuteNonQuery()
' Rows skipped by a failed call or a runtime error continue here with the next row.
ActionHere:

                    Next
                End If
            End With
            MainCon.Close()
        End If
    End Sub

    ''' <summary>
    ''' Sends a GET request to the URL and returns the whole response body as text. Any exception
    ''' returns the string 0, including the one GetResponse throws for an HTTP error status. The
    ''' caller treats 0 as a failed call, so a body that is itself 0 reads the same way.
    ''' </summary>
    Function Apicall(ByVal url As String) As String
        Dim httpReq As System.Net.HttpWebRequest _
            = CType(Net.HttpWebRequest.Create(url),  _
                            Net.HttpWebRequest)

        Dim s As String
        Try
            Dim httpRes As Net.HttpWebResponse = CType(httpReq.GetResponse(),  _
                                    Net.HttpWebResponse)

            Dim reader As System.IO.StreamReader
            reader = New System.IO.StreamReader(httpRes.GetResponseStream)
            s = reader.ReadToEnd()

            reader.Close()
            Apicall = s

        Catch
            Apicall = "0"
        End Try

    End Function


    ''' <summary>
    ''' Shows Stop instead of Start, hides the list grid and enables the timer, so the tick
    ''' handler's work resumes.
    ''' </summary>
    Private Sub CmdStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdStart.Click
        CmdStop.Visible = True
        CmdStart.Visible = False
        CmdStop.Refresh()
        CmdStart.Refresh()
        lblstatus.Text = "RUNNING ..."
        lblstatus.Refresh()
        SkTimer.Enabled = True
        Msf.Visible = False
    End Sub
    ''' <summary>
    ''' Reverse of Start: disables the timer so no further ticks run.
    ''' </summary>
    Private Sub CmdStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdStop.Click
        CmdStop.Visible = False
        CmdStart.Visible = True
        CmdStop.Refresh()
        CmdStart.Refresh()
        lblstatus.Text = "STOPED ..."
        lblstatus.Refresh()
        SkTimer.Enabled = False
        Msf.Visible = False
    End Sub

    ''' <summary>
    ''' Size and KeyPreview are applied on every activation, not only on load.
    ''' </summary>
    Private Sub FrmSMS_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        Me.Width = 1024
        Me.Height = 768
        Me.KeyPreview = True
    End Sub
    Private Sub FrmSMS_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        MainForm.Picture1.Visible = True
        VFrmSMS = False
        MainForm.ViewSet()
    End Sub

    Private Sub FrmSMS_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = 1024
        Me.Height = 768
        Me.KeyPreview = True
        Me.Text = "SMS [" & DefaultBranchName & "]"

    End Sub
    ''' <summary>
    ''' Sends one work-schedule mail through SMTP and returns True only if Send completed without
    ''' throwing. The port text is converted to the integer Port, and SSL is used only when the port
    ''' is exactly 587.
    ''' </summary>
    Private Function WorkSchedule(ByRef StrCompCode As String, ByVal EMAILPICTPATH As String, ByVal EMAILID As String, ByVal EMAILPASSWORD As String, ByVal PersonMailID As String, ByVal Message As String, ByVal File1 As String, ByVal File2 As String, ByVal EmailServerPortNo As String, ByVal EmailServerName As String) As Boolean

        Dim retbool As Boolean
        retbool = False

        Dim SmtpServer As New SmtpClient()

        SmtpServer.Credentials = New  _
            Net.NetworkCredential(EMAILID, EMAILPASSWORD)
        SmtpServer.Port = EmailServerPortNo
        SmtpServer.Host = EmailServerName
        SmtpServer.EnableSsl = (Trim(EmailServerPortNo) = "587")


        mail = New MailMessage
        ' Addresses pass through TXTEMAIL, so the box shows the latest recipient text. Splitting
        ' on commas turns an entry holding two addresses into two To recipients.
        TXTEMAIL.Text = LCase(Trim(PersonMailID))
        Dim arrMailTo() As String = TXTEMAIL.Text.Split(","c)

        Try
            ' The sender shows the display name held in COM, UTF-8 encoded; replies go back to the
            ' sender address.
            mail.From = New MailAddress(EMAILID, COM, System.Text.Encoding.UTF8)

            Dim intCtr As Byte
            For intCtr = 0 To arrMailTo.Length - 1
                mail.To.Add(arrMailTo(intCtr))
            Next

            mail.Subject = "WORK SCHEDULE"
            mail.Body = Message
            ' An attachment is added only if its name is non-blank and Dir finds the file in
            ' EMAILPICTPATH; a missing file is left out and the mail is still sent.
            If Trim(File1) <> "" Then
                If Dir(EMAILPICTPATH & "\" & Trim(File1)) <> "" Then
                    mail.Attachments.Add(New Attachment(EMAILPICTPATH & "\" & Trim(File1)))
                End If
            End If
            If Trim(File2) <> "" Then
                If Dir(EMAILPICTPATH & "\" & Trim(File2)) <> "" Then
                    mail.Attachments.Add(New Attachment(EMAILPICTPATH & "\" & Trim(File2)))
                End If
            End If
            ' Asks the server for a delivery notice only when delivery fails.
            mail.DeliveryNotificationOptions = DeliveryNotificationOptions.OnFailure
            mail.ReplyTo = New MailAddress(EMAILID)
            SmtpServer.Send(mail)
            retbool = True


        Catch ex As Exception
            ' Any failure, from a bad address to an SMTP error, returns False, so the caller
            ' leaves the row's flag unset.
            retbool = False

        Finally
            ' Disposing the message also releases its attachment files; the client is disposed as
            ' well.
            mail.Dispose()
            SmtpServer.Dispose()
        End Try
        Return retbool
    End Function

    ''' <summary>
    ''' Stops the timer and lists pending rows, those not sent and not soft-deleted, oldest first.
    ''' StrType Pending allows Delete. Mark starts as a single space, which Trim treats as unmarked.
    ''' The last column, Rno, is hidden but read by the key actions. The code treats grid row 0 as
    ''' the header, hence Rows.Count - 1 records.
    ''' </summary>
    Private Sub cmdPend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPend.Click
        Dim SmsAdap As SqlClient.SqlDataAdapter
        Dim SkSms As DataSet
        Dim MainCon As SqlClient.SqlConnection
        Dim SkQuery As String
        StrType = "Pending"

        CmdStop.Visible = False
        CmdStart.Visible = True
        CmdStop.Refresh()
        CmdStart.Refresh()
        lblstatus.Text = "STOPED ..."
        lblstatus.Refresh()
        SkTimer.Enabled = False

        With Msf
            .Visible = True
            MainCon = New SqlClient.SqlConnection
            MainCon.ConnectionString = conset.MainStr
            MainCon.Open()
            ' Insert date and time show as dd/mm/yyyy and a trimmed 12-hour time; the inserting
            ' operator is looked up from UpStaff.
            SkQuery = "Select ' ' Mark,Mobile,Message,CONVERT(VARCHAR(10), InsertDate, 103) InsertDates,LTrim(Right(CONVERT(VARCHAR(20), InsertTime, 100),7)) InsertTimes,Node_ID,(select top 1 OperName from Operator where Oper_Code=D.UpStaff) InsertPerson,Rno from SmsTable D where isnull(send,'')<>'Y' and isnull(De,'')<>'Y' Order by InsertDate,InsertTime"
            SmsAdap = New SqlClient.SqlDataAdapter(SkQuery, MainCon)
            SkSms = New DataSet
            SmsAdap.Fill(SkSms, "SKSMSV" & conset.Node_Id)
            MainCon.Close()
            .DataSource = Nothing
            .DataSource = SkSms.Tables("SKSMSV" & conset.Node_Id)
            .Cols(.Cols.Count - 1).Visible = False
            .Refresh()
            lblcell.Text = "Total Records " & .Rows.Count - 1
            lblcell.Refresh()
            .Focus()
        End With
    End Sub
    ''' <summary>
    ''' Lists rows marked sent that carry an error text, error first; StrType Error allows resend
    ''' but not delete.
    ''' </summary>
    Private Sub cmdError_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdError.Click
        Dim SmsAdap As SqlClient.SqlDataAdapter
        Dim SkSms As DataSet
        Dim MainCon As SqlClient.SqlConnection
        Dim SkQuery As String
        StrType = "Error"

        CmdStop.Visible = False
        CmdStart.Visible = True
        CmdStop.Refresh()
        CmdStart.Refresh()
        lblstatus.Text = "STOPED ..."
        lblstatus.Refresh()
        SkTimer.Enabled = False

        With Msf
            .Visible = True
            MainCon = New SqlClient.SqlConnection
            MainCon.ConnectionString = conset.MainStr
            MainCon.Open()
            SkQuery = "Select ' ' Mark,ErrMsg ErrorMessage,Mobile,Message,CONVERT(VARCHAR(10), InsertDate, 103) InsertDates,LTrim(Right(CONVERT(VARCHAR(20), InsertTime, 100),7)) InsertTimes,Node_ID,(select top 1 OperName from Operator where Oper_Code=D.UpStaff) InsertPerson,CONVERT(VARCHAR(10), SendDate, 103) SendDates,LTrim(Right(CONVERT(VARCHAR(20), SendTime, 100),7)) SendTimes,Rno from SmsTable D where isnull(send,'')='Y' and isnull(ErrMsg,'')<>''  and isnull(De,'')<>'Y' Order by InsertDate,InsertTime "
            SmsAdap = New SqlClient.SqlDataAdapter(SkQuery, MainCon)
            SkSms = New DataSet
            SmsAdap.Fill(SkSms, "SKSMSV" & conset.Node_Id)
            MainCon.Close()
            .DataSource = Nothing
            .DataSource = SkSms.Tables("SKSMSV" & conset.Node_Id)
            .Cols(.Cols.Count - 1).Visible = False
            .Refresh()
            lblcell.Text = "Total Records " & .Rows.Count - 1
            lblcell.Refresh()
            .Focus()
        End With
    End Sub

    Private Sub Msf_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.Click

    End Sub
    Private Sub Msf_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.Enter
        LblHelp.Text = "[A]  Select ALL  [R]  Remove ALL  [Delete]  Delete the Marked Records [S]  ReSend the Marked Records [Space Bar] Mark / UnMark"
    End Sub

    Private Sub Msf_GetRowErrorInfo(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.GetErrorInfoEventArgs) Handles Msf.GetRowErrorInfo

    End Sub
    ''' <summary>
    ''' Key actions on the list grid, where a row whose update succeeds is painted yellow. Space
    ''' toggles Mark on the current row, and A and R mark or clear every data row from row 1. Delete
    ''' soft-deletes marked rows in the Pending list. S queues marked rows again in the Send or
    ''' Error list.
    ''' </summary>
    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown


        With Msf
            Dim StrS As CellStyle = Nothing
            ' White and yellow styles are added on each key press; only yellow is applied, as the
            ' done marker.
            StrS = .Styles.Add("white")
            StrS.BackColor = Color.White

            Dim Strf As CellStyle = Nothing
            Strf = .Styles.Add("yellow")
            Strf.BackColor = Color.Yellow

            If e.KeyCode = Keys.Space Then
                If Trim(UCase(.Item(.Row, "Mark") & "")) = "Y" Then
                    .Item(.Row, "Mark") = ""
                Else
                    .Item(.Row, "Mark") = "Y"
                End If

            ElseIf e.KeyCode = Keys.A Then
                Dim I As Integer
                For I = 1 To .Rows.Count - 1
                    .Row = I
                    .Item(.Row, "Mark") = "Y"
                Next
            ElseIf e.KeyCode = Keys.R Then
                Dim I As Integer
                For I = 1 To .Rows.Count - 1
                    .Row = I
                    .Item(.Row, "Mark") = ""
                Next

            ElseIf e.KeyCode = Keys.Delete Then
                If StrType = "Pending" Then

                    Dim K As String
                    Dim I As Integer
                    Dim J As Integer
                    For I = 1 To .Rows.Count - 1
                        .Row = I
                        ' Soft delete: the row stays in SMSTable with De Y plus date, time and the
                        ' staff code from frmRENVARA, which keeps it out of sending and all three
                        ' lists.
                        If UCase(Trim(.Item(.Row, "Mark") & "")) = "Y" Then

                            K = "Update SMSTable set De='Y',DeDated='" & Now.ToString("dd/MMM/yyyy") & "',DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',DeStaff='" & Val(frmRENVARA.lblusercode.Text() & "") & "' where Rno=" & Val(.Item(.Row, "Rno") & "")
                            If SKCREATE(K, conset.MainCon) = True Then
                                For J = 0 To .Cols.Count - 1
                                    .SetCellStyle(.Row, J, Strf)
                                Next
                            End If
                        End If
                        ' Scrolls the row being processed to the top and shows progress as row
                        ' number out of data rows.
                        .TopRow = .Row
                        lblcell.Text = "Processing " & .Row & " Out of " & .Rows.Count - 1
                        lblcell.Refresh()
                    Next I

                    lblcell.Text = ""
                    lblcell.Refresh()
                    MsgBox("Delete Finished")
                Else
                    MsgBox("Delete Allow Only Pending Records")
                    Exit Sub
                End If
            ElseIf e.KeyCode = Keys.S Then
                If StrType = "Send" Or StrType = "Error" Then
                    Dim K As String
                    Dim I As Integer
                    Dim J As Integer
                    .ShowSortAt(SortFlags.Ascending, 0)
                    For I = 1 To .Rows.Count - 1
                        .Row = I
                        ' Rows already painted yellow are skipped, so a row handled once in this
                        ' view is not updated again.
                        If UCase(Trim(.Item(.Row, "Mark") & "")) = "Y" And .GetCellStyleDisplay(.Row, 0).BackColor <> Color.Yellow Then
                            ' Resend sets Send back to N and clears De and ErrMsg, so the next
                            ' tick's send query includes the row again; Edi with date, time and
                            ' staff records the resend.
                            K = "Update SMSTable set Send='N',De='',ErrMsg='',Edi='Y',EdiDated='" & Now.ToString("dd/MMM/yyyy") & "',EdiTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',EdiStaff='" & Val(frmRENVARA.lblusercode.Text() & "") & "' where Rno=" & Val(.Item(.Row, "Rno") & "")
                            If SKCREATE(K, conset.MainCon) = True Then
                                For J = 0 To .Cols.Count - 1
                                    .SetCellStyle(.Row, J, Strf)
                                Next
                            End If
                        End If
                        .TopRow = .Row
                        lblcell.Text = "Processing " & .Row & " Out of " & .Rows.Count - 1
                        lblcell.Refresh()
                    Next
                    lblcell.Text = ""
                    lblcell.Refresh()
                    MsgBox("ReSend Finished")
                Else
                    MsgBox("Delete Allow Only Pending Records")
                    Exit Sub
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Lists rows sent with no error text so they can be marked and resent with S; stops the timer
    ''' first like the other lists.
    ''' </summary>
    Private Sub CmdSendSMS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSendSMS.Click
        Dim SmsAdap As SqlClient.SqlDataAdapter
        Dim SkSms As DataSet
        Dim MainCon As SqlClient.SqlConnection
        Dim SkQuery As String
        StrType = "Send"

        CmdStop.Visible = False
        CmdStart.Visible = True
        CmdStop.Refresh()
        CmdStart.Refresh()
        lblstatus.Text = "STOPED ..."
        lblstatus.Refresh()
        SkTimer.Enabled = False

        With Msf
            .Visible = True
            MainCon = New SqlClient.SqlConnection
            MainCon.ConnectionString = conset.MainStr
            MainCon.Open()
            SkQuery = "Select ' ' Mark,Mobile,Message,CONVERT(VARCHAR(10), InsertDate, 103) InsertDates,LTrim(Right(CONVERT(VARCHAR(20), InsertTime, 100),7)) InsertTimes,Node_ID,(select top 1 OperName from Operator where Oper_Code=D.UpStaff) InsertPerson,CONVERT(VARCHAR(10), SendDate, 103) SendDates,LTrim(Right(CONVERT(VARCHAR(20), SendTime, 100),7)) SendTimes,Rno from SmsTable D where isnull(send,'')='Y' and isnull(ErrMsg,'')=''  and isnull(De,'')<>'Y' Order by InsertDate,InsertTime "
            SmsAdap = New SqlClient.SqlDataAdapter(SkQuery, MainCon)
            SkSms = New DataSet
            SmsAdap.Fill(SkSms, "SKSMSV" & conset.Node_Id)
            MainCon.Close()
            .DataSource = Nothing
            .DataSource = SkSms.Tables("SKSMSV" & conset.Node_Id)
            .Cols(.Cols.Count - 1).Visible = False
            .Refresh()
            lblcell.Text = "Total Records " & .Rows.Count - 1
            lblcell.Refresh()
            .Focus()
        End With
    End Sub
    ''' <summary>
    ''' Archives handled SMS rows in one transaction, so a failure part-way rolls back all three
    ''' steps. Sent or soft-deleted rows are flagged Transfered, copied into BACKDB's SMSTable and
    ''' deleted from the main table. The column list is read from the backup table, so every backup
    ''' column must also exist in the main table.
    ''' </summary>
    Private Sub cmdRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemove.Click
        Dim fieldname As String
        fieldname = conset.FetchCol("SMSTable", "", conset.BackCon, 1)

        Dim MainCon As SqlClient.SqlConnection
        Dim SkCommand As SqlClient.SqlCommand
        Dim SkTrans As SqlClient.SqlTransaction
        Dim sdr As SqlClient.SqlDataReader
        Dim RetStr As String
        RetStr = ""

        ' Refused when the user code on frmRENVARA reads as 0.
        If Val(frmRENVARA.lblusercode.Text()) = 0 Then
            MsgBox("You Are Not Authorised Kindly ReEnter Password")
            Exit Sub
        End If

        ' The MsgBox result is turned into text and back into a number to compare with
        ' MsgBoxResult.Yes; any other answer does nothing.
        RetStr = CStr(MsgBox("Do You Want Clear the SMS Database", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Lantalor Question?"))

        If CDbl(RetStr) = MsgBoxResult.Yes Then
            ' Any error jumps to ext, where Err.Description is non-empty and the transaction, if
            ' it was started, is rolled back.
            On Error GoTo ext
            MainCon = New SqlClient.SqlConnection(conset.MainStr)
            MainCon.Open()
            ' A reader on sysobjects is opened and closed before the transaction begins; the same
            ' command then carries the transaction for all three statements.
            SkCommand = New SqlClient.SqlCommand("Select * from sysobjects", MainCon)
            sdr = SkCommand.ExecuteReader
            If sdr.IsClosed = False Then sdr.Close()
            SkTrans = MainCon.BeginTransaction()
            SkCommand.Transaction = SkTrans

            ' Flagging first fixes the set of rows, so the copy and the delete act on exactly the
            ' rows flagged here; rows queued later have no Transfered flag.
            SkCommand.CommandText = "UpDate SMSTable Set Transfered='Y' where (isnull(Send,'')='Y' or isnull(De,'')='Y') "
            SkCommand.ExecuteNonQuery()
            ' Names are qualified with BACKDB and MAINDB, so the copy crosses databases on the one
            ' connection.
            SkCommand.CommandText = "Insert into " & conset.BACKDB & ".Dbo.SMSTable(" & fieldname & ") Select " & fieldname & " from " & conset.MAINDB & ".Dbo.SMSTable where isnull(Transfered,'')='Y' "
            SkCommand.ExecuteNonQuery()
            SkCommand.CommandText = "Delete from SMSTable where Transfered='Y' "
            SkCommand.ExecuteNonQuery()
' Reached after success and on error alike; an empty Err.Description means nothing failed, so the
' transaction is committed.
ext:
            If Trim(Err.Description) <> "" Then
                MsgBox(Err.Description)
                If SkTrans IsNot Nothing Then SkTrans.Rollback()
            Else
                SkTrans.Commit()
                MsgBox("Remove Succes")
            End If
            If MainCon IsNot Nothing Then MainCon.Close()
        End If
    End Sub

End Class
