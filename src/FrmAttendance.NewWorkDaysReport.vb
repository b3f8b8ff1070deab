Imports System.Math
Imports System.Data.SqlClient

Partial Public Class FrmAttendance
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the work-days attendance report for DtpFrDate to DtpToDate as a chain of SQL tables,
    ''' each fed by the one before. SKAttnd1 holds the calendar and SKTime the raw punches. SKAttnd
    ''' splits each day's punches into four times, SKAttndNew adds each employee's scheduled times
    ''' and lateness, AttndChk gives each employee-day a credit of 0, .5 or 1, and a final summary
    ''' query fills C1FlexGrid1. compcode picks the branch at almost every step. Any SKCREATE that
    ''' returns False shows "Generate Error" and leaves at once, so the grid keeps only its header
    ''' row.
    ''' </summary>
    Private Sub WorkDaysNew()
        ' The grid is reset to one header row of 18 columns. The fill loop at the end reads and
        ' writes cells by these fixed positions (4 Days, 5 Present, 6 W_Off, 7 Ex_DW, 8 Ex_NW, 9
        ' Extra, 10 Over, 11 N+, 12 N-, 13 Add), so moving a header means changing every index
        ' below.
        With C1FlexGrid1
            LblResult.Text = ""
            LblResult.Refresh()
            .Visible = True
            MsfAttnd.Visible = False
            .Clear()
            .Rows.Count = 1
            .Cols.Count = 18
            .Row = .Rows.Count - 1
            .Item(.Row, 0) = "MCode"
            .Item(.Row, 1) = "Branch"
            .Item(.Row, 2) = "StaffName"
            .Item(.Row, 3) = "Designation"
            .Item(.Row, 4) = "Days"
            .Item(.Row, 5) = "Present"
            .Item(.Row, 6) = "W_Off"
            .Item(.Row, 7) = "Ex_DW"
            .Item(.Row, 8) = "Ex_NW"
            .Item(.Row, 9) = "Extra"
            .Item(.Row, 10) = "Over"
            .Item(.Row, 11) = "N+"
            .Item(.Row, 12) = "N-"
            .Item(.Row, 13) = "Add"
            .Item(.Row, 14) = "Oper_Code"
            .Item(.Row, 15) = "BranchCode"
            .Item(.Row, 16) = "Select"
            .Item(.Row, 17) = "WorkWeekOff"
            .Cols(0).Width = 50
            .Cols(1).Width = 100
            .Cols(2).Width = 200
            .Cols(3).Width = 175
            .Cols(4).Width = 50
            .Cols(5).Width = 50
            .Cols(6).Width = 40
            .Cols(7).Width = 50
            .Cols(8).Width = 50
            .Cols(9).Width = 45
            .Cols(10).Width = 40
            .Cols(11).Width = 40
            .Cols(12).Width = 40
            .Cols(13).Width = 45
            ' Columns 14 and 15 get Oper_Code and BranchCode for each row but stay hidden. Column
            ' 16 is hidden and is not filled here. Column 17 (WorkWeekOff) stays visible at its
            ' default width.
            .Cols(14).Visible = False
            .Cols(15).Visible = False
            .Cols(16).Visible = False
        End With
        ' SKAttnd1<Node_Id> becomes a calendar with one row per date from DtpFrDate to DtpToDate
        ' inclusive. Later steps cross it with the staff list, so days with no punches still get
        ' an AttndChk row, and they count week-off weekdays from it. For example, the 1st to the
        ' 30th gives 30 rows. If the from-date is after the to-date the loop never runs and the
        ' calendar is empty.
        SKCLEAR("SKAttnd1" & Node_Id, MainCon)
        SKCREATE("Create Table SKAttnd1" & Node_Id & "(Rno int Identity(1,1),TmpAdate smalldatetime)", MainCon)
        ' DtpTmpDate serves only as the loop counter. Assigning it the formatted date string drops
        ' the time part, so every inserted value is midnight of its day.
        DtpTmpDate.Value = Format(DtpFrDate.Value, "dd/MMM/yyyy")
        While DtpTmpDate.Value <= DtpToDate.Value
            SKCREATE("Insert into SKAttnd1" & Node_Id & " values ('" & Format(DtpTmpDate.Value, "dd/MMM/yyyy") & "')", MainCon)
            DtpTmpDate.Value = DateAdd(DateInterval.Day, 1, DtpTmpDate.Value)
        End While
        ' WeekOffAttnd ends up in the final queries as "not in(0)", so with this value that filter
        ' removes only employees whose code is 0.
        Dim WeekOffAttnd As String
        WeekOffAttnd = "0"
        ' SKTime<Node_Id> receives one row per raw punch, with columns Shifts, Date (the punch
        ' date and time), TktNo (the employee code) and Chk set to 'N'. Chk marks punches already
        ' used by the classification passes further down. When strmcode is non-empty it is pasted
        ' into an IN list, so only those codes are read.
        SKCLEAR("SKTime" & Trim(Node_Id), MainCon)
        ' For this company group the punches come from PunchTimeDetails on the TimeSoftServer
        ' linked server, with every column copied and Shifts fixed at 0. The later passes rely on
        ' that table having Date and TktNo columns.
        If Trim(UCase(compcode)) = "ANNAI" Or Trim(UCase(compcode)) = "ANNA0" Or Trim(UCase(compcode)) = "KOVIL" Or Trim(UCase(compcode)) = "HOANN" Then
            If SKCREATE("select 0 Shifts,*,'N' Chk into SKTime" & Trim(Node_Id) & " from " & TimeSoftServer & ".etimetracklite1.dbo.PunchTimeDetails where CONVERT (DATE, [DATE]) between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'  " & IIf(Trim(strmcode) = "", "", " and tktno in(" & strmcode & ")"), MainCon) = False Then
                MsgBox("Generate Error")
                Exit Sub
            End If
        ElseIf Trim(UCase(compcode)) = "SRR55" Then
            If SKCREATE("select (select top 1 Shifts from StaffShifts where ISNULL(de,'')<>'Y' and Oper_Code=D.Oper_Code) Shifts,ATime Date,Oper_Code TktNo, 'N' Chk into SKTime" & Trim(Node_Id) & " from staffattnd D where isnull(de,'')<>'Y' and ADATE between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'  " & IIf(Trim(strmcode) = "", "", " and Oper_Code in(" & strmcode & ")") & " Union All select (select top 1 Shifts from StaffShifts where ISNULL(de,'')<>'Y' and Oper_Code=D.Oper_Code) Shifts,ATime Date,Oper_Code TktNo, 'N' Chk from staffattnd D where isnull(de,'')<>'Y' and Oper_Code in(select Oper_Code from StaffShifts where ISNULL(de,'')<>'Y' and shifts in(1)) and ADATE='" & Format(DateAdd(DateInterval.Day, 1, DtpToDate.Value), "dd/MMM/yyyy") & "' " & IIf(Trim(strmcode) = "", "", " and Oper_Code in(" & strmcode & ")"), MainCon) = False Then
                MsgBox("Generate Error")
                Exit Sub
            End If
        ElseIf Trim(UCase(compcode)) = "SRR74" Then
            If SKCREATE("select (select top 1 Shifts from StaffShifts where ISNULL(de,'')<>'Y' and Oper_Code=D.Oper_Code and RDate<=D.ADate Order by RDate Desc) Shifts,ATime Date,Oper_Code TktNo, 'N' Chk into SKTime" & Trim(Node_Id) & " from staffattnd D where isnull(de,'')<>'Y' and ADATE between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'  " & IIf(Trim(strmcode) = "", "", " and Oper_Code in(" & strmcode & ")") & " Union All select (select top 1 Shifts from StaffShifts where ISNULL(de,'')<>'Y' and Oper_Code=D.Oper_Code and RDate<=D.ADate Order by RDate Desc) Shifts,ATime Date,Oper_Code TktNo, 'N' Chk from staffattnd D where isnull(de,'')<>'Y' and ADATE='" & Format(DateAdd(DateInterval.Day, 1, DtpToDate.Value), "dd/MMM/yyyy") & "' " & IIf(Trim(strmcode) = "", "", " and Oper_Code in(" & strmcode & ")"), MainCon) = False Then
                MsgBox("Generate Error")
                Exit Sub
            End If
        Else
            If SKCREATE("select 0 Shifts,ATime Date,Oper_Code TktNo, 'N' Chk into SKTime" & Trim(Node_Id) & " from staffattnd where isnull(de,'')<>'Y' and ADATE between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'  " & IIf(Trim(strmcode) = "", "", " and Oper_Code in(" & strmcode & ")"), MainCon) = False Then
                MsgBox("Generate Error")
                Exit Sub
            End If
        End If
        ' SRR55 swaps shifts 1 and 2 on punches after the 15th of the month. The first update
        ' marks the rows it turned into shift 2 with Chk='Y', so the second update, which turns
        ' shift 2 into 1, skips them. Without the marker every swapped row would be switched back.
        If Trim(UCase(compcode)) = "SRR55" Then
            If SKCREATE("update SKTime" & Trim(Node_Id) & " set shifts=2,Chk='Y' where shifts=1 and day(date) >15  ", MainCon) = False Then
                MsgBox("Generate Error")
                Exit Sub
            End If
            If SKCREATE("update SKTime" & Trim(Node_Id) & " set shifts=1 where shifts=2 and day(date) >15 and isnull(Chk,'')<>'Y' ", MainCon) = False Then
                MsgBox("Generate Error")
                Exit Sub
            End If
            ' Chk must return to 'N' before the classification passes, because they treat Chk='Y'
            ' as an already used punch. Otherwise the rows swapped above would be ignored.
            If SKCREATE("update SKTime" & Trim(Node_Id) & " set Chk='N' ", MainCon) = False Then
                MsgBox("Generate Error")
                Exit Sub
            End If
            ' Shift-2 punches with an hour from 8 to 11 (08:00 to 11:59) are moved back one day,
            ' so the morning end of an overnight shift groups with the evening it started. For
            ' example, 09:15 on the 10th becomes 09:15 on the 9th.
            If SKCREATE("update SKTime" & Trim(Node_Id) & " set Date=DATEADD(DAY,-1,date) where shifts=2  and datepart(hour, date) BETWEEN 8 and 11  ", MainCon) = False Then
                MsgBox("Generate Error")
                Exit Sub
            End If
        ElseIf Trim(UCase(compcode)) = "SRR74" Then
            If SKCREATE("update SKTime" & Trim(Node_Id) & " set Chk='N' ", MainCon) = False Then
                MsgBox("Generate Error")
                Exit Sub
            End If
        End If
        SKCLEAR("SKAttnd" & Node_Id, MainCon)
        ' Each of the four passes below inserts its own rows into SKAttnd with just one of InTime,
        ' OutTime, LOut or LIn filled. SKAttndNew later merges them per employee and date with
        ' MAX(), which ignores the NULLs.
        If SKCREATE("Create Table SKAttnd" & Node_Id & "(Rno int identity(1,1),Gender Varchar(20),MCode Decimal(20,5),ADate smalldatetime,OutTime datetime,TDay int,TMon int,TYear int,InTime datetime,LOut datetime,LIn datetime,Count int,Shifts int)", MainCon) = False Then
            MsgBox("Generate Error")
            Exit Sub
        End If
        ' Pass 1 takes the earliest unused punch per employee, calendar day and shift as InTime.
        ' Grouping is by the punch's day, month and year, so punches on either side of midnight
        ' land in separate groups unless moved beforehand as SRR55 does.
        If SKCREATE("insert into SKAttnd" & Node_Id & "(MCode,InTime,TDay,Tmon,Tyear,Shifts) select TktNo,Min(Date) FDate,day(Date) TDay,MONTH(Date) Tmon,YEAR(Date) TYear,Shifts  from SKTime" & Node_Id & " where isnull(Chk,'')<>'Y' group by day(Date),MONTH(Date),YEAR(Date),Tktno,Shifts", MainCon) = False Then
            MsgBox("Generate Error")
            Exit Sub
        End If
        ' Every SKTime punch whose employee and exact date-time equal an InTime is marked used, so
        ' the next pass cannot take it again. Two identical punches at the same moment are both
        ' consumed here.
        If SKCREATE("update SKTime" & Node_Id & " set chk='Y' from SKTime" & Node_Id & " A,SKAttnd" & Node_Id & " B where a.tktno=b.mcode and a.Date=B.InTime", MainCon) = False Then
            MsgBox("Generate Error")
            Exit Sub
        End If
        ' Pass 2 takes the latest remaining punch as OutTime. A day with a single punch has
        ' nothing left at this point, so it ends up with InTime only.
        If SKCREATE("insert into SKAttnd" & Node_Id & "(MCode,OutTime,TDay,Tmon,Tyear,Shifts) select TktNo,MAX(Date) OutTime,day(Date) TDay,MONTH(Date) Tmon,YEAR(Date) TYear,Shifts  from SKTime" & Trim(Node_Id) & " where isnull(Chk,'')<>'Y' group by day(Date),MONTH(Date),YEAR(Date),Tktno,Shifts ", MainCon) = False Then
            MsgBox("Generate Error")
            Exit Sub
        End If
        If SKCREATE("update SKTime" & Node_Id & " set chk='Y' from SKTime" & Node_Id & " A,SKAttnd" & Node_Id & " B where a.tktno=b.mcode and a.Date=B.OutTime", MainCon) = False Then
            MsgBox("Generate Error")
            Exit Sub
        End If
        ' Passes 3 and 4 repeat the pattern on what is left: the earliest becomes LOut, then the
        ' latest becomes LIn. Punches 09:00, 13:00, 14:00 and 18:00 give In 09:00, Out 18:00, LOut
        ' 13:00 and LIn 14:00. Three punches fill In, Out and LOut. With five or more, those
        ' between LOut and LIn are never classified.
        If SKCREATE("insert into SKAttnd" & Node_Id & " (MCode,LOut,TDay,Tmon,Tyear,Shifts) select TktNo,Min(Date) FDate,day(Date) TDay,MONTH(Date) Tmon,YEAR(Date) TYear,Shifts  from SKTime" & Node_Id & " where isnull(Chk,'')<>'Y' group by day(Date),MONTH(Date),YEAR(Date),Tktno,Shifts", MainCon) = False Then
            MsgBox("Generate Error")
            Exit Sub
        End If
        If SKCREATE("update SKTime" & Node_Id & " set chk='Y' from SKTime" & Node_Id & " A,SKAttnd" & Node_Id & " B where a.tktno=b.mcode and a.Date=B.LOut", MainCon) = False Then
            MsgBox("Generate Error")
            Exit Sub
        End If
        If SKCREATE("insert into SKAttnd" & Node_Id & " (MCode,LIn,TDay,Tmon,Tyear,Shifts) select TktNo,Max(Date) FDate,day(Date) TDay,MONTH(Date) Tmon,YEAR(Date) TYear,Shifts  from SKTime" & Node_Id & " where isnull(Chk,'')<>'Y' group by day(Date),MONTH(Date),YEAR(Date),Tktno,Shifts", MainCon) = False Then
            MsgBox("Generate Error")
            Exit Sub
        End If
        If SKCREATE("update SKTime" & Node_Id & " set chk='Y' from SKTime" & Node_Id & " A,SKAttnd" & Node_Id & " B where a.tktno=b.mcode and a.Date=B.LIn", MainCon) = False Then
            MsgBox("Generate Error")
            Exit Sub
        End If
        ' ADate is rebuilt as a yyyymmdd string, with a leading zero added to one-digit months and
        ' days, then converted to smalldatetime. For example, TMon 3 and TDay 7 give the year
        ' followed by "0307".
        If SKCREATE("UpDate SKAttnd" & Node_Id & " set ADate=convert (smalldatetime,CONVERT(varchar(20),cast(Tyear as varchar(4)) +  (case when LEN(tmon)=1 then '0' else '' end)+cast(TMon as varchar(2)) + (case when LEN(tday)=1 then '0'  else '' end)+cast(TDay as varchar(2))))", MainCon) = False Then
            MsgBox("Generate Error")
            Exit Sub
        End If
        If SKCREATE("UpDate SKAttnd" & Node_Id & " set Count=0", MainCon) = False Then
            MsgBox("Generate Error")
            Exit Sub
        End If
        ' SKAttndNew<Node_Id> collapses the SKAttnd rows to one row per employee, date and shift
        ' group by taking MAX of each time. The inner join to the staff master drops punches whose
        ' code has no master row.
        SKCLEAR("SKAttndNew" & Node_Id, MainCon)
        If Trim(UCase(compcode)) = "ANNAI" Or Trim(UCase(compcode)) = "ANNA0" Or Trim(UCase(compcode)) = "KOVIL" Or Trim(UCase(compcode)) = "HOANN" Then
            ' This company group gets Extra as a 0/1 evening flag. CONVERT style 100 ends in a
            ' clock such as " 9:55PM"; taking the right 7 characters and trimming leaves "9:55PM",
            ' which converts to that time on SQL Server's base date, so only clock times are
            ' compared. Males need a last punch after 22:27. Females always get 1 unless
            ' ChkFemaleTime is checked, in which case they need one after 21:55. Staff with an
            ' empty designation are dropped.
            StrStr = "select 0 Shifts,0 LunExtra,(case when E.Gender='Female' " & IIf(ChkFemaleTime.Checked = True, " and convert(datetime,LTrim(Right(CONVERT(VARCHAR(20), max(OutTime), 100),7)))>'1900-01-01 21:55:00.000' ", "") & " then 1 when E.Gender='Male' and convert(datetime,LTrim(Right(CONVERT(VARCHAR(20), max(OutTime), 100),7)))>'1900-01-01 22:27:00.000' then 1 else 0 end) Extra," & "ADate,E.Employeename MName,E.Designation,(select CompanySName " & "from " & TimeSoftServer & ".etimetracklite1.dbo.companies where companyid=e.companyid)Branch,MCode,MAX(InTime) InTime,MAX(LOut) LOut,MAX(LIn) LIn,MAX(OutTime) OutTime into" & " SKAttndNew" & Node_Id & " from SKAttnd" & Node_Id & " S " &
                    "inner join " & TimeSoftServer & ".etimetracklite1.dbo.Employees E "
            StrStr = StrStr & " on E.Employeecode=mcode where ISNULL(designation,'')<>'' "
            StrStr = StrStr & " group by E.Gender,Mcode,ADate,E.Employeename,E.Designation,e.companyid "
        Else
            ' When TxtExTime holds a number other than 0, the UNION ALL gives DtpExDate different
            ' scheduled times. Rows on other dates keep FInTime. Rows on that date get FInTime
            ' pushed later by that many minutes, so with 30 minutes a 09:30 start becomes 10:00
            ' and lateness that day is measured from 10:00.
            If Val(TxtExTime.Text) <> 0 Then
                StrStr = "select isnull(S.Shifts,0) Shifts,0 LunExtra,0 Extra,ADate,E.Opername MName,(select top 1 Designation from Designation where Designationcode=E.DesignationCode) Designation,(select top 1 Branch from Branch where BranchCode=(select top 1 Branch from OperDepartment where isnull(enddate,'')='' and Oper_Code=S.MCode)) Branch,MCode,MAX(InTime) InTime,MAX(LOut) LOut,MAX(LIn) LIn,MAX(OutTime) OutTime,E.FInTime FInTimes,E.FOutTime FOutTimes,E.SInTime SInTimes,E.SOutTime SOutTimes,E.LunchHrs into" & " SKAttndNew" & Node_Id & " from SKAttnd" & Node_Id & " S " &
                  "inner join " & "Operator E "
                StrStr = StrStr & " on E.Oper_code=mcode where ISNULL(de,'')<>'Y' and isnull(ADate,'') <>'" & Format(DtpExDate.Value, "dd/MMM/yyyy") & "' "
                StrStr = StrStr & " group by S.Shifts,Mcode,ADate,E.OperName,E.DesignationCode,E.FInTime,E.FOutTime,E.SInTime,E.SOutTime,E.LunchHrs "
                StrStr = StrStr & " Union All "
                StrStr = StrStr & " select isnull(S.Shifts,0) Shifts,0 LunExtra,0 Extra,ADate,E.Opername MName,(select top 1 Designation from Designation where Designationcode=E.DesignationCode) Designation,(select top 1 Branch from Branch where BranchCode=(select top 1 Branch from OperDepartment where isnull(enddate,'')='' and Oper_Code=S.MCode)) Branch,MCode,MAX(InTime) InTime,MAX(LOut) LOut,MAX(LIn) LIn,MAX(OutTime) OutTime,DATEADD(MINUTE," & Val(TxtExTime.Text) & ",E.FInTime) FInTimes,E.FOutTime FOutTimes,E.SInTime SInTimes,E.SOutTime SOutTimes,E.LunchHrs from" & " SKAttnd" & Node_Id & " S " &
                  "inner join " & "Operator E "
                StrStr = StrStr & " on E.Oper_code=mcode where ISNULL(de,'')<>'Y' and isnull(ADate,'') ='" & Format(DtpExDate.Value, "dd/MMM/yyyy") & "' "
                StrStr = StrStr & " group by S.Shifts,Mcode,ADate,E.OperName,E.DesignationCode,E.FInTime,E.FOutTime,E.SInTime,E.SOutTime,E.LunchHrs "
            Else
                ' With no extra minutes a single select copies the scheduled times. S.Shifts is
                ' part of the GROUP BY, so an employee-day whose punches carry two shift numbers
                ' yields two rows.
                StrStr = "select isnull(S.Shifts,0) Shifts,0 LunExtra,0 Extra,ADate,E.Opername MName,(select top 1 Designation from Designation where Designationcode=E.DesignationCode) Designation,(select top 1 Branch from Branch where BranchCode=(select top 1 Branch from OperDepartment where isnull(enddate,'')='' and Oper_Code=S.MCode)) Branch,MCode,MAX(InTime) InTime,MAX(LOut) LOut,MAX(LIn) LIn,MAX(OutTime) OutTime,E.FInTime FInTimes,E.FOutTime FOutTimes,E.SInTime SInTimes,E.SOutTime SOutTimes,E.LunchHrs into" & " SKAttndNew" & Node_Id & " from SKAttnd" & Node_Id & " S " &
                  "inner join " & "Operator E "
                StrStr = StrStr & " on E.Oper_code=mcode where ISNULL(de,'')<>'Y' "
                StrStr = StrStr & " group by S.Shifts,Mcode,ADate,E.OperName,E.DesignationCode,E.FInTime,E.FOutTime,E.SInTime,E.SOutTime,E.LunchHrs "
            End If
        End If

        If SKCREATE(StrStr, MainCon) = False Then
            MsgBox("Generate Error")
            Exit Sub
        End If
        ' ShiftDetails is added empty. Only the SRR74 branch further down fills it.
        If SKCREATE("Alter Table SKAttndNew" & Trim(Node_Id) & " Add ShiftDetails varchar(50) ", MainCon) = False Then
            MsgBox("Generate Error")
            Exit Sub
        End If

        ' This company group keeps the evening flag computed above. Every other company resets
        ' Extra to 0, because each lateness rule below only writes rows whose Extra is still 0 and
        ' always writes a nonzero value, so the first rule that matches a row wins.
        If Trim(UCase(compcode)) = "ANNAI" Or Trim(UCase(compcode)) = "ANNA0" Or Trim(UCase(compcode)) = "KOVIL" Or Trim(UCase(compcode)) = "HOANN" Then

        Else
            StrStr = "update SKAttndNew" & Node_Id & " set extra=0"
            If SKCREATE(StrStr, MainCon) = False Then
                MsgBox("Generate Error")
                Exit Sub
            End If
            If Trim(UCase(compcode)) = "SRR55" Then
                ' SRR55, shift 2, day 16. DATEADD(DAY, DATEDIFF(day, X, Y), X) moves X's clock
                ' time onto Y's date: a 09:30 reference and an InTime of 07:50 on the 16th give
                ' 09:30 on the 16th. If the punch is NULL the result is NULL. Setting Extra=1
                ' hides these rows from the next update, and the reset further down clears the
                ' mark.
                StrStr = "update skattndnew" & Node_Id & " set Extra=1,FInTimes=DATEadd(DAY,DATEDIFF(day,'2016-10-08 09:30:00.000',InTime),'2016-10-08 09:30:00.000'),FOutTimes=DATEadd(DAY,DATEDIFF(day,FOutTimes,LOut),FOutTimes),SInTimes=DATEadd(DAY,DATEDIFF(day,SInTimes,LIn),SInTimes),SOutTimes=DATEadd(DAY,DATEDIFF(day,'2016-10-08 14:25:00.000',OutTime),'2016-10-08 14:25:00.000') where isnull(Shifts,0)=2 and isnull(Extra,0)=0 and day(ADate) in(16) "
                If SKCREATE(StrStr, MainCon) = False Then
                    MsgBox("Generate Error")
                    Exit Sub
                End If

                ' The other shift-2 rows get their scheduled times moved onto their own punch
                ' dates. SQL Server evaluates every SET expression on the values from before the
                ' update, so SOutTimes takes the original SInTimes clock time on OutTime's date.
                StrStr = "update skattndnew" & Node_Id & " set FInTimes=DATEadd(DAY,DATEDIFF(day,FInTimes,InTime),FInTimes),FOutTimes=DATEadd(DAY,DATEDIFF(day,FOutTimes,LOut),FOutTimes),SInTimes=DATEadd(DAY,DATEDIFF(day,SInTimes,LIn),SInTimes),SOutTimes=DATEadd(DAY,DATEDIFF(day,SInTimes,OutTime),SInTimes) where isnull(Shifts,0)=2  and isnull(Extra,0)=0 "
                If SKCREATE(StrStr, MainCon) = False Then
                    MsgBox("Generate Error")
                    Exit Sub
                End If
                ' Rows not on shift 2 have each scheduled time moved onto the date of its matching
                ' punch (FInTimes to InTime, FOutTimes to LOut, SInTimes to LIn, SOutTimes to
                ' OutTime).
                StrStr = "update skattndnew" & Node_Id & " set FInTimes=DATEadd(DAY,DATEDIFF(day,FInTimes,InTime),FInTimes),FOutTimes=DATEadd(DAY,DATEDIFF(day,FOutTimes,LOut),FOutTimes),SInTimes=DATEadd(DAY,DATEDIFF(day,SInTimes,LIn),SInTimes),SOutTimes=DATEadd(DAY,DATEDIFF(day,SOutTimes,OutTime),SOutTimes) where isnull(shifts,0) not in(2)  and isnull(Extra,0)=0 "
                If SKCREATE(StrStr, MainCon) = False Then
                    MsgBox("Generate Error")
                    Exit Sub
                End If
                ' Extra goes back to 0 everywhere, clearing the day-16 marker, before the lateness
                ' rules run.
                StrStr = "update SKAttndNew" & Node_Id & " set extra=0"
                If SKCREATE(StrStr, MainCon) = False Then
                    MsgBox("Generate Error")
                    Exit Sub
                End If
                ' A full four-punch day that is not on shift 2 and started 15 or more minutes
                ' after FInTimes gets minus the minutes late. For example, FInTimes 09:30 and
                ' InTime 09:50 give -20. Arrivals 14 minutes late or earlier leave Extra at 0 for
                ' later rules.
                StrStr = "update skattndnew" & Node_Id & " set Extra=isnull(DATEDIFF(MINUTE,FInTimes,InTime),0)*-1 where isnull(Extra,0)=0 and ISNULL(InTime,'')<>'' and   ISNULL(LOut,'')<>'' and  ISNULL(LIn,'')<>'' and  ISNULL(OutTime,'')<>'' and DATEDIFF(MINUTE,FInTimes,InTime)>=15  and isnull(Shifts,0) not in(2) "
                If SKCREATE(StrStr, MainCon) = False Then
                    MsgBox("Generate Error")
                    Exit Sub
                End If
                ' A day with no LIn, arriving 10 to 120 minutes after FInTimes, is scored against
                ' the morning start in the same way.
                StrStr = "update skattndnew" & Node_Id & " set Extra=isnull(Extra,0)+isnull(DATEDIFF(MINUTE,FInTimes,InTime),0)*-1 where isnull(Extra,0)=0 and ISNULL(InTime,'')<>'' and  ISNULL(LIn,'')='' and DATEDIFF(MINUTE,FInTimes,InTime)>=10 and DATEDIFF(MINUTE,FInTimes,InTime) <=120  and isnull(Shifts,0) not in(2) "
                If SKCREATE(StrStr, MainCon) = False Then
                    MsgBox("Generate Error")
                    Exit Sub
                End If
                ' A day with no LIn whose InTime is more than 120 minutes after FInTimes counts as
                ' an afternoon arrival and is measured from SInTimes instead. For example,
                ' FInTimes 09:30, SInTimes 14:00 and InTime 14:20 give -20.
                StrStr = "update skattndnew" & Node_Id & " set Extra=isnull(Extra,0)+isnull(DATEDIFF(MINUTE,SInTimes,InTime),0)*-1 where isnull(Extra,0)=0 and ISNULL(InTime,'')<>'' and  ISNULL(LIn,'')='' and DATEDIFF(MINUTE,SInTimes,InTime)>=10 and DATEDIFF(MINUTE,FInTimes,InTime) >120  and isnull(Shifts,0) not in(2) "
                If SKCREATE(StrStr, MainCon) = False Then
                    MsgBox("Generate Error")
                    Exit Sub
                End If
                ' These two rules cover a LIn with no InTime. They measure from LIn, using
                ' FInTimes within 120 minutes and SInTimes beyond that.
                StrStr = "update skattndnew" & Node_Id & " set Extra=isnull(Extra,0)+isnull(DATEDIFF(MINUTE,FInTimes,Lin),0)*-1 where isnull(Extra,0)=0 and ISNULL(InTime,'')='' and  ISNULL(LIn,'')<>'' and DATEDIFF(MINUTE,FInTimes,Lin)>=10 and DATEDIFF(MINUTE,FInTimes,Lin) <=120  and isnull(Shifts,0) not in(2) "
                If SKCREATE(StrStr, MainCon) = False Then
                    MsgBox("Generate Error")
                    Exit Sub
                End If
                StrStr = "update skattndnew" & Node_Id & " set Extra=isnull(Extra,0)+isnull(DATEDIFF(MINUTE,SInTimes,Lin),0)*-1 where isnull(Extra,0)=0 and ISNULL(InTime,'')='' and  ISNULL(LIn,'')<>'' and DATEDIFF(MINUTE,SInTimes,Lin)>=10 and DATEDIFF(MINUTE,FInTimes,Lin) >120  and isnull(Shifts,0) not in(2) "
                If SKCREATE(StrStr, MainCon) = False Then
                    MsgBox("Generate Error")
                    Exit Sub
                End If
                ' LunExtra is minus the lunch minutes beyond LunchHrs, so LunchHrs is used as a
                ' number of minutes. LOut 13:00, LIn 13:50 and LunchHrs 30 give 50-30 = 20, stored
                ' as -20. Only four-punch days with LunchHrs above 0 and some overrun are scored.
                StrStr = "update skattndnew" & Node_Id & " set LunExtra=((isnull(DATEDIFF(MINUTE,LOut,Lin),0)-ISNULL(lunchhrs,0))*-1) where ISNULL(InTime,'')<>'' and   ISNULL(LOut,'')<>'' and  ISNULL(LIn,'')<>'' and  ISNULL(OutTime,'')<>'' and isnull(DATEDIFF(MINUTE,LOut,Lin),0)-ISNULL(lunchhrs,0)>0 and isnull(LunchHrs,0)>0  and isnull(Shifts,0) not in(2) "
                If SKCREATE(StrStr, MainCon) = False Then
                    MsgBox("Generate Error")
                    Exit Sub
                End If
                ' A shift-2 row that still has Extra 0 and whose OutTime is 15 or more minutes
                ' after SOutTimes gets minus that difference, for example SOutTimes 14:25 and
                ' OutTime 14:45 give -20. The next rule scores late arrival only for shift-2 rows
                ' this one left at 0.
                StrStr = "update skattndnew" & Node_Id & " set Extra=isnull(DATEDIFF(MINUTE,SOutTimes,OutTime),0)*-1 where isnull(Extra,0)=0 and ISNULL(InTime,'')<>'' and ISNULL(OutTime,'')<>'' and DATEDIFF(MINUTE,SOutTimes,OutTime)>=15  and Shifts=2 "
                If SKCREATE(StrStr, MainCon) = False Then
                    MsgBox("Generate Error")
                    Exit Sub
                End If
                StrStr = "update skattndnew" & Node_Id & " set Extra=isnull(DATEDIFF(MINUTE,FInTimes,InTime),0)*-1 where isnull(Extra,0)=0 and ISNULL(InTime,'')<>'' and ISNULL(OutTime,'')<>'' and DATEDIFF(MINUTE,FInTimes,InTime)>=15  and Shifts=2 "
                If SKCREATE(StrStr, MainCon) = False Then
                    MsgBox("Generate Error")
                    Exit Sub
                End If
            ElseIf Trim(UCase(compcode)) = "SRR74" Then
                ' SRR74 only aligns scheduled times to the punch dates, using the same shift-2 and
                ' non-shift-2 forms as SRR55. It then sets Extra to 0 and applies no lateness
                ' rule, so SRR74 reports no Over minutes.
                StrStr = "update skattndnew" & Node_Id & " set FInTimes=DATEadd(DAY,DATEDIFF(day,FInTimes,InTime),FInTimes),FOutTimes=DATEadd(DAY,DATEDIFF(day,FOutTimes,LOut),FOutTimes),SInTimes=DATEadd(DAY,DATEDIFF(day,SInTimes,LIn),SInTimes),SOutTimes=DATEadd(DAY,DATEDIFF(day,SInTimes,OutTime),SInTimes) where isnull(Shifts,0)=2  and isnull(Extra,0)=0 "
                If SKCREATE(StrStr, MainCon) = False Then
                    MsgBox("Generate Error")
                    Exit Sub
                End If
                StrStr = "update skattndnew" & Node_Id & " set FInTimes=DATEadd(DAY,DATEDIFF(day,FInTimes,InTime),FInTimes),FOutTimes=DATEadd(DAY,DATEDIFF(day,FOutTimes,LOut),FOutTimes),SInTimes=DATEadd(DAY,DATEDIFF(day,SInTimes,LIn),SInTimes),SOutTimes=DATEadd(DAY,DATEDIFF(day,SOutTimes,OutTime),SOutTimes) where isnull(shifts,0) not in(2)  and isnull(Extra,0)=0 "
                If SKCREATE(StrStr, MainCon) = False Then
                    MsgBox("Generate Error")
                    Exit Sub
                End If
                StrStr = "update SKAttndNew" & Node_Id & " set extra=0"
                If SKCREATE(StrStr, MainCon) = False Then
                    MsgBox("Generate Error")
                    Exit Sub
                End If

            Else
                ' All other companies move every scheduled time onto the row's ADate rather than
                ' onto a punch date, so each comparison below is on the attendance day.
                StrStr = "update skattndnew" & Node_Id & " set FInTimes=DATEadd(DAY,DATEDIFF(day,FInTimes,ADate),FInTimes),FOutTimes=DATEadd(DAY,DATEDIFF(day,FOutTimes,ADate),FOutTimes),SInTimes=DATEadd(DAY,DATEDIFF(day,SInTimes,ADate),SInTimes),SOutTimes=DATEadd(DAY,DATEDIFF(day,SOutTimes,ADate),SOutTimes)"
                If SKCREATE(StrStr, MainCon) = False Then
                    MsgBox("Generate Error")
                    Exit Sub
                End If
                ' A day with only InTime and OutTime is read as half a day. An InTime less than
                ' 120 minutes after FInTimes turns OutTime into LOut (morning half). One more than
                ' 120 minutes after turns InTime into LIn (afternoon half). With FInTimes 09:30,
                ' punches 09:40 and 13:05 become In and LOut, while 14:00 and 18:30 become LIn and
                ' Out. Exactly 120 minutes changes nothing.
                StrStr = "update skattndnew" & Trim(Node_Id) & " set LOut=OutTime,OutTime=Null where isnull(OutTime,'')<>'' and isnull(LOut,'')='' and isnull(LIn,'')='' and isnull(InTime,'')<>'' and DATEDIFF(MINUTE,FInTimes,InTime)<120"
                If SKCREATE(StrStr, MainCon) = False Then
                    MsgBox("Generate Error")
                    Exit Sub
                End If
                StrStr = "update skattndnew" & Trim(Node_Id) & " set LIn=InTime,InTime=Null where isnull(OutTime,'')<>'' and isnull(LOut,'')='' and isnull(LIn,'')='' and isnull(InTime,'')<>'' and DATEDIFF(MINUTE,FInTimes,InTime)>120"
                If SKCREATE(StrStr, MainCon) = False Then
                    MsgBox("Generate Error")
                    Exit Sub
                End If

                ' For these company codes a four-punch day 1 to 5 minutes late gets a fixed -200,
                ' and one 6 or more minutes late gets -400. Both apply only if InTime is at or
                ' before 10:40 on its own day. The division by 10 below turns these into -20 and
                ' -40. The -200 update runs inside this block, and the -400 one runs after the If.
                If Trim(UCase(compcode)) = "SRR09" Or Trim(UCase(compcode)) = "SRR99" Or Trim(UCase(compcode)) = "SRR13" Or Trim(UCase(compcode)) = "SRR14" Or Trim(UCase(compcode)) = "SRR18" Or Trim(UCase(compcode)) = "SRR15" Or Trim(UCase(compcode)) = "SRR16" Or Trim(UCase(compcode)) = "SRR17" Or Trim(UCase(compcode)) = "SRR19" Or Trim(UCase(compcode)) = "SRR20" Then
                    StrStr = "update skattndnew" & Node_Id & " set Extra=-200 where isnull(Extra,0)=0 and ISNULL(InTime,'')<>'' and   ISNULL(LOut,'')<>'' and  ISNULL(LIn,'')<>'' and  ISNULL(OutTime,'')<>'' and DATEDIFF(MINUTE,FInTimes,InTime)>=1 and DATEDIFF(MINUTE,FInTimes,InTime)<=5  and InTime <=CONVERT(VARCHAR(10), InTime, 120) + ' 10:40:00.000' "
                    If SKCREATE(StrStr, MainCon) = False Then
                        MsgBox("Generate Error")
                        Exit Sub
                    End If
                    StrStr = "update skattndnew" & Node_Id & " set Extra=-400 where isnull(Extra,0)=0 and ISNULL(InTime,'')<>'' and   ISNULL(LOut,'')<>'' and  ISNULL(LIn,'')<>'' and  ISNULL(OutTime,'')<>'' and DATEDIFF(MINUTE,FInTimes,InTime)>=6  and InTime <=CONVERT(VARCHAR(10), InTime, 120) + ' 10:40:00.000' "
                Else
                    ' Other companies record minus the actual minutes late for four-punch days at
                    ' least 10 minutes late, but only if InTime is at or before 10:50.
                    StrStr = "update skattndnew" & Node_Id & " set Extra=isnull(DATEDIFF(MINUTE,FInTimes,InTime),0)*-1 where isnull(Extra,0)=0 and ISNULL(InTime,'')<>'' and   ISNULL(LOut,'')<>'' and  ISNULL(LIn,'')<>'' and  ISNULL(OutTime,'')<>'' and DATEDIFF(MINUTE,FInTimes,InTime)>=10  and InTime <=CONVERT(VARCHAR(10), InTime, 120) + ' 10:50:00.000' "
                End If
                If SKCREATE(StrStr, MainCon) = False Then
                    MsgBox("Generate Error")
                    Exit Sub
                End If
                ' These four rules score part days (missing LIn or missing InTime) the same way as
                ' the SRR55 versions above, but without the shift filter.
                StrStr = "update skattndnew" & Node_Id & " set Extra=isnull(Extra,0)+isnull(DATEDIFF(MINUTE,FInTimes,InTime),0)*-1 where isnull(Extra,0)=0 and ISNULL(InTime,'')<>'' and  ISNULL(LIn,'')='' and DATEDIFF(MINUTE,FInTimes,InTime)>=10 and DATEDIFF(MINUTE,FInTimes,InTime) <=120 "
                If SKCREATE(StrStr, MainCon) = False Then
                    MsgBox("Generate Error")
                    Exit Sub
                End If
                StrStr = "update skattndnew" & Node_Id & " set Extra=isnull(Extra,0)+isnull(DATEDIFF(MINUTE,SInTimes,InTime),0)*-1 where isnull(Extra,0)=0 and ISNULL(InTime,'')<>'' and  ISNULL(LIn,'')='' and DATEDIFF(MINUTE,SInTimes,InTime)>=10 and DATEDIFF(MINUTE,FInTimes,InTime) >120 "
                If SKCREATE(StrStr, MainCon) = False Then
                    MsgBox("Generate Error")
                    Exit Sub
                End If
                StrStr = "update skattndnew" & Node_Id & " set Extra=isnull(Extra,0)+isnull(DATEDIFF(MINUTE,FInTimes,Lin),0)*-1 where isnull(Extra,0)=0 and ISNULL(InTime,'')='' and  ISNULL(LIn,'')<>'' and DATEDIFF(MINUTE,FInTimes,Lin)>=10 and DATEDIFF(MINUTE,FInTimes,Lin) <=120 "
                If SKCREATE(StrStr, MainCon) = False Then
                    MsgBox("Generate Error")
                    Exit Sub
                End If
                StrStr = "update skattndnew" & Node_Id & " set Extra=isnull(Extra,0)+isnull(DATEDIFF(MINUTE,SInTimes,Lin),0)*-1 where isnull(Extra,0)=0 and ISNULL(InTime,'')='' and  ISNULL(LIn,'')<>'' and DATEDIFF(MINUTE,SInTimes,Lin)>=10 and DATEDIFF(MINUTE,FInTimes,Lin) >120 "
                If SKCREATE(StrStr, MainCon) = False Then
                    MsgBox("Generate Error")
                    Exit Sub
                End If
                ' Lunch overrun of 10 minutes or more is added to Extra rather than to LunExtra.
                ' There is no Extra=0 filter, so it stacks on any lateness: -15 late plus a
                ' 12-minute overrun gives -27.
                StrStr = "update skattndnew" & Node_Id & " set Extra=isnull(Extra,0)+((isnull(DATEDIFF(MINUTE,LOut,Lin),0)-ISNULL(lunchhrs,0))*-1) where ISNULL(InTime,'')<>'' and   ISNULL(LOut,'')<>'' and  ISNULL(LIn,'')<>'' and  ISNULL(OutTime,'')<>'' and isnull(DATEDIFF(MINUTE,LOut,Lin),0)-ISNULL(lunchhrs,0)>=10 and isnull(LunchHrs,0)>0 "
                If SKCREATE(StrStr, MainCon) = False Then
                    MsgBox("Generate Error")
                    Exit Sub
                End If
                ' Extra is an int column, made from the literal 0 in the SELECT INTO and filled
                ' with DATEDIFF values, so /10 is integer division truncating toward zero. -27
                ' becomes -2, -200 becomes -20, and values from -1 to -9 become 0.
                StrStr = "update skattndnew" & Node_Id & " set Extra=round(isnull(Extra,0)/10,0) where  ISNULL(extra,0)<>0"
                If SKCREATE(StrStr, MainCon) = False Then
                    MsgBox("Generate Error")
                    Exit Sub
                End If
            End If
        End If
        SKCLEAR("Attndchk" & Trim(Node_Id), MainCon)
        ' AttndChk<Node_Id> holds one row per employee and calendar day.
        ' FITime/FOTime/SITime/SOTime are the in, lunch-out, lunch-in and out punches, Coun is the
        ' day credit, Counts is the number of punches, and Extra/LunExtra are the lateness values.
        If SKCREATE("create Table AttndChk" & Trim(Node_Id) & " (Rno Int identity(1,1),Mcode Decimal(20,5),Adate smallDateTime,FITime Datetime,FOTime Datetime,SITime Datetime,SOTime Datetime,Coun Decimal(20,2),Extra decimal(20,2),Counts decimal(7,2),LunExtra decimal(20,2),Shifts int)", MainCon) = False Then
            MsgBox("Generate Error")
            Exit Sub
        End If

        ' Seeding cross-joins the calendar with every staff row, so 20 staff and 30 days give 600
        ' rows. Days without punches keep NULL times and NULL Coun, which the sums later read as
        ' 0. strmcode narrows the staff list in the same way as for the punches.
        If Trim(UCase(compcode)) = "ANNAI" Or Trim(UCase(compcode)) = "ANNA0" Or Trim(UCase(compcode)) = "KOVIL" Or Trim(UCase(compcode)) = "HOANN" Then
            If SKCREATE("Insert into AttndChk" & Trim(Node_Id) & " (MCode,ADate) select B.EmployeeCode,A.TmpADate from SKAttnd1" & Node_Id & " A," & TimeSoftServer & ".etimetracklite1.dbo.Employees B where isnull(B.Employeecode,0)<>0 " & IIf(Trim(strmcode) = "", "", " and B.EmployeeCode in(" & strmcode & ")"), MainCon) = False Then
                MsgBox("Generate Error")
                Exit Sub
            End If

        Else
            If SKCREATE("Insert into AttndChk" & Trim(Node_Id) & " (MCode,ADate) select B.Oper_Code,A.TmpADate from SKAttnd1" & Node_Id & " A,Operator B where isnull(B.de,'')<>'Y' " & IIf(Trim(strmcode) = "", "", " and B.Oper_Code in(" & strmcode & ")"), MainCon) = False Then
                MsgBox("Generate Error")
                Exit Sub
            End If
        End If
        ' SRR74 labels each SKAttndNew day by the clock windows of its first and last punch, or of
        ' its first punch and LOut. None of these updates filters on ShiftDetails, so a later
        ' window overwrites an earlier one. A day with OutTime at 21:00 and LOut at 14:00, for
        ' example, ends as Shift-1. Days matching no window keep NULL.
        If Trim(UCase(compcode)) = "SRR74" Then
            StrStr = "update SKAttndNew" & Trim(Node_Id) & " Set ShiftDetails='Shift-3' where convert(datetime,LTrim(Right(CONVERT(VARCHAR(20), InTime, 100),7))) between '1900-01-01 05:00:00.000' and '1900-01-01 07:00:00.000' and convert(datetime,LTrim(Right(CONVERT(VARCHAR(20), OutTime, 100),7))) between '1900-01-01 20:00:00.000' and '1900-01-01 23:00:00.000'"
            If SKCREATE(StrStr, MainCon) = False Then
                MsgBox("Generate Error")
                Exit Sub
            End If
            StrStr = "update SKAttndNew" & Trim(Node_Id) & " Set ShiftDetails='Shift-3' where convert(datetime,LTrim(Right(CONVERT(VARCHAR(20), InTime, 100),7))) between '1900-01-01 05:00:00.000' and '1900-01-01 07:00:00.000' and convert(datetime,LTrim(Right(CONVERT(VARCHAR(20), LOut, 100),7))) between '1900-01-01 20:00:00.000' and '1900-01-01 23:00:00.000'"
            If SKCREATE(StrStr, MainCon) = False Then
                MsgBox("Generate Error")
                Exit Sub
            End If
            ' A lone punch between 05:00 and 07:00, with no LOut, OutTime or LIn, is also labelled
            ' Shift-3.
            StrStr = "update SKAttndNew" & Trim(Node_Id) & " Set ShiftDetails='Shift-3' where convert(datetime,LTrim(Right(CONVERT(VARCHAR(20), InTime, 100),7))) between '1900-01-01 05:00:00.000' and '1900-01-01 07:00:00.000' and isnull(LOut,'')='' and isnull(OutTime,'')='' and isnull(Lin,'')=''"
            If SKCREATE(StrStr, MainCon) = False Then
                MsgBox("Generate Error")
                Exit Sub
            End If

            StrStr = "update SKAttndNew" & Trim(Node_Id) & " Set ShiftDetails='Shift-1' where convert(datetime,LTrim(Right(CONVERT(VARCHAR(20), InTime, 100),7))) between '1900-01-01 05:00:00.000' and '1900-01-01 07:00:00.000' and convert(datetime,LTrim(Right(CONVERT(VARCHAR(20), OutTime, 100),7))) between '1900-01-01 13:00:00.000' and '1900-01-01 15:00:00.000'"
            If SKCREATE(StrStr, MainCon) = False Then
                MsgBox("Generate Error")
                Exit Sub
            End If
            StrStr = "update SKAttndNew" & Trim(Node_Id) & " Set ShiftDetails='Shift-1' where convert(datetime,LTrim(Right(CONVERT(VARCHAR(20), InTime, 100),7))) between '1900-01-01 05:00:00.000' and '1900-01-01 07:00:00.000' and convert(datetime,LTrim(Right(CONVERT(VARCHAR(20), LOut, 100),7))) between '1900-01-01 13:00:00.000' and '1900-01-01 15:00:00.000'"
            If SKCREATE(StrStr, MainCon) = False Then
                MsgBox("Generate Error")
                Exit Sub
            End If
            StrStr = "update SKAttndNew" & Trim(Node_Id) & " Set ShiftDetails='Shift-2' where convert(datetime,LTrim(Right(CONVERT(VARCHAR(20), InTime, 100),7))) between '1900-01-01 13:00:00.000' and '1900-01-01 15:00:00.000' and convert(datetime,LTrim(Right(CONVERT(VARCHAR(20), OutTime, 100),7))) between '1900-01-01 21:00:00.000' and '1900-01-01 23:00:00.000'"
            If SKCREATE(StrStr, MainCon) = False Then
                MsgBox("Generate Error")
                Exit Sub
            End If
            StrStr = "update SKAttndNew" & Trim(Node_Id) & " Set ShiftDetails='Shift-2' where convert(datetime,LTrim(Right(CONVERT(VARCHAR(20), InTime, 100),7))) between '1900-01-01 13:00:00.000' and '1900-01-01 15:00:00.000' and convert(datetime,LTrim(Right(CONVERT(VARCHAR(20), LOut, 100),7))) between '1900-01-01 21:00:00.000' and '1900-01-01 23:00:00.000'"
            If SKCREATE(StrStr, MainCon) = False Then
                MsgBox("Generate Error")
                Exit Sub
            End If
            StrStr = "update SKAttndNew" & Trim(Node_Id) & " Set ShiftDetails='General Shift' where convert(datetime,LTrim(Right(CONVERT(VARCHAR(20), InTime, 100),7))) between '1900-01-01 08:00:00.000' and '1900-01-01 10:00:00.000' and convert(datetime,LTrim(Right(CONVERT(VARCHAR(20), OutTime, 100),7))) between '1900-01-01 17:00:00.000' and '1900-01-01 19:00:00.000'"
            If SKCREATE(StrStr, MainCon) = False Then
                MsgBox("Generate Error")
                Exit Sub
            End If
            StrStr = "update SKAttndNew" & Trim(Node_Id) & " Set ShiftDetails='General Shift' where convert(datetime,LTrim(Right(CONVERT(VARCHAR(20), InTime, 100),7))) between '1900-01-01 08:00:00.000' and '1900-01-01 10:00:00.000' and convert(datetime,LTrim(Right(CONVERT(VARCHAR(20), LOut, 100),7))) between '1900-01-01 17:00:00.000' and '1900-01-01 19:00:00.000'"
            If SKCREATE(StrStr, MainCon) = False Then
                MsgBox("Generate Error")
                Exit Sub
            End If
            ' Labels map to Shifts 3, 2, 1 and 4, and 0 for no label. A Shift-3 day pairs its
            ' evening punch with the next day's first punch. For someone working 21:00 to 06:00,
            ' day D has punches at 06:00 and 21:00, so FITime becomes 21:00 on D and SOTime the
            ' 06:00 InTime of D+1. Unlike the other branch, full date-times are kept.
            StrStr = "update attndchk" & Trim(Node_Id) & " set Shifts=(Case when ISNULL(ShiftDetails,'')='Shift-3' then 3 when ISNULL(ShiftDetails,'')='Shift-2' then 2 when ISNULL(ShiftDetails,'')='Shift-1' then 1 when ISNULL(ShiftDetails,'')='General Shift' then 4 else 0 end),Extra=isnull(B.Extra,0),LunExtra=isnull(B.LunExtra,0),FITime=convert(datetime,(case when ShiftDetails='Shift-3' then OutTime else InTime end)),FOTime=convert(datetime,(case when ShiftDetails='Shift-3' then Null else LOut end)),SITime=convert(datetime,(case when ShiftDetails='Shift-3' then Null else Lin end)),SOTime=convert(datetime,(case when ShiftDetails='Shift-3' and ISNULL(OutTime,'')<>'' then (Select top 1 InTime from SKAttndNew" & Trim(Node_Id) & " where MCode=B.MCode and ADate=dateadd(D,1,B.Adate)) else OutTime end)) from attndchk" & Trim(Node_Id) & " a,SKAttndNew" & Trim(Node_Id) & " b where a.mcode=b.mcode and a.ADate=B.ADate "
            If SKCREATE(StrStr, MainCon) = False Then
                MsgBox("Generate Error")
                Exit Sub
            End If
        Else
            ' Other companies copy the four times as clock-only values on the base date, using the
            ' same style-100 trick, so the fixed-time literals and the cast-as-time comparisons
            ' below ignore the date.
            StrStr = "update attndchk" & Trim(Node_Id) & " set Shifts=B.Shifts,Extra=isnull(B.Extra,0),LunExtra=isnull(B.LunExtra,0),FITime=convert(datetime,LTrim(Right(CONVERT(VARCHAR(20), B.InTime, 100),7))),FOTime=convert(datetime,LTrim(Right(CONVERT(VARCHAR(20), B.LOut, 100),7))),SITime=convert(datetime,LTrim(Right(CONVERT(VARCHAR(20), B.LIn, 100),7))),SOTime=convert(datetime,LTrim(Right(CONVERT(VARCHAR(20), B.OutTime, 100),7))) from attndchk" & Trim(Node_Id) & " a,SKAttndNew" & Trim(Node_Id) & " b where a.mcode=b.mcode and a.ADate=B.ADate "
            If SKCREATE(StrStr, MainCon) = False Then
                MsgBox("Generate Error")
                Exit Sub
            End If
        End If

        ' Counts is the number of non-empty times (0 to 4). isnull(x,'')<>'' also treats a
        ' clock-only value of exactly midnight as empty, because '' converts to the base date at
        ' 00:00.
        If Trim(UCase(compcode)) = "SRR34" Or Trim(UCase(compcode)) = "SRRM0" Or Trim(UCase(compcode)) = "SRRD2" Or Trim(UCase(compcode)) = "SRR50" Or Trim(UCase(compcode)) = "SRRA2" Or Trim(UCase(compcode)) = "SRR76" Or Trim(UCase(compcode)) = "SRR55" Or Trim(UCase(compcode)) = "SRR74" Or Trim(UCase(compcode)) = "SRR54" Or Trim(UCase(compcode)) = "KPAYR" Then
            StrStr = "update attndchk" & Trim(Node_Id) & " set counts=B.Counts from attndchk" & Trim(Node_Id) & " A ,(select  MCode,ADate,isnull((case when ISNULL(FITime,'')<>'' then 1 else 0 end),0)+isnull((case when ISNULL(SITime,'')<>'' then 1 else 0 end),0)+isnull((case when ISNULL(FOTime,'')<>'' then 1 else 0 end),0)+isnull((case when ISNULL(SOTime,'')<>'' then 1 else 0 end),0) as Counts from attndchk" & Trim(Node_Id) & ") B where A.MCode=B.MCode and A.ADate=B.ADate "
            If SKCREATE(StrStr, MainCon) = False Then
                MsgBox("Generate Error")
                Exit Sub
            End If
        End If
        ' For these company codes a day with exactly one punch gets a full credit of 1 at once,
        ' and every rule after this leaves it alone.
        If Trim(UCase(compcode)) = "SRR34" Or Trim(UCase(compcode)) = "SRRM0" Or Trim(UCase(compcode)) = "SRRD2" Or Trim(UCase(compcode)) = "SRR50" Or Trim(UCase(compcode)) = "SRR76" Then
            StrStr = "update attndchk" & Trim(Node_Id) & " set coun=1 where isnull(counts,0)=1 "
            If SKCREATE(StrStr, MainCon) = False Then
                MsgBox("Generate Error")
                Exit Sub
            End If
        ElseIf Trim(UCase(compcode)) = "SRRA2" Then
            StrStr = "update attndchk" & Trim(Node_Id) & " set coun=1 where isnull(counts,0)=1 "
            If SKCREATE(StrStr, MainCon) = False Then
                MsgBox("Generate Error")
                Exit Sub
            End If
        End If

        ' From here on, each update touches only rows whose Coun is still 0 or NULL, so earlier
        ' rules take precedence. Full-day rules (1) run before half-day rules (.5). For this
        ' company group the arrival window is 08:30 to 10:01 and the leave threshold 18:00. StrStr
        ' is run after the If block.
        If Trim(UCase(compcode)) = "ANNAI" Or Trim(UCase(compcode)) = "ANNA0" Or Trim(UCase(compcode)) = "KOVIL" Or Trim(UCase(compcode)) = "HOANN" Then
            StrStr = "update attndchk" & Trim(Node_Id) & " set coun=1 where Fitime between '1900-01-01 08:30:00.000' and '1900-01-01 10:01:00.000' and fotime >='1900-01-01 18:00:00.000' and isnull(coun,0)=0"
        ElseIf Trim(UCase(compcode)) = "SRR55" Then
            ' SRR55 shift-2 days falling on the 15th get a full day if FITime is at or before
            ' 19:30, and shift-1 days on the 16th if FITime is at or after 02:30.
            StrStr = "update attndchk" & Trim(Node_Id) & " set coun=1 from attndchk" & Trim(Node_Id) & " A where cast(FITime as time) <=cast('1900-01-01 19:30:00.000' as time) and isnull(coun,0)=0 and isnull(Shifts,0) in(2) and day(ADate) in(15) "
            If SKCREATE(StrStr, MainCon) = False Then
                MsgBox("Generate Error")
                Exit Sub
            End If
            StrStr = "update attndchk" & Trim(Node_Id) & " set coun=1 from attndchk" & Trim(Node_Id) & " A where cast(FITime as time) >=cast('1900-01-01 02:30:00.000' as time) and isnull(coun,0)=0 and isnull(Shifts,0) in(1) and day(ADate) in(16) "
            If SKCREATE(StrStr, MainCon) = False Then
                MsgBox("Generate Error")
                Exit Sub
            End If
            ' For SRR55 shift 2, a day counts as full when the first punch is within two hours
            ' after Operator.SInTime and the last punch is at or after FInTime. Casting to time
            ' wraps past midnight, so an SInTime of 23:00 gives a limit of 01:00.
            StrStr = "update attndchk" & Trim(Node_Id) & " set coun=1 from attndchk" & Trim(Node_Id) & " A,Operator B where  A.Mcode=B.Oper_Code and isnull(Fitime,'')<>'' and isnull(sotime,'')<>'' and cast(Fitime as time)<=cast(DATEADD(hour,2,B.SInTime) as time) and cast(Sotime as time) >=cast(B.FInTime as time) and isnull(coun,0)=0 and isnull(Shifts,0) in(2) "
            If SKCREATE(StrStr, MainCon) = False Then
                MsgBox("Generate Error")
                Exit Sub
            End If
            StrStr = "update attndchk" & Trim(Node_Id) & " set coun=1 from attndchk" & Trim(Node_Id) & " A,Operator B where  A.Mcode=B.Oper_Code and isnull(Fitime,'')<>'' and isnull(fotime,'')<>'' and isnull(sitime,'')<>'' and isnull(sotime,'')<>''" & " and cast(Fitime as time)<=cast(DATEADD(hour,2,B.FInTime) as time) and cast(fotime as time) >=cast(B.SOutTime as time) and isnull(coun,0)=0 and isnull(Shifts,0) not in(2) "
        ElseIf Trim(UCase(compcode)) = "SRR74" Then
            ' SRR74 uses the same shift-2 test. For other shifts the arrival must be within two
            ' hours of FInTime and the last punch at or after FOutTime, and only FITime and SOTime
            ' are required.
            StrStr = "update attndchk" & Trim(Node_Id) & " set coun=1 from attndchk" & Trim(Node_Id) & " A,Operator B where  A.Mcode=B.Oper_Code and isnull(Fitime,'')<>'' and isnull(sotime,'')<>'' and cast(Fitime as time)<=cast(DATEADD(hour,2,B.SInTime) as time) and cast(Sotime as time) >=cast(B.FInTime as time) and isnull(coun,0)=0 and isnull(Shifts,0) in(2) "
            If SKCREATE(StrStr, MainCon) = False Then
                MsgBox("Generate Error")
                Exit Sub
            End If
            StrStr = "update attndchk" & Trim(Node_Id) & " set coun=1 from attndchk" & Trim(Node_Id) & " A,Operator B where  A.Mcode=B.Oper_Code and isnull(Fitime,'')<>'' and isnull(sotime,'')<>'' and cast(Fitime as time)<=cast(DATEADD(hour,2,B.FInTime) as time) and cast(Sotime as time) >=cast(B.FOutTime as time) and isnull(coun,0)=0 and isnull(Shifts,0) not in(2) "

        Else
            ' This default full-day rule needs all four punches, arrival no later than FInTime
            ' plus two hours, and the lunch-out punch at or after SOutTime.
            StrStr = "update attndchk" & Trim(Node_Id) & " set coun=1 from attndchk" & Trim(Node_Id) & " A,Operator B where  A.Mcode=B.Oper_Code and isnull(Fitime,'')<>'' and isnull(fotime,'')<>'' and isnull(sitime,'')<>'' and isnull(sotime,'')<>'' and cast(Fitime as time)<=cast(DATEADD(hour,2,B.FInTime) as time) and cast(fotime as time) >=cast(B.SOutTime as time) and isnull(coun,0)=0"
        End If
        If SKCREATE(StrStr, MainCon) = False Then
            MsgBox("Generate Error")
            Exit Sub
        End If
        ' This is the usual full-day rule: all four punches, arrival within the grace period and
        ' the final punch at or after SOutTime. With FInTime 09:30 and SOutTime 18:30, punches
        ' 09:40, 13:00, 14:00 and 18:35 get 1.
        If Trim(UCase(compcode)) = "ANNAI" Or Trim(UCase(compcode)) = "ANNA0" Or Trim(UCase(compcode)) = "KOVIL" Or Trim(UCase(compcode)) = "HOANN" Then
            StrStr = "update attndchk" & Trim(Node_Id) & " set coun=1 where Fitime between '1900-01-01 08:30:00.000' and '1900-01-01 10:01:00.000' and Sotime >='1900-01-01 18:00:00.000' and isnull(coun,0)=0"
        Else
            StrStr = "update attndchk" & Trim(Node_Id) & " set coun=1 from attndchk" & Trim(Node_Id) & " A,Operator B where A.Mcode=B.Oper_Code and  isnull(Fitime,'')<>'' and isnull(fotime,'')<>'' and isnull(sitime,'')<>'' and isnull(sotime,'')<>'' and cast(Fitime as time)<=cast(DATEADD(hour,2,B.FInTime) as time) and cast(Sotime as time) >=cast(B.SOutTime as time) and isnull(coun,0)=0"
        End If
        If SKCREATE(StrStr, MainCon) = False Then
            MsgBox("Generate Error")
            Exit Sub
        End If
        ' The next two rules use the lunch-in punch SITime as the arrival, checked against SInTime
        ' plus two hours. This credits days whose earliest valid punch is afternoon-in.
        If Trim(UCase(compcode)) = "ANNAI" Or Trim(UCase(compcode)) = "ANNA0" Or Trim(UCase(compcode)) = "KOVIL" Or Trim(UCase(compcode)) = "HOANN" Then
            StrStr = "update attndchk" & Trim(Node_Id) & " set coun=1 where Sitime between '1900-01-01 08:30:00.000' and '1900-01-01 10:01:00.000' and fotime >='1900-01-01 18:00:00.000' and isnull(coun,0)=0"
        Else
            StrStr = "update attndchk" & Trim(Node_Id) & " set coun=1 from attndchk" & Trim(Node_Id) & " A,Operator B where  A.Mcode=B.Oper_Code and isnull(Fitime,'')<>'' and isnull(fotime,'')<>'' and isnull(sitime,'')<>'' and isnull(sotime,'')<>'' and cast(Sitime as time)<=cast(DATEADD(hour,2,B.SInTime) as time) and cast(fotime as time) >=cast(B.SOutTime as time) and isnull(coun,0)=0"
        End If
        If SKCREATE(StrStr, MainCon) = False Then
            MsgBox("Generate Error")
            Exit Sub
        End If
        If Trim(UCase(compcode)) = "ANNAI" Or Trim(UCase(compcode)) = "ANNA0" Or Trim(UCase(compcode)) = "KOVIL" Or Trim(UCase(compcode)) = "HOANN" Then
            StrStr = "update attndchk" & Trim(Node_Id) & " set coun=1 where Sitime between '1900-01-01 08:30:00.000' and '1900-01-01 10:01:00.000' and Sotime >='1900-01-01 18:00:00.000' and isnull(coun,0)=0"
        Else
            StrStr = "update attndchk" & Trim(Node_Id) & " set coun=1 from attndchk" & Trim(Node_Id) & " A,Operator B where  A.Mcode=B.Oper_Code and isnull(Fitime,'')<>'' and isnull(fotime,'')<>'' and isnull(sitime,'')<>'' and isnull(sotime,'')<>'' and cast(Sitime as time)<=cast(DATEADD(hour,2,B.SInTime) as time) and cast(Sotime as time) >=cast(B.SOutTime as time) and isnull(coun,0)=0"
        End If
        If SKCREATE(StrStr, MainCon) = False Then
            MsgBox("Generate Error")
            Exit Sub
        End If
        ' Half-day rules follow. A NULL in any compared time makes the comparison unknown, so both
        ' punches must exist. With FInTime 09:30 and SOutTime 18:30, FITime 09:40 with FOTime
        ' 13:00 and nothing else gets .5. SRR09 also requires the compared leaving punch to be at
        ' or after 15:00.
        If Trim(UCase(compcode)) = "ANNAI" Or Trim(UCase(compcode)) = "ANNA0" Or Trim(UCase(compcode)) = "KOVIL" Or Trim(UCase(compcode)) = "HOANN" Then
            StrStr = "update attndchk" & Trim(Node_Id) & " set coun=.5 where Fitime between '1900-01-01 08:30:00.000' and '1900-01-01 10:01:00.000' and fotime<'1900-01-01 18:00:00.000' and isnull(coun,0)=0"
        Else
            If Trim(UCase(compcode)) = "SRR09" Then
                StrStr = "update attndchk" & Trim(Node_Id) & " set coun=.5 from attndchk" & Trim(Node_Id) & " A,Operator B where  A.Mcode=B.Oper_Code and cast(Fitime as time)<=cast(DATEADD(hour,2,B.FInTime) as time) and cast(Fotime as time) <cast(B.SOutTime as time) and fotime>='1900-01-01 15:00:00.000' and isnull(coun,0)=0"
            Else
                StrStr = "update attndchk" & Trim(Node_Id) & " set coun=.5 from attndchk" & Trim(Node_Id) & " A,Operator B where  A.Mcode=B.Oper_Code and cast(Fitime as time)<=cast(DATEADD(hour,2,B.FInTime) as time) and cast(Fotime as time) <cast(B.SOutTime as time) and isnull(coun,0)=0"
            End If
        End If
        If SKCREATE(StrStr, MainCon) = False Then
            MsgBox("Generate Error")
            Exit Sub
        End If
        If Trim(UCase(compcode)) = "ANNAI" Or Trim(UCase(compcode)) = "ANNA0" Or Trim(UCase(compcode)) = "KOVIL" Or Trim(UCase(compcode)) = "HOANN" Then
            StrStr = "update attndchk" & Trim(Node_Id) & " set coun=.5 where Fitime between '1900-01-01 08:30:00.000' and '1900-01-01 10:01:00.000' and sotime<'1900-01-01 18:00:00.000' and isnull(coun,0)=0"
        Else
            If Trim(UCase(compcode)) = "SRR09" Then
                StrStr = "update attndchk" & Trim(Node_Id) & " set coun=.5 from attndchk" & Trim(Node_Id) & " A,Operator B where  A.Mcode=B.Oper_Code and cast(Fitime as time)<=cast(DATEADD(hour,2,B.FInTime) as time) and cast(Sotime as time) <cast(B.SOutTime as time) and Sotime>='1900-01-01 15:00:00.000' and isnull(coun,0)=0"
            Else
                StrStr = "update attndchk" & Trim(Node_Id) & " set coun=.5 from attndchk" & Trim(Node_Id) & " A,Operator B where  A.Mcode=B.Oper_Code and cast(Fitime as time)<=cast(DATEADD(hour,2,B.FInTime) as time) and cast(Sotime as time) <cast(B.SOutTime as time) and isnull(coun,0)=0"
            End If
        End If
        If SKCREATE(StrStr, MainCon) = False Then
            MsgBox("Generate Error")
            Exit Sub
        End If
        ' These rules take SITime as the arrival but still compare it with FInTime plus two hours,
        ' not with SInTime.
        If Trim(UCase(compcode)) = "ANNAI" Or Trim(UCase(compcode)) = "ANNA0" Or Trim(UCase(compcode)) = "KOVIL" Or Trim(UCase(compcode)) = "HOANN" Then
            StrStr = "update attndchk" & Trim(Node_Id) & " set coun=.5 where Sitime between '1900-01-01 08:30:00.000' and '1900-01-01 10:01:00.000' and fotime<'1900-01-01 18:00:00.000' and isnull(coun,0)=0"
        Else
            If Trim(UCase(compcode)) = "SRR09" Then
                StrStr = "update attndchk" & Trim(Node_Id) & " set coun=.5 from attndchk" & Trim(Node_Id) & " A,Operator B where  A.Mcode=B.Oper_Code and cast(Sitime as time)<=cast(DATEADD(hour,2,B.FInTime) as time) and cast(Fotime as time) <cast(B.SOutTime as time) and Fotime>='1900-01-01 15:00:00.000' and isnull(coun,0)=0"
            Else
                StrStr = "update attndchk" & Trim(Node_Id) & " set coun=.5 from attndchk" & Trim(Node_Id) & " A,Operator B where  A.Mcode=B.Oper_Code and cast(Sitime as time)<=cast(DATEADD(hour,2,B.FInTime) as time) and cast(Fotime as time) <cast(B.SOutTime as time) and isnull(coun,0)=0"
            End If
        End If
        If SKCREATE(StrStr, MainCon) = False Then
            MsgBox("Generate Error")
            Exit Sub
        End If
        If Trim(UCase(compcode)) = "ANNAI" Or Trim(UCase(compcode)) = "ANNA0" Or Trim(UCase(compcode)) = "KOVIL" Or Trim(UCase(compcode)) = "HOANN" Then
            StrStr = "update attndchk" & Trim(Node_Id) & " set coun=.5 where Sitime between '1900-01-01 08:30:00.000' and '1900-01-01 10:01:00.000' and sotime<'1900-01-01 18:00:00.000' and isnull(coun,0)=0"
        Else
            If Trim(UCase(compcode)) = "SRR09" Then
                StrStr = "update attndchk" & Trim(Node_Id) & " set coun=.5 from attndchk" & Trim(Node_Id) & " A,Operator B where  A.Mcode=B.Oper_Code and cast(Sitime as time)<=cast(DATEADD(hour,2,B.FInTime) as time) and cast(Sotime as time) <cast(B.SOutTime as time) and Sotime>='1900-01-01 15:00:00.000' and isnull(coun,0)=0"
            Else
                StrStr = "update attndchk" & Trim(Node_Id) & " set coun=.5 from attndchk" & Trim(Node_Id) & " A,Operator B where  A.Mcode=B.Oper_Code and cast(Sitime as time)<=cast(DATEADD(hour,2,B.FInTime) as time) and cast(Sotime as time) <cast(B.SOutTime as time) and isnull(coun,0)=0"
            End If
        End If
        If SKCREATE(StrStr, MainCon) = False Then
            MsgBox("Generate Error")
            Exit Sub
        End If
        ' These rules give .5 for arriving later than the two-hour grace and leaving before
        ' SOutTime. SRR09 also caps the arrival at 14:00.
        If Trim(UCase(compcode)) = "ANNAI" Or Trim(UCase(compcode)) = "ANNA0" Or Trim(UCase(compcode)) = "KOVIL" Or Trim(UCase(compcode)) = "HOANN" Then
            StrStr = "update attndchk" & Trim(Node_Id) & " set coun=.5 where Fitime > '1900-01-01 10:01:00.000' and fotime<'1900-01-01 18:00:00.000' and isnull(coun,0)=0"
        Else
            If Trim(UCase(compcode)) = "SRR09" Then
                StrStr = "update attndchk" & Trim(Node_Id) & " set coun=.5 from attndchk" & Trim(Node_Id) & " A,Operator B where A.Mcode=B.Oper_Code and  cast(Fitime as time)>cast(DATEADD(hour,2,B.FInTime) as time) and cast(fotime as time) <cast(B.SOutTime as time) and Fitime<='1900-01-01 14:00:00.000' and isnull(coun,0)=0"
            Else
                StrStr = "update attndchk" & Trim(Node_Id) & " set coun=.5 from attndchk" & Trim(Node_Id) & " A,Operator B where A.Mcode=B.Oper_Code and  cast(Fitime as time)>cast(DATEADD(hour,2,B.FInTime) as time) and cast(fotime as time) <cast(B.SOutTime as time) and isnull(coun,0)=0"
            End If
        End If
        If SKCREATE(StrStr, MainCon) = False Then
            MsgBox("Generate Error")
            Exit Sub
        End If
        If Trim(UCase(compcode)) = "ANNAI" Or Trim(UCase(compcode)) = "ANNA0" Or Trim(UCase(compcode)) = "KOVIL" Or Trim(UCase(compcode)) = "HOANN" Then
            StrStr = "update attndchk" & Trim(Node_Id) & " set coun=.5 where Fitime >'1900-01-01 10:01:00.000' and sotime<'1900-01-01 18:00:00.000' and isnull(coun,0)=0"
        Else
            If Trim(UCase(compcode)) = "SRR09" Then
                StrStr = "update attndchk" & Trim(Node_Id) & " set coun=.5 from attndchk" & Trim(Node_Id) & " A,Operator B where  A.Mcode=B.Oper_Code and cast(Fitime as time)>cast(DATEADD(hour,2,B.FInTime) as time) and cast(Sotime as time) <cast(B.SOutTime as time) and Fitime<='1900-01-01 14:00:00.000' and isnull(coun,0)=0"
            Else
                StrStr = "update attndchk" & Trim(Node_Id) & " set coun=.5 from attndchk" & Trim(Node_Id) & " A,Operator B where  A.Mcode=B.Oper_Code and cast(Fitime as time)>cast(DATEADD(hour,2,B.FInTime) as time) and cast(Sotime as time) <cast(B.SOutTime as time) and isnull(coun,0)=0"
            End If
        End If
        If SKCREATE(StrStr, MainCon) = False Then
            MsgBox("Generate Error")
            Exit Sub
        End If
        If Trim(UCase(compcode)) = "ANNAI" Or Trim(UCase(compcode)) = "ANNA0" Or Trim(UCase(compcode)) = "KOVIL" Or Trim(UCase(compcode)) = "HOANN" Then
            StrStr = "update attndchk" & Trim(Node_Id) & " set coun=.5 where Sitime >'1900-01-01 10:01:00.000' and fotime<'1900-01-01 18:00:00.000' and isnull(coun,0)=0"
        Else
            If Trim(UCase(compcode)) = "SRR09" Then
                StrStr = "update attndchk" & Trim(Node_Id) & " set coun=.5 from attndchk" & Trim(Node_Id) & " A,Operator B where A.Mcode=B.Oper_Code and  cast(Sitime as time)>cast(DATEADD(hour,2,B.FInTime) as time) and cast(fotime as time) <cast(B.SOutTime as time) and Sitime<='1900-01-01 14:00:00.000' and isnull(coun,0)=0"
            Else
                StrStr = "update attndchk" & Trim(Node_Id) & " set coun=.5 from attndchk" & Trim(Node_Id) & " A,Operator B where A.Mcode=B.Oper_Code and  cast(Sitime as time)>cast(DATEADD(hour,2,B.FInTime) as time) and cast(fotime as time) <cast(B.SOutTime as time) and isnull(coun,0)=0"
            End If
        End If
        If SKCREATE(StrStr, MainCon) = False Then
            MsgBox("Generate Error")
            Exit Sub
        End If
        ' For companies outside the first group, the last half-day rule needs the afternoon
        ' arrival beyond the grace and a final punch later than two hours before SOutTime.
        If Trim(UCase(compcode)) = "ANNAI" Or Trim(UCase(compcode)) = "ANNA0" Or Trim(UCase(compcode)) = "KOVIL" Or Trim(UCase(compcode)) = "HOANN" Then
            StrStr = "update attndchk" & Trim(Node_Id) & " set coun=.5 where Sitime>'1900-01-01 10:01:00.000' and sotime<'1900-01-01 18:00:00.000' and isnull(coun,0)=0"
        Else
            If Trim(UCase(compcode)) = "SRR09" Then
                StrStr = "update attndchk" & Trim(Node_Id) & " set coun=.5 from attndchk" & Trim(Node_Id) & " A,Operator B where  A.Mcode=B.Oper_Code and cast(Sitime as time)>cast(DATEADD(hour,2,B.FInTime) as time) and cast(Sotime as time) >cast(DATEADD(hour,-2,B.SOutTime) as time) and Sitime<='1900-01-01 14:00:00.000' and isnull(coun,0)=0"
            Else
                StrStr = "update attndchk" & Trim(Node_Id) & " set coun=.5 from attndchk" & Trim(Node_Id) & " A,Operator B where  A.Mcode=B.Oper_Code and cast(Sitime as time)>cast(DATEADD(hour,2,B.FInTime) as time) and cast(Sotime as time) >cast(DATEADD(hour,-2,B.SOutTime) as time) and isnull(coun,0)=0"
            End If
        End If

        If SKCREATE(StrStr, MainCon) = False Then
            MsgBox("Generate Error")
            Exit Sub
        End If
        ' For the first company group StrStr is not reassigned here, so the statement just run
        ' executes again. Its Coun filter means the second run changes no rows. The other
        ' companies give .5 for a late arrival that still stays until SOutTime.
        If Trim(UCase(compcode)) = "ANNAI" Or Trim(UCase(compcode)) = "ANNA0" Or Trim(UCase(compcode)) = "KOVIL" Or Trim(UCase(compcode)) = "HOANN" Then
        Else

            If Trim(UCase(compcode)) = "SRR09" Then
                StrStr = "update attndchk" & Trim(Node_Id) & " set coun=.5 from attndchk" & Trim(Node_Id) & " A,Operator B where  A.Mcode=B.Oper_Code and cast(Fitime as time)>cast(DATEADD(hour,2,B.FInTime) as time) and cast(Sotime as time) >=cast(B.SOutTime as time) and Fitime<='1900-01-01 14:00:00.000' and isnull(coun,0)=0"
            Else
                StrStr = "update attndchk" & Trim(Node_Id) & " set coun=.5 from attndchk" & Trim(Node_Id) & " A,Operator B where  A.Mcode=B.Oper_Code and cast(Fitime as time)>cast(DATEADD(hour,2,B.FInTime) as time) and cast(Sotime as time) >=cast(B.SOutTime as time) and isnull(coun,0)=0"
            End If
        End If
        If SKCREATE(StrStr, MainCon) = False Then
            MsgBox("Generate Error")
            Exit Sub
        End If
        ' This block repeats the previous one. Rows it could match already hold .5, so the Coun
        ' filter leaves this run with nothing to update.
        If Trim(UCase(compcode)) = "ANNAI" Or Trim(UCase(compcode)) = "ANNA0" Or Trim(UCase(compcode)) = "KOVIL" Or Trim(UCase(compcode)) = "HOANN" Then
        Else
            If Trim(UCase(compcode)) = "SRR09" Then
                StrStr = "update attndchk" & Trim(Node_Id) & " set coun=.5 from attndchk" & Trim(Node_Id) & " A,Operator B where  A.Mcode=B.Oper_Code and cast(Fitime as time)>cast(DATEADD(hour,2,B.FInTime) as time) and cast(Sotime as time) >=cast(B.SOutTime as time) and Fitime<='1900-01-01 14:00:00.000' and isnull(coun,0)=0"
            Else
                StrStr = "update attndchk" & Trim(Node_Id) & " set coun=.5 from attndchk" & Trim(Node_Id) & " A,Operator B where  A.Mcode=B.Oper_Code and cast(Fitime as time)>cast(DATEADD(hour,2,B.FInTime) as time) and cast(Sotime as time) >=cast(B.SOutTime as time) and isnull(coun,0)=0"

            End If
        End If
        If SKCREATE(StrStr, MainCon) = False Then
            MsgBox("Generate Error")
            Exit Sub
        End If

        ' For these codes any credited day whose first punch is after 10:40 and before 14:00 loses
        ' half a day, so 1 becomes .5 and .5 becomes 0.
        If Trim(UCase(compcode)) = "SRR09" Or Trim(UCase(compcode)) = "SRR99" Or Trim(UCase(compcode)) = "SRR13" Or Trim(UCase(compcode)) = "SRR14" Or Trim(UCase(compcode)) = "SRR18" Or Trim(UCase(compcode)) = "SRR15" Or Trim(UCase(compcode)) = "SRR16" Or Trim(UCase(compcode)) = "SRR17" Or Trim(UCase(compcode)) = "SRR19" Or Trim(UCase(compcode)) = "SRR20" Then
            StrStr = "update AttndChk" & Node_Id & " set coun=isnull(Coun,0)-.5 where isnull(coun,0)>0 and cast(Fitime as time) > cast('10:40:00.000' as time) and cast(Fitime as time) < cast('14:00:00.000' as time) "
            If SKCREATE(StrStr, MainCon) = False Then
                MsgBox("Generate Error")
                Exit Sub
            End If
        ElseIf Trim(UCase(compcode)) = "SRR76" Or Trim(UCase(compcode)) = "SRR34" Or Trim(UCase(compcode)) = "SRRM0" Or Trim(UCase(compcode)) = "SRRD2" Or Trim(UCase(compcode)) = "SRR50" Then
            StrStr = "update AttndChk" & Node_Id & " set coun=1 from AttndChk" & Node_Id & " A,Operator B where A.Mcode=B.Oper_Code and isnull(coun,0)=0.5 and isnull(Counts,0)=4 and cast(Fotime as time)<cast(B.SOutTime as time)"
            If SKCREATE(StrStr, MainCon) = False Then
                MsgBox("Generate Error")
                Exit Sub
            End If
        End If

        ' The summary query returns one row per employee. It must expose every column name the
        ' reader loop reads for this company group: Department, ExDw, WorkWeekOff, BranchCode,
        ' Oper_Code, Branch, Designation, MName, MCode, WeekOff, NoDays, Nos, Extra and LunExtra.
        ' NoDays is DATEDIFF plus 1, so the 1st to the 30th gives 30. Here WeekOff counts calendar
        ' days whose weekday number equals the employee's categoryid.
        If Trim(UCase(compcode)) = "ANNAI" Or Trim(UCase(compcode)) = "ANNA0" Or Trim(UCase(compcode)) = "KOVIL" Or Trim(UCase(compcode)) = "HOANN" Then
            StrStr = "Select 0 ExDw,0 LunExtra,Null Department,0 WorkWeekOff,(Select top 1 Branch from OperDepartMent where Oper_Code=(select top 1 Oper_Code from Operator where AttnCode=M.EmployeeCode and isnull(de,'')<>'Y') and isnull(EndDate,'')='' and isnull(De,'')<>'Y') BranchCode,(select top 1 CusCode from Operator where AttnCode=M.EmployeeCode and isnull(de,'')<>'Y') CusCode,(select top 1 Oper_Code from Operator where AttnCode=M.EmployeeCode and isnull(de,'')<>'Y') Oper_Code,(Select Top 1 Designation From Designation where DesignationCode=(select top 1 Designationcode from Operator where AttnCode=M.Employeecode and isnull(de,'')<>'Y')) Designation,(select Top 1 Branch from Branch where isnull(Active,'')<>'N' and branchcode =(Select top 1 Branch from OperDepartMent where Oper_Code=(select top 1 Oper_Code from Operator where AttnCode=M.EmployeeCode and isnull(de,'')<>'Y') and isnull(EndDate,'')='' and isnull(De,'')<>'Y')) Branch,(Select count(*) from Skattnd1" & Node_Id & " where datepart(weekday,TmpAdate)=m.categoryid and isnull(TmpADate,'')<>'') WeekOff,datediff(""D"",'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "','" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "')+1 as NoDays, M.Employeecode MCode,(Select Top 1 CusName From Customer where CusCode=(select top 1 CusCode from Operator where AttnCode=M.Employeecode and isnull(de,'')<>'Y')) MName,sum(coun) as [Nos],sum(Extra) as [Extra] from " & TimeSoftServer & ".etimetracklite1.dbo.employees as M  left join (select Adate,MCode,sum(Coun) Coun,sum(Extra) Extra  from AttndChk" & Node_Id & " where CONVERT (DATE, [ADATE])  between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' " & IIf(Trim(strmcode) = "", "", " and mcode in(" & strmcode & ")") & " group by MCode,Adate) As A on A.Mcode=M.Employeecode where isnull(m.employeecode,0)<>0 and   M.Employeecode not in(" & Trim(WeekOffAttnd) & ") " & IIf(Trim(strmcode) = "", "", " and m.employeecode in(" & strmcode & ")") & " group by CAtegoryid,M.Employeecode,M.EmployeeName,M.Designation,M.CompanyId "
            ' When neither radio button is checked, the order falls back to name order. Rows are
            ' ordered by Branch first.
            If RadioCode.Checked Then
                StrStr = StrStr & " Order By Branch,M.Employeecode "
            ElseIf RadioName.Checked Then
                StrStr = StrStr & " Order By Branch,M.EmployeeName"
            Else
                StrStr = StrStr & " Order By Branch,M.EmployeeName"
            End If
        ElseIf Trim(UCase(compcode)) = "SRR34" Or Trim(UCase(compcode)) = "SRRM0" Or Trim(UCase(compcode)) = "SRRD2" Or Trim(UCase(compcode)) = "SRR50" Or Trim(UCase(compcode)) = "SRRA2" Or Trim(UCase(compcode)) = "SRR76" Or Trim(UCase(compcode)) = "SRR55" Or Trim(UCase(compcode)) = "SRR74" Or Trim(UCase(compcode)) = "SRR54" Or Trim(UCase(compcode)) = "KPAYR" Then
            ' In this company group ExDW is the total of Nos in StaffAttnds for the range, ExNW is
            ' a constant 0, and WorkWeekOff is the credit earned on the employee's own WeekOff
            ' weekday.
            StrStr = "Select (select sum(isnull(Nos,0)) from StaffAttnds where isnull(de,'')<>'Y' and Oper_Code=M.Oper_Code and RDate between'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "') ExDW,0 ExNW,sum(LunExtra) LunExtra,(select isnull(sum(Coun),0) "
            StrStr = StrStr & " Coun from AttndChk" & Node_Id & " where CONVERT (DATE, [ADATE])  between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and mcode=M.Oper_code and datepart(weekday,Adate)=M.WeekOff) WorkWeekOff,(Select top 1 Branch from OperDepartMent where Oper_Code=M.Oper_Code and isnull(EndDate,'')='' and isnull(De,'')<>'Y') BranchCode,CusCode,M.Oper_Code,(Select Top 1 Designation From Designation where DesignationCode=M.Designationcode) Designation,(select Top 1 Branch from Branch where isnull(Active,'')<>'N' and branchcode =(Select top 1 Branch from OperDepartMent where Oper_Code=M.Oper_Code and isnull(EndDate,'')='' and isnull(De,'')<>'Y')) Branch,(Select Top 1 Department From Department where DepartmentCode=M.Departmentcode) Department,"
            ' WeekOff counts only calendar days on the employee's week-off weekday on or after the
            ' joining date JDate. A mid-month joiner therefore gets fewer week-off days.
            StrStr = StrStr & "isnull((Select count(*) from Skattnd1" & Node_Id & " where datepart(weekday,TmpAdate)=M.WeekOff and isnull(TmpADate,'')<>'' and TmpADate>=M.JDate),0) "
            ' TxtExDays adds extra days to WeekOff. With ChkExDaysAllStaff checked everyone gets
            ' them; otherwise only staff with an SKAttnd row on DtpExDate do. For example, 4
            ' qualifying weekdays plus 1 gives 5.
            If ChkExDaysAllStaff.Checked And Val(TxtExDays.Text) <> 0 Then
                StrStr = StrStr & "+" & Val(TxtExDays.Text) & " "
            ElseIf Val(TxtExDays.Text) <> 0 Then
                StrStr = StrStr & "+isnull((select (case when count(*)>0 then " & Val(TxtExDays.Text) & " else 0 end)  from SKAttnd" & Node_Id & " where Mcode=M.Oper_Code and ADate='" & Format(DtpExDate.Value, "dd/MMM/yyyy") & "'),0)"
            End If
            StrStr = StrStr & " WeekOff,datediff(""D"",'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "','" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "')+1 as NoDays, M.AttnCode MCode,(Select Top 1 CusName From Customer where CusCode=M.CusCode) MName,sum(coun) as [Nos],sum(Extra) as [Extra] from Operator as M  left join (select Adate,MCode,sum(Coun) Coun,sum(Extra) Extra,sum(LunExtra) LunExtra  from AttndChk" & Node_Id & " where CONVERT (DATE, [ADATE])  between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' " & IIf(Trim(strmcode) = "", "", " and mcode in(" & strmcode & ")") & " group by MCode,Adate) As A on A.Mcode=M.Oper_code where isnull(m.Oper_Code,0)<>0 and   M.Oper_code not in(" & Trim(WeekOffAttnd) & ") " & IIf(Trim(strmcode) = "", "", " and m.Oper_Code in(" & strmcode & ")") & " group by M.AttnCode,M.Oper_code,M.OperName,M.DesignationCode,CusCode,M.WeekOff,M.DepartmentCode,M.JDate "
            If RadioCode.Checked Then
                StrStr = StrStr & " Order By Branch,Department,M.Oper_code "
            ElseIf RadioName.Checked Then
                StrStr = StrStr & " Order By Branch,Department,M.OperName"
            Else
                StrStr = StrStr & " Order By Branch,Department,M.OperName"
            End If
        Else
            ' For these codes both weekday 1 and weekday 7 count as week-offs; under SQL Server's
            ' default DATEFIRST of 7 these are Sunday and Saturday. The count is the same for
            ' every employee.
            If Trim(UCase(compcode)) = "SRR09" Or Trim(UCase(compcode)) = "SRR99" Or Trim(UCase(compcode)) = "SRR13" Or Trim(UCase(compcode)) = "SRR14" Or Trim(UCase(compcode)) = "SRR18" Or Trim(UCase(compcode)) = "SRR15" Or Trim(UCase(compcode)) = "SRR16" Or Trim(UCase(compcode)) = "SRR17" Or Trim(UCase(compcode)) = "SRR19" Or Trim(UCase(compcode)) = "SRR20" Then
                StrStr = "Select 0 ExDw,sum(LunExtra) LunExtra,Null Department,(select sum(Coun) Coun from AttndChk" & Node_Id & " where CONVERT (DATE, [ADATE])  between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and mcode=M.Oper_code and (datepart(weekday,Adate)=1 or datepart(weekday,Adate)=7)) WorkWeekOff,(Select top 1 Branch from OperDepartMent where Oper_Code=M.Oper_Code and isnull(EndDate,'')='' and isnull(De,'')<>'Y') BranchCode,CusCode,M.Oper_Code,(Select Top 1 Designation From Designation where DesignationCode=M.Designationcode) Designation,(select Top 1 Branch from Branch where isnull(Active,'')<>'N' and branchcode =(Select top 1 Branch from OperDepartMent where Oper_Code=M.Oper_Code and isnull(EndDate,'')='' and isnull(De,'')<>'Y')) Branch,(Select count(*) from Skattnd1" & Node_Id & " where (datepart(weekday,TmpAdate)=1 or datepart(weekday,TmpAdate)=7) and isnull(TmpADate,'')<>'')  WeekOff,datediff(""D"",'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "','" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "')+1 as NoDays, M.AttnCode MCode,(Select Top 1 CusName From Customer where CusCode=M.CusCode) MName,sum(coun) as [Nos],sum(Extra) as [Extra] from Operator as M  left join (select Adate,MCode,sum(Coun) Coun,sum(Extra) Extra,sum(LunExtra) LunExtra  from AttndChk" & Node_Id & " where CONVERT (DATE, [ADATE])  between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' " & IIf(Trim(strmcode) = "", "", " and mcode in(" & strmcode & ")") & " group by MCode,Adate) As A on A.Mcode=M.Oper_code where isnull(m.Oper_Code,0)<>0 and   M.Oper_code not in(" & Trim(WeekOffAttnd) & ") " & IIf(Trim(strmcode) = "", "", " and m.Oper_Code in(" & strmcode & ")") & " group by M.AttnCode,M.Oper_code,M.OperName,M.DesignationCode,CusCode "
            Else
                ' All remaining companies treat only weekday 1 as a week-off.
                StrStr = "Select 0 ExDw,sum(LunExtra) LunExtra,Null Department,(select sum(Coun) Coun from AttndChk" & Node_Id & " where CONVERT (DATE, [ADATE])  between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and mcode=M.Oper_code and datepart(weekday,Adate)=1) WorkWeekOff,(Select top 1 Branch from OperDepartMent where Oper_Code=M.Oper_Code and isnull(EndDate,'')='' and isnull(De,'')<>'Y') BranchCode,CusCode,M.Oper_Code,(Select Top 1 Designation From Designation where DesignationCode=M.Designationcode) Designation,(select Top 1 Branch from Branch where isnull(Active,'')<>'N' and branchcode =(Select top 1 Branch from OperDepartMent where Oper_Code=M.Oper_Code and isnull(EndDate,'')='' and isnull(De,'')<>'Y')) Branch,(Select count(*) from Skattnd1" & Node_Id & " where datepart(weekday,TmpAdate)=1 and isnull(TmpADate,'')<>'')  WeekOff,datediff(""D"",'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "','" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "')+1 as NoDays, M.AttnCode MCode,(Select Top 1 CusName From Customer where CusCode=M.CusCode) MName,sum(coun) as [Nos],sum(Extra) as [Extra] from Operator as M  left join (select Adate,MCode,sum(Coun) Coun,sum(Extra) Extra,sum(LunExtra) LunExtra  from AttndChk" & Node_Id & " where CONVERT (DATE, [ADATE])  between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' " & IIf(Trim(strmcode) = "", "", " and mcode in(" & strmcode & ")") & " group by MCode,Adate) As A on A.Mcode=M.Oper_code where isnull(m.Oper_Code,0)<>0 and   M.Oper_code not in(" & Trim(WeekOffAttnd) & ") " & IIf(Trim(strmcode) = "", "", " and m.Oper_Code in(" & strmcode & ")") & " group by M.AttnCode,M.Oper_code,M.OperName,M.DesignationCode,CusCode "
            End If
            If RadioCode.Checked Then
                StrStr = StrStr & " Order By Branch,M.Oper_code "
            ElseIf RadioName.Checked Then
                StrStr = StrStr & " Order By Branch,M.OperName"
            Else
                StrStr = StrStr & " Order By Branch,M.OperName"
            End If
        End If

        With C1FlexGrid1
            Dim OldDepartment As String
            Dim Rn As Integer
            Dim Def_Ext_Days As Double
            Dim Act_Work_Days As Double
            Dim OtherDays As Double
            Dim rsAlIas As SqlDataReader
            Dim Style As C1.Win.C1FlexGrid.CellStyle
            R = 0
            rsAlIas = SKDATA(StrStr, MainCon)
            ' The sentinel string makes the first record always start a department header. Queries
            ' that return NULL Department give one empty header and then none. A header is added
            ' each time Department changes from the previous row, so the ORDER BY decides the
            ' grouping.
            OldDepartment = "xxxxxxxxxxxxxxxxxxxxxxx"
            While (rsAlIas.Read)
                If Not (UCase(Trim(OldDepartment)) = UCase(Trim(rsAlIas.Item("Department") & ""))) Then

                    ' A department header is a separate grid row with the name in column 2 and
                    ' every cell shaded light green.
                    .Rows.Count += 1
                    .Row = .Rows.Count - 1
                    .Item(.Row, 2) = rsAlIas.Item("Department") & ""
                    OldDepartment = UCase(rsAlIas.Item("Department") & "")
                    Style = Nothing
                    Style = C1FlexGrid1.Styles.Add("blue")
                    Style.BackColor = System.Drawing.Color.LightGreen
                    For Rn = 0 To .Cols.Count - 1
                        .SetCellStyle(.Row, Rn, Style)
                    Next
                End If
                ' Each employee gets one grid row. NULL fields leave their cells empty, which Val
                ' later reads as 0.
                .Rows.Count += 1
                .Row = .Rows.Count - 1
                If Not (rsAlIas.Item("Mcode") Is System.DBNull.Value) Then
                    .Item(.Row, 0) = Trim(rsAlIas.Item("Mcode"))
                End If
                If Not (rsAlIas.Item("Branch") Is System.DBNull.Value) Then
                    .Item(.Row, 1) = Trim(rsAlIas.Item("Branch"))
                End If
                If Not (rsAlIas.Item("MName") Is System.DBNull.Value) Then
                    .Item(.Row, 2) = Trim(rsAlIas.Item("MName"))
                End If
                If Not (rsAlIas.Item("Designation") Is System.DBNull.Value) Then
                    .Item(.Row, 3) = Trim(rsAlIas.Item("Designation"))
                End If
                If Not (rsAlIas.Item("Nodays") Is System.DBNull.Value) Then
                    .Item(.Row, 4) = Trim(rsAlIas.Item("Nodays"))
                End If
                If Not (rsAlIas.Item("Nos") Is System.DBNull.Value) Then
                    .Item(.Row, 5) = Trim(rsAlIas.Item("Nos"))
                End If

                If Not (rsAlIas.Item("ExDw") Is System.DBNull.Value) Then
                    .Item(.Row, 7) = Trim(rsAlIas.Item("ExDw"))
                End If
                ' WorkWeekOff is stored as a number in column 17. The SRR09-group formula below
                ' reads it from the record, not from the grid.
                If Not (rsAlIas.Item("WorkWeekOff") Is System.DBNull.Value) Then
                    .Item(.Row, 17) = Val(Trim(rsAlIas.Item("WorkWeekOff")))
                End If
                ' Only the query for this company group has an ExNw column. Reading it by name for
                ' other companies would throw, because SqlDataReader raises an error for a column
                ' that is not in the result.
                If Trim(UCase(compcode)) = "SRR34" Or Trim(UCase(compcode)) = "SRRM0" Or Trim(UCase(compcode)) = "SRRD2" Or Trim(UCase(compcode)) = "SRR50" Or Trim(UCase(compcode)) = "SRRA2" Or Trim(UCase(compcode)) = "SRR76" Or Trim(UCase(compcode)) = "SRR55" Or Trim(UCase(compcode)) = "SRR74" Or Trim(UCase(compcode)) = "SRR54" Or Trim(UCase(compcode)) = "KPAYR" Then
                    If Not (rsAlIas.Item("ExNw") Is System.DBNull.Value) Then
                        .Item(.Row, 8) = Trim(rsAlIas.Item("ExNw"))
                    End If
                End If
                Act_Work_Days = 0
                Def_Ext_Days = 0
                OtherDays = 0
                ' For these codes W_Off is derived from the record values. Def_Ext_Days = NoDays -
                ' WeekOff and OtherDays = Nos - WorkWeekOff. For example, NoDays 30, WeekOff 8,
                ' Nos 20 and WorkWeekOff 1 give 22 - 19 = 3. Nos 21 and WorkWeekOff 0 give 1.
                If Trim(UCase(compcode)) = "SRR09" Or Trim(UCase(compcode)) = "SRR99" Or Trim(UCase(compcode)) = "SRR13" Or Trim(UCase(compcode)) = "SRR14" Or Trim(UCase(compcode)) = "SRR18" Or Trim(UCase(compcode)) = "SRR15" Or Trim(UCase(compcode)) = "SRR16" Or Trim(UCase(compcode)) = "SRR17" Or Trim(UCase(compcode)) = "SRR19" Or Trim(UCase(compcode)) = "SRR20" Then
                    Act_Work_Days = Val(Trim(rsAlIas.Item("WorkWeekOff") & "")) - Val(Trim(rsAlIas.Item("WeekOff") & ""))
                    Def_Ext_Days = Val(Trim(rsAlIas.Item("Nodays") & "")) - Val(Trim(rsAlIas.Item("WeekOff") & ""))
                    OtherDays = Val(Trim(rsAlIas.Item("Nos") & "")) - Val(Trim(rsAlIas.Item("WorkWeekOff") & ""))
                    ' Credit equal to every day in the range adds one day to Ex_DW.
                    If Val(Trim(rsAlIas.Item("Nos") & "")) = Val(Trim(rsAlIas.Item("Nodays") & "")) Then
                        Act_Work_Days = Act_Work_Days + 1
                        .Item(.Row, 7) = Val(.Item(.Row, 7) & "") + 1
                    End If
                    .Item(.Row, 5) = Val(Trim(rsAlIas.Item("Nos") & ""))
                    ' The W_Off value is capped at 3, and Val turns an empty cell into 0.
                    If Val(Def_Ext_Days - OtherDays) <= 3 Then
                        .Item(.Row, 6) = Def_Ext_Days - OtherDays
                    ElseIf Val(Def_Ext_Days - OtherDays) > 3 Then
                        .Item(.Row, 6) = 3
                    End If
                    .Item(.Row, 6) = Val(.Item(.Row, 6) & "")
                Else
                    If Not (rsAlIas.Item("WeekOff") Is System.DBNull.Value) Then
                        .Item(.Row, 6) = Trim(rsAlIas.Item("WeekOff"))
                    End If
                End If
                ' KPAYR, except the BOARDING department, takes half a day off Ex_DW for every full
                ' 3 unaccounted days when the gap is above 2. Days 30, Present 20 and W_Off 4
                ' leave 6, giving -1; a gap of 5 gives -0.5. This overwrites the ExDW value read
                ' from the query.
                If Trim(UCase(compcode)) = "KPAYR" Then
                    If UCase(Trim(rsAlIas.Item("Department") & "")) = "BOARDING" Then
                    ElseIf Val(.Item(.Row, 4) & "") - Val((Val(.Item(.Row, 5) & "") + Val(.Item(.Row, 6) & ""))) > 2 Then
                        .Item(.Row, 7) = Val(Int(Val(Val(.Item(.Row, 4) & "") - Val((Val(.Item(.Row, 5) & "") + Val(.Item(.Row, 6) & "")))) / 3) * 0.5) * -1
                    End If
                End If

                ' Extra = Present - (Days - W_Off) + Ex_DW + Ex_NW. Present 24, Days 30, W_Off 4
                ' and Ex_DW 1 give 24 - 26 + 1 = -1.
                .Item(.Row, 9) = Val(Val(.Item(.Row, 5)) - Val(Val(.Item(.Row, 4)) - Val(.Item(.Row, 6)))) + Val(.Item(.Row, 7)) + Val(.Item(.Row, 8))

                If Not (rsAlIas.Item("Extra") Is System.DBNull.Value) Then
                    ' Zero sums for Extra and LunExtra are shown as blank cells rather than 0.
                    .Item(.Row, 10) = IIf(Val(Trim(rsAlIas.Item("Extra"))) = 0, "", Val(Trim(rsAlIas.Item("Extra"))))
                End If
                If Not (rsAlIas.Item("LunExtra") Is System.DBNull.Value) Then
                    .Item(.Row, 12) = IIf(Val(Trim(rsAlIas.Item("LunExtra"))) = 0, "", Val(Trim(rsAlIas.Item("LunExtra"))))
                End If
                ' Add = Over + N+ - N-. N+ is never filled in this sub and counts as 0, so Over
                ' -20 and N- -15 give -5.
                .Item(.Row, 13) = Val(Val(.Item(.Row, 10)) + Val(.Item(.Row, 11))) - Val(.Item(.Row, 12))
                .Item(.Row, 14) = Val(rsAlIas.Item("Oper_Code") & "")
                .Item(.Row, 15) = Val(rsAlIas.Item("BranchCode") & "")
                ' R counts employee rows only, not department headers, and the label shows the
                ' running total.
                R = R + 1
                LblResult.Text = "No Of Records " & R
                LblResult.Refresh()
            End While
            If Con.State <> ConnectionState.Closed Then Con.Close()
            ' ViewShow is set only when every step has succeeded. Each early Exit Sub above leaves
            ' it unchanged.
            ViewShow = True


        End With
    End Sub

End Class
