' Builds attendance reports in a C1FlexGrid from SQL queries over the MATTD staff table and the
' Attnd punch table, limited to the From/To date pickers and to the staff codes held in strmcode.
' CmdOk_Click fills strmcode from the checked staff entries, then picks a report routine from the
' In/Out and New Format checkboxes and the report radio buttons, so every routine it calls sees
' the current selection. WorkDaysOld and InOutReport each clear and rebuild a scratch object named
' SKAttnd plus Node_Id before querying it, so each node keeps its own copy. The last branch lists
' staff with designations from an Access database whose path and password come from parameter
' settings.
Partial Public Class FrmAttendance
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Lists, for each staff member, the days in the range, the week-off days, the days with an In
    ''' punch, and the difference in Extra.
    ''' </summary>
    Private Sub WorkDaysOld()
        Dim StrRestrict As String
        With C1FlexGrid1
            .Visible = True
            MsfAttnd.Visible = False
            ' Row 0 is kept as the header, so data rows start at index 1.
            .Clear()
            .Rows.Count = 1
            .Cols.Count = 6
            .Row = .Rows.Count - 1
            .Item(.Row, 0) = "MCode"
            .Item(.Row, 1) = "StaffName"
            .Item(.Row, 4) = "WeeKOff"
            .Item(.Row, 2) = "NoOfWorkDays"
            .Item(.Row, 3) = "Present"
            .Item(.Row, 5) = "Extra"
            .Cols(0).Width = 50
            .Cols(1).Width = 300
            .Cols(2).Width = 200
            R = 0
            ' Drops and recreates a one-row-per-day calendar table, so the week-off count can be
            ' taken from real dates in the range.
            SKCLEAR("SKAttnd" & Node_Id, MainCon)
            SKCREATE("Create Table SKAttnd" & Node_Id & "(Rno int Identity(1,1),TmpAdate smalldatetime)", MainCon)
            ' Formatting to a date-only string drops the time of day, so the stepping below lands
            ' on whole days. If From is later than To, no dates are inserted and every week-off
            ' count is 0.
            DtpTmpDate.Value = Format(DtpFrDate.Value, "dd/MMM/yyyy")
            Do Until DtpTmpDate.Value > DtpToDate.Value
                SKCREATE("Insert into SKAttnd" & Node_Id & " values ('" & Format(DtpTmpDate.Value, "dd/MMM/yyyy") & "')", MainCon)
                DtpTmpDate.Value = DateAdd(DateInterval.Day, 1, DtpTmpDate.Value)
            Loop
            StrRestrict = SKPARAMCONTROL("ATTENDANCERESTRICTCODE", "ParamText")
            ' WeekOff counts the calendar dates whose weekday number equals the staff member's
            ' MWeek_Off. NoDays is inclusive: 01 to 31 of a month gives datediff 30, plus 1, which
            ' is 31. The left join keeps staff who have no punches, and Count(ADate) then gives 0.
            ' The inner grouping by MCode and Adate means several In punches on one day count
            ' once. Codes in ATTENDANCERESTRICTCODE are excluded when that parameter is set.
            StrStr = "Select (Select count(*) from Skattnd" & Node_Id & " where datepart(weekday,TmpAdate)=m.mweek_off and isnull(TmpADate,'')<>'') WeekOff," & _
                    "datediff(" & Chr(34) & "D" & Chr(34) & ",'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "','" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "')+1 as NoDays, [M].[Mcode],[M].[MName],Count([ADate]) as [Nos] from [MATTD] as M " & _
                    " left join (select Adate,MCode from [Attnd] where Adate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and ainout='I' " & IIf(Trim(strmcode) = "", "", " and mcode in(" & strmcode & ")") & " group by MCode,Adate) As A on A.Mcode=M.Mcode where " & _
                     IIf(Trim(StrRestrict) = "", " 1=1 ", " M.Mcode not in(" & Trim(StrRestrict) & ") ") & IIf(Trim(strmcode) = "", "", " and m.mcode in(" & strmcode & ")") & " group by MWeek_Off,M.Mcode,MName "

            ' Casting to int sorts code 10 after 9 instead of after 1.
            If RadioCode.Checked = True Then
                StrStr = StrStr & " Order By cast (M.Mcode as int) "

            ElseIf RadioName.Checked = True Then
                StrStr = StrStr & " Order By MName"
            Else
                StrStr = StrStr & " Order By MName"
            End If
            Dim IPDr As SqlClient.SqlDataReader
            IPDr = SKDATA(StrStr, MainCon)
            Do While IPDr.Read
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                If IPDr("Mcode") IsNot DBNull.Value Then .Item(.Row, 0) = Trim(IPDr("Mcode"))
                If IPDr("MName") IsNot DBNull.Value Then .Item(.Row, 1) = Trim(IPDr("MName"))
                If IPDr("Nodays") IsNot DBNull.Value Then .Item(.Row, 2) = Trim(IPDr("Nodays"))
                If IPDr("Nos") IsNot DBNull.Value Then .Item(.Row, 3) = Trim(IPDr("Nos"))
                If IPDr("WeekOff") IsNot DBNull.Value Then .Item(.Row, 4) = Trim(IPDr("WeekOff"))
                ' Extra = Present - (NoOfWorkDays - WeekOff). With 31 days, 4 week-offs and 28
                ' days present, this is 28 - 27 = 1. A missing cell is read by Val as 0.
                .Item(.Row, 5) = Val(.Item(.Row, 3)) - Val(Val(.Item(.Row, 2)) - Val(.Item(.Row, 4)))
                R = R + 1
            Loop
            IPDr.Close()
            If Con.State <> ConnectionState.Closed Then
                Con.Close()
            End If

        End With

    End Sub
    ''' <summary>
    ''' Shows up to four times per staff member and date: first In, first Out, last In and last Out.
    ''' </summary>
    Private Sub InOutReport()
        Dim StrRestrict As String
        With C1FlexGrid1
            .Visible = True
            MsfAttnd.Visible = False
            .Clear()
            .Rows.Count = 1
            .Cols.Count = 7
            .Row = .Rows.Count - 1
            .Item(.Row, 0) = "Date"
            .Item(.Row, 1) = "MCode"
            .Item(.Row, 2) = "StaffName"
            .Item(.Row, 3) = "InTime"
            .Item(.Row, 4) = "OutTime"
            .Item(.Row, 5) = "InTime"
            .Item(.Row, 6) = "OutTime"
            .Cols(1).Width = 50
            .Cols(2).Width = 300

            ' The scratch name is cleared before CREATE VIEW reuses it below.
            SKCLEAR("SKAttnd" & Node_Id, MainCon)
            ' Each union branch fills only one time column and leaves the others Null. Rno tags
            ' the branch.
            StrStr = "select 1 Rno,min(ATime) Intime,Null LOut,Null LIn,Null OutTime,Adate,MCode from Attnd where Adate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and ainout='I' " & IIf(Trim(strmcode) = "", "", " and mcode in(" & strmcode & ")") & " group by adate,mcode "
            StrStr = StrStr & " Union All select 2 Rno,Null Intime,min(Atime) LOut,Null LIn,Null OutTime,Adate,MCode from Attnd " & _
                " where Adate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and ainout='O' " & IIf(Trim(strmcode) = "", "", " and mcode in(" & strmcode & ")") & " group by adate,mcode "

            StrStr = StrStr & " Union All select 3 Rno,Null Intime,Null LOut,max(ATime) LIn,Null OutTime,Adate,MCode from Attnd " & _
                " where Adate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and ainout='I' " & IIf(Trim(strmcode) = "", "", " and mcode in(" & strmcode & ")") & " group by adate,mcode "

            StrStr = StrStr & " Union All select 4 Rno,Null Intime,Null LOut,Null LIn,max(ATime) OutTime,Adate,MCode from Attnd " & _
                " where Adate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and ainout='O' " & IIf(Trim(strmcode) = "", "", " and mcode in(" & strmcode & ")") & " group by adate,mcode "
            SKCREATE("Create View SKAttnd" & Node_Id & " as " & StrStr, MainCon)
            StrRestrict = SKPARAMCONTROL("ATTENDANCERESTRICTCODE", "ParamText")

            ' Grouping the view again by date and code with max() merges the four branch rows into
            ' one, because each column has a value in only one branch. Punches In 09:00, Out
            ' 13:00, In 14:00 and Out 18:00 give 09:00, 13:00, 14:00 and 18:00. A single In at
            ' 09:00 fills both In columns and leaves the Out columns blank.
            StrStr = "select (Select top 1 MName from Mattd where Mcode=A.Mcode) Mname,Mcode,Adate,max(InTime) InTime,max(LOut) LOut,max(LIn) LIn,max(Outtime) OutTime from SKAttnd" & Node_Id & " A group by adate,mcode "


            If RadioCode.Checked = True Then
                StrStr = StrStr & " Order By cast (Mcode as int),Adate "

            ElseIf RadioName.Checked = True Then
                StrStr = StrStr & " Order By MName,Adate"
            Else
                ' With neither sort option chosen, rows are grouped by date first.
                StrStr = StrStr & " Order By ADate,MName"
            End If
            Dim IPDr As SqlClient.SqlDataReader
            IPDr = SKDATA(StrStr, MainCon)
            Do While IPDr.Read
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                If IPDr("Adate") IsNot DBNull.Value Then .Item(.Row, 0) = Trim(IPDr("Adate"))
                If IPDr("Mcode") IsNot DBNull.Value Then .Item(.Row, 1) = Trim(IPDr("Mcode"))
                If IPDr("MName") IsNot DBNull.Value Then .Item(.Row, 2) = Trim(IPDr("MName"))
                ' Times are shown on a 24-hour clock, so 6:05 PM appears as 18:05.
                If IPDr("Intime") IsNot DBNull.Value Then .Item(.Row, 3) = Format(IPDr("Intime"), "HH:mm")
                If IPDr("LOut") IsNot DBNull.Value Then .Item(.Row, 4) = Format(IPDr("LOut"), "HH:mm")
                If IPDr("LIn") IsNot DBNull.Value Then .Item(.Row, 5) = Format(IPDr("LIn"), "HH:mm")
                If IPDr("OutTime") IsNot DBNull.Value Then .Item(.Row, 6) = Format(IPDr("OutTime"), "HH:mm")
                R = R + 1
            Loop
            IPDr.Close()

            If Con.State <> ConnectionState.Closed Then
                Con.Close()
            End If
        End With
    End Sub

    Private Sub CmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdOk.Click
        Dim I As Integer
        Dim mdbpath As String
        Dim usrpass As String
        SKCLEAR("SKAttndVi" & Trim(Node_Id), BackCon)
        ViewShow = False
        MsfWorking.Visible = False
        strmcode = ""
        With cboStaff
            ' Index 0 acts as select-all: when it is checked, every later item is added. The loop
            ' starts at 1, so item 0 itself never adds a code.
            For I = 1 To .Items.Count - 1
                If .Items.Item(0).Checked = True Or .Items.Item(I).Checked = True Then
                    ' The code is the numeric text after the backtick, so "Name`105" adds "105,".
                    ' Val turns text that is not numeric into 0.
                    strmcode = strmcode & (Val(Trim(Mid(.Items.Item(I).Text, InStr(Trim(.Items.Item(I).Text), "`") + 1)))) & ","
                End If
            Next
        End With

        ' An empty list means nothing was checked, and no report runs.
        If Trim(strmcode) = "" Then
            MsgBox("Invalid Selection")
            Exit Sub
        End If
        ' Removes the trailing comma, so "12,15," becomes "12,15" for the SQL IN lists.
        If Mid(Trim(strmcode), Len(Trim(strmcode)), 1) = "," Then
            strmcode = Mid(RTrim(strmcode), 1, Len(RTrim(strmcode)) - 1)
        End If
        ' The In/Out checkbox takes priority over the radio buttons.
        If ChkInOut.Checked = True And ChkNewFormat.Checked = False Then
            InOutReport()
            Exit Sub
        ElseIf ChkInOut.Checked = True And ChkNewFormat.Checked = True Then
            InOutReportNew()
            Exit Sub
        End If
        If RadioWork.Checked = True Then
            If ChkNewFormat.Checked = True Then
                WorkDaysNew()
            Else
                WorkDays()
            End If


        ElseIf RadioAbsent.Checked = True Or RadioWeekOff.Checked Then
            ' Both the Absent and Week Off choices reach this branch.
            If ChkNewFormat.Checked = True Then
                AbsentDaysNew()
            Else
                AbsentDays()
            End If

        ElseIf RadioPresentofweekoff.Checked = True Then
            If ChkNewFormat.Checked = True Then
                WeekOffPresentNew()
            Else
                WeekOffPresent()
            End If

        ElseIf RadioLate.Checked = True Then
            LateList()

        Else
            ' Reached when no report radio button is selected. It lists code, name and designation
            ' instead.
            With C1FlexGrid1
                .Visible = True
                MsfAttnd.Visible = False
                .Clear()
                .Rows.Count = 1
                .Cols.Count = 3
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = "MCode"
                .Item(.Row, 1) = "StaffName"
                .Item(.Row, 2) = "Designation"
                .Cols(0).Width = 50
                .Cols(1).Width = 300
                .Cols(2).Width = 200
                StrStr = ""
                StrStr = SKPARAMCONTROL("ATTENDANCEMDB", "ParamText")
                If Trim(StrStr) = "" Then
                    MsgBox("Please Set ATTENDANCEMDB in ParamControl")

                Else
                    mdbpath = Trim(StrStr)
                    StrStr = ""
                    StrStr = SKPARAMCONTROL("SAVINGSHANDMACHINEMDBPASSWORD", "ParamText")
                    usrpass = Trim(StrStr)


                    If Con.State <> ConnectionState.Closed Then Con.Close()
                    ' Connects to the Access database through the Jet OLE DB provider, using the
                    ' path and password read from the parameter settings.
                    Con.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & mdbpath & ";Jet OLEDB:Database Password=" & usrpass & ";"
                    Con.Open()
                    Dt1 = New DataTable
                    ' The staff list is sorted by designation and then by name, and only staff
                    ' with a matching Desg row appear because of the inner join.
                    Ada1 = New OleDb.OleDbDataAdapter("Select [M].[Mcode],[M].[MName],[D].[Design] from [MATTD] as M inner join [Desg] as D on [D].[DesCode]=[M].[MDesg] " & IIf(Trim(strmcode) = "", "", " where m.mcode in(" & strmcode & ")") & " order by Design,MName", Con)
                    cmd1 = New OleDb.OleDbCommandBuilder(Ada1)
                    Ada1.Fill(Dt1)
                    R = 0
                    Do While R < Dt1.Rows.Count
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        If Dt1.Rows(R).Item("Mcode") IsNot DBNull.Value Then .Item(.Row, 0) = Trim(Dt1.Rows(R).Item("Mcode"))
                        If Dt1.Rows(R).Item("MName") IsNot DBNull.Value Then .Item(.Row, 1) = Trim(Dt1.Rows(R).Item("MName"))
                        If Dt1.Rows(R).Item("Design") IsNot DBNull.Value Then .Item(.Row, 2) = Trim(Dt1.Rows(R).Item("Design"))
                        R = R + 1
                    Loop
                    If Con.State <> ConnectionState.Closed Then
                        Con.Close()
                    End If
                End If
            End With
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' The form is minimized rather than closed, so it keeps its selections for the next time it is
    ''' shown.
    ''' </summary>
    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        MainForm.Picture1.Visible = True
        Me.WindowState = FormWindowState.Minimized
        MainForm.ViewSet()
        MainForm.ViewSet()
    End Sub

    Private Sub GroupBox2_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox2.Enter

    End Sub


End Class
