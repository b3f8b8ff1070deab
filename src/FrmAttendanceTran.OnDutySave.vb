Imports System.Data.SqlClient
Partial Public Class FrmAttendanceTran
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' SaveOn records on-duty punches. It first checks the logged-in operator and the chosen staff
    ''' entry, then asks for confirmation. Inside one transaction on a fresh connection, it inserts
    ''' one StaffAttnd row for each checked time picker (first in, first out, second in, second
    ''' out). It does this either for the single staff entry shown in CboStaffOn or for every entry
    ''' in its list. For the company codes in the SMS lists it also queues three SMSTable rows per
    ''' punch. Errors are trapped, not raised, and the error state at the end decides between commit
    ''' and rollback.
    ''' </summary>
    Private Sub SaveOn()
        Dim PunchColumns As String
        Dim PunchValues As String
        Dim Ans As String = ""
        Dim AllStaff As Boolean
        Dim M1 As String
        Dim M2 As String


        Dim CN As SqlConnection
        Dim TR As SqlTransaction
        Dim CM As SqlCommand
        Dim Dr1 As SqlDataReader
        Dim I As Integer
        Dim ss As String
        Dim Mnt As String
        Dim X As String
        Dim Y As String
        Dim A20 As String
        Dim A30 As String
        Dim A31 As String
        Dim A40 As String
        Dim A41 As String
        Dim A50 As String
        Dim A60 As String
        Dim A51 As String
        Dim A61 As String
        Dim A13 As String
        ' lblUserCode holds the Oper_Code written by the password lookup and is emptied on a
        ' failed or cancelled login. Val turns an empty label into 0, and the guard further down
        ' then stops the save. The same number later goes into the UpStaff column of every row
        ' written here.
        Conset.upstaff = Val(lblUserCode.Text)
        ' The check date is the record date minus two days, so a record date on the 10th of a
        ' month gives the 8th. It passes through Format as a dd/MMM/yyyy string, which drops any
        ' time part before it is assigned back to the picker.
        DtpChkDate.Value = Format(DateAdd(DateInterval.Day, -2, DtpRecDate.Value), "dd/MMM/yyyy")
        If DtpDate1.Value < DtpChkDate.Value Then
        End If

        ' AllStaff starts False on every call. Only an explicit Yes on the prompt below switches
        ' the save to loop over the whole staff list.
        AllStaff = False
        ' DefaultButton2 makes No the default button. Pressing Enter on this prompt therefore
        ' keeps the save limited to the single staff entry shown in CboStaffOn.
        Dim Rez = MsgBox("All Staff OnDuty UpDate", MsgBoxStyle.Critical + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "S.Solsatro")
        If Rez = vbYes Then
            AllStaff = True
        End If
        Dim CNT As Integer = 0
        ' This guard runs after the All Staff prompt. An operator who has not logged in still sees
        ' that question before the Invalid User message ends the save with nothing written and no
        ' connection opened.
        If Val(Conset.upstaff) = 0 Then
            MsgBox("Invalid User")
            Exit Sub
        End If
        ' The staff code is the number after the first backtick of the trimmed combo text, so text
        ' ending in `12 gives 12. A zero or non-numeric code stops the save and returns focus to
        ' the combo. In All Staff mode this tests only the entry shown before the loop starts.
        If Val(Mid(Trim(CboStaffOn.Text), (InStr(Trim(CboStaffOn.Text), "`")) + 1)) = 0 Then
            MsgBox("Invalid Staff Name")
            CboStaffOn.Focus()
            Exit Sub
        End If

        ' EntMode is set to 1 here whatever its earlier value, so the Add question below is the
        ' one asked. CmdAdd_Click, called after a successful save, also sets it to 1.
        EntMode = 1
        If EntMode = 1 Then
            Ans = MsgBox("Do You Want Add Record", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Lantalor Question?")
        End If
        If EntMode = 2 Then
            Ans = MsgBox("Do You Want Edit Record", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Lantalor Question?")
        End If
        ' Any answer other than Yes leaves the method before a connection is opened, so nothing is
        ' written and the form keeps its entries.
        If Ans = vbYes Then
            ' From here on, every runtime error is swallowed and execution moves to the next
            ' statement, so a failed insert does not stop the ones after it. The Err object keeps
            ' the description of the trapped error, and the test at the end of the method uses it
            ' to choose between commit and rollback.
            On Error Resume Next
            ' The transaction gets its own connection built from Conset.MainStr instead of the
            ' shared MainCon. The commit or rollback at the end therefore covers exactly the rows
            ' written through CM.
            CN = New SqlConnection(Conset.MainStr)
            CN.Open()
            ' CM is created here with a sysobjects query. It is then reused for every insert by
            ' replacing its CommandText, and it stays bound to CN for the whole save.
            CM = New SqlCommand("Select * from sysobjects", CN)
            Dr1 = CM.ExecuteReader
            ' The reader has to be closed before the transaction begins and before CM runs again.
            ' SqlClient rejects further commands on a connection while a reader is still open on
            ' it.
            If Dr1.IsClosed = False Then
                Dr1.Close()
            End If
            ' Assigning TR to CM.Transaction is required because SqlClient rejects commands on a
            ' connection with a pending local transaction unless the command is enlisted in it.
            ' Every StaffAttnd and SMSTable insert below runs under TR.
            TR = CN.BeginTransaction
            CM.Transaction = TR

            ' In All Staff mode the insert logic runs once per combo entry. Otherwise the else
            ' branch further down writes the same columns once, for the entry already shown.
            If AllStaff = True Then
                ' Items(2) needs at least three entries in the list. With fewer, the lookup raises
                ' an error that is trapped, and the final Err test then rolls the whole save back
                ' even if later inserts succeed.
                CboStaffOn.Text = CboStaffOn.Items(2)
                ' The selection handler is called directly, with Conset.SKClick as its event
                ' arguments, right after the third entry is put into the combo text. This happens
                ' before the loop starts walking the list from its first entry.
                CboStaffOn_SelectedIndexChanged(CboStaffOn, Conset.SKClick)
                With CboStaffOn
                    ' The loop covers indexes 0 to Count - 1, so every entry in CboStaffOn,
                    ' including the first two, gets its own rows.
                    For I = 0 To .Items.Count - 1
                        ' Putting each entry's text into the combo is what feeds the staff code
                        ' and name into the parsing below. After the loop the combo is left
                        ' showing the last entry.
                        CboStaffOn.Text = CboStaffOn.Items(I)

                        ' StrColumn and StrInsert are class-level strings, rebuilt from scratch
                        ' for each staff entry. They hold the columns shared by all four punch
                        ' rows. Each item is followed by a comma, so a punch-specific tail can be
                        ' appended without adding separators.
                        StrColumn = "Oper_Code" & ","
                        ' Oper_Code is the number after the backtick of the current entry, trimmed
                        ' and passed through Val. Entry text ending in `12 contributes 12 followed
                        ' by a comma.
                        StrInsert = Val(Trim(Mid(CboStaffOn.Text, (InStr(Trim(CboStaffOn.Text), "`")) + 1))) & ","
                        StrColumn = StrColumn & "DesignationCode" & ","
                        ' DesignationCode is parsed the same way, as the number after the
                        ' backtick, from whatever CboDesignationOn shows when this row is built.
                        StrInsert = StrInsert & Val(Mid(Trim(CboDesignationOn.Text), (InStr(Trim(CboDesignationOn.Text), "`")) + 1)) & ","
                        StrColumn = StrColumn & "SUBCode" & ","
                        ' SUBCode, StartHrs, EndHrs and Shifts are written as literal zeros for
                        ' on-duty rows. No shift or hours are taken from the form in this method.
                        StrInsert = StrInsert & 0 & ","
                        StrColumn = StrColumn & "StartHrs" & ","
                        StrInsert = StrInsert & 0 & ","
                        StrColumn = StrColumn & "EndHrs" & ","
                        StrInsert = StrInsert & 0 & ","
                        StrColumn = StrColumn & "Shifts" & ","
                        StrInsert = StrInsert & 0 & ","
                        StrColumn = StrColumn & "ADate" & ","
                        ' ADate is the on-duty date from DtpOnDate, sent as a quoted dd/MMM/yyyy
                        ' string. SQL Server converts that text, month abbreviation included, when
                        ' it stores the value.
                        StrInsert = StrInsert & "'" & Format(DtpOnDate.Value, "dd/MMM/yyyy") & "',"
                        StrColumn = StrColumn & "Remarks" & ","
                        ' Remarks are trimmed and every single quote is doubled before the text is
                        ' wrapped in quotes, so a remark such as it's arrives in the statement as
                        ' 'it''s'.
                        StrInsert = StrInsert & "'" & Replace(Trim(TxtRemarksOn.Text), "'", "''") & "',"
                        StrColumn = StrColumn & "UpStaff" & ","
                        ' UpStaff takes the logged-in operator code checked at the start, not the
                        ' code of the staff member being marked.
                        StrInsert = StrInsert & Val(Conset.upstaff) & ","
                        StrColumn = StrColumn & "updated" & ","
                        ' updated comes from this machine's local clock. The record date, by
                        ' contrast, is read by CmdAdd_Click from the server's getdate().
                        StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                        StrColumn = StrColumn & "uptime" & ","
                        ' uptime joins the hour, minute and second without zero padding, so a save
                        ' at 9:05:07 stores 9:5:7.
                        StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                        StrColumn = StrColumn & "edi" & ","
                        ' edi 'O' and de 'N' are the last shared columns. Like every other shared
                        ' item, each keeps a trailing comma for the punch tail.
                        StrInsert = StrInsert & "'O',"
                        StrColumn = StrColumn & "de" & ","
                        StrInsert = StrInsert & "'N',"
                        ' PunchColumns and PunchValues start as copies of the shared lists and are
                        ' reset to them before each of the four punches. Each insert therefore
                        ' carries exactly one INOUT, AInOut and ATime set.
                        PunchColumns = StrColumn
                        PunchValues = StrInsert

                        If DtpFInTime.Checked = True And DtpSInTime.Checked = True And DtpFOutTime.Checked = True _
                       And DtpSOutTime.Checked = True Then

                        End If
                        ' A punch row is written only when its own time picker is checked. With
                        ' all four checked, one staff entry gets four StaffAttnd rows; with none
                        ' checked, it gets none.
                        If DtpFInTime.Checked = True Then
                            PunchColumns = PunchColumns & "INOUT" & ","
                            PunchValues = PunchValues & "'I',"
                            PunchColumns = PunchColumns & "AInOut" & ","
                            PunchValues = PunchValues & "'I',"
                            ' ATime is the last column and gets no trailing comma, which closes
                            ' both lists. Its value joins the on-duty date with the picker's time
                            ' in 12-hour form. A first-in time of half past nine in the morning
                            ' gives the date followed by 09:30 AM.
                            PunchColumns = PunchColumns & "ATime"
                            PunchValues = PunchValues & "'" & Format(DtpOnDate.Value, "dd/MMM/yyyy") & " " & Format(DtpFInTime.Value, "hh:mm tt") & "'"
                            ' When both the WeekOff flag and the week-off box are set, the jump to
                            ' NEXT6 skips this punch's insert and its SMS rows. The three later
                            ' punches test the same pair, and only the All Staff loop has this
                            ' skip.
                            If WeekOff = True And ChkWeekOff.Checked = True Then
                                GoTo NEXT6
                            End If
                            ' The statement joins the two lists, giving the form insert into
                            ' StaffAttnd(Oper_Code,...,ATime) values (12,...,'date 09:30 AM'). It
                            ' runs on CM inside TR, so it only becomes permanent at commit.
                            CM.CommandText = "insert into StaffAttnd(" + PunchColumns + ") values (" + PunchValues + ")"
                            CM.ExecuteNonQuery()
                            ' SMS rows are queued only for these company codes, compared trimmed
                            ' and upper-cased against Conset.compcode. This list is not the same
                            ' as the code lists that Load uses for button visibility.
                            If UCase(Trim(Conset.compcode)) = "SRR09" Or UCase(Trim(Conset.compcode)) = "SRR99" Or UCase(Trim(Conset.compcode)) = "SRR13" Or UCase(Trim(Conset.compcode)) = "SRR14" Or UCase(Trim(Conset.compcode)) = "SRR15" Or UCase(Trim(Conset.compcode)) = "SRR16" Or UCase(Trim(Conset.compcode)) = "SRR17" Or UCase(Trim(Conset.compcode)) = "SRR18" Or UCase(Trim(Conset.compcode)) = "SRR19" Or UCase(Trim(Conset.compcode)) = "SRR20" Then
                                Mnt = ""
                                ss = ""
                                Mnt = "Message"
                                ' The message reads Staff Attnd OnDuty - NAME IN date time remarks
                                ' By operator. NAME is the text before the backtick, upper-cased,
                                ' so abc`12 gives ABC. The remarks are cut to their first 20
                                ' characters, and quotes in the whole message are doubled before
                                ' it is quoted.
                                ss = "'" & Replace("Staff Attnd OnDuty - " & UCase(Trim(Mid(CboStaffOn.Text, 1, (InStr(Trim(CboStaffOn.Text), "`")) - 1))) & " IN " & Format(DtpOnDate.Value, "dd/MMM/yyyy") & " " & Format(DtpFInTime.Value, "hh:mm tt") & " " & Trim(Mid(Trim(TxtRemarksOn.Text), 1, 20)) & " By " & Trim(lblUserName.Text), "'", "''") & "'"
                                Mnt = Mnt & ",INSERTDATE"
                                ss = ss & ",'" & Now.ToString("dd/MMM/yyyy") & "'"
                                Mnt = Mnt & ",INSERTTIME"
                                ss = ss & ",'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "'"
                                Mnt = Mnt & ",SEND"
                                ' SEND is written as 'N' and PORTNO as '0' on every queued row.
                                ss = ss & ",'N'"
                                Mnt = Mnt & ",PORTNO"
                                ss = ss & ",'0'"
                                Mnt = Mnt & ",Node_Id"
                                ' Node_Id comes from Conset and is trimmed and quoted like the
                                ' other text values.
                                ss = ss & ",'" & Trim(Conset.Node_Id) & "'"
                                ' CUSCODE and Mobile are added to the column list together. The
                                ' two values appended next must stay in that order: 0 for CUSCODE,
                                ' then the quoted mobile number.
                                Mnt = Mnt & ",CUSCODE"
                                Mnt = Mnt & ",Mobile"
                                ss = ss & "," & 0 & ""
                                ss = ss & ",'9000000001'"
                                ' SMSTable is addressed by a three-part name in the database held
                                ' in Conset.MAINDB. The row goes there over the same connection
                                ' and is committed or rolled back together with the attendance
                                ' rows.
                                CM.CommandText = "insert into " & Conset.MAINDB & ".Dbo.SMSTable(" + Mnt + ") values (" + ss + ")"
                                CM.ExecuteNonQuery()
                                ' The same message is rebuilt for a second row that differs only
                                ' in its mobile number.
                                Mnt = "Message"
                                ss = "'" & Replace("Staff Attnd OnDuty - " & UCase(Trim(Mid(CboStaffOn.Text, 1, (InStr(Trim(CboStaffOn.Text), "`")) - 1))) & " IN " & Format(DtpOnDate.Value, "dd/MMM/yyyy") & " " & Format(DtpFInTime.Value, "hh:mm tt") & " " & Trim(Mid(Trim(TxtRemarksOn.Text), 1, 20)) & " By " & Trim(lblUserName.Text), "'", "''") & "'"
                                Mnt = Mnt & ",INSERTDATE"
                                ss = ss & ",'" & Now.ToString("dd/MMM/yyyy") & "'"
                                Mnt = Mnt & ",INSERTTIME"
                                ss = ss & ",'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "'"
                                Mnt = Mnt & ",SEND"
                                ss = ss & ",'N'"
                                Mnt = Mnt & ",PORTNO"
                                ss = ss & ",'0'"
                                Mnt = Mnt & ",Node_Id"
                                ss = ss & ",'" & Trim(Conset.Node_Id) & "'"
                                Mnt = Mnt & ",CUSCODE"
                                Mnt = Mnt & ",Mobile"
                                ss = ss & "," & 0 & ""
                                ss = ss & ",'9000000002'"
                                CM.CommandText = "insert into " & Conset.MAINDB & ".Dbo.SMSTable(" + Mnt + ") values (" + ss + ")"
                                CM.ExecuteNonQuery()
                                ' The third row repeats the message once more. Only the Mobile
                                ' value tells apart the three rows queued for one punch.
                                Mnt = "Message"
                                ss = "'" & Replace("Staff Attnd OnDuty - " & UCase(Trim(Mid(CboStaffOn.Text, 1, (InStr(Trim(CboStaffOn.Text), "`")) - 1))) & " IN " & Format(DtpOnDate.Value, "dd/MMM/yyyy") & " " & Format(DtpFInTime.Value, "hh:mm tt") & " " & Trim(Mid(Trim(TxtRemarksOn.Text), 1, 20)) & " By " & Trim(lblUserName.Text), "'", "''") & "'"
                                Mnt = Mnt & ",INSERTDATE"
                                ss = ss & ",'" & Now.ToString("dd/MMM/yyyy") & "'"
                                Mnt = Mnt & ",INSERTTIME"
                                ss = ss & ",'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "'"
                                Mnt = Mnt & ",SEND"
                                ss = ss & ",'N'"
                                Mnt = Mnt & ",PORTNO"
                                ss = ss & ",'0'"
                                Mnt = Mnt & ",Node_Id"
                                ss = ss & ",'" & Trim(Conset.Node_Id) & "'"
                                Mnt = Mnt & ",CUSCODE"
                                Mnt = Mnt & ",Mobile"
                                ss = ss & "," & 0 & ""
                                ss = ss & ",'9000000003'"
                                CM.CommandText = "insert into " & Conset.MAINDB & ".Dbo.SMSTable(" + Mnt + ") values (" + ss + ")"
                                CM.ExecuteNonQuery()
                            End If
                        End If
' NEXT6 is where the week-off skip of the first-in punch lands, so the first-out punch is still
' considered.
NEXT6:
                        ' Resetting to the shared lists drops the first-in tail. Without this
                        ' reset, the INOUT, AInOut and ATime columns would appear twice in the
                        ' next insert.
                        PunchColumns = StrColumn
                        PunchValues = StrInsert
                        ' The first-out punch mirrors the first-in one, with INOUT and AInOut set
                        ' to 'O' and the time taken from DtpFOutTime.
                        If DtpFOutTime.Checked = True Then
                            PunchColumns = PunchColumns & "INOUT" & ","
                            PunchValues = PunchValues & "'O',"
                            PunchColumns = PunchColumns & "AInOut" & ","
                            PunchValues = PunchValues & "'O',"
                            PunchColumns = PunchColumns & "ATime"
                            PunchValues = PunchValues & "'" & Format(DtpOnDate.Value, "dd/MMM/yyyy") & " " & Format(DtpFOutTime.Value, "hh:mm tt") & "'"
                            ' A week-off skip here lands on NEXT7 and moves on to the second-in
                            ' punch.
                            If WeekOff = True And ChkWeekOff.Checked = True Then
                                GoTo NEXT7
                            End If

                            CM.CommandText = "insert into StaffAttnd(" + PunchColumns + ") values (" + PunchValues + ")"
                            CM.ExecuteNonQuery()
                            ' This block uses the same code list and three-row pattern as the
                            ' first-in block. The message says OUT and carries the first-out time,
                            ' with X and Y in the roles Mnt and ss had there.
                            If UCase(Trim(Conset.compcode)) = "SRR09" Or UCase(Trim(Conset.compcode)) = "SRR99" Or UCase(Trim(Conset.compcode)) = "SRR13" Or UCase(Trim(Conset.compcode)) = "SRR14" Or UCase(Trim(Conset.compcode)) = "SRR15" Or UCase(Trim(Conset.compcode)) = "SRR16" Or UCase(Trim(Conset.compcode)) = "SRR17" Or UCase(Trim(Conset.compcode)) = "SRR18" Or UCase(Trim(Conset.compcode)) = "SRR19" Or UCase(Trim(Conset.compcode)) = "SRR20" Then
                                X = ""
                                Y = ""
                                X = "Message"
                                Y = "'" & Replace("Staff Attnd OnDuty - " & UCase(Trim(Mid(CboStaffOn.Text, 1, (InStr(Trim(CboStaffOn.Text), "`")) - 1))) & " OUT " & Format(DtpOnDate.Value, "dd/MMM/yyyy") & " " & Format(DtpFOutTime.Value, "hh:mm tt") & " " & Trim(Mid(Trim(TxtRemarksOn.Text), 1, 20)) & " By " & Trim(lblUserName.Text), "'", "''") & "'"
                                X = X & ",INSERTDATE"
                                Y = Y & ",'" & Now.ToString("dd/MMM/yyyy") & "'"
                                X = X & ",INSERTTIME"
                                Y = Y & ",'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "'"
                                X = X & ",SEND"
                                Y = Y & ",'N'"
                                X = X & ",PORTNO"
                                Y = Y & ",'0'"
                                X = X & ",Node_Id"
                                Y = Y & ",'" & Trim(Conset.Node_Id) & "'"
                                X = X & ",CUSCODE"
                                X = X & ",Mobile"
                                Y = Y & "," & 0 & ""
                                Y = Y & ",'9000000001'"
                                CM.CommandText = "insert into " & Conset.MAINDB & ".Dbo.SMSTable(" + X + ") values (" + Y + ")"
                                CM.ExecuteNonQuery()
                                X = "Message"
                                Y = "'" & Replace("Staff Attnd OnDuty - " & UCase(Trim(Mid(CboStaffOn.Text, 1, (InStr(Trim(CboStaffOn.Text), "`")) - 1))) & " OUT " & Format(DtpOnDate.Value, "dd/MMM/yyyy") & " " & Format(DtpFOutTime.Value, "hh:mm tt") & " " & Trim(Mid(Trim(TxtRemarksOn.Text), 1, 20)) & " By " & Trim(lblUserName.Text), "'", "''") & "'"
                                X = X & ",INSERTDATE"
                                Y = Y & ",'" & Now.ToString("dd/MMM/yyyy") & "'"
                                X = X & ",INSERTTIME"
                                Y = Y & ",'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "'"
                                X = X & ",SEND"
                                Y = Y & ",'N'"
                                X = X & ",PORTNO"
                                Y = Y & ",'0'"
                                X = X & ",Node_Id"
                                Y = Y & ",'" & Trim(Conset.Node_Id) & "'"
                                X = X & ",CUSCODE"
                                X = X & ",Mobile"
                                Y = Y & "," & 0 & ""
                                Y = Y & ",'9000000002'"
                                CM.CommandText = "insert into " & Conset.MAINDB & ".Dbo.SMSTable(" + X + ") values (" + Y + ")"
                                CM.ExecuteNonQuery()
                                X = "Message"
                                Y = "'" & Replace("Staff Attnd OnDuty - " & UCase(Trim(Mid(CboStaffOn.Text, 1, (InStr(Trim(CboStaffOn.Text), "`")) - 1))) & " OUT " & Format(DtpOnDate.Value, "dd/MMM/yyyy") & " " & Format(DtpFOutTime.Value, "hh:mm tt") & " " & Trim(Mid(Trim(TxtRemarksOn.Text), 1, 20)) & " By " & Trim(lblUserName.Text), "'", "''") & "'"
                                X = X & ",INSERTDATE"
                                Y = Y & ",'" & Now.ToString("dd/MMM/yyyy") & "'"
                                X = X & ",INSERTTIME"
                                Y = Y & ",'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "'"
                                X = X & ",SEND"
                                Y = Y & ",'N'"
                                X = X & ",PORTNO"
                                Y = Y & ",'0'"
                                X = X & ",Node_Id"
                                Y = Y & ",'" & Trim(Conset.Node_Id) & "'"
                                X = X & ",CUSCODE"
                                X = X & ",Mobile"
                                Y = Y & "," & 0 & ""
                                Y = Y & ",'9000000003'"
                                CM.CommandText = "insert into " & Conset.MAINDB & ".Dbo.SMSTable(" + X + ") values (" + Y + ")"
                                CM.ExecuteNonQuery()
                            End If
                        End If
NEXT7:
                        PunchColumns = StrColumn
                        PunchValues = StrInsert
                        ' Second-in punch: INOUT and AInOut are 'I' and the time comes from
                        ' DtpSInTime. Each picker is tested on its own, so this row is written
                        ' even when the first-in picker is unchecked.
                        If DtpSInTime.Checked = True Then
                            PunchColumns = PunchColumns & "INOUT" & ","
                            PunchValues = PunchValues & "'I',"
                            PunchColumns = PunchColumns & "AInOut" & ","
                            PunchValues = PunchValues & "'I',"
                            PunchColumns = PunchColumns & "ATime"
                            PunchValues = PunchValues & "'" & Format(DtpOnDate.Value, "dd/MMM/yyyy") & " " & Format(DtpSInTime.Value, "hh:mm tt") & "'"
                            ' A week-off skip here jumps to NEXT8, leaving the second-out punch to
                            ' run.
                            If WeekOff = True And ChkWeekOff.Checked = True Then
                                GoTo NEXT8
                            End If


                            CM.CommandText = "insert into StaffAttnd(" + PunchColumns + ") values (" + PunchValues + ")"
                            CM.ExecuteNonQuery()
                            If UCase(Trim(Conset.compcode)) = "SRR09" Or UCase(Trim(Conset.compcode)) = "SRR99" Or UCase(Trim(Conset.compcode)) = "SRR13" Or UCase(Trim(Conset.compcode)) = "SRR14" Or UCase(Trim(Conset.compcode)) = "SRR15" Or UCase(Trim(Conset.compcode)) = "SRR16" Or UCase(Trim(Conset.compcode)) = "SRR17" Or UCase(Trim(Conset.compcode)) = "SRR18" Or UCase(Trim(Conset.compcode)) = "SRR19" Or UCase(Trim(Conset.compcode)) = "SRR20" Then
                                A20 = ""
                                A13 = ""
                                A20 = "Message"
                                ' A20 holds the column list and A13 the values for the second-in
                                ' SMS rows. The message uses IN with the second-in time.
                                A13 = "'" & Replace("Staff Attnd OnDuty - " & UCase(Trim(Mid(CboStaffOn.Text, 1, (InStr(Trim(CboStaffOn.Text), "`")) - 1))) & " IN " & Format(DtpOnDate.Value, "dd/MMM/yyyy") & " " & Format(DtpSInTime.Value, "hh:mm tt") & " " & Trim(Mid(Trim(TxtRemarksOn.Text), 1, 20)) & " By " & Trim(lblUserName.Text), "'", "''") & "'"
                                A20 = A20 & ",INSERTDATE"
                                A13 = A13 & ",'" & Now.ToString("dd/MMM/yyyy") & "'"
                                A20 = A20 & ",INSERTTIME"
                                A13 = A13 & ",'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "'"
                                A20 = A20 & ",SEND"
                                A13 = A13 & ",'N'"
                                A20 = A20 & ",PORTNO"
                                A13 = A13 & ",'0'"
                                A20 = A20 & ",Node_Id"
                                A13 = A13 & ",'" & Trim(Conset.Node_Id) & "'"
                                A20 = A20 & ",CUSCODE"
                                A20 = A20 & ",Mobile"
                                A13 = A13 & "," & 0 & ""
                                A13 = A13 & ",'9000000001'"
                                CM.CommandText = "insert into " & Conset.MAINDB & ".Dbo.SMSTable(" + A20 + ") values (" + A13 + ")"
                                CM.ExecuteNonQuery()
                                A20 = "Message"
                                A13 = "'" & Replace("Staff Attnd OnDuty - " & UCase(Trim(Mid(CboStaffOn.Text, 1, (InStr(Trim(CboStaffOn.Text), "`")) - 1))) & " IN " & Format(DtpOnDate.Value, "dd/MMM/yyyy") & " " & Format(DtpSInTime.Value, "hh:mm tt") & " " & Trim(Mid(Trim(TxtRemarksOn.Text), 1, 20)) & " By " & Trim(lblUserName.Text), "'", "''") & "'"
                                A20 = A20 & ",INSERTDATE"
                                A13 = A13 & ",'" & Now.ToString("dd/MMM/yyyy") & "'"
                                A20 = A20 & ",INSERTTIME"
                                A13 = A13 & ",'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "'"
                                A20 = A20 & ",SEND"
                                A13 = A13 & ",'N'"
                                A20 = A20 & ",PORTNO"
                                A13 = A13 & ",'0'"
                                A20 = A20 & ",Node_Id"
                                A13 = A13 & ",'" & Trim(Conset.Node_Id) & "'"
                                A20 = A20 & ",CUSCODE"
                                A20 = A20 & ",Mobile"
                                A13 = A13 & "," & 0 & ""
                                A13 = A13 & ",'9000000002'"
                                CM.CommandText = "insert into " & Conset.MAINDB & ".Dbo.SMSTable(" + A20 + ") values (" + A13 + ")"
                                CM.ExecuteNonQuery()
                                A20 = "Message"
                                A13 = "'" & Replace("Staff Attnd OnDuty - " & UCase(Trim(Mid(CboStaffOn.Text, 1, (InStr(Trim(CboStaffOn.Text), "`")) - 1))) & " IN " & Format(DtpOnDate.Value, "dd/MMM/yyyy") & " " & Format(DtpSInTime.Value, "hh:mm tt") & " " & Trim(Mid(Trim(TxtRemarksOn.Text), 1, 20)) & " By " & Trim(lblUserName.Text), "'", "''") & "'"
                                A20 = A20 & ",INSERTDATE"
                                A13 = A13 & ",'" & Now.ToString("dd/MMM/yyyy") & "'"
                                A20 = A20 & ",INSERTTIME"
                                A13 = A13 & ",'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "'"
                                A20 = A20 & ",SEND"
                                A13 = A13 & ",'N'"
                                A20 = A20 & ",PORTNO"
                                A13 = A13 & ",'0'"
                                A20 = A20 & ",Node_Id"
                                A13 = A13 & ",'" & Trim(Conset.Node_Id) & "'"
                                A20 = A20 & ",CUSCODE"
                                A20 = A20 & ",Mobile"
                                A13 = A13 & "," & 0 & ""
                                A13 = A13 & ",'9000000003'"
                                CM.CommandText = "insert into " & Conset.MAINDB & ".Dbo.SMSTable(" + A20 + ") values (" + A13 + ")"
                                CM.ExecuteNonQuery()
                            End If
                        End If
NEXT8:
                        PunchColumns = StrColumn
                        PunchValues = StrInsert
                        ' Second-out punch: 'O' flags and the time from DtpSOutTime. It is the
                        ' last of the four punches for one staff entry.
                        If DtpSOutTime.Checked = True Then
                            PunchColumns = PunchColumns & "INOUT" & ","
                            PunchValues = PunchValues & "'O',"
                            PunchColumns = PunchColumns & "AInOut" & ","
                            PunchValues = PunchValues & "'O',"
                            PunchColumns = PunchColumns & "ATime"
                            PunchValues = PunchValues & "'" & Format(DtpOnDate.Value, "dd/MMM/yyyy") & " " & Format(DtpSOutTime.Value, "hh:mm tt") & "'"
                            ' This skip jumps to NEXT9 at the end of the loop body, so the loop
                            ' moves on to the next staff entry.
                            If WeekOff = True And ChkWeekOff.Checked = True Then
                                GoTo NEXT9
                            End If


                            CM.CommandText = "insert into StaffAttnd(" + PunchColumns + ") values (" + PunchValues + ")"
                            CM.ExecuteNonQuery()
                            If UCase(Trim(Conset.compcode)) = "SRR09" Or UCase(Trim(Conset.compcode)) = "SRR99" Or UCase(Trim(Conset.compcode)) = "SRR13" Or UCase(Trim(Conset.compcode)) = "SRR14" Or UCase(Trim(Conset.compcode)) = "SRR15" Or UCase(Trim(Conset.compcode)) = "SRR16" Or UCase(Trim(Conset.compcode)) = "SRR17" Or UCase(Trim(Conset.compcode)) = "SRR18" Or UCase(Trim(Conset.compcode)) = "SRR19" Or UCase(Trim(Conset.compcode)) = "SRR20" Then
                                M1 = ""
                                M2 = ""
                                M1 = "Message"
                                ' M1 and M2 build the second-out SMS rows, and the message reads
                                ' OUT with the second-out time.
                                M2 = "'" & Replace("Staff Attnd OnDuty - " & UCase(Trim(Mid(CboStaffOn.Text, 1, (InStr(Trim(CboStaffOn.Text), "`")) - 1))) & " OUT " & Format(DtpOnDate.Value, "dd/MMM/yyyy") & " " & Format(DtpSOutTime.Value, "hh:mm tt") & " " & Trim(Mid(Trim(TxtRemarksOn.Text), 1, 20)) & " By " & Trim(lblUserName.Text), "'", "''") & "'"
                                M1 = M1 & ",INSERTDATE"
                                M2 = M2 & ",'" & Now.ToString("dd/MMM/yyyy") & "'"
                                M1 = M1 & ",INSERTTIME"
                                M2 = M2 & ",'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "'"
                                M1 = M1 & ",SEND"
                                M2 = M2 & ",'N'"
                                M1 = M1 & ",PORTNO"
                                M2 = M2 & ",'0'"
                                M1 = M1 & ",Node_Id"
                                M2 = M2 & ",'" & Trim(Conset.Node_Id) & "'"
                                M1 = M1 & ",CUSCODE"
                                M1 = M1 & ",Mobile"
                                M2 = M2 & "," & 0 & ""
                                M2 = M2 & ",'9000000001'"
                                CM.CommandText = "insert into " & Conset.MAINDB & ".Dbo.SMSTable(" + M1 + ") values (" + M2 + ")"
                                CM.ExecuteNonQuery()
                                M1 = "Message"
                                M2 = "'" & Replace("Staff Attnd OnDuty - " & UCase(Trim(Mid(CboStaffOn.Text, 1, (InStr(Trim(CboStaffOn.Text), "`")) - 1))) & " OUT " & Format(DtpOnDate.Value, "dd/MMM/yyyy") & " " & Format(DtpSOutTime.Value, "hh:mm tt") & " " & Trim(Mid(Trim(TxtRemarksOn.Text), 1, 20)) & " By " & Trim(lblUserName.Text), "'", "''") & "'"
                                M1 = M1 & ",INSERTDATE"
                                M2 = M2 & ",'" & Now.ToString("dd/MMM/yyyy") & "'"
                                M1 = M1 & ",INSERTTIME"
                                M2 = M2 & ",'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "'"
                                M1 = M1 & ",SEND"
                                M2 = M2 & ",'N'"
                                M1 = M1 & ",PORTNO"
                                M2 = M2 & ",'0'"
                                M1 = M1 & ",Node_Id"
                                M2 = M2 & ",'" & Trim(Conset.Node_Id) & "'"
                                M1 = M1 & ",CUSCODE"
                                M1 = M1 & ",Mobile"
                                M2 = M2 & "," & 0 & ""
                                M2 = M2 & ",'9000000002'"
                                CM.CommandText = "insert into " & Conset.MAINDB & ".Dbo.SMSTable(" + M1 + ") values (" + M2 + ")"
                                CM.ExecuteNonQuery()
                                M1 = "Message"
                                M2 = "'" & Replace("Staff Attnd OnDuty - " & UCase(Trim(Mid(CboStaffOn.Text, 1, (InStr(Trim(CboStaffOn.Text), "`")) - 1))) & " OUT " & Format(DtpOnDate.Value, "dd/MMM/yyyy") & " " & Format(DtpSOutTime.Value, "hh:mm tt") & " " & Trim(Mid(Trim(TxtRemarksOn.Text), 1, 20)) & " By " & Trim(lblUserName.Text), "'", "''") & "'"
                                M1 = M1 & ",INSERTDATE"
                                M2 = M2 & ",'" & Now.ToString("dd/MMM/yyyy") & "'"
                                M1 = M1 & ",INSERTTIME"
                                M2 = M2 & ",'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "'"
                                M1 = M1 & ",SEND"
                                M2 = M2 & ",'N'"
                                M1 = M1 & ",PORTNO"
                                M2 = M2 & ",'0'"
                                M1 = M1 & ",Node_Id"
                                M2 = M2 & ",'" & Trim(Conset.Node_Id) & "'"
                                M1 = M1 & ",CUSCODE"
                                M1 = M1 & ",Mobile"
                                M2 = M2 & "," & 0 & ""
                                M2 = M2 & ",'9000000003'"
                                CM.CommandText = "insert into " & Conset.MAINDB & ".Dbo.SMSTable(" + M1 + ") values (" + M2 + ")"
                                CM.ExecuteNonQuery()
                            End If
                        End If
' This label ends the work for one staff entry. The next iteration rebuilds StrColumn and
' StrInsert from the next combo entry, so no values carry over from the previous one.
NEXT9:
                    Next
                End With
            Else
                ' Single-staff path: the shared columns are built once, from the entry CboStaffOn
                ' shows, with the same values and formats as in the loop above.
                StrColumn = "Oper_Code" & ","
                StrInsert = Val(Trim(Mid(CboStaffOn.Text, (InStr(Trim(CboStaffOn.Text), "`")) + 1))) & ","
                StrColumn = StrColumn & "DesignationCode" & ","
                StrInsert = StrInsert & Val(Mid(Trim(CboDesignationOn.Text), (InStr(Trim(CboDesignationOn.Text), "`")) + 1)) & ","
                StrColumn = StrColumn & "SUBCode" & ","
                StrInsert = StrInsert & 0 & ","
                StrColumn = StrColumn & "StartHrs" & ","
                StrInsert = StrInsert & 0 & ","
                StrColumn = StrColumn & "EndHrs" & ","
                StrInsert = StrInsert & 0 & ","
                StrColumn = StrColumn & "Shifts" & ","
                StrInsert = StrInsert & 0 & ","
                StrColumn = StrColumn & "ADate" & ","
                StrInsert = StrInsert & "'" & Format(DtpOnDate.Value, "dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "Remarks" & ","
                StrInsert = StrInsert & "'" & Replace(Trim(TxtRemarksOn.Text), "'", "''") & "',"
                StrColumn = StrColumn & "UpStaff" & ","
                StrInsert = StrInsert & Val(Conset.upstaff) & ","
                StrColumn = StrColumn & "updated" & ","
                StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "uptime" & ","
                StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                StrColumn = StrColumn & "edi" & ","
                StrInsert = StrInsert & "'O',"
                StrColumn = StrColumn & "de" & ","
                StrInsert = StrInsert & "'N',"
                ' The four punches below follow the same order as in the loop but have no week-off
                ' test, so every checked picker leads to an insert here.
                PunchColumns = StrColumn
                PunchValues = StrInsert

                If DtpFInTime.Checked = True And DtpSInTime.Checked = True And DtpFOutTime.Checked = True _
               And DtpSOutTime.Checked = True Then

                End If
                If DtpFInTime.Checked = True Then
                    PunchColumns = PunchColumns & "INOUT" & ","
                    PunchValues = PunchValues & "'I',"
                    PunchColumns = PunchColumns & "AInOut" & ","
                    PunchValues = PunchValues & "'I',"
                    PunchColumns = PunchColumns & "ATime"
                    PunchValues = PunchValues & "'" & Format(DtpOnDate.Value, "dd/MMM/yyyy") & " " & Format(DtpFInTime.Value, "hh:mm tt") & "'"
                    ' If this insert fails, the error is trapped and the SMS rows below are still
                    ' attempted. Err keeps the error, so the end of the method rolls everything
                    ' back.
                    CM.CommandText = "insert into StaffAttnd(" + PunchColumns + ") values (" + PunchValues + ")"
                    CM.ExecuteNonQuery()
                    ' This uses the same company-code list as the loop, with A30 and A31 carrying
                    ' the first-in SMS column and value lists.
                    If UCase(Trim(Conset.compcode)) = "SRR09" Or UCase(Trim(Conset.compcode)) = "SRR99" Or UCase(Trim(Conset.compcode)) = "SRR13" Or UCase(Trim(Conset.compcode)) = "SRR14" Or UCase(Trim(Conset.compcode)) = "SRR15" Or UCase(Trim(Conset.compcode)) = "SRR16" Or UCase(Trim(Conset.compcode)) = "SRR17" Or UCase(Trim(Conset.compcode)) = "SRR18" Or UCase(Trim(Conset.compcode)) = "SRR19" Or UCase(Trim(Conset.compcode)) = "SRR20" Then
                        A30 = ""
                        A31 = ""
                        A30 = "Message"
                        A31 = "'" & Replace("Staff Attnd OnDuty - " & UCase(Trim(Mid(CboStaffOn.Text, 1, (InStr(Trim(CboStaffOn.Text), "`")) - 1))) & " IN " & Format(DtpOnDate.Value, "dd/MMM/yyyy") & " " & Format(DtpFInTime.Value, "hh:mm tt") & " " & Trim(Mid(Trim(TxtRemarksOn.Text), 1, 20)) & " By " & Trim(lblUserName.Text), "'", "''") & "'"
                        A30 = A30 & ",INSERTDATE"
                        A31 = A31 & ",'" & Now.ToString("dd/MMM/yyyy") & "'"
                        A30 = A30 & ",INSERTTIME"
                        A31 = A31 & ",'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "'"
                        A30 = A30 & ",SEND"
                        A31 = A31 & ",'N'"
                        A30 = A30 & ",PORTNO"
                        A31 = A31 & ",'0'"
                        A30 = A30 & ",Node_Id"
                        A31 = A31 & ",'" & Trim(Conset.Node_Id) & "'"
                        A30 = A30 & ",CUSCODE"
                        A30 = A30 & ",Mobile"
                        A31 = A31 & "," & 0 & ""
                        A31 = A31 & ",'9000000001'"
                        CM.CommandText = "insert into " & Conset.MAINDB & ".Dbo.SMSTable(" + A30 + ") values (" + A31 + ")"
                        CM.ExecuteNonQuery()
                        A30 = "Message"
                        A31 = "'" & Replace("Staff Attnd OnDuty - " & UCase(Trim(Mid(CboStaffOn.Text, 1, (InStr(Trim(CboStaffOn.Text), "`")) - 1))) & " IN " & Format(DtpOnDate.Value, "dd/MMM/yyyy") & " " & Format(DtpFInTime.Value, "hh:mm tt") & " " & Trim(Mid(Trim(TxtRemarksOn.Text), 1, 20)) & " By " & Trim(lblUserName.Text), "'", "''") & "'"
                        A30 = A30 & ",INSERTDATE"
                        A31 = A31 & ",'" & Now.ToString("dd/MMM/yyyy") & "'"
                        A30 = A30 & ",INSERTTIME"
                        A31 = A31 & ",'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "'"
                        A30 = A30 & ",SEND"
                        A31 = A31 & ",'N'"
                        A30 = A30 & ",PORTNO"
                        A31 = A31 & ",'0'"
                        A30 = A30 & ",Node_Id"
                        A31 = A31 & ",'" & Trim(Conset.Node_Id) & "'"
                        A30 = A30 & ",CUSCODE"
                        A30 = A30 & ",Mobile"
                        A31 = A31 & "," & 0 & ""
                        A31 = A31 & ",'9000000002'"
                        CM.CommandText = "insert into " & Conset.MAINDB & ".Dbo.SMSTable(" + A30 + ") values (" + A31 + ")"
                        CM.ExecuteNonQuery()
                        A30 = "Message"
                        A31 = "'" & Replace("Staff Attnd OnDuty - " & UCase(Trim(Mid(CboStaffOn.Text, 1, (InStr(Trim(CboStaffOn.Text), "`")) - 1))) & " IN " & Format(DtpOnDate.Value, "dd/MMM/yyyy") & " " & Format(DtpFInTime.Value, "hh:mm tt") & " " & Trim(Mid(Trim(TxtRemarksOn.Text), 1, 20)) & " By " & Trim(lblUserName.Text), "'", "''") & "'"
                        A30 = A30 & ",INSERTDATE"
                        A31 = A31 & ",'" & Now.ToString("dd/MMM/yyyy") & "'"
                        A30 = A30 & ",INSERTTIME"
                        A31 = A31 & ",'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "'"
                        A30 = A30 & ",SEND"
                        A31 = A31 & ",'N'"
                        A30 = A30 & ",PORTNO"
                        A31 = A31 & ",'0'"
                        A30 = A30 & ",Node_Id"
                        A31 = A31 & ",'" & Trim(Conset.Node_Id) & "'"
                        A30 = A30 & ",CUSCODE"
                        A30 = A30 & ",Mobile"
                        A31 = A31 & "," & 0 & ""
                        A31 = A31 & ",'9000000003'"
                        CM.CommandText = "insert into " & Conset.MAINDB & ".Dbo.SMSTable(" + A30 + ") values (" + A31 + ")"
                        CM.ExecuteNonQuery()
                    End If
                End If
                ' Reset before the first-out punch, so the next statement gets a single INOUT,
                ' AInOut and ATime tail.
                PunchColumns = StrColumn
                PunchValues = StrInsert
                ' First-out punch for the single entry, with 'O' flags and the DtpFOutTime time.
                ' A40 and A41 build its SMS rows.
                If DtpFOutTime.Checked = True Then
                    PunchColumns = PunchColumns & "INOUT" & ","
                    PunchValues = PunchValues & "'O',"
                    PunchColumns = PunchColumns & "AInOut" & ","
                    PunchValues = PunchValues & "'O',"
                    PunchColumns = PunchColumns & "ATime"
                    PunchValues = PunchValues & "'" & Format(DtpOnDate.Value, "dd/MMM/yyyy") & " " & Format(DtpFOutTime.Value, "hh:mm tt") & "'"
                    CM.CommandText = "insert into StaffAttnd(" + PunchColumns + ") values (" + PunchValues + ")"
                    CM.ExecuteNonQuery()
                    If UCase(Trim(Conset.compcode)) = "SRR09" Or UCase(Trim(Conset.compcode)) = "SRR99" Or UCase(Trim(Conset.compcode)) = "SRR13" Or UCase(Trim(Conset.compcode)) = "SRR14" Or UCase(Trim(Conset.compcode)) = "SRR15" Or UCase(Trim(Conset.compcode)) = "SRR16" Or UCase(Trim(Conset.compcode)) = "SRR17" Or UCase(Trim(Conset.compcode)) = "SRR18" Or UCase(Trim(Conset.compcode)) = "SRR19" Or UCase(Trim(Conset.compcode)) = "SRR20" Then
                        A40 = ""
                        A41 = ""
                        A40 = "Message"
                        A41 = "'" & Replace("Staff Attnd OnDuty - " & UCase(Trim(Mid(CboStaffOn.Text, 1, (InStr(Trim(CboStaffOn.Text), "`")) - 1))) & " OUT " & Format(DtpOnDate.Value, "dd/MMM/yyyy") & " " & Format(DtpFOutTime.Value, "hh:mm tt") & " " & Trim(Mid(Trim(TxtRemarksOn.Text), 1, 20)) & " By " & Trim(lblUserName.Text), "'", "''") & "'"
                        A40 = A40 & ",INSERTDATE"
                        A41 = A41 & ",'" & Now.ToString("dd/MMM/yyyy") & "'"
                        A40 = A40 & ",INSERTTIME"
                        A41 = A41 & ",'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "'"
                        A40 = A40 & ",SEND"
                        A41 = A41 & ",'N'"
                        A40 = A40 & ",PORTNO"
                        A41 = A41 & ",'0'"
                        A40 = A40 & ",Node_Id"
                        A41 = A41 & ",'" & Trim(Conset.Node_Id) & "'"
                        A40 = A40 & ",CUSCODE"
                        A40 = A40 & ",Mobile"
                        A41 = A41 & "," & 0 & ""
                        A41 = A41 & ",'9000000001'"
                        CM.CommandText = "insert into " & Conset.MAINDB & ".Dbo.SMSTable(" + A40 + ") values (" + A41 + ")"
                        CM.ExecuteNonQuery()
                        A40 = "Message"
                        A41 = "'" & Replace("Staff Attnd OnDuty - " & UCase(Trim(Mid(CboStaffOn.Text, 1, (InStr(Trim(CboStaffOn.Text), "`")) - 1))) & " OUT " & Format(DtpOnDate.Value, "dd/MMM/yyyy") & " " & Format(DtpFOutTime.Value, "hh:mm tt") & " " & Trim(Mid(Trim(TxtRemarksOn.Text), 1, 20)) & " By " & Trim(lblUserName.Text), "'", "''") & "'"
                        A40 = A40 & ",INSERTDATE"
                        A41 = A41 & ",'" & Now.ToString("dd/MMM/yyyy") & "'"
                        A40 = A40 & ",INSERTTIME"
                        A41 = A41 & ",'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "'"
                        A40 = A40 & ",SEND"
                        A41 = A41 & ",'N'"
                        A40 = A40 & ",PORTNO"
                        A41 = A41 & ",'0'"
                        A40 = A40 & ",Node_Id"
                        A41 = A41 & ",'" & Trim(Conset.Node_Id) & "'"
                        A40 = A40 & ",CUSCODE"
                        A40 = A40 & ",Mobile"
                        A41 = A41 & "," & 0 & ""
                        A41 = A41 & ",'9000000002'"
                        CM.CommandText = "insert into " & Conset.MAINDB & ".Dbo.SMSTable(" + A40 + ") values (" + A41 + ")"
                        CM.ExecuteNonQuery()
                        A40 = "Message"
                        A41 = "'" & Replace("Staff Attnd OnDuty - " & UCase(Trim(Mid(CboStaffOn.Text, 1, (InStr(Trim(CboStaffOn.Text), "`")) - 1))) & " OUT " & Format(DtpOnDate.Value, "dd/MMM/yyyy") & " " & Format(DtpFOutTime.Value, "hh:mm tt") & " " & Trim(Mid(Trim(TxtRemarksOn.Text), 1, 20)) & " By " & Trim(lblUserName.Text), "'", "''") & "'"
                        A40 = A40 & ",INSERTDATE"
                        A41 = A41 & ",'" & Now.ToString("dd/MMM/yyyy") & "'"
                        A40 = A40 & ",INSERTTIME"
                        A41 = A41 & ",'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "'"
                        A40 = A40 & ",SEND"
                        A41 = A41 & ",'N'"
                        A40 = A40 & ",PORTNO"
                        A41 = A41 & ",'0'"
                        A40 = A40 & ",Node_Id"
                        A41 = A41 & ",'" & Trim(Conset.Node_Id) & "'"
                        A40 = A40 & ",CUSCODE"
                        A40 = A40 & ",Mobile"
                        A41 = A41 & "," & 0 & ""
                        A41 = A41 & ",'9000000003'"
                        CM.CommandText = "insert into " & Conset.MAINDB & ".Dbo.SMSTable(" + A40 + ") values (" + A41 + ")"
                        CM.ExecuteNonQuery()
                    End If
                End If
                ' Reset again before the second-in punch, so each of the four inserts stays
                ' independent of the others.
                PunchColumns = StrColumn
                PunchValues = StrInsert
                ' Second-in punch: 'I' flags and the DtpSInTime time, with its SMS lists in A50
                ' and A51.
                If DtpSInTime.Checked = True Then
                    PunchColumns = PunchColumns & "INOUT" & ","
                    PunchValues = PunchValues & "'I',"
                    PunchColumns = PunchColumns & "AInOut" & ","
                    PunchValues = PunchValues & "'I',"
                    PunchColumns = PunchColumns & "ATime"
                    PunchValues = PunchValues & "'" & Format(DtpOnDate.Value, "dd/MMM/yyyy") & " " & Format(DtpSInTime.Value, "hh:mm tt") & "'"
                    CM.CommandText = "insert into StaffAttnd(" + PunchColumns + ") values (" + PunchValues + ")"
                    CM.ExecuteNonQuery()
                    If UCase(Trim(Conset.compcode)) = "SRR09" Or UCase(Trim(Conset.compcode)) = "SRR99" Or UCase(Trim(Conset.compcode)) = "SRR13" Or UCase(Trim(Conset.compcode)) = "SRR14" Or UCase(Trim(Conset.compcode)) = "SRR15" Or UCase(Trim(Conset.compcode)) = "SRR16" Or UCase(Trim(Conset.compcode)) = "SRR17" Or UCase(Trim(Conset.compcode)) = "SRR18" Or UCase(Trim(Conset.compcode)) = "SRR19" Or UCase(Trim(Conset.compcode)) = "SRR20" Then
                        A50 = ""
                        A51 = ""
                        A50 = "Message"
                        A51 = "'" & Replace("Staff Attnd OnDuty - " & UCase(Trim(Mid(CboStaffOn.Text, 1, (InStr(Trim(CboStaffOn.Text), "`")) - 1))) & " IN " & Format(DtpOnDate.Value, "dd/MMM/yyyy") & " " & Format(DtpSInTime.Value, "hh:mm tt") & " " & Trim(Mid(Trim(TxtRemarksOn.Text), 1, 20)) & " By " & Trim(lblUserName.Text), "'", "''") & "'"
                        A50 = A50 & ",INSERTDATE"
                        A51 = A51 & ",'" & Now.ToString("dd/MMM/yyyy") & "'"
                        A50 = A50 & ",INSERTTIME"
                        A51 = A51 & ",'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "'"
                        A50 = A50 & ",SEND"
                        A51 = A51 & ",'N'"
                        A50 = A50 & ",PORTNO"
                        A51 = A51 & ",'0'"
                        A50 = A50 & ",Node_Id"
                        A51 = A51 & ",'" & Trim(Conset.Node_Id) & "'"
                        A50 = A50 & ",CUSCODE"
                        A50 = A50 & ",Mobile"
                        A51 = A51 & "," & 0 & ""
                        A51 = A51 & ",'9000000001'"
                        CM.CommandText = "insert into " & Conset.MAINDB & ".Dbo.SMSTable(" + A50 + ") values (" + A51 + ")"
                        CM.ExecuteNonQuery()
                        A50 = "Message"
                        A51 = "'" & Replace("Staff Attnd OnDuty - " & UCase(Trim(Mid(CboStaffOn.Text, 1, (InStr(Trim(CboStaffOn.Text), "`")) - 1))) & " IN " & Format(DtpOnDate.Value, "dd/MMM/yyyy") & " " & Format(DtpSInTime.Value, "hh:mm tt") & " " & Trim(Mid(Trim(TxtRemarksOn.Text), 1, 20)) & " By " & Trim(lblUserName.Text), "'", "''") & "'"
                        A50 = A50 & ",INSERTDATE"
                        A51 = A51 & ",'" & Now.ToString("dd/MMM/yyyy") & "'"
                        A50 = A50 & ",INSERTTIME"
                        A51 = A51 & ",'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "'"
                        A50 = A50 & ",SEND"
                        A51 = A51 & ",'N'"
                        A50 = A50 & ",PORTNO"
                        A51 = A51 & ",'0'"
                        A50 = A50 & ",Node_Id"
                        A51 = A51 & ",'" & Trim(Conset.Node_Id) & "'"
                        A50 = A50 & ",CUSCODE"
                        A50 = A50 & ",Mobile"
                        A51 = A51 & "," & 0 & ""
                        A51 = A51 & ",'9000000002'"
                        CM.CommandText = "insert into " & Conset.MAINDB & ".Dbo.SMSTable(" + A50 + ") values (" + A51 + ")"
                        CM.ExecuteNonQuery()
                        A50 = "Message"
                        A51 = "'" & Replace("Staff Attnd OnDuty - " & UCase(Trim(Mid(CboStaffOn.Text, 1, (InStr(Trim(CboStaffOn.Text), "`")) - 1))) & " IN " & Format(DtpOnDate.Value, "dd/MMM/yyyy") & " " & Format(DtpSInTime.Value, "hh:mm tt") & " " & Trim(Mid(Trim(TxtRemarksOn.Text), 1, 20)) & " By " & Trim(lblUserName.Text), "'", "''") & "'"
                        A50 = A50 & ",INSERTDATE"
                        A51 = A51 & ",'" & Now.ToString("dd/MMM/yyyy") & "'"
                        A50 = A50 & ",INSERTTIME"
                        A51 = A51 & ",'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "'"
                        A50 = A50 & ",SEND"
                        A51 = A51 & ",'N'"
                        A50 = A50 & ",PORTNO"
                        A51 = A51 & ",'0'"
                        A50 = A50 & ",Node_Id"
                        A51 = A51 & ",'" & Trim(Conset.Node_Id) & "'"
                        A50 = A50 & ",CUSCODE"
                        A50 = A50 & ",Mobile"
                        A51 = A51 & "," & 0 & ""
                        A51 = A51 & ",'9000000003'"
                        CM.CommandText = "insert into " & Conset.MAINDB & ".Dbo.SMSTable(" + A50 + ") values (" + A51 + ")"
                        CM.ExecuteNonQuery()
                    End If
                End If
                ' Last reset, before the second-out punch.
                PunchColumns = StrColumn
                PunchValues = StrInsert
                ' Second-out punch: 'O' flags and the DtpSOutTime time, with its SMS lists in A60
                ' and A61. This is the last insert of the single-staff path.
                If DtpSOutTime.Checked = True Then
                    PunchColumns = PunchColumns & "INOUT" & ","
                    PunchValues = PunchValues & "'O',"
                    PunchColumns = PunchColumns & "AInOut" & ","
                    PunchValues = PunchValues & "'O',"
                    PunchColumns = PunchColumns & "ATime"
                    PunchValues = PunchValues & "'" & Format(DtpOnDate.Value, "dd/MMM/yyyy") & " " & Format(DtpSOutTime.Value, "hh:mm tt") & "'"
                    CM.CommandText = "insert into StaffAttnd(" + PunchColumns + ") values (" + PunchValues + ")"
                    CM.ExecuteNonQuery()
                    If UCase(Trim(Conset.compcode)) = "SRR09" Or UCase(Trim(Conset.compcode)) = "SRR99" Or UCase(Trim(Conset.compcode)) = "SRR13" Or UCase(Trim(Conset.compcode)) = "SRR14" Or UCase(Trim(Conset.compcode)) = "SRR15" Or UCase(Trim(Conset.compcode)) = "SRR16" Or UCase(Trim(Conset.compcode)) = "SRR17" Or UCase(Trim(Conset.compcode)) = "SRR18" Or UCase(Trim(Conset.compcode)) = "SRR19" Or UCase(Trim(Conset.compcode)) = "SRR20" Then
                        A60 = ""
                        A61 = ""
                        A60 = "Message"
                        A61 = "'" & Replace("Staff Attnd OnDuty - " & UCase(Trim(Mid(CboStaffOn.Text, 1, (InStr(Trim(CboStaffOn.Text), "`")) - 1))) & " OUT " & Format(DtpOnDate.Value, "dd/MMM/yyyy") & " " & Format(DtpSOutTime.Value, "hh:mm tt") & " " & Trim(Mid(Trim(TxtRemarksOn.Text), 1, 20)) & " By " & Trim(lblUserName.Text), "'", "''") & "'"
                        A60 = A60 & ",INSERTDATE"
                        A61 = A61 & ",'" & Now.ToString("dd/MMM/yyyy") & "'"
                        A60 = A60 & ",INSERTTIME"
                        A61 = A61 & ",'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "'"
                        A60 = A60 & ",SEND"
                        A61 = A61 & ",'N'"
                        A60 = A60 & ",PORTNO"
                        A61 = A61 & ",'0'"
                        A60 = A60 & ",Node_Id"
                        A61 = A61 & ",'" & Trim(Conset.Node_Id) & "'"
                        A60 = A60 & ",CUSCODE"
                        A60 = A60 & ",Mobile"
                        A61 = A61 & "," & 0 & ""
                        A61 = A61 & ",'9000000001'"
                        CM.CommandText = "insert into " & Conset.MAINDB & ".Dbo.SMSTable(" + A60 + ") values (" + A61 + ")"
                        CM.ExecuteNonQuery()
                        A60 = "Message"
                        A61 = "'" & Replace("Staff Attnd OnDuty - " & UCase(Trim(Mid(CboStaffOn.Text, 1, (InStr(Trim(CboStaffOn.Text), "`")) - 1))) & " OUT " & Format(DtpOnDate.Value, "dd/MMM/yyyy") & " " & Format(DtpSOutTime.Value, "hh:mm tt") & " " & Trim(Mid(Trim(TxtRemarksOn.Text), 1, 20)) & " By " & Trim(lblUserName.Text), "'", "''") & "'"
                        A60 = A60 & ",INSERTDATE"
                        A61 = A61 & ",'" & Now.ToString("dd/MMM/yyyy") & "'"
                        A60 = A60 & ",INSERTTIME"
                        A61 = A61 & ",'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "'"
                        A60 = A60 & ",SEND"
                        A61 = A61 & ",'N'"
                        A60 = A60 & ",PORTNO"
                        A61 = A61 & ",'0'"
                        A60 = A60 & ",Node_Id"
                        A61 = A61 & ",'" & Trim(Conset.Node_Id) & "'"
                        A60 = A60 & ",CUSCODE"
                        A60 = A60 & ",Mobile"
                        A61 = A61 & "," & 0 & ""
                        A61 = A61 & ",'9000000002'"
                        CM.CommandText = "insert into " & Conset.MAINDB & ".Dbo.SMSTable(" + A60 + ") values (" + A61 + ")"
                        CM.ExecuteNonQuery()
                        A60 = "Message"
                        A61 = "'" & Replace("Staff Attnd OnDuty - " & UCase(Trim(Mid(CboStaffOn.Text, 1, (InStr(Trim(CboStaffOn.Text), "`")) - 1))) & " OUT " & Format(DtpOnDate.Value, "dd/MMM/yyyy") & " " & Format(DtpSOutTime.Value, "hh:mm tt") & " " & Trim(Mid(Trim(TxtRemarksOn.Text), 1, 20)) & " By " & Trim(lblUserName.Text), "'", "''") & "'"
                        A60 = A60 & ",INSERTDATE"
                        A61 = A61 & ",'" & Now.ToString("dd/MMM/yyyy") & "'"
                        A60 = A60 & ",INSERTTIME"
                        A61 = A61 & ",'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "'"
                        A60 = A60 & ",SEND"
                        A61 = A61 & ",'N'"
                        A60 = A60 & ",PORTNO"
                        A61 = A61 & ",'0'"
                        A60 = A60 & ",Node_Id"
                        A61 = A61 & ",'" & Trim(Conset.Node_Id) & "'"
                        A60 = A60 & ",CUSCODE"
                        A60 = A60 & ",Mobile"
                        A61 = A61 & "," & 0 & ""
                        A61 = A61 & ",'9000000003'"
                        CM.CommandText = "insert into " & Conset.MAINDB & ".Dbo.SMSTable(" + A60 + ") values (" + A61 + ")"
                        CM.ExecuteNonQuery()
                    End If
                End If
            End If
NEXT0:
            ' An empty error description means no statement since On Error Resume Next raised an
            ' error, so every insert succeeded and the transaction is committed. Any trapped error
            ' sends the save to the rollback branch, whether it came from the Items(2) lookup, an
            ' attendance insert or a single SMS insert.
            If Trim(Err.Description) = "" Then
                TR.Commit()
                CN.Close()
                ' The success message appears only after the commit and the close, so the rows are
                ' already stored when the operator sees it.
                MsgBox("Attendance SAVED ", MsgBoxStyle.MsgBoxSetForeground + MsgBoxStyle.Information, "LantaLor Message")
                ' CmdAdd_Click resets the form for the next entry. It sets EntMode back to 1,
                ' locks PanelSavMast and reloads the record date from the server's getdate(). It
                ' then calls emp, which sends focus to the password box, or unlocks the panel and
                ' moves to staff selection when a password is still typed.
                CmdAdd_Click(CmdAdd, Conset.SKClick)
                Exit Sub
            Else
                ' The message shows the description of the most recent trapped error, since each
                ' new error overwrites the one before it in Err.
                MsgBox(Err.Description)
                ' Rollback undoes every StaffAttnd and SMSTable row written under TR, across all
                ' staff entries. The form is not reset, so the same selections can be saved again
                ' once the cause is dealt with.
                TR.Rollback()
                CN.Close()
            End If
        End If
    End Sub


End Class
