Imports System.Data.SqlClient
Imports System.Math
Imports C1.Win.C1FlexGrid

Partial Public Class FrmAttendance : Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds an absence report in C1FlexGrid1 for each day from DtpFrDate to DtpToDate. It first
    ''' fills a work table named SKAttndAbs plus Node_Id with one row per staff member per day. It
    ''' then reads back only the days without an in-punch, shown either as a detailed list or as one
    ''' summary line per staff member. R ends as the number of absence rows read.
    ''' </summary>
    Private Sub AbsentDays()
        With C1FlexGrid1
            .Visible = True
            MsfAttnd.Visible = False
            .Clear()
            .BackColor = Color.White
            ' The grid keeps one fixed header row; six columns are set, but only columns 0 to 4
            ' get text and widths.
            .Rows.Count = 1
            .Cols.Count = 6
            .Row = .Rows.Count - 1
            .Item(.Row, 0) = "MCode"
            .Item(.Row, 1) = "StaffName"
            .Item(.Row, 2) = "Desgn"
            .Item(.Row, 3) = "Status"
            .Item(.Row, 4) = "Reason"
            .Cols(0).Width = 50
            .Cols(1).Width = 300
            .Cols(2).Width = 300
            .Cols(3).Width = 100
            .Cols(4).Width = 100
            R = 0
            ' SKCLEAR runs on the work table before it is rebuilt, because the SELECT INTO below
            ' creates the table and SQL Server refuses that when the table already exists.
            SKCLEAR("SKAttndAbs" + Node_Id, MainCon)
            ' The first day creates the table. Each MATTD staff member is left-joined to their 'I'
            ' punches on that day. Status is Present when a punch exists, WeekOff when the weekday
            ' number (which follows the server's DATEFIRST setting) equals mweek_off, and Absent
            ' otherwise. Casting TmpDate to smalldatetime fixes the column type for the later
            ' inserts. A blank strmcode means all staff; otherwise both the punches and the staff
            ' are limited to that code list.
            SKCREATE("Select cast ('" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' as smalldatetime) TmpDate," + _
            "Adate,(case when Adate='" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' then 'Present' when datepart(weekday,'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "')=m.mweek_off then 'WeekOff' " + _
            "else 'Absent' end) Status, [M].[Mcode],[M].[MName],[M].[MDept],[M].[MDesg] " + _
            "into SKAttndAbs" + Node_Id + " from [MATTD] as M  " + _
            "left join (select Adate,MCode from [Attnd] where Adate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and ainout='I' " & IIf(Trim(strmcode) = "", "", " and mcode in(" + strmcode + ")") & " group by MCode,Adate" + _
            ") As A on A.Mcode=M.Mcode " & _
            IIf(Trim(strmcode) = "", "", " where m.mcode in(" + strmcode + ")") & _
            " group by MWeek_Off,M.Mcode,MName,Adate,Mdept,Mdesg order by Mname", MainCon)
            ' The loop adds the remaining days one at a time, up to and including the To date. For
            ' 1 to 3 Jan, the 1st comes from the SELECT INTO and the 2nd and 3rd from two inserts,
            ' giving three rows per staff member.
            DtpTmpDate.Value = Format(DateAdd(DateInterval.Day, 1, DtpFrDate.Value), "dd/MMM/yyyy")
            Do While DtpTmpDate.Value <= DtpToDate.Value
                SKCREATE("insert into  SKAttndAbs" + Node_Id + _
                " Select '" & Format(DtpTmpDate.Value, "dd/MMM/yyyy") & "' TmpDate," + _
            "Adate,(case when Adate='" & Format(DtpTmpDate.Value, "dd/MMM/yyyy") & "' then 'Present' when datepart(weekday,'" & Format(DtpTmpDate.Value, "dd/MMM/yyyy") & "')=m.mweek_off then 'WeekOff' " + _
            "else 'Absent' end) Status, [M].[Mcode],[M].[MName],[M].[MDept],[M].[MDesg] " + _
            "from [MATTD] as M  " + _
             "left join (select Adate,MCode from [Attnd] where Adate between '" & Format(DtpTmpDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpTmpDate.Value, "dd/MMM/yyyy") & "' and ainout='I' " & IIf(Trim(strmcode) = "", "", " and mcode in(" + strmcode + ")") & " group by MCode,Adate" + _
             ") As A on A.Mcode=M.Mcode " & _
             IIf(Trim(strmcode) = "", "", " where m.mcode in(" + strmcode + ")") & _
             " group by MWeek_Off,M.Mcode,MName,Adate,Mdept,Mdesg order by Mname", MainCon)
                DtpTmpDate.Value = DateAdd(DateInterval.Day, 1, DtpTmpDate.Value)
            Loop


            ' Codes in this parameter are left out of the report. An empty value becomes 0, so the
            ' NOT IN list below is never empty, which SQL Server would reject.
            Dim Str As String = SKPARAMCONTROL("ATTENDANCERESTRICTCODE", "ParamText")
            If Trim(Str) = "" Then Str = "0"

            ' Yes gives one row per absent or week-off day under date and department headings; No
            ' gives one row per staff member listing the day numbers.
            If MsgBox("Details", MsgBoxStyle.YesNo, "S.Solsatro") = MsgBoxResult.Yes Then
                ' Only rows with no punch date are read, so Present days drop out and Absent and
                ' WeekOff days remain.
                StrStr = "Select Dname,Design,Tmpdate,Adate,Status,Mcode,MName,M.MDept,M.MDesg from SKAttndAbs" + Node_Id + _
                " M left join Desg D on D.DesCode=M.MDesg left join Dept P on p.mdept=m.mdept where isnull(adate,'')='' " + _
                 "and M.Mcode not in(" & Trim(Str) & ") "
                ' With no option checked, no ORDER BY is added, and the headings below follow
                ' whatever order the server returns.
                If RadioCode.Checked = True Then
                    StrStr = StrStr + " Order By Dname,cast (Mcode as int),TmpDate"
                ElseIf RadioName.Checked = True Then
                    StrStr = StrStr + " Order By DName,MName,TmpDate"
                ElseIf RadioDate.Checked = True Then
                    StrStr = StrStr + " Order By TmpDate,Dname,MName"
                End If
                Dim SR As SqlClient.SqlDataReader
                SR = SKDATA(StrStr, MainCon)
                Dim StrTmpDate As String = ""
                Dim StrDName As String = ""
                Do While SR.Read
                    ' StrStr is reused as scratch space for the date and then the department of
                    ' the current record.
                    If SR.Item("TmpDate") IsNot DBNull.Value Then StrStr = Format(SR.Item("Tmpdate"), "dd/MMM/yyyy")
                    ' A blue date heading is written whenever the date differs from the previous
                    ' record's. Under code or name order the department sorts first, so the same
                    ' date heading can appear again under each department.
                    If Trim(StrStr) <> Trim(StrTmpDate) Then
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        If SR.Item("TmpDate") IsNot DBNull.Value Then
                            .Item(.Row, 1) = Format(SR.Item("Tmpdate"), "dd/MMM/yyyy")
                        End If
                        .Item(.Row, 4) = ".."
                        Dim blue As CellStyle = Nothing
                        blue = C1FlexGrid1.Styles.Add("blue")
                        blue.BackColor = Color.Blue
                        blue.ForeColor = Color.White
                        C1FlexGrid1.SetCellStyle(.Rows.Count - 1, 1, blue)
                        StrTmpDate = Trim(StrStr)
                    End If

                    If SR.Item("DName") IsNot DBNull.Value Then StrStr = Trim(SR.Item("DName"))
                    ' A green department heading follows only a change of department. StrDName is
                    ' not reset on a new date, so under date order a date whose first rows share
                    ' the previous department gets no department heading.
                    If Trim(StrStr) <> Trim(StrDName) Then
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        If SR.Item("DName") IsNot DBNull.Value Then
                            .Item(.Row, 1) = Trim(SR.Item("DName"))
                        End If
                        .Item(.Row, 4) = ".."
                        Dim Lightgreen As CellStyle = Nothing
                        Lightgreen = C1FlexGrid1.Styles.Add("LightGreen")
                        Lightgreen.BackColor = Color.LightGreen
                        C1FlexGrid1.SetCellStyle(.Rows.Count - 1, 1, Lightgreen)
                        StrDName = Trim(StrStr)
                    End If

                    ' Each record becomes its own row. Column 3 always says Absent, and column 4
                    ' carries the actual status, which sets the colour of columns 1 to 4 (yellow
                    ' for WeekOff, pink for Absent).
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    If SR.Item("Mcode") IsNot DBNull.Value Then
                        .Item(.Row, 0) = Trim(SR.Item("Mcode"))
                    End If
                    If SR.Item("MName") IsNot DBNull.Value Then
                        .Item(.Row, 1) = Trim(SR.Item("MName"))
                    End If
                    If SR.Item("Design") IsNot DBNull.Value Then
                        .Item(.Row, 2) = Trim(SR.Item("Design"))
                    End If
                    .Item(.Row, 3) = "Absent"
                    If SR.Item("Status") IsNot DBNull.Value Then
                        .Item(.Row, 4) = Trim(SR.Item("Status"))
                    End If
                    If UCase(Trim(.Item(.Row, 4))) = "WEEKOFF" Then
                        Dim lightyellow As CellStyle = Nothing
                        lightyellow = C1FlexGrid1.Styles.Add("LightYellow")
                        lightyellow.BackColor = Color.Yellow
                        C1FlexGrid1.SetCellStyle(.Rows.Count - 1, 1, lightyellow)
                        C1FlexGrid1.SetCellStyle(.Rows.Count - 1, 2, lightyellow)
                        C1FlexGrid1.SetCellStyle(.Rows.Count - 1, 3, lightyellow)
                        C1FlexGrid1.SetCellStyle(.Rows.Count - 1, 4, lightyellow)
                    ElseIf UCase(Trim(.Item(.Row, 4))) = "ABSENT" Then
                        Dim lightpink As CellStyle = Nothing
                        lightpink = C1FlexGrid1.Styles.Add("LightPink")
                        lightpink.BackColor = Color.LightPink
                        C1FlexGrid1.SetCellStyle(.Rows.Count - 1, 1, lightpink)
                        C1FlexGrid1.SetCellStyle(.Rows.Count - 1, 2, lightpink)
                        C1FlexGrid1.SetCellStyle(.Rows.Count - 1, 3, lightpink)
                        C1FlexGrid1.SetCellStyle(.Rows.Count - 1, 4, lightpink)

                    End If
                    R = R + 1
                Loop
            Else
                ' The summary reads the same rows. Here the date option sorts the same as the name
                ' option, which keeps each staff member's rows together.
                StrStr = "Select Dname,Design,Tmpdate,Adate,Status,Mcode,MName,M.MDept,M.MDesg from SKAttndAbs" + Node_Id + _
                " M left join Desg D on D.DesCode=M.MDesg left join Dept P on p.mdept=m.mdept where isnull(adate,'')='' " + _
                 "and M.Mcode not in(" & Trim(Str) & ") "
                If RadioCode.Checked = True Then
                    StrStr = StrStr + " Order By Dname,cast (Mcode as int),TmpDate"
                ElseIf RadioName.Checked = True Then
                    StrStr = StrStr + " Order By DName,MName,TmpDate"
                ElseIf RadioDate.Checked = True Then
                    StrStr = StrStr + " Order By DName,MName,TmpDate"
                End If
                Dim SR As SqlClient.SqlDataReader
                SR = SKDATA(StrStr, MainCon)

                ' The grid is rebuilt, with columns 3 and 4 relabelled to hold the absent and
                ' week-off day lists.
                .Clear()
                .BackColor = Color.White
                .Rows.Count = 1
                .Cols.Count = 6
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = "MCode"
                .Item(.Row, 1) = "StaffName"
                .Item(.Row, 2) = "Desgn"
                .Item(.Row, 3) = "Absent"
                .Item(.Row, 4) = "WeekOff"
                .Cols(0).Width = 50
                .Cols(1).Width = 300
                .Cols(2).Width = 300
                .Cols(3).Width = 100
                .Cols(4).Width = 100
                Dim StrTmpDate As String = ""
                Dim StrDName As String = ""
                Dim StrLastMCode As String = ""
                Dim Tmpdate As Date
                Do While SR.Read
                    If SR.Item("TmpDate") IsNot DBNull.Value Then StrTmpDate = Format(SR.Item("Tmpdate"), "dd/MMM/yyyy")
                    ' The date is formatted and then parsed back with CDate, so it relies on the
                    ' current culture reading dd/MMM/yyyy.
                    Tmpdate = CDate(StrTmpDate)
                    If SR.Item("DName") IsNot DBNull.Value Then StrStr = Trim(SR.Item("DName"))
                    If Trim(StrStr) <> Trim(StrDName) Then

                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        If SR.Item("DName") IsNot DBNull.Value Then
                            .Item(.Row, 1) = Trim(SR.Item("DName"))
                        End If
                        .Item(.Row, 4) = ".."
                        Dim Lightgreen As CellStyle = Nothing
                        Lightgreen = C1FlexGrid1.Styles.Add("LightGreen")
                        Lightgreen.BackColor = Color.LightGreen
                        C1FlexGrid1.SetCellStyle(.Rows.Count - 1, 1, Lightgreen)
                        StrDName = Trim(StrStr)
                    End If

                    ' A new blue staff row starts only when Mcode differs from the previous
                    ' record's. The ORDER BY must keep each staff member's rows together, or one
                    ' person is split over several rows.
                    If SR.Item("Mcode") IsNot DBNull.Value Then StrStr = Trim(SR.Item("Mcode"))
                    If Trim(StrStr) <> Trim(StrLastMCode) Then
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        If SR.Item("MName") IsNot DBNull.Value Then .Item(.Row, 1) = SR.Item("MName")
                        Dim blue As CellStyle = Nothing
                        blue = C1FlexGrid1.Styles.Add("blue")
                        blue.BackColor = Color.Blue
                        blue.ForeColor = Color.White
                        C1FlexGrid1.SetCellStyle(.Rows.Count - 1, 1, blue)
                        StrLastMCode = Trim(StrStr)
                    End If
                    If SR.Item("Mcode") IsNot DBNull.Value Then
                        .Item(.Row, 0) = Trim(SR.Item("Mcode"))
                    End If
                    If SR.Item("MName") IsNot DBNull.Value Then
                        .Item(.Row, 1) = Trim(SR.Item("MName"))
                    End If
                    If SR.Item("Design") IsNot DBNull.Value Then
                        .Item(.Row, 2) = Trim(SR.Item("Design"))
                    End If
                    ' StrStr is cleared first, so a null status falls into the Absent branch.
                    StrStr = ""
                    If SR.Item("Status") IsNot DBNull.Value Then StrStr = Trim(SR.Item("Status"))

                    ' Day numbers are appended to the current staff row. A staff member absent on
                    ' the 3rd and 5th and off on the 7th ends with "A 03,05" in column 3 and "W
                    ' 07" in column 4.
                    If UCase(Trim(StrStr)) = "WEEKOFF" Then
                        If Trim(.Item(.Row, 4)) <> "" Then .Item(.Row, 4) = .Item(.Row, 4) & "," Else .Item(.Row, 4) = "W "
                        .Item(.Row, 4) = .Item(.Row, 4) & Format(Tmpdate, "dd")
                    Else
                        If Trim(.Item(.Row, 3)) <> "" Then .Item(.Row, 3) = .Item(.Row, 3) & "," Else .Item(.Row, 3) = "A "
                        .Item(.Row, 3) = .Item(.Row, 3) & Format(Tmpdate, "dd")
                    End If

                    R = R + 1
                Loop
            End If

            ' Con is closed here if it is open; it is a different connection from the MainCon used
            ' by the queries above.
            If Con.State <> ConnectionState.Closed Then Con.Close()
        End With

    End Sub

End Class
