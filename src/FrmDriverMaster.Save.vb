' Saves a driver record from this form into the Operator, OperDepartment and Customer tables,
' either as a new entry (EntMode 1) or as an edit of an existing one (EntMode 2). SAVE first
' checks the coded branch, department and designation combo boxes, asks the user to confirm, and
' rejects an attendance code that another live Operator row already uses. In add mode it finds a
' free Oper_Code, takes the next customer code from the code table and copies the photo and
' licence images into the picture folder. It then bumps the counters and inserts all three rows
' inside one transaction on HeadMainCon. In edit mode it updates or creates the linked Customer
' row, updates Operator, and replaces the OperDepartment row for the loaded join date. All steps
' share the class-level StrColumn, StrInsert, CusCode and MAINS values and MainForm's RSS reader
' and StrSql/StrSqlT commands, and QuoteSqlText escapes every quoted text value.
Imports System.Math
Imports System.Data.SqlClient
Imports System.IO
Partial Public Class FrmDriverMaster
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Runs the whole save, and every exit path ends in one message box. SkCon is set only when
    ''' EntMode is 1 or 2, and nothing happens unless it equals vbYes. Errors are not passed to the
    ''' caller: On Error jumps to the Generrors or Generrord labels, which read Err.Description to
    ''' decide between commit and rollback.
    ''' </summary>
    Private Sub SAVE()
        ' The coded combo boxes hold text of the form "name`code", and the numeric code after the
        ' backtick is the key that gets stored. For "NORTH`12", InStr returns 6, Mid takes the
        ' text from position 7 to give "12", and Val gives 12. Text with no backtick makes InStr
        ' return 0, so Mid keeps the whole text, Val("NORTH") is 0 and the branch is rejected. The
        ' same parse is repeated wherever the code is written to SQL.
        If Val(Trim(Mid(Me.CboBranch.Text, InStr(Trim(Me.CboBranch.Text), "`") + 1))) = 0 Then
            MsgBox("Invalid Branch")
            Exit Sub
        End If
        If Val(Trim(Mid(Me.CboDepartment.Text, InStr(Trim(Me.CboDepartment.Text), "`") + 1))) = 0 Then
            MsgBox("Invalid Department")
            Exit Sub
        End If
        If Val(Trim(Mid(Me.CboDesignation.Text, InStr(Trim(Me.CboDesignation.Text), "`") + 1))) = 0 Then
            MsgBox("Invalid Designation")
            Exit Sub
        End If
        ' The prompt wording depends on the mode, but the answer goes into the same SkCon
        ' variable, so the test below covers both modes.
        If EntMode = 1 Then
            SkCon = MsgBox("Do You Want Add Record", MsgBoxStyle.Question + vbYesNo, "Lantalor Question?")
        End If
        If EntMode = 2 Then
            SkCon = MsgBox("Do You Want Edit Record", MsgBoxStyle.Question + vbYesNo, "Lantalor Question?")
        End If
        ' Any answer other than Yes leaves the procedure without writing anything or showing
        ' another message.
        If SkCon = vbYes Then
            ' A blank attendance code skips the duplicate check, so any number of drivers may have
            ' no code.
            If Trim(TxtAttnCode.Text) <> "" Then
                Dim SDRER As SqlDataReader
                If EntMode = 1 Then
                    ' A new record clashes with any Operator row that has the same attendance code
                    ' and is not soft-deleted, meaning de is not 'Y'. Null codes and null de flags
                    ' are treated as empty strings by isnull, so they compare the same way as
                    ' blanks.
                    SDRER = SKDATA("Select * from Operator where isnull(AttnCode,'')='" & QuoteSqlText(Trim(TxtAttnCode.Text)) & "' and isnull(de,'')<>'Y'", HeadMainCon)
                Else
                    ' When editing, the record's own Oper_Code is excluded, so saving a driver
                    ' without changing its code does not count as a duplicate of itself.
                    SDRER = SKDATA("Select * from Operator where isnull(AttnCode,'')='" & QuoteSqlText(Trim(TxtAttnCode.Text)) & "' and isnull(de,'')<>'Y' and Oper_Code<>" & Val(TxtOper_Code.Text), HeadMainCon)
                End If
                ' The reader is closed on both paths before any other command runs on HeadMainCon,
                ' because a SqlConnection without multiple active result sets allows only one open
                ' reader at a time.
                If SDRER.Read Then
                    MsgBox("This AttnCode Already Exist")
                    SDRER.Close()
                    Exit Sub
                Else
                    SDRER.Close()
                End If
            End If
            ' Builds the column list and the value list side by side. Each column name pairs with
            ' the value appended right after it, so any column added or removed must be changed in
            ' both strings at the same place.
            If EntMode = 1 Then
                StrColumn = "OperName,"
                StrInsert = "'" & QuoteSqlText(UCase(Trim(TxtOper_Name.Text))) & "',"
                StrColumn = StrColumn + "OperPass,"
                ' A new driver is written with a fixed OperPass literal and Active 'N', whatever
                ' the form shows.
                StrInsert = StrInsert & "'123456789',"
                StrColumn = StrColumn + "Active,"
                StrInsert = StrInsert & "'N',"
                StrColumn = StrColumn + "AttnCode,"
                StrInsert = StrInsert & "'" & QuoteSqlText(UCase(Trim(TxtAttnCode.Text))) & "',"
                StrColumn = StrColumn + "Gender,"
                StrInsert = StrInsert & "'" & QuoteSqlText(UCase(Trim(cboGender.Text))) & "',"
                StrColumn = StrColumn + "OperType,"
                StrInsert = StrInsert & "'DRIVER',"
                StrColumn = StrColumn + "Qualy,"
                StrInsert = StrInsert & "'" & QuoteSqlText(UCase(Trim(TxtQualify.Text))) & "',"
                StrColumn = StrColumn + "Jdate,"
                ' Dates are sent as quoted text in the "dd/MMM/yyyy" pattern, so the month is a
                ' name rather than a number and SQL Server parses it back into a date.
                StrInsert = StrInsert & "'" & Format(Me.DtpJoinDate.Value, "dd/MMM/yyyy") & "',"
                StrColumn = StrColumn + "Branch,"
                StrInsert = StrInsert & Val(Trim(Mid(Me.CboBranch.Text, InStr(Trim(Me.CboBranch.Text), "`") + 1))) & ","
                StrColumn = StrColumn + "DepartmentCode,"
                StrInsert = StrInsert & Val(Trim(Mid(Me.CboDepartment.Text, InStr(Trim(Me.CboDepartment.Text), "`") + 1))) & ","
                StrColumn = StrColumn + "DesignationCode,"
                StrInsert = StrInsert & Val(Trim(Mid(Me.CboDesignation.Text, InStr(Trim(Me.CboDesignation.Text), "`") + 1))) & ","
                ' Retirement is judged only by the first character of the trimmed combo text,
                ' upper-cased, so "Y", "y" and "Yes" all count as retired. A retired driver gets
                ' RDate from DtpRetdDate, and anyone else gets a literal SQL Null rather than a
                ' quoted empty string.
                If UCase(Trim(Mid(Trim(Me.CboRetd.Text), 1, 1))) = "Y" Then
                    StrColumn = StrColumn + "Retd,"
                    StrInsert = StrInsert & "'Y',"
                    StrColumn = StrColumn + "RDate,"
                    StrInsert = StrInsert & "'" & Format(Me.DtpRetdDate.Value, "dd/MMM/yyyy") & "',"
                Else
                    StrColumn = StrColumn + "Retd,"
                    StrInsert = StrInsert & "'N',"
                    StrColumn = StrColumn + "RDate,"
                    StrInsert = StrInsert & "Null,"
                End If
                ' The five licence and batch numbers are stored trimmed but not upper-cased,
                ' unlike most of the other text fields.
                StrColumn = StrColumn + "MCWOG,"
                StrInsert = StrInsert & "'" & QuoteSqlText(Trim(Me.TxtMCycleWOG.Text)) & "',"
                StrColumn = StrColumn + "MCWG,"
                StrInsert = StrInsert & "'" & QuoteSqlText(Trim(Me.TxtMCycleWG.Text)) & "',"
                StrColumn = StrColumn + "LMV,"
                StrInsert = StrInsert & "'" & QuoteSqlText(Trim(Me.TxtLMV.Text)) & "',"
                StrColumn = StrColumn + "Batch,"
                StrInsert = StrInsert & "'" & QuoteSqlText(Trim(Me.TxtBatch.Text)) & "',"
                StrColumn = StrColumn + "HTV,"
                StrInsert = StrInsert & "'" & QuoteSqlText(Trim(Me.TxtHTV.Text)) & "',"
                ' Each licence date column is added only when its number box is non-blank. An
                ' empty number leaves the date column out of the insert entirely, so the database
                ' default applies to it.
                If Trim(TxtMCycleWOG.Text) <> "" Then
                    StrColumn = StrColumn + "MCWOGDate,"
                    StrInsert = StrInsert & "'" & Format(Me.DtpMCycleWOG.Value, "dd/MMM/yyyy") & "',"
                End If
                If Trim(TxtMCycleWG.Text) <> "" Then
                    StrColumn = StrColumn + "MCWGDate,"
                    StrInsert = StrInsert & "'" & Format(Me.DtpMCycleWG.Value, "dd/MMM/yyyy") & "',"
                End If
                If Trim(TxtLMV.Text) <> "" Then
                    StrColumn = StrColumn + "LMVDate,"
                    StrInsert = StrInsert & "'" & Format(Me.DtpLMV.Value, "dd/MMM/yyyy") & "',"
                End If
                If Trim(TxtBatch.Text) <> "" Then
                    StrColumn = StrColumn + "BatchDate,"
                    StrInsert = StrInsert & "'" & Format(Me.DtpBatch.Value, "dd/MMM/yyyy") & "',"
                End If
                If Trim(TxtHTV.Text) <> "" Then
                    StrColumn = StrColumn + "HTVDate,"
                    StrInsert = StrInsert & "'" & Format(Me.DtpHTV.Value, "dd/MMM/yyyy") & "',"
                End If
                StrColumn = StrColumn + "upstaff,"
                ' The Operator and OperDepartment rows take upstaff. The Customer row takes the
                ' user code from frmRENVARA.lblusercode instead.
                StrInsert = StrInsert & Val(upstaff) & ","
                StrColumn = StrColumn + "updated,"
                ' updated holds the current date in the same "dd/MMM/yyyy" pattern. uptime is
                ' built from separate Hour, Minute and Second values without zero padding, so
                ' 9:05:07 is stored as "9:5:7".
                StrInsert = StrInsert & "'" & Now().ToString("dd/MMM/yyyy") & "',"
                StrColumn = StrColumn + "uptime,"
                StrInsert = StrInsert & "'" & Now().Hour & ":" & Now().Minute & ":" & Now().Second & "',"
                StrColumn = StrColumn + "edi,"
                ' New rows start with edi and de both 'N'. The de flag is the soft-delete marker
                ' that the duplicate check above filters on.
                StrInsert = StrInsert & "'N',"
                StrColumn = StrColumn + "de,"
                StrInsert = StrInsert & "'N',"
                StrColumn = StrColumn + "sof,"
                StrInsert = StrInsert & "'" & QuoteSqlText(UCase(Trim(TxtSo.Text))) & "',"
                StrColumn = StrColumn + "cof,"
                StrInsert = StrInsert & "'" & QuoteSqlText(UCase(Trim(TxtCo.Text))) & "',"
                StrColumn = StrColumn + "doorno,"
                StrInsert = StrInsert & "'" & QuoteSqlText(UCase(Trim(TxtDoorNo.Text))) & "',"
                StrColumn = StrColumn + "add1,"
                StrInsert = StrInsert & "'" & QuoteSqlText(UCase(Trim(TxtAddress1.Text))) & "',"
                StrColumn = StrColumn + "add2,"
                StrInsert = StrInsert & "'" & QuoteSqlText(UCase(Trim(TxtAddress2.Text))) & "',"
                StrColumn = StrColumn + "add3,"
                StrInsert = StrInsert & "'" & QuoteSqlText(UCase(Trim(TxtAddress3.Text))) & "',"
                StrColumn = StrColumn + "area,"
                StrInsert = StrInsert & "'" & QuoteSqlText(UCase(Trim(CboArea.Text))) & "',"
                StrColumn = StrColumn + "city,"
                StrInsert = StrInsert & "'" & QuoteSqlText(UCase(Trim(CboCity.Text))) & "',"
                StrColumn = StrColumn + "pincode,"
                StrInsert = StrInsert & "'" & QuoteSqlText(UCase(Trim(Me.TxtPincode.Text))) & "',"
                StrColumn = StrColumn + "phone,"
                StrInsert = StrInsert & "'" & QuoteSqlText(UCase(Trim(Me.TxtPhone.Text))) & "',"
                StrColumn = StrColumn + "cell,"
                StrInsert = StrInsert & "'" & QuoteSqlText(UCase(Trim(Me.TxtCellNo.Text))) & "',"
                StrColumn = StrColumn + "email,"
                StrInsert = StrInsert & "'" & QuoteSqlText(Trim(Me.TxtEmail.Text)) & "',"
                StrColumn = StrColumn + "Introducer,"
                StrInsert = StrInsert & "'" & QuoteSqlText(UCase(Trim(Me.TxtIntroducer.Text))) & "',"
                StrColumn = StrColumn + "IDProof,"
                StrInsert = StrInsert & "'" & QuoteSqlText(UCase(Trim(Me.TxtIDProof.Text))) & "',"
                StrColumn = StrColumn + "BloodGroup,"
                StrInsert = StrInsert & "'" & QuoteSqlText(UCase(Trim(Me.CboBloodGroup.Text))) & "',"
                StrColumn = StrColumn + "Bdate,"
                StrInsert = StrInsert & "'" & Format(Me.DtpBirthDate.Value, "dd/MMM/yyyy") & "',"
                ' From here on, any runtime error jumps to Generrors. If no error occurs,
                ' execution falls through to that same label, where the empty Err.Description
                ' leads to a commit.
                On Error GoTo Generrors
' Probes upward from the code in TxtOper_Code until no Operator row has it. If codes 7 and 8 exist
' and the box holds 7, the loop tries 7, then 8, then stops at 9. The box is updated on each step,
' so every later use of TxtOper_Code.Text sees the free code.
GenOperatorCode:
                ' MainForm.RSS is shared with the rest of the program, so it is closed before
                ' every new ExecuteReader on HeadMainCon.
                If MainForm.RSS.IsClosed = False Then MainForm.RSS.Close()
                MainForm.StrSql = New SqlClient.SqlCommand("Select * from Operator where Oper_code=" & Val(TxtOper_Code.Text), HeadMainCon)
                MainForm.RSS = MainForm.StrSql.ExecuteReader
                If MainForm.RSS.Read = True Then
                    TxtOper_Code.Text = Val(TxtOper_Code.Text) + 1
                    GoTo GenOperatorCode
                End If
                If MainForm.RSS.IsClosed = False Then MainForm.RSS.Close()
                ' The code table is read as a counter row, and only its first row is used. With
                ' cuscode 41 the new customer gets 42. A null cuscode, or no row at all, gives 1.
                ' The counter itself is raised later, inside the transaction.
                MainForm.StrSql = New SqlClient.SqlCommand("Select * from code", HeadMainCon)
                MainForm.RSS = MainForm.StrSql.ExecuteReader
                CusCode = 1
                If MainForm.RSS.Read = True Then
                    CusCode = If(MainForm.RSS("cuscode") & "" = "", 1, MainForm.RSS("cuscode") + 1)
                End If
                StrColumn = StrColumn + "CusCode,"
                StrInsert = StrInsert & CusCode & ","
                StrColumn = StrColumn + "Oper_Code,"
                StrInsert = StrInsert & Val(TxtOper_Code.Text) & ","
                ' Pictpath always gets a file name, but the file copy only happens under the
                ' conditions checked below.
                StrColumn = StrColumn + "Pictpath,"
                ' PICTPATH is the folder that holds the images, taken from TxtPictPath.
                PICTPATH = Me.TxtPictPath.Text
                If Trim(PICTPATH) <> "" Then
                    ' Dir returns "" when tmp.jpg is absent, and Directory.CreateDirectory does
                    ' nothing if the folder already exists. So this makes sure the folder is
                    ' present before any copy into it.
                    If Dir(PICTPATH & "\" & "tmp.jpg", FileAttribute.Normal) = "" Then
                        Directory.CreateDirectory(PICTPATH)
                    End If
                    ' An image still pointing at the placeholder lantalor.jpg in SKCurDir is never
                    ' copied. The comparison ignores case and surrounding spaces.
                    If UCase(Trim(Me.PhotoPicture.ImageLocation)) <> UCase(Trim(SKCurDir & "\lantalor.jpg")) Then
                        PICTPATH = Me.TxtPictPath.Text
                        PictSavname = ""
                        ' If the file the picture box points at no longer exists, nothing is
                        ' copied and the box is reset to the placeholder image.
                        If Dir(Me.PhotoPicture.ImageLocation, FileAttribute.Normal) <> "" Then
                            ' When "<code>OpDr.jpg" already exists, the user chooses whether to
                            ' replace it; answering No keeps the old file and copies nothing. On
                            ' Yes, the old file is first backed up under a time-stamped name. The
                            ' new image is then staged as "tmp<Node_Id>.jpg" before the old file
                            ' is deleted, so the content survives even when the picture box is
                            ' showing that same target file. Finally the staged copy is moved into
                            ' place.
                            If Dir(PICTPATH & "\" & Val(TxtOper_Code.Text) & "OpDr" & ".jpg", FileAttribute.Normal) <> "" Then
                                If MsgBox("Already Picture Set Are You Replace", MsgBoxStyle.YesNo, "Solsatro") = MsgBoxResult.Yes Then
                                    ' The backup name adds "copy", the date in "dd-MMM-yyyy" form,
                                    ' and the hour, minute, second and millisecond. Code 7 saved
                                    ' at 14:03:09.250 gives "7OpDrcopy<date>-14-3-9-250.jpg", so
                                    ' repeated replacements do not overwrite each other's backups.
                                    PictSavname = PICTPATH & "\" & Val(TxtOper_Code.Text) & "OpDrcopy" & Now().ToString("dd-MMM-yyyy") & "-" & Now().Hour & "-" & Now().Minute & "-" & Now().Second & "-" & Now().Millisecond & ".jpg"
                                    FileCopy(PICTPATH & "\" & Val(TxtOper_Code.Text) & "OpDr" & ".jpg", PictSavname)
                                    FileCopy(Me.PhotoPicture.ImageLocation, PICTPATH & "\" & "tmp" & Node_Id & ".jpg")
                                    Kill(PICTPATH & "\" & Val(TxtOper_Code.Text) & "OpDr" & ".jpg")
                                    FileCopy(PICTPATH & "\" & "tmp" & Node_Id & ".jpg", PICTPATH & "\" & Val(TxtOper_Code.Text) & "OpDr" & ".jpg")
                                    Kill(PICTPATH & "\" & "tmp" & Node_Id & ".jpg")
                                End If
                            Else
                                ' With no existing file for this code, the selected image is
                                ' copied straight into the folder under the code-based name.
                                FileCopy(Me.PhotoPicture.ImageLocation, PICTPATH & "\" & Val(TxtOper_Code.Text) & "OpDr" & ".jpg")
                            End If
                        Else
                            PhotoPicture.Load(SKCurDir & "\lantalor" & ".jpg")
                        End If
                    End If
                Else
                    ' A blank picture folder means no image is saved, and the picture box goes
                    ' back to the placeholder.
                    PhotoPicture.Load(SKCurDir & "\lantalor" & ".jpg")
                End If
                ' The stored name is always "<code>OpDr.jpg", relative to the folder, whether or
                ' not a file was copied above. For code 9 it is '9OpDr.jpg'.
                StrInsert = StrInsert & "'" & Val(TxtOper_Code.Text) & "OpDr" & ".jpg'" & ","
                ' LicensePath is the last column in the Operator list, so it has no trailing
                ' comma.
                StrColumn = StrColumn + "LicensePath"
                If Trim(PICTPATH) <> "" Then
                    If Dir(PICTPATH & "\" & "tmp.jpg", FileAttribute.Normal) = "" Then
                        Directory.CreateDirectory(PICTPATH)
                    End If
                    ' The licence image in PhotoPictureJewels goes through the same placeholder,
                    ' missing-file, replace-with-backup and stage-through-tmp steps as the photo,
                    ' using the "License" suffix instead.
                    If UCase(Trim(Me.PhotoPictureJewels.ImageLocation)) <> UCase(Trim(SKCurDir & "\lantalor.jpg")) Then
                        PICTPATH = Me.TxtPictPath.Text
                        PictSavname = ""
                        If Dir(Me.PhotoPictureJewels.ImageLocation, FileAttribute.Normal) <> "" Then
                            If Dir(PICTPATH & "\" & Val(TxtOper_Code.Text) & "License" & ".jpg", FileAttribute.Normal) <> "" Then
                                If MsgBox("Already License Picture Set Are You Replace", MsgBoxStyle.YesNo, "Solsatro") = MsgBoxResult.Yes Then
                                    PictSavname = PICTPATH & "\" & Val(TxtOper_Code.Text) & "Licensecopy" & Now().ToString("dd-MMM-yyyy") & "-" & Now().Hour & "-" & Now().Minute & "-" & Now().Second & "-" & Now().Millisecond & ".jpg"
                                    FileCopy(PICTPATH & "\" & Val(TxtOper_Code.Text) & "License" & ".jpg", PictSavname)
                                    FileCopy(Me.PhotoPictureJewels.ImageLocation, PICTPATH & "\" & "tmp" & Node_Id & ".jpg")
                                    Kill(PICTPATH & "\" & Val(TxtOper_Code.Text) & "License" & ".jpg")
                                    FileCopy(PICTPATH & "\" & "tmp" & Node_Id & ".jpg", PICTPATH & "\" & Val(TxtOper_Code.Text) & "License" & ".jpg")
                                    Kill(PICTPATH & "\" & "tmp" & Node_Id & ".jpg")
                                End If
                            Else
                                FileCopy(Me.PhotoPictureJewels.ImageLocation, PICTPATH & "\" & Val(TxtOper_Code.Text) & "License" & ".jpg")
                            End If
                        Else
                            PhotoPictureJewels.Load(SKCurDir & "\lantalor" & ".jpg")
                        End If
                    End If
                Else
                    PhotoPictureJewels.Load(SKCurDir & "\lantalor" & ".jpg")
                End If
                ' Closes the value list without a trailing comma, matching LicensePath as the
                ' final column.
                StrInsert = StrInsert & "'" & Val(TxtOper_Code.Text) & "License" & ".jpg'"
                If MainForm.RSS.IsClosed = False Then MainForm.RSS.Close()
                MainForm.StrSql = New SqlClient.SqlCommand("Select * from code", HeadMainCon)
                MainForm.StrSqlT = New SqlClient.SqlCommand("Select * from Operator", HeadMainCon)
                MainForm.RSS = MainForm.StrSql.ExecuteReader
                ' Any reader still open on HeadMainCon is closed before the transaction starts, so
                ' both commands can then run on that connection.
                If MainForm.RSS.IsClosed = False Then MainForm.RSS.Close()
                ' Both commands must be enlisted in MAINS, because SqlClient refuses to run a
                ' command on a connection with a pending local transaction unless the command
                ' carries that transaction. The two counter updates and the three inserts then
                ' commit or roll back together.
                MAINS = HeadMainCon.BeginTransaction
                MainForm.StrSql.Transaction = MAINS
                MainForm.StrSqlT.Transaction = MAINS
                ' Raising cuscode by one matches the CusCode read earlier as cuscode+1. The
                ' Operator counter is set to the code actually used, rather than incremented.
                MainForm.StrSql.CommandText = "Update Code set cuscode=cuscode+1"
                MainForm.StrSql.ExecuteNonQuery()
                MainForm.StrSql.CommandText = "Update Code set Operator=" & Val(TxtOper_Code.Text)
                MainForm.StrSql.ExecuteNonQuery()
                ' The Operator insert uses the column and value lists built above, which must
                ' still pair up one to one.
                MainForm.StrSqlT.CommandText = "insert into Operator(" & StrColumn & ") values (" & StrInsert & ")"
                MainForm.StrSqlT.ExecuteNonQuery()
                ' StrColumn and StrInsert are reset and reused for the OperDepartment row, which
                ' holds the driver's branch, department and designation from the join date. Unlike
                ' the Operator row, this row is written with Active 'Y', and the retirement date
                ' goes into EndDate.
                StrColumn = "OperLevel,"
                StrInsert = "'',"
                StrColumn = StrColumn + "Active,"
                StrInsert = StrInsert & "'Y',"
                StrColumn = StrColumn + "Jdate,"
                StrInsert = StrInsert & "'" & Format(Me.DtpJoinDate.Value, "dd/MMM/yyyy") & "',"
                StrColumn = StrColumn + "Branch,"
                StrInsert = StrInsert & Val(Trim(Mid(Me.CboBranch.Text, InStr(Trim(Me.CboBranch.Text), "`") + 1))) & ","
                StrColumn = StrColumn + "DepartmentCode,"
                StrInsert = StrInsert & Val(Trim(Mid(Me.CboDepartment.Text, InStr(Trim(Me.CboDepartment.Text), "`") + 1))) & ","
                StrColumn = StrColumn + "DesignationCode,"
                StrInsert = StrInsert & Val(Trim(Mid(Me.CboDesignation.Text, InStr(Trim(Me.CboDesignation.Text), "`") + 1))) & ","
                If UCase(Trim(Mid(Trim(Me.CboRetd.Text), 1, 1))) = "Y" Then
                    StrColumn = StrColumn + "Retd,"
                    StrInsert = StrInsert & "'Y',"
                    StrColumn = StrColumn + "EndDate,"
                    StrInsert = StrInsert & "'" & Format(Me.DtpRetdDate.Value, "dd/MMM/yyyy") & "',"
                Else
                    StrColumn = StrColumn + "Retd,"
                    StrInsert = StrInsert & "'N',"
                    StrColumn = StrColumn + "EndDate,"
                    StrInsert = StrInsert & "Null,"
                End If
                StrColumn = StrColumn + "upstaff,"
                StrInsert = StrInsert & Val(upstaff) & ","
                StrColumn = StrColumn + "updated,"
                StrInsert = StrInsert & "'" & Now().ToString("dd/MMM/yyyy") & "',"
                StrColumn = StrColumn + "uptime,"
                StrInsert = StrInsert & "'" & Now().Hour & ":" & Now().Minute & ":" & Now().Second & "',"
                StrColumn = StrColumn + "edi,"
                StrInsert = StrInsert & "'N',"
                StrColumn = StrColumn + "de,"
                StrInsert = StrInsert & "'N',"
                StrColumn = StrColumn + "Oper_Code"
                StrInsert = StrInsert & Val(TxtOper_Code.Text) & ""
                ' Runs in the same transaction as the Operator insert and links to it only through
                ' Oper_Code.
                MainForm.StrSqlT.CommandText = "insert into OperDepartment(" & StrColumn & ") values (" & StrInsert & ")"
                MainForm.StrSqlT.ExecuteNonQuery()
                ' The Customer row copies the name, address and contact fields and is tied to the
                ' operator by CusCode. It has no Oper_Code column, so Operator.CusCode is the only
                ' link between the two rows.
                StrColumn = "cusname,"
                StrInsert = "'" & QuoteSqlText(UCase(Trim(TxtOper_Name.Text))) & "',"
                StrColumn = StrColumn + "cof,"
                StrInsert = StrInsert & "'" & QuoteSqlText(UCase(Trim(TxtCo.Text))) & "',"
                StrColumn = StrColumn + "AttnCode,"
                StrInsert = StrInsert & "'" & QuoteSqlText(UCase(Trim(TxtAttnCode.Text))) & "',"
                StrColumn = StrColumn + "Gender,"
                StrInsert = StrInsert & "'" & QuoteSqlText(UCase(Trim(cboGender.Text))) & "',"
                StrColumn = StrColumn + "doorno,"
                StrInsert = StrInsert & "'" & QuoteSqlText(UCase(Trim(TxtDoorNo.Text))) & "',"
                StrColumn = StrColumn + "add1,"
                StrInsert = StrInsert & "'" & QuoteSqlText(UCase(Trim(TxtAddress1.Text))) & "',"
                StrColumn = StrColumn + "add2,"
                StrInsert = StrInsert & "'" & QuoteSqlText(UCase(Trim(TxtAddress2.Text))) & "',"
                StrColumn = StrColumn + "add3,"
                StrInsert = StrInsert & "'" & QuoteSqlText(UCase(Trim(TxtAddress3.Text))) & "',"
                StrColumn = StrColumn + "area,"
                StrInsert = StrInsert & "'" & QuoteSqlText(UCase(Trim(CboArea.Text))) & "',"
                StrColumn = StrColumn + "city,"
                StrInsert = StrInsert & "'" & QuoteSqlText(UCase(Trim(CboCity.Text))) & "',"
                StrColumn = StrColumn + "pincode,"
                StrInsert = StrInsert & "'" & QuoteSqlText(UCase(Trim(Me.TxtPincode.Text))) & "',"
                StrColumn = StrColumn + "phone,"
                StrInsert = StrInsert & "'" & QuoteSqlText(UCase(Trim(Me.TxtPhone.Text))) & "',"
                StrColumn = StrColumn + "cell,"
                StrInsert = StrInsert & "'" & QuoteSqlText(UCase(Trim(Me.TxtCellNo.Text))) & "',"
                StrColumn = StrColumn + "email,"
                StrInsert = StrInsert & "'" & QuoteSqlText(Trim(Me.TxtEmail.Text)) & "',"
                StrColumn = StrColumn + "category,"
                StrInsert = StrInsert & "'DRIVER',"
                StrColumn = StrColumn + "updated,"
                StrInsert = StrInsert & "'" & Now().ToString("dd/MMM/yyyy") & "',"
                StrColumn = StrColumn + "upstaff,"
                StrInsert = StrInsert & Val(Trim(frmRENVARA.lblusercode.Text)) & ","
                StrColumn = StrColumn + "uptime,"
                StrInsert = StrInsert & "'" & Now().Hour & ":" & Now().Minute & ":" & Now().Second & "',"
                StrColumn = StrColumn + "edi,"
                StrInsert = StrInsert & "'N',"
                StrColumn = StrColumn + "de,"
                StrInsert = StrInsert & "'N',"
                StrColumn = StrColumn + "Cuscode"
                StrInsert = StrInsert & CusCode
                ' This is the last statement in the add path. Reaching Generrors without an error
                ' means all five statements in the transaction have succeeded.
                MainForm.StrSqlT.CommandText = "insert into Customer(" & StrColumn & ") values (" & StrInsert & ")"
                MainForm.StrSqlT.ExecuteNonQuery()
' Reached either by an error jump or by falling through. A non-blank Err.Description shows the
' message and rolls back the transaction. The Connection test skips the rollback when MAINS was
' never set or has already finished, because a completed SqlTransaction no longer reports a
' connection.
Generrors:
                If Trim(Err.Description) <> "" Then
                    MsgBox(Err.Description)
                    If MAINS IsNot Nothing AndAlso MAINS.Connection IsNot Nothing Then MAINS.Rollback()
                Else
                    ' The commit is not guarded, so this path assumes MAINS was started in this
                    ' call.
                    MAINS.Commit()
                    MsgBox("Saved", MsgBoxStyle.MsgBoxSetForeground + MsgBoxStyle.Information, "S.Solsatro")
                End If
                ' Both outcomes clear the password box and return focus to the Add button, ready
                ' for the next entry.
                TxtUser_Pass.Text = ""
                Me.CmdAdd.Focus()
            ElseIf EntMode = 2 Then
                ' The branch list is read on a separate connection opened from HeadMainStr. This
                ' leaves HeadMainCon and the shared reader untouched, and the separate connection
                ' is closed right after the fill.
                Dim DEDET As New SqlClient.SqlCommandBuilder
                Dim DeAdap As New SqlClient.SqlDataAdapter
                Dim DeTable As New DataTable
                Dim DeConn As New SqlClient.SqlConnection
                Dim updstr As String
                DeConn.ConnectionString = HeadMainStr
                DeConn.Open()
                updstr = ""
                DeTable = New DataTable
                DeAdap = New SqlClient.SqlDataAdapter("Select * from branch Order by BranchCode", DeConn)
                DEDET = New SqlClient.SqlCommandBuilder(DeAdap)
                DeAdap.Fill(DeTable)
                R = 0
                ' Builds one "BR<code>=''," term for each branch with a non-zero code, so branches
                ' 1 and 3 give "BR1='',BR3='',". The string keeps its trailing comma because it is
                ' always followed by another term in the Customer, Operator and OperDepartment
                ' statements. An empty branch table gives an empty string.
                While R < DeTable.Rows.Count
                    If Val(DeTable.Rows(R)("BranchCode") & "") <> 0 Then
                        updstr = updstr & "BR" & Val(DeTable.Rows(R)("BranchCode") & "") & "='',"
                    End If
                    R += 1
                End While
                DeConn.Close()
                ' A CusCode of zero means the operator has no Customer row yet. In that case a new
                ' one is inserted with the next code from the code table, and the counter is
                ' raised in the same transaction. Otherwise the existing Customer row is updated
                ' by its CusCode.
                If Val(CusCode) = 0 Then
                    If MainForm.RSS.IsClosed = False Then MainForm.RSS.Close()
                    MainForm.StrSql = New SqlClient.SqlCommand("Select * from code", HeadMainCon)
                    MainForm.RSS = MainForm.StrSql.ExecuteReader
                    CusCode = 1
                    If MainForm.RSS.Read = True Then
                        CusCode = If(MainForm.RSS("cuscode") & "" = "", 1, MainForm.RSS("cuscode") + 1)
                    End If
                    If MainForm.RSS.IsClosed = False Then MainForm.RSS.Close()
                    ' StrSqlT is recreated without a transaction and then enlisted once MAINS
                    ' exists. StrSql itself is never enlisted in this branch.
                    MainForm.StrSqlT = New SqlClient.SqlCommand("Select * from Operator", HeadMainCon)
                    MainForm.RSS = MainForm.StrSql.ExecuteReader
                    If MainForm.RSS.IsClosed = False Then MainForm.RSS.Close()
                    ' The transaction starts before the error handler is switched to Generrord.
                    ' From this point on, any error rolls back everything this branch has written.
                    MAINS = HeadMainCon.BeginTransaction
                    On Error GoTo Generrord
                    MainForm.StrSqlT.Transaction = MAINS
                    StrColumn = "cusname,"
                    StrInsert = "'" & QuoteSqlText(UCase(Trim(TxtOper_Name.Text))) & "',"
                    StrColumn = StrColumn + "cof,"
                    StrInsert = StrInsert & "'" & QuoteSqlText(UCase(Trim(TxtCo.Text))) & "',"
                    StrColumn = StrColumn + "AttnCode,"
                    StrInsert = StrInsert & "'" & QuoteSqlText(UCase(Trim(TxtAttnCode.Text))) & "',"
                    StrColumn = StrColumn + "Gender,"
                    StrInsert = StrInsert & "'" & QuoteSqlText(UCase(Trim(cboGender.Text))) & "',"
                    StrColumn = StrColumn + "doorno,"
                    StrInsert = StrInsert & "'" & QuoteSqlText(UCase(Trim(TxtDoorNo.Text))) & "',"
                    StrColumn = StrColumn + "add1,"
                    StrInsert = StrInsert & "'" & QuoteSqlText(UCase(Trim(TxtAddress1.Text))) & "',"
                    StrColumn = StrColumn + "add2,"
                    StrInsert = StrInsert & "'" & QuoteSqlText(UCase(Trim(TxtAddress2.Text))) & "',"
                    StrColumn = StrColumn + "add3,"
                    StrInsert = StrInsert & "'" & QuoteSqlText(UCase(Trim(TxtAddress3.Text))) & "',"
                    StrColumn = StrColumn + "area,"
                    StrInsert = StrInsert & "'" & QuoteSqlText(UCase(Trim(CboArea.Text))) & "',"
                    StrColumn = StrColumn + "city,"
                    StrInsert = StrInsert & "'" & QuoteSqlText(UCase(Trim(CboCity.Text))) & "',"
                    StrColumn = StrColumn + "pincode,"
                    StrInsert = StrInsert & "'" & QuoteSqlText(UCase(Trim(Me.TxtPincode.Text))) & "',"
                    StrColumn = StrColumn + "phone,"
                    StrInsert = StrInsert & "'" & QuoteSqlText(UCase(Trim(Me.TxtPhone.Text))) & "',"
                    StrColumn = StrColumn + "cell,"
                    StrInsert = StrInsert & "'" & QuoteSqlText(UCase(Trim(Me.TxtCellNo.Text))) & "',"
                    StrColumn = StrColumn + "email,"
                    StrInsert = StrInsert & "'" & QuoteSqlText(Trim(Me.TxtEmail.Text)) & "',"
                    StrColumn = StrColumn + "category,"
                    StrInsert = StrInsert & "'DRIVER',"
                    StrColumn = StrColumn + "updated,"
                    StrInsert = StrInsert & "'" & Now().ToString("dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn + "upstaff,"
                    StrInsert = StrInsert & Val(Trim(frmRENVARA.lblusercode.Text)) & ","
                    StrColumn = StrColumn + "uptime,"
                    StrInsert = StrInsert & "'" & Now().Hour & ":" & Now().Minute & ":" & Now().Second & "',"
                    StrColumn = StrColumn + "edi,"
                    StrInsert = StrInsert & "'N',"
                    StrColumn = StrColumn + "de,"
                    StrInsert = StrInsert & "'N',"
                    StrColumn = StrColumn + "Cuscode"
                    StrInsert = StrInsert & CusCode
                    MainForm.StrSqlT.CommandText = "insert into Customer(" & StrColumn & ") values (" & StrInsert & ")"
                    MainForm.StrSqlT.ExecuteNonQuery()
                    ' The counter is raised after the insert, in the same transaction, so a failed
                    ' insert leaves the counter unchanged.
                    MainForm.StrSqlT.CommandText = "Update Code set cuscode=cuscode+1"
                    MainForm.StrSqlT.ExecuteNonQuery()
                Else
                    ' The update marks the row edited, with edi 'Y', records who edited it and
                    ' when, clears Transfered and blanks every branch column listed in updstr.
                    StrColumn = "cusname='" & QuoteSqlText(UCase(Trim(TxtOper_Name.Text))) & "',"
                    StrColumn = StrColumn & "cof='" & QuoteSqlText(UCase(Trim(TxtCo.Text))) & "',"
                    StrColumn = StrColumn & "AttnCode='" & QuoteSqlText(UCase(Trim(TxtAttnCode.Text))) & "',"
                    StrColumn = StrColumn & "Gender='" & QuoteSqlText(UCase(Trim(cboGender.Text))) & "',"
                    StrColumn = StrColumn & "doorno='" & QuoteSqlText(UCase(Trim(TxtDoorNo.Text))) & "',"
                    StrColumn = StrColumn & "add1='" & QuoteSqlText(UCase(Trim(TxtAddress1.Text))) & "',"
                    StrColumn = StrColumn & "add2='" & QuoteSqlText(UCase(Trim(TxtAddress2.Text))) & "',"
                    StrColumn = StrColumn & "add3='" & QuoteSqlText(UCase(Trim(TxtAddress3.Text))) & "',"
                    StrColumn = StrColumn & "area='" & QuoteSqlText(UCase(Trim(CboArea.Text))) & "',"
                    StrColumn = StrColumn & "city='" & QuoteSqlText(UCase(Trim(CboCity.Text))) & "',"
                    StrColumn = StrColumn & "pincode='" & QuoteSqlText(UCase(Trim(Me.TxtPincode.Text))) & "',"
                    StrColumn = StrColumn & "phone='" & QuoteSqlText(UCase(Trim(Me.TxtPhone.Text))) & "',"
                    StrColumn = StrColumn & "cell='" & QuoteSqlText(UCase(Trim(Me.TxtCellNo.Text))) & "',"
                    StrColumn = StrColumn & "email='" & QuoteSqlText(Trim(Me.TxtEmail.Text)) & "',"
                    StrColumn = StrColumn & "category='DRIVER',"
                    StrColumn = StrColumn & "Edidated='" & Now().ToString("dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn & "Edistaff=" & Val(Trim(frmRENVARA.lblusercode.Text)) & ","
                    StrColumn = StrColumn & "editime='" & Now().Hour & ":" & Now().Minute & ":" & Now().Second & "',"
                    StrColumn = StrColumn & "Transfered='',"
                    StrColumn = StrColumn & updstr
                    StrColumn = StrColumn & "edi='Y',"
                    StrColumn = StrColumn & "de='N'"
                    If MainForm.RSS.IsClosed = False Then MainForm.RSS.Close()
                    ' The same preparation as the insert branch: a fresh StrSqlT, with any reader
                    ' on HeadMainCon closed before BeginTransaction.
                    MainForm.StrSqlT = New SqlClient.SqlCommand("Select * from Operator", HeadMainCon)
                    MainForm.RSS = MainForm.StrSql.ExecuteReader
                    If MainForm.RSS.IsClosed = False Then MainForm.RSS.Close()
                    MAINS = HeadMainCon.BeginTransaction
                    On Error GoTo Generrord
                    MainForm.StrSqlT.Transaction = MAINS
                    MainForm.StrSqlT.CommandText = "update Customer set " & StrColumn & " where cuscode=" & CusCode
                    MainForm.StrSqlT.ExecuteNonQuery()
                End If
                ' EndDate is cleared so that only the value read for this operator below can carry
                ' over into the new OperDepartment row.
                EndDate = ""
                ' The Operator SET list rewrites every field, including the fixed OperPass and
                ' Active 'N' values used on insert.
                StrColumn = "OperName="
                StrColumn = StrColumn & "'" & QuoteSqlText(UCase(Trim(TxtOper_Name.Text))) & "',"
                StrColumn = StrColumn + "OperPass="
                StrColumn = StrColumn & "'123456789',"
                StrColumn = StrColumn + "Active="
                StrColumn = StrColumn & "'N',"
                StrColumn = StrColumn & "AttnCode='" & QuoteSqlText(UCase(Trim(TxtAttnCode.Text))) & "',"
                StrColumn = StrColumn & "Gender='" & QuoteSqlText(UCase(Trim(cboGender.Text))) & "',"
                StrColumn = StrColumn + "OperType="
                StrColumn = StrColumn & "'DRIVER',"
                StrColumn = StrColumn + "Qualy="
                StrColumn = StrColumn & "'" & QuoteSqlText(UCase(Trim(TxtQualify.Text))) & "',"
                StrColumn = StrColumn + "Jdate="
                StrColumn = StrColumn & "'" & Format(Me.DtpJoinDate.Value, "dd/MMM/yyyy") & "',"
                StrColumn = StrColumn + "Branch="
                StrColumn = StrColumn & Val(Trim(Mid(Me.CboBranch.Text, InStr(Trim(Me.CboBranch.Text), "`") + 1))) & ","
                StrColumn = StrColumn + "DepartmentCode="
                StrColumn = StrColumn & Val(Trim(Mid(Me.CboDepartment.Text, InStr(Trim(Me.CboDepartment.Text), "`") + 1))) & ","
                StrColumn = StrColumn + "DesignationCode="
                StrColumn = StrColumn & Val(Trim(Mid(Me.CboDesignation.Text, InStr(Trim(Me.CboDesignation.Text), "`") + 1))) & ","
                If UCase(Trim(Mid(Trim(Me.CboRetd.Text), 1, 1))) = "Y" Then
                    StrColumn = StrColumn + "Retd="
                    StrColumn = StrColumn & "'Y',"
                    StrColumn = StrColumn + "RDate="
                    StrColumn = StrColumn & "'" & Format(Me.DtpRetdDate.Value, "dd/MMM/yyyy") & "',"
                Else
                    StrColumn = StrColumn + "Retd="
                    StrColumn = StrColumn & "'N',"
                    StrColumn = StrColumn + "RDate="
                    StrColumn = StrColumn & "Null,"
                End If
                StrColumn = StrColumn + "MCWOG="
                StrColumn = StrColumn & "'" & QuoteSqlText(Trim(Me.TxtMCycleWOG.Text)) & "',"
                StrColumn = StrColumn + "MCWG="
                StrColumn = StrColumn & "'" & QuoteSqlText(Trim(Me.TxtMCycleWG.Text)) & "',"
                StrColumn = StrColumn + "LMV="
                StrColumn = StrColumn & "'" & QuoteSqlText(Trim(Me.TxtLMV.Text)) & "',"
                StrColumn = StrColumn + "Batch="
                StrColumn = StrColumn & "'" & QuoteSqlText(Trim(Me.TxtBatch.Text)) & "',"
                StrColumn = StrColumn + "HTV="
                StrColumn = StrColumn & "'" & QuoteSqlText(Trim(Me.TxtHTV.Text)) & "',"
                ' Unlike the insert, a blank licence number here sets its date explicitly to Null.
                ' This clears a date left from an earlier save instead of leaving the column out.
                StrColumn = StrColumn + "MCWOGDate="
                If Trim(Me.TxtMCycleWOG.Text) <> "" Then
                    StrColumn = StrColumn & "'" & Format(Me.DtpMCycleWOG.Value, "dd/MMM/yyyy") & "',"
                Else
                    StrColumn = StrColumn & "Null,"
                End If
                StrColumn = StrColumn + "MCWGDate="
                If Trim(Me.TxtMCycleWG.Text) <> "" Then
                    StrColumn = StrColumn & "'" & Format(Me.DtpMCycleWG.Value, "dd/MMM/yyyy") & "',"
                Else
                    StrColumn = StrColumn & "Null,"
                End If
                StrColumn = StrColumn + "LMVDate="
                If Trim(Me.TxtLMV.Text) <> "" Then
                    StrColumn = StrColumn & "'" & Format(Me.DtpLMV.Value, "dd/MMM/yyyy") & "',"
                Else
                    StrColumn = StrColumn & "Null,"
                End If
                StrColumn = StrColumn + "BatchDate="
                If Trim(Me.TxtBatch.Text) <> "" Then
                    StrColumn = StrColumn & "'" & Format(Me.DtpBatch.Value, "dd/MMM/yyyy") & "',"
                Else
                    StrColumn = StrColumn & "Null,"
                End If
                StrColumn = StrColumn + "HTVDate="
                If Trim(Me.TxtHTV.Text) <> "" Then
                    StrColumn = StrColumn & "'" & Format(Me.DtpHTV.Value, "dd/MMM/yyyy") & "',"
                Else
                    StrColumn = StrColumn & "Null,"
                End If
                ' upstaff, updated and uptime are overwritten on each edit, alongside the separate
                ' edit stamp columns below.
                StrColumn = StrColumn & "upstaff="
                StrColumn = StrColumn & Val(upstaff) & ","
                StrColumn = StrColumn + "updated="
                StrColumn = StrColumn & "'" & Now().ToString("dd/MMM/yyyy") & "',"
                StrColumn = StrColumn + "uptime="
                StrColumn = StrColumn & "'" & Now().Hour & ":" & Now().Minute & ":" & Now().Second & "',"
                StrColumn = StrColumn + "sof="
                StrColumn = StrColumn & "'" & QuoteSqlText(UCase(Trim(TxtSo.Text))) & "',"
                StrColumn = StrColumn + "cof="
                StrColumn = StrColumn & "'" & QuoteSqlText(UCase(Trim(TxtCo.Text))) & "',"
                StrColumn = StrColumn + "doorno="
                StrColumn = StrColumn & "'" & QuoteSqlText(UCase(Trim(TxtDoorNo.Text))) & "',"
                StrColumn = StrColumn + "add1="
                StrColumn = StrColumn & "'" & QuoteSqlText(UCase(Trim(TxtAddress1.Text))) & "',"
                StrColumn = StrColumn + "add2="
                StrColumn = StrColumn & "'" & QuoteSqlText(UCase(Trim(TxtAddress2.Text))) & "',"
                StrColumn = StrColumn + "add3="
                StrColumn = StrColumn & "'" & QuoteSqlText(UCase(Trim(TxtAddress3.Text))) & "',"
                StrColumn = StrColumn + "area="
                StrColumn = StrColumn & "'" & QuoteSqlText(UCase(Trim(CboArea.Text))) & "',"
                StrColumn = StrColumn + "city="
                StrColumn = StrColumn & "'" & QuoteSqlText(UCase(Trim(CboCity.Text))) & "',"
                StrColumn = StrColumn + "pincode="
                StrColumn = StrColumn & "'" & QuoteSqlText(UCase(Trim(Me.TxtPincode.Text))) & "',"
                StrColumn = StrColumn + "phone="
                StrColumn = StrColumn & "'" & QuoteSqlText(UCase(Trim(Me.TxtPhone.Text))) & "',"
                StrColumn = StrColumn + "cell="
                StrColumn = StrColumn & "'" & QuoteSqlText(UCase(Trim(Me.TxtCellNo.Text))) & "',"
                StrColumn = StrColumn + "email="
                StrColumn = StrColumn & "'" & QuoteSqlText(Trim(Me.TxtEmail.Text)) & "',"
                StrColumn = StrColumn + "Introducer="
                StrColumn = StrColumn & "'" & QuoteSqlText(UCase(Trim(Me.TxtIntroducer.Text))) & "',"
                StrColumn = StrColumn + "LicenseNo="
                StrColumn = StrColumn & "'" & QuoteSqlText(UCase(Trim(Me.TxtMCycleWOG.Text))) & "',"
                StrColumn = StrColumn + "LicenseType="
                StrColumn = StrColumn & "'" & QuoteSqlText(UCase(Trim(Me.TxtMCycleWG.Text))) & "',"
                StrColumn = StrColumn + "BatchNo="
                StrColumn = StrColumn & "'" & QuoteSqlText(UCase(Trim(Me.TxtLMV.Text))) & "',"
                StrColumn = StrColumn + "IDProof="
                StrColumn = StrColumn & "'" & QuoteSqlText(UCase(Trim(Me.TxtIDProof.Text))) & "',"
                StrColumn = StrColumn + "BloodGroup="
                StrColumn = StrColumn & "'" & QuoteSqlText(UCase(Trim(Me.CboBloodGroup.Text))) & "',"
                StrColumn = StrColumn + "ValidDate="
                StrColumn = StrColumn & "'" & Format(Me.DtpMCycleWOG.Value, "dd/MMM/yyyy") & "',"
                StrColumn = StrColumn + "Bdate="
                StrColumn = StrColumn & "'" & Format(Me.DtpBirthDate.Value, "dd/MMM/yyyy") & "',"
                StrColumn = StrColumn + "Edidated="
                StrColumn = StrColumn & "'" & Now().ToString("dd/MMM/yyyy") & "',"
                StrColumn = StrColumn + "editime="
                StrColumn = StrColumn & "'" & Now().Hour & ":" & Now().Minute & ":" & Now().Second & "',"
                StrColumn = StrColumn + "edi="
                StrColumn = StrColumn & "'Y',"
                StrColumn = StrColumn + "de="
                StrColumn = StrColumn & "'N',"
                ' The photo and licence images follow exactly the same folder, placeholder and
                ' replace-with-backup steps as in add mode, keyed by the existing Oper_Code.
                StrColumn = StrColumn + "Pictpath="
                PICTPATH = Me.TxtPictPath.Text
                If Trim(PICTPATH) <> "" Then
                    If Dir(PICTPATH & "\" & "tmp.jpg", FileAttribute.Normal) = "" Then
                        Directory.CreateDirectory(PICTPATH)
                    End If
                    If UCase(Trim(Me.PhotoPicture.ImageLocation)) <> UCase(Trim(SKCurDir & "\lantalor.jpg")) Then
                        PICTPATH = Me.TxtPictPath.Text
                        PictSavname = ""
                        If Dir(Me.PhotoPicture.ImageLocation, FileAttribute.Normal) <> "" Then
                            If Dir(PICTPATH & "\" & Val(TxtOper_Code.Text) & "OpDr" & ".jpg", FileAttribute.Normal) <> "" Then
                                If MsgBox("Already Picture Set Are You Replace", MsgBoxStyle.YesNo, "Solsatro") = MsgBoxResult.Yes Then
                                    PictSavname = PICTPATH & "\" & Val(TxtOper_Code.Text) & "OpDrcopy" & Now().ToString("dd-MMM-yyyy") & "-" & Now().Hour & "-" & Now().Minute & "-" & Now().Second & "-" & Now().Millisecond & ".jpg"
                                    FileCopy(PICTPATH & "\" & Val(TxtOper_Code.Text) & "OpDr" & ".jpg", PictSavname)
                                    FileCopy(Me.PhotoPicture.ImageLocation, PICTPATH & "\" & "tmp" & Node_Id & ".jpg")
                                    Kill(PICTPATH & "\" & Val(TxtOper_Code.Text) & "OpDr" & ".jpg")
                                    FileCopy(PICTPATH & "\" & "tmp" & Node_Id & ".jpg", PICTPATH & "\" & Val(TxtOper_Code.Text) & "OpDr" & ".jpg")
                                    Kill(PICTPATH & "\" & "tmp" & Node_Id & ".jpg")
                                End If
                            Else
                                FileCopy(Me.PhotoPicture.ImageLocation, PICTPATH & "\" & Val(TxtOper_Code.Text) & "OpDr" & ".jpg")
                            End If
                        Else
                            PhotoPicture.Load(SKCurDir & "\lantalor" & ".jpg")
                        End If
                    End If
                Else
                    PhotoPicture.Load(SKCurDir & "\lantalor" & ".jpg")
                End If
                ' As on insert, the stored name is always "<code>OpDr.jpg", whatever happened to
                ' the file.
                StrColumn = StrColumn & "'" & Val(TxtOper_Code.Text) & "OpDr" & ".jpg',"
                StrColumn = StrColumn + "LicensePath="
                If Trim(PICTPATH) <> "" Then
                    If Dir(PICTPATH & "\" & "tmp.jpg", FileAttribute.Normal) = "" Then
                        Directory.CreateDirectory(PICTPATH)
                    End If
                    If UCase(Trim(Me.PhotoPictureJewels.ImageLocation)) <> UCase(Trim(SKCurDir & "\lantalor.jpg")) Then
                        PICTPATH = Me.TxtPictPath.Text
                        PictSavname = ""
                        If Dir(Me.PhotoPictureJewels.ImageLocation, FileAttribute.Normal) <> "" Then
                            If Dir(PICTPATH & "\" & Val(TxtOper_Code.Text) & "License" & ".jpg", FileAttribute.Normal) <> "" Then
                                If MsgBox("Already License Picture Set Are You Replace", MsgBoxStyle.YesNo, "Solsatro") = MsgBoxResult.Yes Then
                                    PictSavname = PICTPATH & "\" & Val(TxtOper_Code.Text) & "Licensecopy" & Now().ToString("dd-MMM-yyyy") & "-" & Now().Hour & "-" & Now().Minute & "-" & Now().Second & "-" & Now().Millisecond & ".jpg"
                                    FileCopy(PICTPATH & "\" & Val(TxtOper_Code.Text) & "License" & ".jpg", PictSavname)
                                    FileCopy(Me.PhotoPictureJewels.ImageLocation, PICTPATH & "\" & "tmp" & Node_Id & ".jpg")
                                    Kill(PICTPATH & "\" & Val(TxtOper_Code.Text) & "License" & ".jpg")
                                    FileCopy(PICTPATH & "\" & "tmp" & Node_Id & ".jpg", PICTPATH & "\" & Val(TxtOper_Code.Text) & "License" & ".jpg")
                                    Kill(PICTPATH & "\" & "tmp" & Node_Id & ".jpg")
                                End If
                            Else
                                FileCopy(Me.PhotoPictureJewels.ImageLocation, PICTPATH & "\" & Val(TxtOper_Code.Text) & "License" & ".jpg")
                            End If
                        Else
                            PhotoPictureJewels.Load(SKCurDir & "\lantalor" & ".jpg")
                        End If
                    End If
                Else
                    PhotoPictureJewels.Load(SKCurDir & "\lantalor" & ".jpg")
                End If
                ' The licence file name keeps its trailing comma here, because more columns follow
                ' in the SET list.
                StrColumn = StrColumn & "'" & Val(TxtOper_Code.Text) & "License" & ".jpg',"
                StrColumn = StrColumn + "edistaff="
                StrColumn = StrColumn & Val(upstaff) & ","
                ' Clearing Transfered and the per-branch BR columns mirrors the Customer update
                ' above.
                StrColumn = StrColumn & "Transfered='',"
                StrColumn = StrColumn & updstr
                ' Cuscode comes last and ends the list without a comma. It records the CusCode in
                ' use, which is the newly created one when the Customer row was inserted above.
                StrColumn = StrColumn & "Cuscode=" & CusCode
                ' Only the row with this Oper_Code is updated. A code with no row changes nothing
                ' and raises no error at this step.
                MainForm.StrSqlT.CommandText = "update Operator set " & StrColumn & " where oper_code=" & Val(TxtOper_Code.Text)
                MainForm.StrSqlT.ExecuteNonQuery()
                On Error GoTo Generrord
                Dim SDRET As SqlDataReader
                ' Reads the operator row again, together with the latest EndDate among its
                ' OperDepartment rows whose Jdate equals JDate. Both tables are named through
                ' MAINDB and read through TranCon. The nolock hints let the read go ahead without
                ' waiting on row locks held by other transactions. A null result leaves the
                ' EndDate column null.
                SDRET = SKDATA("Select (Select top 1 EndDate from " & MAINDB & ".Dbo.OperDepartment with (nolock) where Oper_Code = O.Oper_Code and Jdate='" & QuoteSqlText(Trim(JDate)) & "' order by enddate Desc) EndDate,* from " & MAINDB & ".Dbo.Operator O with (nolock) where Oper_code=" & Val(TxtOper_Code.Text), TranCon)
                ' Without a matching operator, the transaction begun above is rolled back and the
                ' user sees "No Record Found". The earlier Customer and Operator changes are
                ' undone along with it.
                If SDRET.Read = True Then
                    ' A non-null EndDate is reformatted to "dd/MMM/yyyy" text so it can be copied
                    ' into the new row. Otherwise EndDate stays "".
                    If Trim(SDRET("Enddate") & "") <> "" Then
                        EndDate = Format(SDRET("Enddate"), "dd/MMM/yyyy")
                    End If
                    If SDRET.IsClosed = False Then SDRET.Close()
                    MainForm.StrSql = New SqlClient.SqlCommand("Select * from code", HeadMainCon)
                    ' With a known join date, every OperDepartment row for that operator and date
                    ' is soft-deleted by setting De to 'Y', its branch columns are blanked and the
                    ' deleting staff, date and time are stamped. The replacement row is inserted
                    ' just after, so the department history keeps the old row, marked deleted,
                    ' instead of overwriting it.
                    If Trim(JDate) <> "" Then
                        If MainForm.RSS.IsClosed = False Then MainForm.RSS.Close()
                        MainForm.StrSqlT.Transaction = MAINS
                        MainForm.StrSqlT.CommandText = "update OperDepartment set De='Y'," & updstr & "DeStaff=" & Val(upstaff) & ",dedated='" & Now().ToString("dd/MMM/yyyy") & "',DeTime='" & Now().Hour & ":" & Now().Minute & ":" & Now().Second & "' where oper_code=" & Val(TxtOper_Code.Text) & " and JDate='" & QuoteSqlText(Trim(JDate)) & "'"
                        MainForm.StrSqlT.ExecuteNonQuery()
                    End If
                    ' The replacement OperDepartment row has no Active column, unlike the row
                    ' written in add mode.
                    StrColumn = "OperLevel,"
                    StrInsert = "'',"
                    StrColumn = StrColumn + "Jdate,"
                    StrInsert = StrInsert & "'" & Format(Me.DtpJoinDate.Value, "dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn + "Branch,"
                    StrInsert = StrInsert & Val(Trim(Mid(Me.CboBranch.Text, InStr(Trim(Me.CboBranch.Text), "`") + 1))) & ","
                    StrColumn = StrColumn + "DepartmentCode,"
                    StrInsert = StrInsert & Val(Trim(Mid(Me.CboDepartment.Text, InStr(Trim(Me.CboDepartment.Text), "`") + 1))) & ","
                    StrColumn = StrColumn + "DesignationCode,"
                    StrInsert = StrInsert & Val(Trim(Mid(Me.CboDesignation.Text, InStr(Trim(Me.CboDesignation.Text), "`") + 1))) & ","
                    ' An EndDate carried over from the old row takes priority over the form. A
                    ' retired driver gets the retirement date only when the old row had no
                    ' EndDate, and a non-retired driver gets Null only in that same case. So old
                    ' row ended, not retired: the old EndDate is kept; old row open, retired:
                    ' DtpRetdDate is used.
                    If UCase(Trim(Mid(Trim(Me.CboRetd.Text), 1, 1))) = "Y" Then
                        StrColumn = StrColumn + "Retd,"
                        StrInsert = StrInsert & "'Y',"
                        StrColumn = StrColumn + "EndDate,"
                        If Trim(EndDate) <> "" Then
                            StrInsert = StrInsert & "'" & Trim(EndDate) & "',"
                        Else
                            StrInsert = StrInsert & "'" & Format(Me.DtpRetdDate.Value, "dd/MMM/yyyy") & "',"
                        End If
                    Else
                        StrColumn = StrColumn + "Retd,"
                        StrInsert = StrInsert & "'N',"
                        StrColumn = StrColumn + "EndDate,"
                        If Trim(EndDate) <> "" Then
                            StrInsert = StrInsert & "'" & Trim(EndDate) & "',"
                        Else
                            StrInsert = StrInsert & "Null,"
                        End If
                    End If
                    StrColumn = StrColumn + "upstaff,"
                    StrInsert = StrInsert & Val(upstaff) & ","
                    StrColumn = StrColumn + "updated,"
                    StrInsert = StrInsert & "'" & Now().ToString("dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn + "uptime,"
                    StrInsert = StrInsert & "'" & Now().Hour & ":" & Now().Minute & ":" & Now().Second & "',"
                    StrColumn = StrColumn + "edi,"
                    StrInsert = StrInsert & "'N',"
                    StrColumn = StrColumn + "de,"
                    StrInsert = StrInsert & "'N',"
                    StrColumn = StrColumn + "Oper_Code"
                    StrInsert = StrInsert & Val(TxtOper_Code.Text) & ""
                    ' This insert ends the edit path. Falling through to Generrord with no error
                    ' commits the Customer, Operator and OperDepartment changes together.
                    MainForm.StrSqlT.CommandText = "insert into OperDepartment(" & StrColumn & ") values (" & StrInsert & ")"
                    MainForm.StrSqlT.ExecuteNonQuery()
' On error, the transaction is rolled back and the message shown. Err is then cleared, so a later
' check of Err.Description in this procedure starts blank. With no error, the transaction commits.
Generrord:
                    If Trim(Err.Description) <> "" Then
                        MAINS.Rollback()
                        MsgBox(Err.Description)
                        Err.Clear()
                    Else
                        MAINS.Commit()
                        MsgBox("Edit Sucess", MsgBoxStyle.MsgBoxSetForeground + MsgBoxStyle.Information, "S.Solsatro")
                    End If
                    TxtUser_Pass.Text = ""
                    ' After either outcome, the View button's handler is called with SKClick, to
                    ' show the record as it now stands.
                    CmdView_Click(CmdView, SKClick)
                Else
                    ' This path also rolls back the Customer and Operator writes made earlier in
                    ' this edit.
                    If SDRET.IsClosed = False Then SDRET.Close()
                    MAINS.Rollback()
                    MsgBox("No Record Found")
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Doubles every single quote so that the value stays inside the '...' literal it is
    ''' concatenated into; "it's" becomes "it''s". Every quoted text value from the form is passed
    ''' through here, but numbers go through Val and dates through Format instead.
    ''' </summary>
    Private Function QuoteSqlText(ByVal Value As String) As String
        Return Replace(Value, "'", "''")
    End Function

End Class
