Imports System.Data.SqlClient
Partial Public Class frmOperator
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Validates the operator form and, after a Yes to the confirmation prompt, either adds a new
    ''' operator (EntMode 1) or edits an existing one (EntMode 2). Both paths build SQL text by
    ''' joining column names and control values, copy the chosen photo into the folder in
    ''' TxtPictPath as "&lt;code&gt;OpDr.jpg", write a Customer row of category STAFF linked by
    ''' CusCode, and add an OperDepartment history row. Every database write runs through the
    ''' transaction MAINS on HeadMainCon via the shared MainForm.StrSql and MainForm.StrSqlT
    ''' commands. The shared MainForm.RSS reader must be closed before each new ExecuteReader and
    ''' before BeginTransaction. Once an On Error statement is active, a runtime error jumps to the
    ''' numbered label at the end of that path, which rolls back and shows the error; a clean
    ''' fall-through to the same label commits.
    ''' </summary>
    Private Sub SAVE()
        ' Each combo item carries its numeric code after a backtick, so the text after the
        ' backtick is taken and Val turns it into a number. For example, "SALES`12" has the
        ' backtick at position 6, so Mid starts at 7 and gives 12. Text with no backtick makes
        ' InStr return 0, so Mid starts at 1 and Val of a plain name is 0. A zero code therefore
        ' rejects the save before any database work starts.
        If Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) = 0 Then MsgBox("Invalid Branch") : Exit Sub
        If Val(Trim(Mid(CboDepartment.Text, InStr(Trim(CboDepartment.Text), "`") + 1))) = 0 Then MsgBox("Invalid Department") : Exit Sub
        If Val(Trim(Mid(CboDesignation.Text, InStr(Trim(CboDesignation.Text), "`") + 1))) = 0 Then MsgBox("Invalid Designation") : Exit Sub

        ' SkCon is set only for EntMode 1 or 2, and nothing below runs unless the answer is Yes.
        If EntMode = 1 Then SkCon = MsgBox("Do You Want Add Record", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Lantalor Question?")
        If EntMode = 2 Then SkCon = MsgBox("Do You Want Edit Record", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Lantalor Question?")
        If SkCon = MsgBoxResult.Yes Then
            Dim G As SqlDataReader
            ' A blank short name skips the uniqueness check. A non-blank one must not match any
            ' non-deleted Customer row, where a row counts as deleted when de is 'Y'.
            If Not Trim(TxtShName.Text) = "" Then
                If EntMode = 1 Then
                    G = SKDATA("Select * from Customer where isnull(Oper_ShName,'')='" & Replace(Trim(TxtShName.Text), "'", "''") & "' and isnull(de,'')<>'Y'", MainCon)
                Else
                    ' When editing, the operator's own linked customer row (CusCode) is excluded,
                    ' so saving without changing the short name does not report it as a duplicate.
                    G = SKDATA("Select * from Customer where isnull(Oper_ShName,'')='" & Replace(Trim(TxtShName.Text), "'", "''") & "' and isnull(de,'')<>'Y' and CusCode<>" & CusCode, MainCon)
                End If
                ' The reader is closed on both branches because the connection can hold only one
                ' open reader, and later queries reuse MainCon.
                If G.Read Then
                    MsgBox("This ShortName Already Exist")
                    G.Close()
                    Exit Sub
                Else
                    G.Close()
                End If
            End If

            Dim AttnCodeCheck As SqlDataReader
            If Not Trim(TxtAttnCode.Text) = "" Then
                If EntMode = 1 Then
                    ' AttnCode must be unique among non-deleted Operator rows. Unlike the short
                    ' name, this check runs against the Operator table, not Customer.
                    AttnCodeCheck = SKDATA("Select * from Operator where isnull(AttnCode,'')='" & Replace(Trim(TxtAttnCode.Text), "'", "''") & "' and isnull(de,'')<>'Y'", MainCon)
                Else
                    ' In edit mode the row being edited is excluded by its Oper_Code, so saving an
                    ' unchanged attendance code does not report it as a duplicate.
                    AttnCodeCheck = SKDATA("Select * from Operator where isnull(AttnCode,'')='" & Replace(Trim(TxtAttnCode.Text), "'", "''") & "' and isnull(de,'')<>'Y' and Oper_Code<>" & Val(TxtOper_Code.Text), MainCon)
                End If
                If AttnCodeCheck.Read Then
                    MsgBox("This AttnCode Already Exist")
                    AttnCodeCheck.Close()
                    Exit Sub
                Else
                    AttnCodeCheck.Close()
                End If
            End If


            ' Add path. StrColumn and StrInsert grow in step, one column name and one value per
            ' line, each ending with a comma. The last pair (Oper_Code) is appended without a
            ' comma, so the lists stay balanced for the INSERT.
            If EntMode = 1 Then

                ' Text fields are trimmed and upper-cased, and single quotes are doubled so that a
                ' name such as O'NEIL becomes 'O''NEIL' inside the SQL literal.
                StrColumn = "OperName," : StrInsert = "'" & Replace(UCase(Trim(TxtOper_Name.Text)), "'", "''") & "',"
                ' The N prefix makes the password a Unicode string literal, and its case is kept
                ' as typed.
                StrColumn = StrColumn & "OperPass," : StrInsert = StrInsert & "N'" & Trim(TxtOper_Pass.Text) & "',"
                ' Only the first character of the selected text is stored, so OperLevel and Active
                ' hold one-letter codes taken from the combo text.
                StrColumn = StrColumn & "OperLevel," : StrInsert = StrInsert & "'" & Mid(Trim(CboSuperUser.Text), 1, 1) & "',"
                StrColumn = StrColumn & "Active," : StrInsert = StrInsert & "'" & Mid(Trim(CboActive.Text), 1, 1) & "',"
                StrColumn = StrColumn & "Qualy," : StrInsert = StrInsert & "'" & Replace(UCase(Trim(TxtQualify.Text)), "'", "''") & "',"
                ' Dates are written as dd/MMM/yyyy text with a month name, so the server reads the
                ' day and month the same way whatever its date order setting.
                StrColumn = StrColumn & "Jdate," : StrInsert = StrInsert & "'" & Format(DtpJoinDate.Value, "dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "Branch," : StrInsert = StrInsert & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
                StrColumn = StrColumn & "DepartmentCode," : StrInsert = StrInsert & Val(Trim(Mid(CboDepartment.Text, InStr(Trim(CboDepartment.Text), "`") + 1))) & ","
                StrColumn = StrColumn & "DesignationCode," : StrInsert = StrInsert & Val(Trim(Mid(CboDesignation.Text, InStr(Trim(CboDesignation.Text), "`") + 1))) & ","
                StrColumn = StrColumn & "UANNo," : StrInsert = StrInsert & "'" & Replace(Trim(TxtUANNo.Text), "'", "''") & "',"
                StrColumn = StrColumn & "EPFNo," : StrInsert = StrInsert & "'" & Replace(Trim(TxtEPFNo.Text), "'", "''") & "',"
                ' The EPF join date picker has a check box, and when it is unchecked the column
                ' gets SQL Null instead of a date.
                StrColumn = StrColumn & "EPFJDate,"
                If DtpEPFJoinDate.Checked = True Then
                    StrInsert = StrInsert & "'" & Format(DtpEPFJoinDate.Value, "dd/MMM/yyyy") & "',"
                Else
                    StrInsert = StrInsert & "" & "Null" & ","
                End If
                StrColumn = StrColumn & "ESINo," : StrInsert = StrInsert & "'" & Replace(Trim(TxtESINo.Text), "'", "''") & "',"
                ' The operator counts as retired only when CboRetd's first character is Y in any
                ' case. In that case RDate takes the retirement picker's value; otherwise Retd is
                ' 'N' and RDate is Null.
                If UCase(Trim(Mid(Trim(CboRetd.Text), 1, 1))) = "Y" Then
                    StrColumn = StrColumn & "Retd," : StrInsert = StrInsert & "'" & "Y" & "',"
                    StrColumn = StrColumn & "RDate," : StrInsert = StrInsert & "'" & Format(DtpRetdDate.Value, "dd/MMM/yyyy") & "',"
                Else
                    StrColumn = StrColumn & "Retd," : StrInsert = StrInsert & "'" & "N" & "',"
                    StrColumn = StrColumn & "RDate," : StrInsert = StrInsert & "Null,"
                End If
                StrColumn = StrColumn & "upstaff," : StrInsert = StrInsert & Val(upstaff) & ","
                StrColumn = StrColumn & "updated," : StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                ' The time is built without zero padding, so 9 h 5 m 7 s is stored as '9:5:7'. The
                ' same pattern is used for every uptime and editime in this method.
                StrColumn = StrColumn & "uptime," : StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                StrColumn = StrColumn & "edi," : StrInsert = StrInsert & "'" & "N" & "',"
                StrColumn = StrColumn & "de," : StrInsert = StrInsert & "'" & "N" & "',"

                StrColumn = StrColumn & "sof," : StrInsert = StrInsert & "'" & Replace(UCase(Trim(TxtSo.Text)), "'", "''") & "',"
                StrColumn = StrColumn & "Oper_ShName," : StrInsert = StrInsert & "'" & Replace(UCase(Trim(TxtShName.Text)), "'", "''") & "',"
                StrColumn = StrColumn & "AttnCode," : StrInsert = StrInsert & "'" & Replace(UCase(Trim(TxtAttnCode.Text)), "'", "''") & "',"
                StrColumn = StrColumn & "LunchHrs," : StrInsert = StrInsert & Val(Trim(TxtLunchHrs.Text)) & ","
                ' WeekOff uses the same backtick-code parsing as branch and department, so an item
                ' with no code stores 0.
                StrColumn = StrColumn & "WeekOff," : StrInsert = StrInsert & Val(Trim(Mid(cboWeekOff.Text, InStr(Trim(cboWeekOff.Text), "`") + 1))) & ","
                StrColumn = StrColumn & "FInTime,"
                ' Each of the four shift time pickers stores date and time with AM/PM when checked
                ' and Null when unchecked.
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

                StrColumn = StrColumn & "Nationality," : StrInsert = StrInsert & "'" & Replace(UCase(Trim(CboNationality.Text)), "'", "''") & "',"
                StrColumn = StrColumn & "BloodGroup," : StrInsert = StrInsert & "'" & Replace(UCase(Trim(CboBloodGroup.Text)), "'", "''") & "',"
                StrColumn = StrColumn & "TechnicalQualification," : StrInsert = StrInsert & "'" & Replace(Trim(TxtTechnicalQualification.Text), "'", "''") & "',"
                StrColumn = StrColumn & "LanguageKnown," : StrInsert = StrInsert & "'" & Replace(UCase(Trim(TxtLanguageKnown.Text)), "'", "''") & "',"
                StrColumn = StrColumn & "WorkingExperience," : StrInsert = StrInsert & "'" & Replace(UCase(Trim(TxtWorkingExperience.Text)), "'", "''") & "',"
                StrColumn = StrColumn & "ReferenceDetails," : StrInsert = StrInsert & "'" & Replace(Trim(TxtReference.Text), "'", "''") & "',"
                StrColumn = StrColumn & "IDProof," : StrInsert = StrInsert & "'" & Replace(UCase(Trim(TxtIDProof.Text)), "'", "''") & "',"
                StrColumn = StrColumn & "Gender," : StrInsert = StrInsert & "'" & UCase(Trim(cboGender.Text)) & "',"

                StrColumn = StrColumn & "cof," : StrInsert = StrInsert & "'" & Replace(UCase(Trim(TxtCo.Text)), "'", "''") & "',"
                StrColumn = StrColumn & "doorno," : StrInsert = StrInsert & "'" & Replace(UCase(Trim(TxtDoorNo.Text)), "'", "''") & "',"
                StrColumn = StrColumn & "add1," : StrInsert = StrInsert & "'" & Replace(UCase(Trim(TxtAddress1.Text)), "'", "''") & "',"
                StrColumn = StrColumn & "add2," : StrInsert = StrInsert & "'" & Replace(UCase(Trim(TxtAddress2.Text)), "'", "''") & "',"
                StrColumn = StrColumn & "add3," : StrInsert = StrInsert & "'" & Replace(UCase(Trim(TxtAddress3.Text)), "'", "''") & "',"
                StrColumn = StrColumn & "area," : StrInsert = StrInsert & "'" & Replace(UCase(Trim(CboArea.Text)), "'", "''") & "',"
                StrColumn = StrColumn & "city," : StrInsert = StrInsert & "'" & Replace(UCase(Trim(CboCity.Text)), "'", "''") & "',"
                StrColumn = StrColumn & "pincode," : StrInsert = StrInsert & "'" & Replace(UCase(Trim(TxtPincode.Text)), "'", "''") & "',"
                StrColumn = StrColumn & "CommPer," : StrInsert = StrInsert & Val(Trim(TxtCommPer.Text)) & ","
                StrColumn = StrColumn & "phone," : StrInsert = StrInsert & "'" & Replace(UCase(Trim(TxtPhone.Text)), "'", "''") & "',"
                StrColumn = StrColumn & "cell," : StrInsert = StrInsert & "'" & Replace(UCase(Trim(TxtCellNo.Text)), "'", "''") & "',"
                StrColumn = StrColumn & "email," : StrInsert = StrInsert & "'" & Replace(Trim(TxtEmail.Text), "'", "''") & "',"
                StrColumn = StrColumn & "Introducer," : StrInsert = StrInsert & "'" & Replace(UCase(Trim(TxtIntroducer.Text)), "'", "''") & "',"
                StrColumn = StrColumn & "Bdate," : StrInsert = StrInsert & "'" & Format(DtpBirthDate.Value, "dd/MMM/yyyy") & "',"

                ' From here on, any runtime error in the add path jumps to label 1, which rolls
                ' back and reports the error.
                On Error GoTo 1
' The code in TxtOper_Code is treated only as a starting guess. The loop below steps it up until
' no Operator row uses it; for example, 7 with rows 7 and 8 already present ends at 9. The textbox
' is updated in place, so the later file names and the Oper_Code value use the final number.
TakeMaxCode:
                ' MainForm.RSS is shared across the program, so it is closed before a new reader
                ' is opened on the same connection.
                If Not MainForm.RSS.IsClosed Then MainForm.RSS.Close()
                MainForm.StrSql = New SqlCommand("Select * from Operator where Oper_code=" & Val(TxtOper_Code.Text), HeadMainCon)
                MainForm.RSS = MainForm.StrSql.ExecuteReader
                ' A hit means the code is taken. The code is incremented and the label re-entered,
                ' which closes this reader first.
                If MainForm.RSS.Read Then
                    TxtOper_Code.Text = Val(TxtOper_Code.Text) + 1
                    GoTo TakeMaxCode
                End If

                If Not MainForm.RSS.IsClosed Then MainForm.RSS.Close()
                MainForm.StrSql = New SqlCommand("Select * from code", HeadMainCon)
                MainForm.RSS = MainForm.StrSql.ExecuteReader
                ' The new customer code is one more than the counter in the Code table. It is 1
                ' when that table has no row or the counter is null, because DBNull & "" gives an
                ' empty string. For example, a stored 41 gives 42, and the UPDATE further down
                ' moves the counter to match.
                CusCode = 1
                If MainForm.RSS.Read Then
                    CusCode = If(MainForm.RSS!cuscode & "" = "", 1, MainForm.RSS!cuscode + 1)
                End If
                StrColumn = StrColumn & "CusCode," : StrInsert = StrInsert & CusCode & ","

                ' Only the column name is appended here. Its value is added after the photo has
                ' been copied, and it is always the file name "<code>OpDr.jpg".
                StrColumn = StrColumn & "Pictpath,"
                PICTPATH = TxtPictPath.Text
                ' A blank picture folder skips all file work, and the preview is reset to the
                ' default placeholder image from SKCurDir.
                If Trim(PICTPATH) <> "" Then
                    ' Dir returns an empty string when the probed file is absent. The folder is
                    ' then created, which does nothing if it already exists.
                    If Dir(PICTPATH & "\" & "tmp" & ".jpg") = "" Then System.IO.Directory.CreateDirectory(PICTPATH)
                    ' Nothing is copied while the preview still shows the default placeholder, so
                    ' only a photo the user picked is stored.
                    If Not UCase(Trim(PhotoPicture.ImageLocation)) = UCase(Trim(SKCurDir & "\" & "lantalor.jpg")) Then
                        PICTPATH = TxtPictPath.Text : PictSavname = ""
                        ' The selected source image must still exist on disk. If it does not, the
                        ' preview falls back to the placeholder.
                        If Not Dir(PhotoPicture.ImageLocation) = "" Then
                            ' An existing "<code>OpDr.jpg" for this operator is replaced only
                            ' after the user confirms. Answering No leaves the old file in place,
                            ' but the column still records the same file name.
                            If Not Dir(PICTPATH & "\" & Val(TxtOper_Code.Text) & "OpDr" & ".jpg") = "" Then
                                If MsgBox("Already Picture Set Are You Replace", MsgBoxStyle.YesNo, "Solsatro") = MsgBoxResult.Yes Then
                                    ' Before being replaced, the old photo is backed up under a
                                    ' timestamped name, such as
                                    ' "7OpDrcopy<dd-MMM-yyyy>-14-5-9-120.jpg" for operator 7. The
                                    ' milliseconds keep repeated saves from clashing.
                                    PictSavname = PICTPATH & "\" & Val(TxtOper_Code.Text) & "OpDrcopy" & Now.ToString("dd-MMM-yyyy") & "-" & Now.Hour & "-" & Now.Minute & "-" & Now.Second & "-" & Now.Millisecond & ".jpg"
                                    FileCopy(PICTPATH & "\" & Val(TxtOper_Code.Text) & "OpDr" & ".jpg", PictSavname)
                                    ' The new image goes first to a temporary file whose name
                                    ' includes Node_Id, then the old file is deleted and the
                                    ' temporary copy moved into place. This way the new image is
                                    ' kept even when the selected file is the very file being
                                    ' deleted.
                                    FileCopy(PhotoPicture.ImageLocation, PICTPATH & "\" & "tmp" & Node_Id & ".jpg")
                                    Kill(PICTPATH & "\" & Val(TxtOper_Code.Text) & "OpDr" & ".jpg")
                                    FileCopy(PICTPATH & "\" & "tmp" & Node_Id & ".jpg", PICTPATH & "\" & Val(TxtOper_Code.Text) & "OpDr" & ".jpg")
                                    Kill(PICTPATH & "\" & "tmp" & Node_Id & ".jpg")
                                End If
                            Else
                                ' When no photo exists yet for this code, the selected image is
                                ' copied straight to the final name.
                                FileCopy(PhotoPicture.ImageLocation, PICTPATH & "\" & Val(TxtOper_Code.Text) & "OpDr" & ".jpg")
                            End If
                        Else
                            PhotoPicture.Load(SKCurDir & "\" & "lantalor.jpg")
                        End If
                    End If
                Else
                    PhotoPicture.Load(SKCurDir & "\" & "lantalor.jpg")
                End If


                ' This supplies the Pictpath value. It is the bare file name, not the folder, so
                ' readers must join it with the folder themselves.
                StrInsert = StrInsert & "'" & Val(TxtOper_Code.Text) & "OpDr" & ".jpg" & "',"
                ' Oper_Code is the last pair and has no trailing comma, which closes both lists
                ' for the INSERT.
                StrColumn = StrColumn & "Oper_Code" : StrInsert = StrInsert & Val(TxtOper_Code.Text) & ""

                ' The reader is opened and then closed so that no reader is left open when
                ' BeginTransaction runs on HeadMainCon.
                If Not MainForm.RSS.IsClosed Then MainForm.RSS.Close()
                MainForm.StrSql = New SqlCommand("Select * from code", HeadMainCon) : MainForm.StrSqlT = New SqlCommand("Select * from Operator", HeadMainCon)
                MainForm.RSS = MainForm.StrSql.ExecuteReader
                If Not MainForm.RSS.IsClosed Then MainForm.RSS.Close()
                ' Both commands are enlisted, because a command on a connection with a pending
                ' local transaction must carry that transaction or it fails.
                MAINS = HeadMainCon.BeginTransaction
                MainForm.StrSql.Transaction = MAINS : MainForm.StrSqlT.Transaction = MAINS
                ' The counter is raised by one to match the CusCode read earlier, and the Code
                ' table's Operator field is set to the code just assigned, inside the same
                ' transaction as the inserts.
                MainForm.StrSql.CommandText = "Update Code set cuscode=cuscode+1" : MainForm.StrSql.ExecuteNonQuery()
                MainForm.StrSql.CommandText = "Update Code set Operator=" & Val(TxtOper_Code.Text) : MainForm.StrSql.ExecuteNonQuery()
                ' The Operator row is written first. OperDepartment and Customer follow on the
                ' same command and transaction, so a failure in any of them rolls back all of
                ' them.
                MainForm.StrSqlT.CommandText = "insert into Operator" & "(" & StrColumn & ") values (" & StrInsert & ")" : MainForm.StrSqlT.ExecuteNonQuery()

                ' The lists are restarted for an OperDepartment row. It records level, activity,
                ' join date, branch, department and designation for this operator, with EndDate
                ' set from the retirement date when the operator is retired.
                StrColumn = "OperLevel," : StrInsert = "'" & Mid(Trim(CboSuperUser.Text), 1, 1) & "',"
                StrColumn = StrColumn & "Active," : StrInsert = StrInsert & "'" & Mid(Trim(CboActive.Text), 1, 1) & "',"
                StrColumn = StrColumn & "Jdate," : StrInsert = StrInsert & "'" & Format(DtpJoinDate.Value, "dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "Branch," : StrInsert = StrInsert & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
                StrColumn = StrColumn & "DepartmentCode," : StrInsert = StrInsert & Val(Trim(Mid(CboDepartment.Text, InStr(Trim(CboDepartment.Text), "`") + 1))) & ","
                StrColumn = StrColumn & "DesignationCode," : StrInsert = StrInsert & Val(Trim(Mid(CboDesignation.Text, InStr(Trim(CboDesignation.Text), "`") + 1))) & ","
                If UCase(Trim(Mid(Trim(CboRetd.Text), 1, 1))) = "Y" Then
                    StrColumn = StrColumn & "Retd," : StrInsert = StrInsert & "'" & "Y" & "',"
                    StrColumn = StrColumn & "EndDate," : StrInsert = StrInsert & "'" & Format(DtpRetdDate.Value, "dd/MMM/yyyy") & "',"
                Else
                    StrColumn = StrColumn & "Retd," : StrInsert = StrInsert & "'" & "N" & "',"
                    StrColumn = StrColumn & "EndDate," : StrInsert = StrInsert & "Null,"
                End If
                StrColumn = StrColumn & "upstaff," : StrInsert = StrInsert & Val(upstaff) & ","
                StrColumn = StrColumn & "updated," : StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "uptime," : StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                StrColumn = StrColumn & "edi," : StrInsert = StrInsert & "'" & "N" & "',"
                StrColumn = StrColumn & "de," : StrInsert = StrInsert & "'" & "N" & "',"
                StrColumn = StrColumn & "Oper_Code" : StrInsert = StrInsert & Val(TxtOper_Code.Text) & ""
                ' The OperDepartment row has no primary date other than Jdate. The edit path later
                ' finds rows by operator code and this join date.
                MainForm.StrSqlT.CommandText = "insert into OperDepartment" & "(" & StrColumn & ") values (" & StrInsert & ")" : MainForm.StrSqlT.ExecuteNonQuery()

                ' A Customer row of category STAFF mirrors the operator's name, contact, address
                ' and bank details under the CusCode chosen above. Because the short-name check
                ' reads Customer, this row is what makes later short-name duplicates detectable.
                StrColumn = "cusname," : StrInsert = "'" & Replace(UCase(Trim(TxtOper_Name.Text)), "'", "''") & "',"
                StrColumn = StrColumn & "sof," : StrInsert = StrInsert & "'" & Replace(UCase(Trim(TxtSo.Text)), "'", "''") & "',"
                StrColumn = StrColumn & "Oper_ShName," : StrInsert = StrInsert & "'" & Replace(UCase(Trim(TxtShName.Text)), "'", "''") & "',"
                StrColumn = StrColumn & "AttnCode," : StrInsert = StrInsert & "'" & Replace(UCase(Trim(TxtAttnCode.Text)), "'", "''") & "',"

                StrColumn = StrColumn & "Gender," : StrInsert = StrInsert & "'" & UCase(Trim(cboGender.Text)) & "',"
                StrColumn = StrColumn & "cof," : StrInsert = StrInsert & "'" & Replace(UCase(Trim(TxtCo.Text)), "'", "''") & "',"
                StrColumn = StrColumn & "doorno," : StrInsert = StrInsert & "'" & Replace(UCase(Trim(TxtDoorNo.Text)), "'", "''") & "',"
                StrColumn = StrColumn & "add1," : StrInsert = StrInsert & "'" & Replace(UCase(Trim(TxtAddress1.Text)), "'", "''") & "',"
                StrColumn = StrColumn & "add2," : StrInsert = StrInsert & "'" & Replace(UCase(Trim(TxtAddress2.Text)), "'", "''") & "',"
                StrColumn = StrColumn & "add3," : StrInsert = StrInsert & "'" & Replace(UCase(Trim(TxtAddress3.Text)), "'", "''") & "',"
                StrColumn = StrColumn & "area," : StrInsert = StrInsert & "'" & Replace(UCase(Trim(CboArea.Text)), "'", "''") & "',"
                StrColumn = StrColumn & "city," : StrInsert = StrInsert & "'" & Replace(UCase(Trim(CboCity.Text)), "'", "''") & "',"
                StrColumn = StrColumn & "pincode," : StrInsert = StrInsert & "'" & Replace(UCase(Trim(TxtPincode.Text)), "'", "''") & "',"
                StrColumn = StrColumn & "phone," : StrInsert = StrInsert & "'" & Replace(UCase(Trim(TxtPhone.Text)), "'", "''") & "',"
                StrColumn = StrColumn & "cell," : StrInsert = StrInsert & "'" & Replace(UCase(Trim(TxtCellNo.Text)), "'", "''") & "',"
                StrColumn = StrColumn & "email," : StrInsert = StrInsert & "'" & Replace(Trim(TxtEmail.Text), "'", "''") & "',"
                StrColumn = StrColumn & "AadharNo," : StrInsert = StrInsert & "'" & Replace(Trim(TxtAadharNo.Text), "'", "''") & "',"
                StrColumn = StrColumn & "category," : StrInsert = StrInsert & "'" & "STAFF" & "',"


                StrColumn = StrColumn & "updated," : StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                ' Unlike the Operator and OperDepartment rows, which use the upstaff variable, the
                ' Customer row takes its upstaff from the user code label on frmRENVARA.
                StrColumn = StrColumn & "upstaff," : StrInsert = StrInsert & Val(Trim(frmRENVARA.lblusercode.Text)) & ","
                StrColumn = StrColumn & "uptime," : StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                StrColumn = StrColumn & "edi," : StrInsert = StrInsert & "'" & "N" & "',"
                StrColumn = StrColumn & "de," : StrInsert = StrInsert & "'" & "N" & "',"

                ' AgentCode uses the backtick parsing without trimming the taken text. A missing
                ' agent code gives Val 0.
                StrColumn = StrColumn & "AgentCode," : StrInsert = StrInsert & Val(Mid(CboAgent.Text, InStr(Trim(CboAgent.Text), "`") + 1)) & ","
                StrColumn = StrColumn & "BankName," : StrInsert = StrInsert & "'" & Replace(UCase(Trim(CboBank.Text)), "'", "''") & "',"
                StrColumn = StrColumn & "BankBranchName," : StrInsert = StrInsert & "'" & Replace(UCase(Trim(CboBankBranch.Text)), "'", "''") & "',"
                StrColumn = StrColumn & "IFSCCode," : StrInsert = StrInsert & "'" & Replace(UCase(Trim(TxtIFSCCode.Text)), "'", "''") & "',"
                StrColumn = StrColumn & "BankAcNo," : StrInsert = StrInsert & "'" & Replace(UCase(Trim(TxtBankAcNo.Text)), "'", "''") & "',"

                ' Cuscode closes the Customer lists with no trailing comma.
                StrColumn = StrColumn & "Cuscode" : StrInsert = StrInsert & CusCode
                MainForm.StrSqlT.CommandText = "insert into Customer" & "(" & StrColumn & ") values (" & StrInsert & ")" : MainForm.StrSqlT.ExecuteNonQuery()

1:              If Not Trim(Err.Description) = "" Then
                    MsgBox(Err.Description)
                    ' An error can occur before BeginTransaction, for example during the code
                    ' probe or the file copies. In that case MAINS may be Nothing or an already
                    ' finished transaction, whose Connection is Nothing, so rollback is attempted
                    ' only on a live one.
                    If MAINS IsNot Nothing AndAlso MAINS.Connection IsNot Nothing Then MAINS.Rollback()
                Else
                    MAINS.Commit()
                    MsgBox("Saved", MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground, "S.Solsatro")
                End If
                ' Whatever the outcome, the user-password box is cleared and focus returns to the
                ' Add button.
                TxtUser_Pass.Text = ""
                CmdAdd.Focus()
            ElseIf EntMode = 2 Then
                Dim CUSDAdaBrTr As New SqlCommandBuilder : Dim CUSDAdaBrSe As New SqlDataAdapter : Dim CUSDTable As New DataTable : Dim CUSCONBr As New SqlConnection : Dim CUSBrStr As String
                ' A separate connection built from HeadMainStr reads the branch list, so the
                ' shared reader and HeadMainCon are left untouched. It is closed once the table is
                ' filled.
                CUSCONBr.ConnectionString = HeadMainStr : CUSCONBr.Open() : CUSBrStr = ""
                CUSDTable = New DataTable : CUSDAdaBrSe = New SqlDataAdapter("Select * from branch Order by BranchCode", CUSCONBr)
                CUSDAdaBrTr = New SqlCommandBuilder(CUSDAdaBrSe) : CUSDAdaBrSe.Fill(CUSDTable)
                For R = 0 To CUSDTable.Rows.Count - 1
                    ' Branches with code 0 or a non-numeric code are skipped. The others each add
                    ' "BRn=''," to CUSBrStr; for example, codes 0, 1 and 3 give "BR1='',BR3='',"
                    ' The trailing comma works because every later use of CUSBrStr is followed by
                    ' another SET item. An empty branch table gives an empty string.
                    If Val(CUSDTable.Rows(R).Item("BranchCode") & "") = 0 Then
                    Else : CUSBrStr = CUSBrStr & "BR" & Val(CUSDTable.Rows(R).Item("BranchCode") & "") & "='',"
                    End If
                Next R
                CUSCONBr.Close()
                ' A CusCode of 0 means this operator has no linked Customer row yet. One is
                ' inserted under a new code taken from the Code counter, in the same way as the
                ' add path.
                If Val(CusCode) = 0 Then
                    If Not MainForm.RSS.IsClosed Then MainForm.RSS.Close()
                    MainForm.StrSql = New SqlCommand("Select * from code", HeadMainCon)
                    MainForm.RSS = MainForm.StrSql.ExecuteReader
                    CusCode = 1
                    If MainForm.RSS.Read Then
                        ' A missing row or a null counter gives 1; otherwise the code is the
                        ' stored counter plus one.
                        CusCode = If(MainForm.RSS!cuscode & "" = "", 1, MainForm.RSS!cuscode + 1)
                    End If
                    If Not MainForm.RSS.IsClosed Then MainForm.RSS.Close()
                    MainForm.StrSqlT = New SqlCommand("Select * from Operator", HeadMainCon)
                    ' The reader on the Code command is reopened and closed, which leaves no
                    ' reader open when the transaction begins below.
                    MainForm.RSS = MainForm.StrSql.ExecuteReader
                    If Not MainForm.RSS.IsClosed Then MainForm.RSS.Close()
                    MAINS = HeadMainCon.BeginTransaction
                    ' The error handler is set only after MAINS exists, so label 2 always has a
                    ' transaction to roll back. Errors raised earlier in the edit path are not
                    ' routed to it.
                    On Error GoTo 2
                    ' Only StrSqlT is enlisted in this transaction, and every later edit-path
                    ' write runs through it.
                    MainForm.StrSqlT.Transaction = MAINS
                    StrColumn = "cusname," : StrInsert = "'" & Replace(UCase(Trim(TxtOper_Name.Text)), "'", "''") & "',"
                    StrColumn = StrColumn & "sof," : StrInsert = StrInsert & "'" & Replace(UCase(Trim(TxtSo.Text)), "'", "''") & "',"
                    StrColumn = StrColumn & "Oper_ShName," : StrInsert = StrInsert & "'" & Replace(UCase(Trim(TxtShName.Text)), "'", "''") & "',"
                    StrColumn = StrColumn & "AttnCode," : StrInsert = StrInsert & "'" & Replace(UCase(Trim(TxtAttnCode.Text)), "'", "''") & "',"

                    StrColumn = StrColumn & "Gender," : StrInsert = StrInsert & "'" & UCase(Trim(cboGender.Text)) & "',"
                    StrColumn = StrColumn & "cof," : StrInsert = StrInsert & "'" & Replace(UCase(Trim(TxtCo.Text)), "'", "''") & "',"
                    StrColumn = StrColumn & "doorno," : StrInsert = StrInsert & "'" & Replace(UCase(Trim(TxtDoorNo.Text)), "'", "''") & "',"
                    StrColumn = StrColumn & "add1," : StrInsert = StrInsert & "'" & Replace(UCase(Trim(TxtAddress1.Text)), "'", "''") & "',"
                    StrColumn = StrColumn & "add2," : StrInsert = StrInsert & "'" & Replace(UCase(Trim(TxtAddress2.Text)), "'", "''") & "',"
                    StrColumn = StrColumn & "add3," : StrInsert = StrInsert & "'" & Replace(UCase(Trim(TxtAddress3.Text)), "'", "''") & "',"
                    StrColumn = StrColumn & "area," : StrInsert = StrInsert & "'" & Replace(UCase(Trim(CboArea.Text)), "'", "''") & "',"
                    StrColumn = StrColumn & "city," : StrInsert = StrInsert & "'" & Replace(UCase(Trim(CboCity.Text)), "'", "''") & "',"
                    StrColumn = StrColumn & "pincode," : StrInsert = StrInsert & "'" & Replace(UCase(Trim(TxtPincode.Text)), "'", "''") & "',"
                    StrColumn = StrColumn & "phone," : StrInsert = StrInsert & "'" & Replace(UCase(Trim(TxtPhone.Text)), "'", "''") & "',"
                    StrColumn = StrColumn & "cell," : StrInsert = StrInsert & "'" & Replace(UCase(Trim(TxtCellNo.Text)), "'", "''") & "',"
                    StrColumn = StrColumn & "email," : StrInsert = StrInsert & "'" & Replace(Trim(TxtEmail.Text), "'", "''") & "',"
                    StrColumn = StrColumn & "AadharNo," : StrInsert = StrInsert & "'" & Replace(Trim(TxtAadharNo.Text), "'", "''") & "',"
                    StrColumn = StrColumn & "category," : StrInsert = StrInsert & "'" & "STAFF" & "',"


                    StrColumn = StrColumn & "updated," : StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn & "upstaff," : StrInsert = StrInsert & Val(Trim(frmRENVARA.lblusercode.Text)) & ","
                    StrColumn = StrColumn & "uptime," : StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                    StrColumn = StrColumn & "edi," : StrInsert = StrInsert & "'" & "N" & "',"
                    StrColumn = StrColumn & "de," : StrInsert = StrInsert & "'" & "N" & "',"

                    StrColumn = StrColumn & "AgentCode," : StrInsert = StrInsert & Val(Mid(CboAgent.Text, InStr(Trim(CboAgent.Text), "`") + 1)) & ","
                    StrColumn = StrColumn & "BankName," : StrInsert = StrInsert & "'" & Replace(UCase(Trim(CboBank.Text)), "'", "''") & "',"
                    StrColumn = StrColumn & "BankBranchName," : StrInsert = StrInsert & "'" & Replace(UCase(Trim(CboBankBranch.Text)), "'", "''") & "',"
                    StrColumn = StrColumn & "IFSCCode," : StrInsert = StrInsert & "'" & Replace(UCase(Trim(TxtIFSCCode.Text)), "'", "''") & "',"
                    StrColumn = StrColumn & "BankAcNo," : StrInsert = StrInsert & "'" & Replace(UCase(Trim(TxtBankAcNo.Text)), "'", "''") & "',"

                    StrColumn = StrColumn & "Cuscode" : StrInsert = StrInsert & CusCode
                    ' The new Customer row is inserted first, and then the counter is advanced.
                    ' The next reader of Code therefore gets a code above this one.
                    MainForm.StrSqlT.CommandText = "insert into Customer" & "(" & StrColumn & ") values (" & StrInsert & ")" : MainForm.StrSqlT.ExecuteNonQuery()
                    MainForm.StrSqlT.CommandText = "Update Code set cuscode=cuscode+1" : MainForm.StrSqlT.ExecuteNonQuery()
                Else
                    ' The existing linked customer is updated in place. In an UPDATE, StrColumn
                    ' holds "column=value," pairs, and the last pair has no comma.
                    StrColumn = "cusname='" & Replace(UCase(Trim(TxtOper_Name.Text)), "'", "''") & "',"
                    StrColumn = StrColumn & "sof='" & Replace(UCase(Trim(TxtSo.Text)), "'", "''") & "',"
                    StrColumn = StrColumn & "Oper_ShName=" : StrColumn = StrColumn & "'" & Replace(UCase(Trim(TxtShName.Text)), "'", "''") & "',"
                    StrColumn = StrColumn & "AttnCode=" : StrColumn = StrColumn & "'" & Replace(UCase(Trim(TxtAttnCode.Text)), "'", "''") & "',"
                    StrColumn = StrColumn & "Gender=" : StrColumn = StrColumn & "'" & UCase(Trim(cboGender.Text)) & "',"
                    StrColumn = StrColumn & "cof='" & Replace(UCase(Trim(TxtCo.Text)), "'", "''") & "',"
                    StrColumn = StrColumn & "doorno='" & Replace(UCase(Trim(TxtDoorNo.Text)), "'", "''") & "',"
                    StrColumn = StrColumn & "add1='" & Replace(UCase(Trim(TxtAddress1.Text)), "'", "''") & "',"
                    StrColumn = StrColumn & "add2='" & Replace(UCase(Trim(TxtAddress2.Text)), "'", "''") & "',"
                    StrColumn = StrColumn & "add3='" & Replace(UCase(Trim(TxtAddress3.Text)), "'", "''") & "',"
                    StrColumn = StrColumn & "area='" & Replace(UCase(Trim(CboArea.Text)), "'", "''") & "',"
                    StrColumn = StrColumn & "city='" & Replace(UCase(Trim(CboCity.Text)), "'", "''") & "',"
                    StrColumn = StrColumn & "pincode='" & Replace(UCase(Trim(TxtPincode.Text)), "'", "''") & "',"
                    StrColumn = StrColumn & "phone='" & Replace(UCase(Trim(TxtPhone.Text)), "'", "''") & "',"
                    StrColumn = StrColumn & "cell='" & Replace(UCase(Trim(TxtCellNo.Text)), "'", "''") & "',"
                    StrColumn = StrColumn & "email='" & Replace(Trim(TxtEmail.Text), "'", "''") & "',"
                    StrColumn = StrColumn & "AadharNo='" & Replace(Trim(TxtAadharNo.Text), "'", "''") & "',"
                    StrColumn = StrColumn & "category='" & "STAFF" & "',"

                    StrColumn = StrColumn & "AgentCode=" & Val(Mid(CboAgent.Text, InStr(Trim(CboAgent.Text), "`") + 1)) & ","
                    StrColumn = StrColumn & "BankName='" & Replace(UCase(Trim(CboBank.Text)), "'", "''") & "',"
                    StrColumn = StrColumn & "BankBranchName='" & Replace(UCase(Trim(CboBankBranch.Text)), "'", "''") & "',"
                    StrColumn = StrColumn & "IFSCCode='" & Replace(UCase(Trim(TxtIFSCCode.Text)), "'", "''") & "',"
                    StrColumn = StrColumn & "BankAcNo='" & Replace(UCase(Trim(TxtBankAcNo.Text)), "'", "''") & "',"

                    ' Edits are stamped in the Edidated, Edistaff and editime columns, and the
                    ' update columns of the original insert are left unchanged.
                    StrColumn = StrColumn & "Edidated='" & Now.ToString("dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn & "Edistaff=" & Val(Trim(frmRENVARA.lblusercode.Text)) & ","
                    StrColumn = StrColumn & "editime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"

                    ' Transfered and every per-branch BRn column are reset to empty text, and edi
                    ' is set to 'Y', which marks the row as edited.
                    StrColumn = StrColumn & "Transfered=''" & ","
                    StrColumn = StrColumn & CUSBrStr
                    StrColumn = StrColumn & "edi='Y',"
                    StrColumn = StrColumn & "de='N'"
                    ' This branch needs its own transaction as well, so after this If block MAINS
                    ' is open on whichever path was taken.
                    If Not MainForm.RSS.IsClosed Then MainForm.RSS.Close()
                    MainForm.StrSqlT = New SqlCommand("Select * from Operator", HeadMainCon)
                    MainForm.RSS = MainForm.StrSql.ExecuteReader
                    If Not MainForm.RSS.IsClosed Then MainForm.RSS.Close()
                    MAINS = HeadMainCon.BeginTransaction
                    On Error GoTo 2
                    MainForm.StrSqlT.Transaction = MAINS
                    ' The WHERE clause matches on cuscode alone, so exactly the operator's linked
                    ' customer row is changed.
                    MainForm.StrSqlT.CommandText = "update Customer set " & StrColumn & " where cuscode=" & CusCode : MainForm.StrSqlT.ExecuteNonQuery()
                End If
                ' EndDate is cleared so that only a value read for this save, further down, can be
                ' carried into the new OperDepartment row.
                EndDate = ""
                ' The Operator update list is built in "column=value," form. It holds the same
                ' fields as the add path, plus edit stamps.
                StrColumn = "OperName=" : StrColumn = StrColumn & "'" & Replace(UCase(Trim(TxtOper_Name.Text)), "'", "''") & "',"
                StrColumn = StrColumn & "OperPass=" : StrColumn = StrColumn & "N'" & Trim(TxtOper_Pass.Text) & "',"
                StrColumn = StrColumn & "OperLevel=" : StrColumn = StrColumn & "'" & Mid(Trim(CboSuperUser.Text), 1, 1) & "',"
                StrColumn = StrColumn & "Active=" : StrColumn = StrColumn & "'" & Mid(Trim(CboActive.Text), 1, 1) & "',"
                StrColumn = StrColumn & "Qualy=" : StrColumn = StrColumn & "'" & Replace(UCase(Trim(TxtQualify.Text)), "'", "''") & "',"
                StrColumn = StrColumn & "Jdate=" : StrColumn = StrColumn & "'" & Format(DtpJoinDate.Value, "dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "Branch=" : StrColumn = StrColumn & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
                StrColumn = StrColumn & "DepartmentCode=" : StrColumn = StrColumn & Val(Trim(Mid(CboDepartment.Text, InStr(Trim(CboDepartment.Text), "`") + 1))) & ","
                StrColumn = StrColumn & "DesignationCode=" : StrColumn = StrColumn & Val(Trim(Mid(CboDesignation.Text, InStr(Trim(CboDesignation.Text), "`") + 1))) & ","
                StrColumn = StrColumn & "UANNo='" & Replace(Trim(TxtUANNo.Text), "'", "''") & "',"
                StrColumn = StrColumn & "EPFNo='" & Replace(Trim(TxtEPFNo.Text), "'", "''") & "',"
                StrColumn = StrColumn & "EPFJDate="
                If DtpEPFJoinDate.Checked = True Then
                    StrColumn = StrColumn & "'" & Format(DtpEPFJoinDate.Value, "dd/MMM/yyyy") & "',"
                Else
                    StrColumn = StrColumn & "Null,"
                End If
                StrColumn = StrColumn & "ESINo='" & Replace(Trim(TxtESINo.Text), "'", "''") & "',"
                If UCase(Trim(Mid(Trim(CboRetd.Text), 1, 1))) = "Y" Then
                    StrColumn = StrColumn & "Retd=" : StrColumn = StrColumn & "'" & "Y" & "',"
                    StrColumn = StrColumn & "RDate=" : StrColumn = StrColumn & "'" & Format(DtpRetdDate.Value, "dd/MMM/yyyy") & "',"
                Else
                    StrColumn = StrColumn & "Retd=" : StrColumn = StrColumn & "'" & "N" & "',"
                    StrColumn = StrColumn & "RDate=" : StrColumn = StrColumn & "Null,"
                End If
                StrColumn = StrColumn & "upstaff=" : StrColumn = StrColumn & Val(upstaff) & ","
                StrColumn = StrColumn & "updated=" : StrColumn = StrColumn & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "uptime=" : StrColumn = StrColumn & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"

                StrColumn = StrColumn & "sof=" : StrColumn = StrColumn & "'" & Replace(UCase(Trim(TxtSo.Text)), "'", "''") & "',"
                StrColumn = StrColumn & "Oper_ShName=" : StrColumn = StrColumn & "'" & Replace(UCase(Trim(TxtShName.Text)), "'", "''") & "',"
                StrColumn = StrColumn & "AttnCode=" : StrColumn = StrColumn & "'" & Replace(UCase(Trim(TxtAttnCode.Text)), "'", "''") & "',"

                StrColumn = StrColumn & "LunchHrs=" : StrColumn = StrColumn & Val(Trim(TxtLunchHrs.Text)) & ","
                StrColumn = StrColumn & "WeekOff=" : StrColumn = StrColumn & Val(Trim(Mid(cboWeekOff.Text, InStr(Trim(cboWeekOff.Text), "`") + 1))) & ","
                StrColumn = StrColumn & "FInTime="
                If DtpFInTime.Checked = True Then
                    StrColumn = StrColumn & "'" & Format(DtpFInTime.Value, "dd/MMM/yyyy hh:mm tt") & "',"
                Else
                    StrColumn = StrColumn & "Null,"
                End If
                StrColumn = StrColumn & "FOutTime="
                If DtpFOutTime.Checked = True Then
                    StrColumn = StrColumn & "'" & Format(DtpFOutTime.Value, "dd/MMM/yyyy hh:mm tt") & "',"
                Else
                    StrColumn = StrColumn & "Null,"
                End If
                StrColumn = StrColumn & "SInTime="
                If DtpSInTime.Checked = True Then
                    StrColumn = StrColumn & "'" & Format(DtpSInTime.Value, "dd/MMM/yyyy hh:mm tt") & "',"
                Else
                    StrColumn = StrColumn & "Null,"
                End If
                StrColumn = StrColumn & "SOutTime="
                If DtpSOutTime.Checked = True Then
                    StrColumn = StrColumn & "'" & Format(DtpSOutTime.Value, "dd/MMM/yyyy hh:mm tt") & "',"
                Else
                    StrColumn = StrColumn & "Null,"
                End If
                StrColumn = StrColumn & "Nationality='" & Replace(UCase(Trim(CboNationality.Text)), "'", "''") & "',"
                StrColumn = StrColumn & "BloodGroup='" & Replace(UCase(Trim(CboBloodGroup.Text)), "'", "''") & "',"
                StrColumn = StrColumn & "TechnicalQualification='" & Replace(Trim(TxtTechnicalQualification.Text), "'", "''") & "',"
                StrColumn = StrColumn & "LanguageKnown='" & Replace(UCase(Trim(TxtLanguageKnown.Text)), "'", "''") & "',"
                StrColumn = StrColumn & "WorkingExperience='" & Replace(UCase(Trim(TxtWorkingExperience.Text)), "'", "''") & "',"
                StrColumn = StrColumn & "ReferenceDetails='" & Replace(Trim(TxtReference.Text), "'", "''") & "',"
                StrColumn = StrColumn & "IDProof='" & Replace(UCase(Trim(TxtIDProof.Text)), "'", "''") & "',"
                StrColumn = StrColumn & "Gender=" : StrColumn = StrColumn & "'" & UCase(Trim(cboGender.Text)) & "',"
                StrColumn = StrColumn & "cof=" : StrColumn = StrColumn & "'" & Replace(UCase(Trim(TxtCo.Text)), "'", "''") & "',"
                StrColumn = StrColumn & "doorno=" : StrColumn = StrColumn & "'" & Replace(UCase(Trim(TxtDoorNo.Text)), "'", "''") & "',"
                StrColumn = StrColumn & "add1=" : StrColumn = StrColumn & "'" & Replace(UCase(Trim(TxtAddress1.Text)), "'", "''") & "',"
                StrColumn = StrColumn & "add2=" : StrColumn = StrColumn & "'" & Replace(UCase(Trim(TxtAddress2.Text)), "'", "''") & "',"
                StrColumn = StrColumn & "add3=" : StrColumn = StrColumn & "'" & Replace(UCase(Trim(TxtAddress3.Text)), "'", "''") & "',"
                StrColumn = StrColumn & "area=" : StrColumn = StrColumn & "'" & Replace(UCase(Trim(CboArea.Text)), "'", "''") & "',"
                StrColumn = StrColumn & "city=" : StrColumn = StrColumn & "'" & Replace(UCase(Trim(CboCity.Text)), "'", "''") & "',"
                StrColumn = StrColumn & "pincode=" : StrColumn = StrColumn & "'" & Replace(UCase(Trim(TxtPincode.Text)), "'", "''") & "',"
                StrColumn = StrColumn & "CommPer=" : StrColumn = StrColumn & Val(Trim(TxtCommPer.Text)) & ","
                StrColumn = StrColumn & "phone=" : StrColumn = StrColumn & "'" & Replace(UCase(Trim(TxtPhone.Text)), "'", "''") & "',"
                StrColumn = StrColumn & "cell=" : StrColumn = StrColumn & "'" & Replace(UCase(Trim(TxtCellNo.Text)), "'", "''") & "',"
                StrColumn = StrColumn & "email=" : StrColumn = StrColumn & "'" & Replace(Trim(TxtEmail.Text), "'", "''") & "',"
                StrColumn = StrColumn & "Introducer=" : StrColumn = StrColumn & "'" & Replace(UCase(Trim(TxtIntroducer.Text)), "'", "''") & "',"
                StrColumn = StrColumn & "Bdate=" : StrColumn = StrColumn & "'" & Format(DtpBirthDate.Value, "dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "Edidated=" : StrColumn = StrColumn & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "editime=" : StrColumn = StrColumn & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                StrColumn = StrColumn & "edi=" : StrColumn = StrColumn & "'" & "Y" & "',"
                StrColumn = StrColumn & "de=" : StrColumn = StrColumn & "'" & "N" & "',"

                ' As in the add path, only "Pictpath=" is appended here. The file name follows
                ' after the photo copy, and the copy steps are the same as in the add path.
                StrColumn = StrColumn & "Pictpath="
                PICTPATH = TxtPictPath.Text
                If Trim(PICTPATH) <> "" Then
                    If Dir(PICTPATH & "\" & "tmp" & ".jpg") = "" Then System.IO.Directory.CreateDirectory(PICTPATH)
                    If Not UCase(Trim(PhotoPicture.ImageLocation)) = UCase(Trim(SKCurDir & "\" & "lantalor.jpg")) Then
                        PICTPATH = TxtPictPath.Text : PictSavname = ""
                        If Not Dir(PhotoPicture.ImageLocation) = "" Then
                            If Not Dir(PICTPATH & "\" & Val(TxtOper_Code.Text) & "OpDr" & ".jpg") = "" Then
                                If MsgBox("Already Picture Set Are You Replace", MsgBoxStyle.YesNo, "Solsatro") = MsgBoxResult.Yes Then
                                    PictSavname = PICTPATH & "\" & Val(TxtOper_Code.Text) & "OpDrcopy" & Now.ToString("dd-MMM-yyyy") & "-" & Now.Hour & "-" & Now.Minute & "-" & Now.Second & "-" & Now.Millisecond & ".jpg"
                                    FileCopy(PICTPATH & "\" & Val(TxtOper_Code.Text) & "OpDr" & ".jpg", PictSavname)
                                    FileCopy(PhotoPicture.ImageLocation, PICTPATH & "\" & "tmp" & Node_Id & ".jpg")
                                    Kill(PICTPATH & "\" & Val(TxtOper_Code.Text) & "OpDr" & ".jpg")
                                    FileCopy(PICTPATH & "\" & "tmp" & Node_Id & ".jpg", PICTPATH & "\" & Val(TxtOper_Code.Text) & "OpDr" & ".jpg")
                                    Kill(PICTPATH & "\" & "tmp" & Node_Id & ".jpg")
                                End If
                            Else
                                FileCopy(PhotoPicture.ImageLocation, PICTPATH & "\" & Val(TxtOper_Code.Text) & "OpDr" & ".jpg")
                            End If
                        Else
                            PhotoPicture.Load(SKCurDir & "\" & "lantalor.jpg")
                        End If
                    End If
                Else
                    PhotoPicture.Load(SKCurDir & "\" & "lantalor.jpg")
                End If

                ' This closes the Pictpath assignment with the file name "<code>OpDr.jpg", whether
                ' or not a file was actually copied.
                StrColumn = StrColumn & "'" & Val(TxtOper_Code.Text) & "OpDr" & ".jpg" & "',"
                StrColumn = StrColumn & "edistaff=" : StrColumn = StrColumn & Val(upstaff) & ","
                ' The per-branch flags are blanked on the Operator row too, and Cuscode ends the
                ' list. This links the operator to the customer row that was just updated or
                ' created.
                StrColumn = StrColumn & "Transfered=''" & "," : StrColumn = StrColumn & CUSBrStr
                StrColumn = StrColumn & "Cuscode=" : StrColumn = StrColumn & CusCode
                ' The update is matched by Oper_Code from the textbox. In the edit path that code
                ' is never re-probed, unlike in the add path.
                MainForm.StrSqlT.CommandText = "update Operator set " & StrColumn & " where oper_code=" & Val(TxtOper_Code.Text) : MainForm.StrSqlT.ExecuteNonQuery()
                On Error GoTo 2

                ' The most recent EndDate is read from the OperDepartment rows for this operator
                ' and the stored JDate, along with the Operator row. This runs on HeadTranCon
                ' through database-qualified names. The nolock hints let this second connection
                ' read rows that the open transaction on HeadMainCon has locked, instead of
                ' waiting on them.
                Dim EndDateCheck As SqlDataReader = SKDATA("Select (Select top 1 EndDate from " & HeadMainDB & ".Dbo.OperDepartment with (nolock) where Oper_Code = O.Oper_Code and Jdate='" & Trim(JDate) & "' order by enddate Desc) EndDate,* from " & HeadMainDB & ".Dbo.Operator O with (nolock) where Oper_code=" & Val(TxtOper_Code.Text), HeadTranCon)
                ' If no Operator row matches the code, the transaction is rolled back and the
                ' method stops. The Customer and Operator updates above are therefore undone.
                If EndDateCheck.Read Then
                    ' A null or empty EndDate leaves EndDate blank. Otherwise the value is kept as
                    ' dd/MMM/yyyy text for the new department row.
                    If Trim(EndDateCheck!Enddate & "") = "" Then
                    Else : EndDate = Format(EndDateCheck!Enddate, "dd/MMM/yyyy")
                    End If
                Else : EndDateCheck.Close() : MAINS.Rollback() : MsgBox("No Record Found") : Exit Sub
                End If
                If Not EndDateCheck.IsClosed Then EndDateCheck.Close()
                MainForm.StrSql = New SqlCommand("Select * from code", HeadMainCon)

                ' A blank JDate means there is no earlier department entry to retire, so the soft
                ' delete is skipped.
                If Not Trim(JDate) = "" Then
                    If Not MainForm.RSS.IsClosed Then MainForm.RSS.Close()
                    ' The old OperDepartment rows for this join date are not removed. Instead they
                    ' get De='Y', blanked branch flags, and the deleting user, date and time.
                    MainForm.StrSqlT.CommandText = "update OperDepartment set De='Y'," & CUSBrStr & "DeStaff=" & Val(upstaff) & "," & "dedated='" & Now.ToString("dd/MMM/yyyy") & "'," & "DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "'" & " where oper_code=" & Val(TxtOper_Code.Text) & " and JDate='" & Trim(JDate) & "'" : MainForm.StrSqlT.ExecuteNonQuery()
                End If


                ' The replacement OperDepartment row is built from the current form values, in the
                ' same column order as the add path.
                StrColumn = "OperLevel," : StrInsert = "'" & Mid(Trim(CboSuperUser.Text), 1, 1) & "',"
                StrColumn = StrColumn & "Jdate," : StrInsert = StrInsert & "'" & Format(DtpJoinDate.Value, "dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "Branch," : StrInsert = StrInsert & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
                StrColumn = StrColumn & "DepartmentCode," : StrInsert = StrInsert & Val(Trim(Mid(CboDepartment.Text, InStr(Trim(CboDepartment.Text), "`") + 1))) & ","
                StrColumn = StrColumn & "DesignationCode," : StrInsert = StrInsert & Val(Trim(Mid(CboDesignation.Text, InStr(Trim(CboDesignation.Text), "`") + 1))) & ","
                If UCase(Trim(Mid(Trim(CboRetd.Text), 1, 1))) = "Y" Then
                    StrColumn = StrColumn & "Retd," : StrInsert = StrInsert & "'" & "Y" & "',"
                    ' For a retired operator, an EndDate already stored on the old row is carried
                    ' over. Only when there is none does the retirement picker supply the date.
                    StrColumn = StrColumn & "EndDate," : If Not Trim(EndDate) = "" Then StrInsert = StrInsert & "'" & Trim(EndDate) & "'," Else StrInsert = StrInsert & "'" & Format(DtpRetdDate.Value, "dd/MMM/yyyy") & "',"
                Else
                    StrColumn = StrColumn & "Retd," : StrInsert = StrInsert & "'" & "N" & "',"
                    StrColumn = StrColumn & "EndDate," : StrInsert = StrInsert & "Null,"
                End If
                StrColumn = StrColumn & "upstaff," : StrInsert = StrInsert & Val(upstaff) & ","
                StrColumn = StrColumn & "updated," : StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "uptime," : StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                StrColumn = StrColumn & "edi," : StrInsert = StrInsert & "'" & "N" & "',"
                StrColumn = StrColumn & "de," : StrInsert = StrInsert & "'" & "N" & "',"
                StrColumn = StrColumn & "Oper_Code" : StrInsert = StrInsert & Val(TxtOper_Code.Text) & ""
                ' This is the last write of the edit path. Falling through from here reaches label
                ' 2 with no error set, and the transaction is committed.
                MainForm.StrSqlT.CommandText = "insert into OperDepartment" & "(" & StrColumn & ") values (" & StrInsert & ")" : MainForm.StrSqlT.ExecuteNonQuery()

2:              If Not Trim(Err.Description) = "" Then
                    MAINS.Rollback()
                    MsgBox(Err.Description)
                    Err.Clear()
                Else
                    MAINS.Commit()
                    MsgBox("Edit Sucess", MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground, "S.Solsatro")
                End If
                TxtUser_Pass.Text = ""
                ' After the save, the password box is cleared, and the view handler is run with
                ' CmdView and SKClick, as if the View button had been clicked.
                CmdView_Click(CmdView, SKClick)
            End If
        End If
    End Sub
End Class
