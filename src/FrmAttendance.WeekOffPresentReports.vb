#Region "IMPORTS... "
Imports C1.Win.C1FlexGrid
Imports System.Drawing
Imports System.Drawing.Color
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.OleDb
#End Region
Partial Public Class FrmAttendance
    Inherits System.Windows.Forms.Form

#Region "VARIABLES....."
#End Region

#Region "WEEK-OFF PRESENT.."
    ''' <summary>
    ''' Builds a grid of staff who punched in on their own weekly off day, for each day from
    ''' DtpFrDate to DtpToDate. Per-day rows go into the SKAttndWeek work table in SQL, are read
    ''' back filtered to 'Present', and are laid out with date and department heading rows above the
    ''' staff rows.
    ''' </summary>
    Private Sub WeekOffPresent()
        Dim B As CellStyle
        Dim BK As CellStyle
        Dim dR As SqlDataReader
        Dim StrTmpDate As String
        Dim StrDName As String
        With C1FlexGrid1
            .Visible = True
            MsfAttnd.Visible = False
            .Clear()
            .BackColor = System.Drawing.Color.White
            ' Only row 0 is kept, for the captions written below; the sixth column (index 5) gets
            ' no caption or width.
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
            ' R counts the staff rows added and ends holding that count.
            R = 0
            ' The work table name carries Node_Id, so each Node_Id value gets its own table;
            ' SKCLEAR is called on it before the SELECT ... INTO below creates it afresh.
            SKCLEAR("SKAttndWeek" & Node_Id, MainCon)
            ' Creates the table with one row per MATTD staff member for the from-date only; the
            ' left join brings that day's 'I' punches, so Adate is null without one. Status is
            ' 'Present' for a punch on a day whose weekday equals mweek_off, 'WeekOff' for that
            ' weekday without a punch, else 'Absent'. datepart(weekday) follows the server's
            ' DATEFIRST setting, so mweek_off must use that numbering. A non-blank strmcode is
            ' pasted into IN(...) twice, so it must be a comma list of codes.
            SKCREATE("Select cast ('" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' as smalldatetime) TmpDate,Adate," _
                         & "(case when Adate='" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and datepart(weekday,'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "')=m.mweek_off then 'Present' " _
                         & "when datepart(weekday,'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "')=m.mweek_off then 'WeekOff' else 'Absent' end) Status," _
                         & " [M].[Mcode],[M].[MName],[M].[MDept],[M].[MDesg] into SKAttndWeek" & Node_Id & " from [MATTD] as M " _
                         & " left join (select Adate,MCode from [Attnd] where Adate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "'" _
                         & " and '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and ainout='I' " & IIf(Trim(strmcode) = "", "", " and mcode in(" & strmcode & ")") & " group by MCode,Adate)" _
                         & " As A on A.Mcode=M.Mcode " & IIf(Trim(strmcode) = "", "", " where m.mcode in(" & strmcode & ")") & " group by MWeek_Off,M.Mcode,MName,Adate,Mdept,Mdesg order by Mname", MainCon)
            ' The loop starts the day after the from-date, which the statement above already
            ' covered; the formatted string drops any time of day.
            DtpTmpDate.Value = Format(DateAdd(DateInterval.Day, 1, DtpFrDate.Value), "dd/MMM/yyyy")
            ' Each pass appends the same per-staff rows for one more day. Example: 3 days and 40
            ' staff give 40 rows from the SELECT INTO plus 80 from two passes; if DtpToDate is
            ' before the day after DtpFrDate, only the from-date rows exist.
            Do While (DtpTmpDate.Value <= DtpToDate.Value)

                SKCREATE("insert into  SKAttndWeek" & Node_Id & " Select '" & Format(DtpTmpDate.Value, "dd/MMM/yyyy") & "' TmpDate,Adate," _
                            & "(case when Adate='" & Format(DtpTmpDate.Value, "dd/MMM/yyyy") & "' and datepart(weekday,'" & Format(DtpTmpDate.Value, "dd/MMM/yyyy") & "')=m.mweek_off then 'Present' " _
                            & "when datepart(weekday,'" & Format(DtpTmpDate.Value, "dd/MMM/yyyy") & "')=m.mweek_off then 'WeekOff' else 'Absent' end) Status," _
                            & " [M].[Mcode],[M].[MName],[M].[MDept],[M].[MDesg] from [MATTD] as M " _
                            & " left join (select Adate,MCode from [Attnd] where Adate between '" & Format(DtpTmpDate.Value, "dd/MMM/yyyy") & "'" _
                            & " and '" & Format(DtpTmpDate.Value, "dd/MMM/yyyy") & "' and ainout='I' " & IIf(Trim(strmcode) = "", "", " and mcode in(" & strmcode & ")") & " group by MCode,Adate)" _
                            & " As A on A.Mcode=M.Mcode " & IIf(Trim(strmcode) = "", "", " where m.mcode in(" & strmcode & ")") & " group by MWeek_Off,M.Mcode,MName,Adate,Mdept,Mdesg order by Mname", MainCon)
                DtpTmpDate.Value = DateAdd(DateInterval.Day, 1, DtpTmpDate.Value)
            Loop
            ' Only 'Present' rows are read back; Desg and Dept are left joined for names, so an
            ' unknown code gives a null name instead of dropping the row.
            StrStr = "Select Dname,Design,Tmpdate,Adate,Status,Mcode,MName,M.MDept,M.MDesg from SKAttndWeek" & Node_Id & " M" _
                     & " left join Desg D on D.DesCode=M.MDesg left join Dept P on p.mdept=m.mdept where isnull(status,'')='Present' "
            ' With none of the three options checked, no ORDER BY is added.
            If RadioCode.Checked = True Then
                StrStr = StrStr & " Order By Dname,cast (Mcode as int),TmpDate"
            ElseIf RadioName.Checked = True Then
                StrStr = StrStr & " Order By DName,MName,TmpDate"
            ElseIf RadioDate.Checked = True Then
                StrStr = StrStr & " Order By TmpDate,Dname,MName"
            End If
            dR = SKDATA(StrStr, MainCon)
            StrTmpDate = ""
            StrDName = ""
            ' From here StrStr holds the current row's date text, then its department text, for
            ' comparison with StrTmpDate and StrDName.
            Do While dR.Read
                If dR("TmpDate") IsNot DBNull.Value Then StrStr = Format(dR("Tmpdate"), "dd/MMM/yyyy")
                ' A date heading is added whenever the date differs from the previous row's.
                ' Example: ordered by DName, MName, TmpDate, one person present on two dates gets
                ' a date heading before each of their rows.
                If Trim(StrStr) <> Trim(StrTmpDate) Then
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    If dR("TmpDate") IsNot DBNull.Value Then .Item(.Row, 1) = Format(dR("Tmpdate"), "dd/MMM/yyyy")
                    .Item(.Row, 4) = ".."
                    BK = Nothing
                    ' The blue style colours only column 1 of the heading row, where the date text
                    ' sits.
                    BK = C1FlexGrid1.Styles.Add("blue")
                    BK.BackColor = System.Drawing.Color.Blue
                    BK.ForeColor = System.Drawing.Color.White
                    C1FlexGrid1.SetCellStyle(.Rows.Count - 1, 1, BK)
                    StrTmpDate = Trim(StrStr)
                End If
                ' If DName is null, StrStr still holds the date text from above, and that is what
                ' gets compared with StrDName.
                If dR("DName") IsNot DBNull.Value Then StrStr = Trim(dR("DName"))
                ' StrDName is not reset on a new date. Example: ordered by TmpDate, day 1 Dept A
                ' then day 2 Dept A gives two date headings but one Dept A heading.
                If Trim(StrStr) <> Trim(StrDName) Then
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    If dR("DName") IsNot DBNull.Value Then .Item(.Row, 1) = Trim(dR("DName"))
                    .Item(.Row, 4) = ".."
                    B = Nothing
                    B = C1FlexGrid1.Styles.Add("LightGreen")
                    B.BackColor = System.Drawing.Color.LightGreen
                    C1FlexGrid1.SetCellStyle(.Rows.Count - 1, 1, B)
                    StrDName = Trim(StrStr)
                End If
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                If dR("Mcode") IsNot DBNull.Value Then .Item(.Row, 0) = Trim(dR("Mcode"))
                If dR("MName") IsNot DBNull.Value Then .Item(.Row, 1) = Trim(dR("MName"))
                If dR("Design") IsNot DBNull.Value Then .Item(.Row, 2) = Trim(dR("Design"))
                ' Column 3 gets fixed 'WeekOff' text, while column 4 takes Status, which the
                ' filter above makes 'Present'.
                .Item(.Row, 3) = "WeekOff"
                If dR("Status") IsNot DBNull.Value Then .Item(.Row, 4) = Trim(dR("Status"))
                R = R + 1
            Loop
            ' A non-zero ConnectionState converts to True, so Con is closed whenever it is not
            ' already Closed.
            If Con.State Then Con.Close()
        End With
    End Sub
#End Region
#Region " WEEK OFF PRESENT NEW..  "
    ''' <summary>
    ''' Same report as WeekOffPresent, built from Operator and StaffAttnd: punches of either
    ''' direction count, rows with de = 'Y' are left out, names are looked up inside the SQL,
    ''' AttnCode fills the code column, and LblResult shows a running count.
    ''' </summary>
    Private Sub WeekOffPresentNew()
        Dim B As CellStyle
        Dim BK As CellStyle
        Dim dR As SqlDataReader
        Dim StrTmpDate As String
        Dim StrDName As String
        With C1FlexGrid1
            .Visible = True
            MsfAttnd.Visible = False
            .Clear()
            .BackColor = System.Drawing.Color.White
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
            SKCLEAR("SKAttndWeek" & Node_Id, MainCon)
            ' Correlated TOP 1 subqueries put department and designation names into MDept and
            ' MDesg, so the read-back needs no joins; the GROUP BY lists the raw codes those
            ' subqueries use.
            SKCREATE("Select AttnCode,cast ('" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' as smalldatetime) TmpDate,Adate," _
                         & "(case when Adate='" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and datepart(weekday,'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "')=m.weekoff then 'Present' " _
                         & "when datepart(weekday,'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "')=m.weekoff then 'WeekOff' else 'Absent' end) Status," _
                         & " [M].[Oper_code] Mcode,[M].[OperName] MName,(select top 1 Department from Department where Departmentcode=M.Departmentcode) [MDept],(select top 1 Designation from Designation where Designationcode=M.Designationcode) [MDesg] into SKAttndWeek" & Node_Id & " from [Operator] as M " _
                         & " left join (select Adate,Oper_Code from [StaffAttnd] where isnull(de,'')<>'Y' AND Adate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "'" _
                         & " and '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' " & IIf(Trim(strmcode) = "", "", " and Oper_Code in(" & strmcode & ")") & " group by Oper_Code,Adate)" _
                         & " As A on A.Oper_code=M.Oper_code " & IIf(Trim(strmcode) = "", "", " where m.Oper_code in(" & strmcode & ")") & " group by WeekOff,M.Oper_code,OperName,Adate,departmentcode,designationcode,AttnCode order by Mname", MainCon)
            DtpTmpDate.Value = Format(DateAdd(DateInterval.Day, 1, DtpFrDate.Value), "dd/MMM/yyyy")
            Do While (DtpTmpDate.Value <= DtpToDate.Value)

                SKCREATE("insert into SKAttndWeek" & Node_Id & " Select AttnCode,'" & Format(DtpTmpDate.Value, "dd/MMM/yyyy") & "' TmpDate,Adate," _
                            & "(case when Adate='" & Format(DtpTmpDate.Value, "dd/MMM/yyyy") & "' and datepart(weekday,'" & Format(DtpTmpDate.Value, "dd/MMM/yyyy") & "')=m.weekoff then 'Present' " _
                            & "when datepart(weekday,'" & Format(DtpTmpDate.Value, "dd/MMM/yyyy") & "')=m.weekoff then 'WeekOff' else 'Absent' end) Status," _
                            & " [M].[Oper_code] Mcode,[M].[OperName] MName,(select top 1 Department from Department where Departmentcode=M.Departmentcode) [MDept],(select top 1 Designation from Designation where Designationcode=M.Designationcode) [MDesg] from [Operator] as M " _
                            & " left join (select Adate,Oper_Code from [StaffAttnd] where isnull(de,'')<>'Y' AND Adate between '" & Format(DtpTmpDate.Value, "dd/MMM/yyyy") & "'" _
                            & " and '" & Format(DtpTmpDate.Value, "dd/MMM/yyyy") & "' " & IIf(Trim(strmcode) = "", "", " and Oper_code in(" & strmcode & ")") & " group by Oper_Code,Adate)" _
                            & " As A on A.Oper_code=M.Oper_code " & IIf(Trim(strmcode) = "", "", " where m.Oper_code in(" & strmcode & ")") & " group by WeekOff,M.Oper_code,OperName,Adate,departmentcode,designationcode,AttnCode order by Mname", MainCon)
                DtpTmpDate.Value = DateAdd(DateInterval.Day, 1, DtpTmpDate.Value)
            Loop
            ' MDept and MDesg are also aliased as Dname and Design so the reading loop uses the
            ' same column names as WeekOffPresent.
            StrStr = "Select AttnCode,MDept Dname,MDesg Design,Tmpdate,Adate,Status,Mcode,MName,M.MDept,M.MDesg from SKAttndWeek" & Node_Id & " M where isnull(status,'')='Present' "
            If RadioCode.Checked = True Then
                StrStr = StrStr & " Order By Dname,cast (Mcode as int),TmpDate"
            ElseIf RadioName.Checked = True Then
                StrStr = StrStr & " Order By DName,MName,TmpDate"
            ElseIf RadioDate.Checked = True Then
                StrStr = StrStr & " Order By TmpDate,Dname,MName"
            End If
            dR = SKDATA(StrStr, MainCon)
            StrTmpDate = ""
            StrDName = ""
            ' R and LblResult are reset so the label counts only this run's rows.
            R = 0
            LblResult.Text = ""
            LblResult.Refresh()
            Do While dR.Read
                If dR("TmpDate") IsNot DBNull.Value Then StrStr = Format(dR("Tmpdate"), "dd/MMM/yyyy")
                If Trim(StrStr) <> Trim(StrTmpDate) Then
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    If dR("TmpDate") IsNot DBNull.Value Then .Item(.Row, 1) = Format(dR("Tmpdate"), "dd/MMM/yyyy")
                    .Item(.Row, 4) = ".."
                    BK = Nothing
                    BK = C1FlexGrid1.Styles.Add("blue")
                    BK.BackColor = System.Drawing.Color.Blue
                    BK.ForeColor = System.Drawing.Color.White
                    C1FlexGrid1.SetCellStyle(.Rows.Count - 1, 1, BK)
                    StrTmpDate = Trim(StrStr)
                End If
                If dR("DName") IsNot DBNull.Value Then StrStr = Trim(dR("DName"))
                If Trim(StrStr) <> Trim(StrDName) Then
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    If dR("DName") IsNot DBNull.Value Then .Item(.Row, 1) = Trim(dR("DName"))
                    .Item(.Row, 4) = ".."
                    B = Nothing
                    B = C1FlexGrid1.Styles.Add("LightGreen")
                    B.BackColor = System.Drawing.Color.LightGreen
                    C1FlexGrid1.SetCellStyle(.Rows.Count - 1, 1, B)
                    StrDName = Trim(StrStr)
                End If
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                ' Column 0 shows AttnCode, though its caption reads MCode.
                If dR("Attncode") IsNot DBNull.Value Then .Item(.Row, 0) = Trim(dR("Attncode"))
                If dR("MName") IsNot DBNull.Value Then .Item(.Row, 1) = Trim(dR("MName"))
                If dR("Design") IsNot DBNull.Value Then .Item(.Row, 2) = Trim(dR("Design"))
                .Item(.Row, 3) = "WeekOff"
                If dR("Status") IsNot DBNull.Value Then .Item(.Row, 4) = Trim(dR("Status"))
                R = R + 1
                ' Refreshing after each row repaints the count while the reader is still being
                ' read.
                LblResult.Text = "No Of Records " & R
                LblResult.Refresh()
            Loop

            If Con.State Then Con.Close()
        End With
    End Sub
#End Region
End Class
