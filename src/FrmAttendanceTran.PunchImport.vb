' Imports a date range of staff punch records into a staging table for this workstation, matches
' them to staff, marks each staff-day's punches as alternating In and Out, and writes the new ones
' to StaffAttnd in one transaction. The punches come from one of three sources: an Excel sheet
' (three company codes, with chkexcel ticked), a punch table in the company's Time database
' (SRR50), or daily .cap text files in a folder set in parameter control. Every source fills only
' AttndCode and InTime, then jumps to or falls into Skip2. From there, two updates fill staff and
' designation details, MsfBulk is rebuilt from the matched rows, rows already stored as automatic
' entries are blanked, and the rest are inserted.
Imports System.Data.SqlClient
Partial Public Class FrmAttendanceTran
    Inherits System.Windows.Forms.Form

    Private Sub CmdImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdImport.Click


        ' Only the listed company codes run the import; for any other code the click does nothing.
        If UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR99" Or _
            UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR20" Or _
            UCase(Trim(compcode)) = "SRR34" Or UCase(Trim(compcode)) = "SRRM0" Or _
            UCase(Trim(compcode)) = "SRRD2" Or UCase(Trim(compcode)) = "SRR50" Or _
            UCase(Trim(compcode)) = "SRRA2" Or UCase(Trim(compcode)) = "SRR76" Or _
            UCase(Trim(compcode)) = "SRR55" Or UCase(Trim(compcode)) = "SRR74" Then


            Dim Verify As Boolean = False
            Dim I As Integer
            Dim j As String
            Dim Filepath As String
            Dim Path As String
            Dim CapName As String
            LblProcess.Visible = True
            LblProcess.Text = "Processing Verify Data"
            LblProcess.Refresh()

            ' SRR50 reads its punches from the database, so no folder is needed and Path is left
            ' unassigned.
            If UCase(Trim(compcode)) = "SRR50" Then
            Else
                Filepath = ""
                ' The folder of .cap files comes from the ATTENDANCEMDB parameter; an empty value
                ' stops here before the staging table is touched.
                Filepath = SKPARAMCONTROL("ATTENDANCEMDB", "ParamText")
                If Trim(Filepath) = "" Then
                    MsgBox("Please Set ATTENDANCEMDB in ParamControl")
                    Exit Sub
                End If
                Path = Trim(Filepath)
            End If
            ' DtpChkDate is the day cursor for the .cap loop and starts at the from-date.
            DtpChkDate.Value = Format(DtpFrDate.Value, "dd/MMM/yyyy")
            ' The staging table name ends in Node_Id, so each node has its own table; it is
            ' cleared and recreated on every import, and the Rno identity records insertion order.
            SKCLEAR("SKAttndTmp" & Trim(Node_Id), MainCon)
            If SKCREATE("Create Table SKAttndTmp" & Trim(Node_Id) & " (Rno int identity(1,1),AttndCode varchar(20),OperName varchar(50),Designation varchar(50),InTime datetime,FInTime datetime,FOutTime datetime,SInTime datetime,SOutTime datetime,InOut char(1),De char(1),Count int,Oper_Code decimal(20,5),DesignationCode int)", MainCon) = False Then
                MsgBox("Create Error Kindly ReTry")
                Exit Sub
            End If
            Dim StrDate As String = ""
            Dim Chktime As String = ""
            Dim Attncode As String = ""
            DtpToDate.Value = Format(DtpToDate.Value, "dd/MMM/yyyy")
            DtpChkDate.Value = Format(DtpFrDate.Value, "dd/MMM/yyyy")
            ' The Excel branch runs only for these three codes and only when chkexcel is checked;
            ' it ends with GoTo Skip2, so the other sources are never read.
            If (UCase(Trim(compcode)) = "SRR34" Or UCase(Trim(compcode)) = "SRRM0" Or UCase(Trim(compcode)) = "SRRD2") And chkexcel.Checked = True Then
                Dim ch As Boolean = False
                ' Yes selects the new layout, where the date cell is text parsed by
                ' SKDateMachineNew1 and the result is read from chkdate; No formats the cell value
                ' directly.
                If MsgBox("New Format", vbYesNo + vbQuestion, "S.Solsatro") = vbYes Then
                    ch = True
                End If
                SKOpenFileDialog.FileName = ""
                SKOpenFileDialog.ShowDialog()
                Dim FilePath1 As String = SKOpenFileDialog.FileName

                If Trim(FilePath1) = "" Then MsgBox("Invalid File Name") : Exit Sub

                Dim SheetName As String = "Sheet1"
                ' Mid from Len-3 takes the last four characters, e.g. "punch.xls" (length 9) gives
                ' Mid(...,6) = ".xls"; a ".xlsx" name gives "xlsx" and is rejected.
                If UCase(Mid(Trim(FilePath1), Len(Trim(FilePath1)) - 3)) <> ".XLS" Then
                    MsgBox("Invaild File")
                    Exit Sub
                End If

                Dim I1 As Int32 = 0
                ' The whole of Sheet1 is read through the Jet OLE DB provider with Excel 8.0
                ' properties into the first table of the DataSet.
                Dim MyCon As New OleDb.OleDbConnection("provider=Microsoft.Jet.OLEDB.4.0;data source=" & Trim(FilePath1) & ";Extended Properties=Excel 8.0")
                Dim adapter As New OleDb.OleDbDataAdapter("select * from [" & Trim(SheetName) & "$]", MyCon)
                Dim st As New DataSet()
                adapter.Fill(st)
                Dim dataTable = st.Tables(0)
                ' The grid is bound to the sheet so that cells can be read by column index: column
                ' 1 holds the attendance code, column 6 the date and column 9 the punch times.
                With DataGridView1
                    .Visible = False
                    .DataSource = Nothing
                    .DataSource = dataTable
                    .VirtualMode = True
                End With
                I = 0
                j = ""
                Attncode = ""
                For I1 = 0 To DataGridView1.RowCount - 1
                    If ch = True Then
                        Attncode = Trim(Trim(DataGridView1.Item(1, I1).Value & ""))
                        If Trim(Attncode) <> "" Then
                            ' In the new layout a row is used only if its date text is exactly 10
                            ' characters and parses; other rows are skipped without a message.
                            If Len(Trim(DataGridView1.Item(6, I1).Value & "")) = 10 Then
                                If SKDateMachineNew1(Trim(DataGridView1.Item(6, I1).Value & "")) = True Then
                                    StrDate = Format(chkdate, "dd/MMM/yyyy")
                                    j = Trim(DataGridView1.Item(9, I1).Value & "")
                                    ' Column 9 holds the day's times joined together in
                                    ' 8-character pieces; each pass takes the first 8 and trims
                                    ' off the rest, e.g. "08:00:00 17:30:00" yields "08:00:00"
                                    ' then "17:30:00", and a remainder shorter than 8 ends the
                                    ' loop.
                                    Do Until Len(Trim(j)) < 8
                                        Chktime = Trim(Mid(Trim(j), 1, 8))

                                        DtpCapFile.Value = StrDate & "   " & Chktime

                                        ' Val turns the code into a number, e.g. "0042" becomes
                                        ' 42, and the time is stored to the minute, so seconds are
                                        ' dropped.
                                        If SKCREATE("insert into SKAttndTmp" & Trim(Node_Id) & "(AttndCode,Intime) values ('" & Val(Attncode) & "','" & Format(DtpCapFile.Value, "dd/MMM/yyyy  hh:mm tt") & "')", MainCon) = False Then
                                            MsgBox("Error At Line " & I & "  File Name " & Path & "\" & CapName)
                                        End If
                                        If Len(Trim(j)) > 8 Then
                                            j = Trim(Mid(Trim(j), 9))
                                        Else
                                            Exit Do
                                        End If
                                    Loop

                                End If
                            End If

                        End If
                    Else
                        Attncode = Trim(Trim(DataGridView1.Item(1, I1).Value & ""))
                        If Trim(Attncode) <> "" Then
                            ' The old layout formats the cell value itself as the date; the same
                            ' 8-character time split follows.
                            StrDate = Format(DataGridView1.Item(6, I1).Value, "dd/MMM/yyyy")
                            j = Trim(DataGridView1.Item(9, I1).Value & "")
                            Do Until Len(Trim(j)) < 8
                                Chktime = Trim(Mid(Trim(j), 1, 8))

                                DtpCapFile.Value = StrDate & "   " & Chktime

                                If SKCREATE("insert into SKAttndTmp" & Trim(Node_Id) & "(AttndCode,Intime) values ('" & Val(Attncode) & "','" & Format(DtpCapFile.Value, "dd/MMM/yyyy  hh:mm tt") & "')", MainCon) = False Then
                                    MsgBox("Error At Line " & I & "  File Name " & Path & "\" & CapName)
                                End If
                                If Len(Trim(j)) > 8 Then
                                    j = Trim(Mid(Trim(j), 9))
                                Else
                                    Exit Do
                                End If
                            Loop
                        End If


                    End If

                Next

                GoTo Skip2
            End If

            If UCase(Trim(compcode)) = "SRR50" Then
                rs2 = New DataTable
                ' Reads punches for the whole range, from the start of the from-date to the last
                ' millisecond of the to-date, keeping only non-zero Employee_Id values found as
                ' attncode in Operator, ordered by employee and time.
                ada2 = New SqlDataAdapter("Select * from " & compcode & "Time.Dbo.att_punches D where ISNULL(Employee_Id,0)<>0  and ISNULL(Employee_Id,0) in(select attncode from Operator)  and punch_time between '" & Format(DtpFrDate.Value, "yyyy-MM-dd") & " 00:00:00.000' and '" & Format(DtpToDate.Value, "yyyy-MM-dd") & " 23:59:59.999' Order by Employee_Id,Punch_Time", MainCon)
                cmd2 = New SqlCommandBuilder(ada2)
                ada2.Fill(rs2)
                For R = 0 To rs2.Rows.Count - 1
                    ' Employee_Id is stored as trimmed text without Val, unlike the file sources.
                    If SKCREATE("insert into SKAttndTmp" & Trim(Node_Id) & "(AttndCode,Intime) values ('" & Trim(rs2.Rows(R).Item("Employee_Id") & "") & "','" & Format(rs2.Rows(R).Item("punch_time"), "dd/MMM/yyyy  hh:mm tt") & "')", MainCon) = False Then
                        MsgBox("Error At Line " & R & "  Employee Code " & Trim(rs2.Rows(R).Item("Employee_Id") & "") & " - " & Format(rs2.Rows(R).Item("punch_time"), "dd/MMM/yyyy  hh:mm tt"))
                    End If
                Next
                GoTo Skip2
            End If

            ' One .cap file per day, named from day, month and four-digit year run together (eight
            ' digits) plus ".cap"; the loop ends after the to-date's file.
            Do Until DtpChkDate.Value > DtpToDate.Value

                DtpDate.Value = DtpChkDate.Value
                CapName = Format(DtpDate.Value, "dd") & Format(DtpDate.Value, "MM") & Format(DtpDate.Value, "yyyy") & ".cap"
                Filepath = Path & "\" & CapName
                StrDate = ""
                Chktime = ""
                ' A missing day file only warns; the loop moves on to the next day.
                If Dir(Path & "\" & CapName) = "" Then
                    MsgBox("Cap File Not Exist " & Path & "\" & CapName)
                Else
                    ' File number 13 is fixed, so it has to be closed before the next day's file
                    ' is opened and on the invalid-date exit.
                    FileOpen(13, Path & "\" & CapName, OpenMode.Input, OpenAccess.Read, , Len(1))
                    Dim I1 As Integer = 0
                    Dim Desc As String = ""
                    Attncode = ""
                    Do Until EOF(13)
                        I1 = I1 + 1
                        Desc = ""
                        ap = LineInput(13)
                        Desc = ap
                        If Trim(Desc) <> "" Then
                            ' Each trimmed line is fixed width: characters 5-12 hold the date,
                            ' 13-14 the hour, 15-16 the minute and 17-24 the attendance code. An
                            ' unparsable date aborts the whole import, so nothing reaches
                            ' StaffAttnd.
                            If SKDateMachineCap(Trim(Mid(Trim(Desc), 5, 8))) = True Then
                                StrDate = Format(chkdate, "dd/MMM/yyyy")
                            Else
                                MsgBox("Invalid Date    " & ap)
                                FileClose(13)
                                Exit Sub
                            End If

                            ' The time is built as "HH : mm", e.g. "08 : 15", and combined with
                            ' StrDate to set DtpCapFile.
                            Chktime = Trim(Mid(Trim(Desc), 13, 2)) & " : " & Trim(Mid(Trim(Desc), 15, 2))
                            Attncode = Trim(Mid(Trim(Desc), 17, 8))

                            DtpCapFile.Value = StrDate & "   " & Chktime
                            If SKCREATE("insert into SKAttndTmp" & Trim(Node_Id) & "(AttndCode,Intime) values ('" & Val(Attncode) & "','" & Format(DtpCapFile.Value, "dd/MMM/yyyy  hh:mm tt") & "')", MainCon) = False Then
                                MsgBox("Error At Line " & I1 & "  File Name " & Path & "\" & CapName)
                            End If
                        End If
                    Loop
                    FileClose(13)
                End If

                ' The cursor moves one day forward and is compared as a date value with DtpToDate.
                DtpChkDate.Value = Format(DateAdd(DateInterval.Day, 1, DtpChkDate.Value), "dd/MMM/yyyy")
            Loop
Skip2:
            ' Codes are matched by casting both sides to float, so "0042" and "42" match; rows
            ' with no Operator match keep a null Oper_Code and are dropped by the read below.
            If SKCREATE("update SKAttndTmp" & Trim(Node_Id) & " set Oper_Code=B.Oper_Code,DesignationCode=B.DesignationCode,OperName=B.OperName from SKAttndTmp" & Trim(Node_Id) & " A,Operator B where cast(A.attndcode as float)=cast(b.attncode as float) ", MainCon) = False Then
                MsgBox("Create Error Kindly ReTry")
                Exit Sub
            End If
            ' Designation names are filled through the DesignationCode copied by the previous
            ' update.
            If SKCREATE("update SKAttndTmp" & Trim(Node_Id) & " set Designation=B.Designation from SKAttndTmp" & Trim(Node_Id) & " A,Designation B where a.DesignationCode=b.DesignationCode ", MainCon) = False Then
                MsgBox("Create Error Kindly ReTry")
                Exit Sub
            End If

            ' Row 0 of MsfBulk is the header and data rows start at 1; the later loops use column
            ' 2 (date), 3 (time), 4 (In/Out), 5 (Oper_Code) and 6 (DesignationCode).
            With MsfBulk
                .Top = 120
                .Left = 10
                .Width = 997
                .Height = 553
                .Visible = True
                .Refresh()
                .Clear()
                .Rows.Count = 1
                .Cols.Count = 8
                .Row = .Rows.Count - 1

                .Item(.Row, 0) = "Rno"
                .Item(.Row, 1) = "StaffName"
                .Item(.Row, 2) = "Date"
                .Item(.Row, 3) = "InTime"
                .Item(.Row, 4) = "InOut"
                .Item(.Row, 5) = "Oper_Code"
                .Item(.Row, 6) = "DesignationCode"
                .Item(.Row, 7) = "ShiftCode"

            End With

            ' Ordering by Oper_Code then InTime keeps each operator's punches together and in time
            ' order, which the In/Out alternation depends on.
            Dim rs As SqlDataReader = SKDATA("Select * from SKAttndTmp" & Trim(Node_Id) & " where isnull(Oper_Code,0)>0 Order by Oper_Code,InTime", MainCon)
            Dim OriOper As Double = 0.12345
            Dim InOut As String = ""
            Dim PunchDate As String = ""
            ' OldDate can never equal a formatted date, so the first row always starts a new run.
            Dim OldDate As String = "hhhhhhhhhhhhhhhhh"
            R = 0
            Do Until rs.Read = False
                PunchDate = Format(rs!InTime, "dd/MMM/yyyy")
                ' The In/Out run restarts when Oper_Code changes or the punch's date (PunchDate)
                ' differs from the run's date (OldDate), so each staff's day starts with "I".
                If Val(OriOper) <> Val(rs.Item("Oper_Code") & "") Or Trim(PunchDate) <> Trim(OldDate) Then
                    InOut = ""
                    OriOper = Val(rs.Item("Oper_Code") & "")
                    OldDate = Format(rs!InTime, "dd/MMM/yyyy")
                End If
                With MsfBulk

                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    ' Column 0 holds the grid row number, not the staging Rno.
                    .Item(.Row, 0) = .Row
                    .Item(.Row, 1) = rs.Item("OperName") & ""
                    .Item(.Row, 2) = Format(rs!InTime, "dd/MMM/yyyy")
                    .Item(.Row, 3) = Format(rs!InTime, "dd/MMM/yyyy hh:mm tt")
                    ' Within a run the marks alternate starting with I, e.g. 08:00 I, 13:00 O,
                    ' 13:30 I, 17:30 O; an odd count leaves the last punch as I.
                    If InOut = "I" Then
                        InOut = "O"

                    Else
                        InOut = "I"
                    End If
                    .Item(.Row, 4) = InOut
                    .Item(.Row, 5) = Val(rs.Item("Oper_Code") & "")
                    .Item(.Row, 6) = Val(rs.Item("DesignationCode") & "")
                End With
            Loop

            ' From here, any runtime error jumps to SaveError, which rolls back the transaction.
            On Error GoTo SaveError

            Dim MyCon1 As New SqlConnection(MainStr)
            MyCon1.Open()

            Dim Cmd7 As New SqlCommand("Select * from sysobjects", MyCon1)

            Dim rf7 As SqlDataReader
            rf7 = Cmd7.ExecuteReader
            If rf7.IsClosed = False Then rf7.Close()

            Dim TC1 As SqlTransaction
            ' Every insert runs through Cmd7 on MyCon1 under TC1, so a single failure undoes every
            ' insert from this import.
            TC1 = MyCon1.BeginTransaction()

            Cmd7.Transaction = TC1

            Dim J1 As Int32
            For J1 = 1 To MsfBulk.Rows.Count - 1
                LblProcess.Text = "Processing Check Data " & J1 & " out of " & MsfBulk.Rows.Count - 1
                LblProcess.Refresh()
                ' An automatic StaffAttnd row for the same operator, date and time is looked up
                ' through TranCon; if one is found, the grid time is blanked so the insert loop
                ' skips it. In/Out marks were already set counting such rows.
                rf7 = SKDATA("Select * from " & MAINDB & ".Dbo.StaffAttnd with (nolock) where Oper_Code=" & Val(Trim(MsfBulk.Item(J1, 5) & "")) & " and ADate='" & MsfBulk.Item(J1, 2) & "' and Atime='" & Trim(MsfBulk.Item(J1, 3) & "") & "' and  AutoManual='A' ", TranCon)
                If rf7.Read() Then
                    MsfBulk.Item(J1, 3) = ""

                Else

                End If


            Next

            For J1 = 1 To MsfBulk.Rows.Count - 1
                If Trim(MsfBulk.Item(J1, 3)) <> "" Then
                    StrColumn = "Oper_Code,"
                    StrInsert = Val(Trim(MsfBulk.Item(J1, 5) & "")) & ","
                    StrColumn = StrColumn & "DesignationCode,"
                    StrInsert = StrInsert & Val(Trim(MsfBulk.Item(J1, 6) & "")) & ","

                    StrColumn = StrColumn & "INOUT,"
                    StrInsert = StrInsert & "'" & Trim(MsfBulk.Item(J1, 4) & "") & "',"
                    StrColumn = StrColumn & "SUBCode,"
                    ' SUBCode and Shifts take the number after the backtick in the combo text,
                    ' e.g. "Day`3" gives 3; with no backtick InStr returns 0 and Val reads the
                    ' whole text.
                    StrInsert = StrInsert & Val(Mid(Trim(CboVehicle.Text), InStr(Trim(CboVehicle.Text), "`") + 1)) & ","
                    StrColumn = StrColumn & "StartHrs,"
                    ' Start and end hours come from the text boxes, formatted to two decimals; the
                    ' same values go on every inserted row.
                    StrInsert = StrInsert & Format(Val(TxtStartHrs.Text), "0.00") & ","
                    StrColumn = StrColumn & "EndHrs,"
                    StrInsert = StrInsert & Format(Val(TxtEndHrs.Text), "0.00") & ","
                    StrColumn = StrColumn & "Shifts,"
                    StrInsert = StrInsert & Val(Mid(Trim(CboShift.Text), InStr(Trim(CboShift.Text), "`") + 1)) & ","
                    StrColumn = StrColumn & "AInOut,"
                    StrInsert = StrInsert & "'" & Trim(MsfBulk.Item(J1, 4) & "") & "',"
                    StrColumn = StrColumn & "ADate,"
                    StrInsert = StrInsert & "'" & MsfBulk.Item(J1, 2) & "',"
                    StrColumn = StrColumn & "ATime,"
                    StrInsert = StrInsert & "'" & Trim(MsfBulk.Item(J1, 3) & "") & "',"

                    StrColumn = StrColumn & "Remarks,"
                    StrInsert = StrInsert & "'Auto UpDate from Cap File',"
                    StrColumn = StrColumn & "AutoManual,"
                    StrInsert = StrInsert & "'" & "A" & "',"

                    StrColumn = StrColumn & "UpStaff,"
                    StrInsert = StrInsert & Val(upstaff) & ","
                    StrColumn = StrColumn & "updated,"
                    StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn & "uptime,"
                    ' The update time is built from unpadded parts, e.g. 9:5:7.
                    StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                    StrColumn = StrColumn & "edi,"
                    StrInsert = StrInsert & "'" & "N" & "',"
                    StrColumn = StrColumn & "de"
                    StrInsert = StrInsert & "'" & "N" & "'"


                    ' Only rows whose time was not blanked by the duplicate check reach this
                    ' insert.
                    Cmd7.CommandText = "insert into StaffAttnd(" & StrColumn & ") values (" & StrInsert & ")"
                    Cmd7.ExecuteNonQuery()
                End If
                LblProcess.Text = "Processing Copy Data " & J1 & " out of " & MsfBulk.Rows.Count - 1
                LblProcess.Refresh()

            Next
' SaveError is reached both by falling through after the loop and by an error jump; a blank
' Err.Description is what marks success.
SaveError:
            If Trim(Err.Description) <> "" Then
                MsgBox(Err.Description)
                LblProcess.Visible = False
                TC1.Rollback()
                Exit Sub
            End If
            ' Commit happens only on the success path; then the form is reset through CmdAdd_Click
            ' and the grid is hidden.
            TC1.Commit()
            LblProcess.Visible = False
            MsgBox("Attendance SAVED ", vbInformation + vbMsgBoxSetForeground, "LantaLor Message")
            Call CmdAdd_Click(CmdAdd, SKClick)
            MsfBulk.Visible = False
        End If
    End Sub
End Class
