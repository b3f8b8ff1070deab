Imports System.Data.SqlClient
Partial Public Class FrmAttendance
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds an attendance report in MsfAttnd from raw punch records. It stages a day list and a
    ''' copy of the punches in per-node work tables, then splits each employee's daily punches into
    ''' first in, lunch out, lunch in and last out. It flags late departures and fills the grid with
    ''' one row per employee-day plus a highlighted total row per employee.
    ''' </summary>
    Private Sub InOutReportNew()
        Dim sty As C1.Win.C1FlexGrid.CellStyle
        Dim i As Integer


        ' Row 0 is the header. Columns 5 to 8 hold InTime, LOut, LIn and OutTime in that order, so
        ' the repeated InTime/OutTime captions mean lunch out and lunch in for columns 6 and 7.
        With MsfAttnd
            .Visible = True
            C1FlexGrid1.Visible = False
            .Clear()
            .Rows.Count = 1
            .Cols.Count = 10
            .Row = .Rows.Count - 1
            .Item(.Row, 0) = "Date"
            .Item(.Row, 1) = "Branch"
            .Item(.Row, 2) = "MCode"
            .Item(.Row, 3) = "StaffName"
            .Item(.Row, 4) = "Desigination"
            .Item(.Row, 5) = "InTime"
            .Item(.Row, 6) = "OutTime"
            .Item(.Row, 7) = "InTime"
            .Item(.Row, 8) = "OutTime"
            .Item(.Row, 9) = "Count"
            .Cols(1).Width = 100
            .Cols(2).Width = 75
            .Cols(3).Width = 230
            .Cols(4).Width = 165
            .Cols(5).Width = 60
            .Cols(6).Width = 60
            .Cols(7).Width = 60
            .Cols(8).Width = 60
            .Cols(9).Width = 30
            ' Work table names carry Node_Id, and each table is cleared before it is created, so a
            ' rerun on the same node starts empty.
            SKCLEAR("SKAttnd" & Node_Id, MainCon)
            SKCREATE("Create Table SKAttnd" & Node_Id & "(Rno int Identity(1,1),TmpAdate smalldatetime)", MainCon)
            ' DtpTmpDate is a cursor stepped one day at a time from the from-date through the
            ' to-date inclusive, so a three-day range inserts three rows. If the from-date is
            ' after the to-date, no rows are inserted.
            DtpTmpDate.Value = Format(DtpFrDate.Value, "dd/MMM/yyyy")
            While DtpTmpDate.Value <= DtpToDate.Value
                SKCREATE("Insert into SKAttnd" & Node_Id & " values ('" & Format(DtpTmpDate.Value, "dd/MMM/yyyy") & "')", MainCon)
                DtpTmpDate.Value = DateAdd(DateInterval.Day, 1, DtpTmpDate.Value)
            End While
            SKCLEAR("Attndchk" & Trim(Node_Id), MainCon)
            If SKCREATE("create Table AttndChk" & Trim(Node_Id) & " (Rno Int identity(1,1),Mcode Decimal(20,5),Adate smallDateTime,FITime Datetime,FOTime Datetime,SITime Datetime,SOTime Datetime,Coun Decimal(20,2))", MainCon) = False Then
                MsgBox("Generate Error") : Exit Sub
            End If
            ' Cross join of days and employees gives every employee one row per day, so 3 days and
            ' 40 employees give 120 rows. When strmcode is blank, all employees are used.
            If SKCREATE("Insert into AttndChk" & Trim(Node_Id) & " (MCode,ADate) select B.EmployeeCode,A.TmpADate from SKAttnd" & Node_Id & " A," & TimeSoftServer & ".etimetracklite1.dbo.Employees B " & IIf(Trim(strmcode) = "", "", " where B.EmployeeCode in(" & strmcode & ")"), MainCon) = False Then
                MsgBox("Generate Error") : Exit Sub
            End If
            SKCLEAR("SKTime" & Trim(Node_Id), MainCon)
            ' Copies the range's punches with Chk set to 'N'. Each later pass reads only punches
            ' not yet set to 'Y', so each pass sees what the earlier ones left.
            If SKCREATE("select *,'N' Chk into SKTime" & Trim(Node_Id) & " from " & TimeSoftServer & ".etimetracklite1.dbo.PunchTimeDetails where CONVERT (DATE, [DATE])  between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'  " & IIf(Trim(strmcode) = "", "", " and tktno in(" & strmcode & ")"), MainCon) = False Then
                MsgBox("Generate Error") : Exit Sub
            End If
            SKCLEAR("SKAttnd" & Node_Id, MainCon)
            If SKCREATE("Create Table SKAttnd" & Node_Id & "(Rno int identity(1,1),Gender Varchar(20),MCode Decimal(20,5),ADate smalldatetime,OutTime datetime,TDay int,TMon int,TYear int,InTime datetime,LOut datetime,LIn datetime,Count int)", MainCon) = False Then
                MsgBox("Generate Error") : Exit Sub
            End If
            ' Pass one puts the earliest remaining punch per employee per day into InTime. Each
            ' pass inserts its own rows with only one time column set, so a day can end up with up
            ' to four rows that are merged later by MAX.
            If SKCREATE("insert into SKAttnd" & Node_Id & "(MCode,InTime,TDay,Tmon,Tyear) select TktNo,Min(Date) FDate,day(Date) TDay,MONTH(Date) Tmon,YEAR(Date) TYear  from SKTime" & Node_Id & " where isnull(Chk,'')<>'Y' group by day(Date),MONTH(Date),YEAR(Date),Tktno", MainCon) = False Then
                MsgBox("Generate Error") : Exit Sub
            End If
            ' Marks every punch whose time equals an InTime as consumed, so duplicate punches at
            ' that exact time are consumed together.
            If SKCREATE("update SKTime" & Node_Id & " set chk='Y' from SKTime" & Node_Id & " A,SKAttnd" & Node_Id & " B where a.tktno=b.mcode and a.Date=B.InTime", MainCon) = False Then
                MsgBox("Generate Error") : Exit Sub
            End If
            ' Pass two takes the latest remaining punch as OutTime. Punches 09:00, 13:00, 13:45
            ' and 18:10 give In 09:00, Out 18:10, then LOut 13:00 and LIn 13:45. A single punch
            ' yields only InTime.
            If SKCREATE("insert into SKAttnd" & Node_Id & "(MCode,OutTime,TDay,Tmon,Tyear) select TktNo,MAX(Date) OutTime,day(Date) TDay,MONTH(Date) Tmon,YEAR(Date) TYear  from SKTime" & Trim(Node_Id) & " where isnull(Chk,'')<>'Y' group by day(Date),MONTH(Date),YEAR(Date),Tktno ", MainCon) = False Then
                MsgBox("Generate Error") : Exit Sub
            End If
            If SKCREATE("update SKTime" & Node_Id & " set chk='Y' from SKTime" & Node_Id & " A,SKAttnd" & Node_Id & " B where a.tktno=b.mcode and a.Date=B.OutTime", MainCon) = False Then
                MsgBox("Generate Error") : Exit Sub
            End If

            'LOUT-LIN
            If SKCREATE("insert into SKAttnd" & Node_Id & " (MCode,LOut,TDay,Tmon,Tyear) select TktNo,Min(Date) FDate,day(Date) TDay,MONTH(Date) Tmon,YEAR(Date) TYear  from SKTime" & Node_Id & " where isnull(Chk,'')<>'Y' group by day(Date),MONTH(Date),YEAR(Date),Tktno", MainCon) = False Then
                MsgBox("Generate Error") : Exit Sub
            End If
            If SKCREATE("update SKTime" & Node_Id & " set chk='Y' from SKTime" & Node_Id & " A,SKAttnd" & Node_Id & " B where a.tktno=b.mcode and a.Date=B.LOut", MainCon) = False Then
                MsgBox("Generate Error") : Exit Sub
            End If
            If SKCREATE("insert into SKAttnd" & Node_Id & " (MCode,LIn,TDay,Tmon,Tyear) select TktNo,Max(Date) FDate,day(Date) TDay,MONTH(Date) Tmon,YEAR(Date) TYear  from SKTime" & Node_Id & " where isnull(Chk,'')<>'Y' group by day(Date),MONTH(Date),YEAR(Date),Tktno", MainCon) = False Then
                MsgBox("Generate Error") : Exit Sub
            End If
            If SKCREATE("update SKTime" & Node_Id & " set chk='Y' from SKTime" & Node_Id & " A,SKAttnd" & Node_Id & " B where a.tktno=b.mcode and a.Date=B.LIn", MainCon) = False Then
                MsgBox("Generate Error") : Exit Sub
            End If
            ' Rebuilds ADate as a yyyymmdd string by zero-padding month and day, so month 3 and
            ' day 7 become '03' and '07' after the four-digit year.
            If SKCREATE("UpDate SKAttnd" & Node_Id & " set ADate=convert (smalldatetime,CONVERT(varchar(20),cast(Tyear as varchar(4)) +  (case when LEN(tmon)=1 then '0' else '' end)+cast(TMon as varchar(2)) + (case when LEN(tday)=1 then '0'  else '' end)+cast(TDay as varchar(2))))", MainCon) = False Then
                MsgBox("Generate Error") : Exit Sub
            End If
            If SKCREATE("UpDate SKAttnd" & Node_Id & " set Count=0", MainCon) = False Then
                MsgBox("Generate Error") : Exit Sub
            End If
            Dim exl As String
            exl = SKPARAMCONTROL("ATTENDANCERESTRICTCODE", "ParamText")
            ' Extra is 1 for a male whose last out time of day is after 22:27. Females get 1
            ' regardless unless ChkFemaleTime is checked, which adds a 21:55 cutoff. CONVERT style
            ' 100 plus Right(…,7) keeps only the clock part, which converts onto the 1900-01-01
            ' base date so only the time is compared.
            StrStr = "select 0 Rno,(case when E.Gender='Female' " & IIf(ChkFemaleTime.Checked, " and convert(datetime,LTrim(Right(CONVERT(VARCHAR(20), max(OutTime), 100),7)))>'1900-01-01 21:55:00.000' ", "") & " then 1 when E.Gender='Male' and convert(datetime,LTrim(Right(CONVERT(VARCHAR(20), max(OutTime), 100),7)))>'1900-01-01 22:27:00.000' then 1 else 0 end) Extra,ADate,E.Employeename MName,E.Designation,(select CompanySName from " & TimeSoftServer & ".etimetracklite1.dbo.companies where companyid=e.companyid)Branch,MCode,MAX(InTime) InTime,MAX(LOut) LOut,MAX(LIn) LIn,MAX(OutTime) OutTime into SKATTNDS" & Trim(Node_Id) & " from SKAttnd" & Node_Id & " S inner join " & TimeSoftServer & ".etimetracklite1.dbo.Employees E "
            ' Employees with an empty or null designation are left out of the report.
            StrStr = StrStr & " on E.Employeecode=mcode where ISNULL(designation,'')<>'' "
            ' The ATTENDANCERESTRICTCODE parameter text is used as a code list to exclude. It is
            ' skipped when blank.
            If Trim(exl) <> "" Then StrStr = StrStr & " and Mcode not in(" & exl & ")  "
            If Trim(strmcode) <> "" Then StrStr = StrStr & " and mcode in(" & strmcode & ") "
            ' Grouping folds the separate pass rows of one employee-day into a single row, with
            ' MAX picking the one non-null value in each time column.
            StrStr = StrStr & " group by E.Gender,Mcode,ADate,E.Employeename,E.Designation,e.companyid "
            SKCLEAR("SKATTNDS" & Trim(Node_Id), MainCon)
            If SKCREATE(StrStr, MainCon) = False Then
                MsgBox("Create Error Kindly ReTry") : Exit Sub
            End If

            Dim CHK As String
            ' Yes keeps only days with Extra above 0, No keeps only days with Extra equal to 0,
            ' and Cancel applies no filter.
            CHK = MsgBox("[YES] Count >0 Only  [NO]  Count Zero  [CANCEL] ALL", MsgBoxStyle.YesNoCancel, "J.Smith")
            ' Detail rows carry Rno 0 and the per-employee total rows carry Rno 1. Rno is the last
            ' sort key so the pieces order correctly.
            StrStr = "select Rno,Extra,ADate,MName,Designation,Branch,MCode,InTime,LOut,Lin,OutTime from SKATTNDS" & Trim(Node_Id)
            If CHK = vbYes Then
                StrStr = StrStr & " where Extra >0 "
            ElseIf CHK = vbNo Then
                StrStr = StrStr & " where Extra =0 "
            End If

            StrStr = StrStr & " union all "
            ' The total row sums Extra over the same filtered days, so it counts the late days
            ' shown above it. Its ADate is the employee's last day, so when ordering by code or
            ' name, the total sorts right after that day's detail row.
            StrStr = StrStr & " select 1 Rno,sum(Extra) Extra,max(ADate) ADate,MName,Designation,Branch,MCode,max(InTime) InTime,max(LOut) LOut,max(Lin) Lin,max(OutTime) OutTime from SKATTNDS" & Trim(Node_Id)
            If CHK = vbYes Then
                StrStr = StrStr & " where Extra >0 "
            ElseIf CHK = vbNo Then
                StrStr = StrStr & " where Extra =0 "
            End If
            StrStr = StrStr & " group by MName,Designation,Branch,MCode "

            If RadioCode.Checked = True Then
                StrStr = StrStr & " Order By Mcode,Adate,Rno "
            ElseIf RadioName.Checked = True Then
                StrStr = StrStr & " Order By MName,Adate,Rno "
            Else
                ' Ordering by date puts each total among the last day's rows rather than beside
                ' the employee's earlier rows.
                StrStr = StrStr & " Order By ADate,MName,Rno "
            End If

            Dim DR As SqlDataReader
            DR = SKDATA(StrStr, MainCon)
            ' Each reader row adds one grid row. Null columns are left blank, and times are shown
            ' as hours and minutes only.
            While DR.Read
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                If Val(DR("Rno") & "") = 0 Then
                    If DR("Adate") IsNot DBNull.Value Then .Item(.Row, 0) = Trim(DR("Adate"))
                    If DR("Branch") IsNot DBNull.Value Then .Item(.Row, 1) = Trim(DR("Branch"))
                    If DR("Mcode") IsNot DBNull.Value Then .Item(.Row, 2) = Val(Trim(DR("Mcode")))
                    If DR("MName") IsNot DBNull.Value Then .Item(.Row, 3) = Trim(DR("MName"))
                    If DR("Designation") IsNot DBNull.Value Then .Item(.Row, 4) = Trim(DR("Designation"))
                    If DR("Intime") IsNot DBNull.Value Then .Item(.Row, 5) = Format(DR("Intime"), "HH:mm")
                    If DR("LOut") IsNot DBNull.Value Then .Item(.Row, 6) = Format(DR("LOut"), "HH:mm")
                    If DR("LIn") IsNot DBNull.Value Then .Item(.Row, 7) = Format(DR("LIn"), "HH:mm")
                    If DR("OutTime") IsNot DBNull.Value Then .Item(.Row, 8) = Format(DR("OutTime"), "HH:mm")
                    If DR("Extra") IsNot DBNull.Value Then .Item(.Row, 9) = Val(DR("Extra"))
                Else
                    ' Total rows leave the date and time cells empty, put "Total" in column 5, and
                    ' paint every column with a style named "blue" whose background is yellow.
                    If DR("Branch") IsNot DBNull.Value Then .Item(.Row, 1) = Trim(DR("Branch"))
                    If DR("Mcode") IsNot DBNull.Value Then .Item(.Row, 2) = Val(Trim(DR("Mcode")))
                    If DR("MName") IsNot DBNull.Value Then .Item(.Row, 3) = Trim(DR("MName"))
                    If DR("Designation") IsNot DBNull.Value Then .Item(.Row, 4) = Trim(DR("Designation"))
                    .Item(.Row, 5) = "Total"
                    If DR("Extra") IsNot DBNull.Value Then .Item(.Row, 9) = Val(DR("Extra"))
                    sty = C1FlexGrid1.Styles.Add("blue")

                    sty.BackColor = Color.Yellow
                    For i = 0 To .Cols.Count - 1
                        .SetCellStyle(.Row, i, sty)
                    Next

                End If
                ' R advances once for every row read, whether detail or total.
                R = R + 1
            End While
            ' A nonzero connection state converts to True, so Con is closed only when it is not
            ' already closed.
            If Con.State Then Con.Close()
            MsgBox("Completed")
        End With
    End Sub

    Private Sub chkRetdEmp_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkRetdEmp.CheckedChanged

    End Sub

    Private Sub ChkNewFormat_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkNewFormat.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub ChkNewFormat_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkNewFormat.KeyDown
        ' Pressing Enter on this check box moves focus to chkRetdEmp for keyboard-only entry.
        If e.KeyCode = Keys.Enter Then chkRetdEmp.Focus()

    End Sub

End Class
