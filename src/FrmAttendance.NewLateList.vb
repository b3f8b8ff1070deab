Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid
Partial Public Class FrmAttendance
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the late-attendance grid for the range DtpFrDate to DtpToDate. Raw punches are copied
    ''' into per-node scratch tables and split into four daily punch slots. They are then compared
    ''' with each employee's shift to get minutes late and turned into a day value. The result is
    ''' saved as a view table in BACKDB, then read row by row into MsfAttnd, with incentive amounts
    ''' and subtotals for some compcode values. Each SQL step reads tables built by the step before
    ''' it, so the order matters. Most SQL failures show a message and skip every later step.
    ''' </summary>
    Private Sub LateListNew()
        Dim C1fle As C1FlexGrid
        ' C1fle is only a local alias for MsfAttnd, so every write below lands in that grid;
        ' C1FlexGrid1 is hidden so that only MsfAttnd shows.
        C1fle = MsfAttnd
        C1fle.Visible = True
        C1FlexGrid1.Visible = False
        C1fle.Clear()
        ' The grid restarts with just the header row and 25 columns, indexed 0 to 24. Row points
        ' at that header, so the header writes below go to row 0, and the reader loop later
        ' appends data rows under it.
        C1fle.Rows.Count = 1
        C1fle.Cols.Count = 25
        C1fle.Row = C1fle.Rows.Count - 1
        ' Column 0 shows the attendance date when the two picker values differ. When they are
        ' equal it shows a running serial number (Rno in the reader loop), since the date would be
        ' the same on every row.
        If DtpFrDate.Value <> DtpToDate.Value Then
            C1fle(C1fle.Row, 0) = "Date"
        Else
            C1fle(C1fle.Row, 0) = "Sno"
        End If
        C1fle(C1fle.Row, 1) = "Department"
        C1fle.Cols(1).Width = 200

        ' Column 2 keeps the numeric employee code for each row and is hidden; EmpNo in column 3
        ' shows the AttnCode from Operator instead.
        C1fle(C1fle.Row, 2) = "MCode"
        C1fle.Cols(2).Visible = False

        C1fle(C1fle.Row, 3) = "EmpNo"
        C1fle.Cols(3).Width = 60

        C1fle(C1fle.Row, 4) = "StaffName"
        C1fle.Cols(4).Width = 250

        ' Columns 5 to 8 receive the four daily slots in the order first in, lunch out, lunch in,
        ' final out (FITime, FOTime, SITime, SOTime), formatted as hh:mm tt. The headers reuse
        ' InTime and OutTime for both halves of the day.
        C1fle(C1fle.Row, 5) = "InTime"
        C1fle.Cols(5).Visible = False

        C1fle(C1fle.Row, 6) = "OutTime"
        C1fle.Cols(6).Visible = False

        C1fle(C1fle.Row, 7) = "InTime"
        C1fle.Cols(7).Visible = False

        C1fle(C1fle.Row, 8) = "OutTime"
        C1fle.Cols(8).Visible = False

        ' Count (column 9) receives Coun, the 1 or 0.5 day value, and Extra (column 10) receives
        ' the Extra figure from the report query.
        C1fle(C1fle.Row, 9) = "Count"
        C1fle.Cols(9).Visible = False

        C1fle(C1fle.Row, 10) = "Extra"
        C1fle.Cols(10).Visible = False

        ' Columns 11 to 13 show AM, PM and lunch lateness as negative minutes, blank when zero.
        ' The incentive code reads these same cells back by index, so moving them means changing
        ' those reads too.
        C1fle(C1fle.Row, 11) = "AMLate"
        C1fle.Cols(11).Width = 50

        C1fle(C1fle.Row, 12) = "PMLate"
        C1fle.Cols(12).Width = 50

        C1fle(C1fle.Row, 13) = "Lunch"
        C1fle.Cols(13).Width = 50

        ' Wages (14) holds the row's incentive. Total (15) holds a department subtotal on the last
        ' row of each department, and the grand total on the final row.
        C1fle(C1fle.Row, 14) = "Wages"
        C1fle.Cols(14).Width = 75

        C1fle(C1fle.Row, 15) = "Total"
        C1fle.Cols(15).Width = 75
        C1fle(C1fle.Row, 16) = "DepartmentCode"
        C1fle.Cols(16).Visible = False

        ' ActWages (17) repeats the incentive written to column 14. Branch and Designation (22 and
        ' 23) get BranchCode and Designation but are hidden below. NILate sits in the last column,
        ' 24, apart from the other late columns.
        C1fle(C1fle.Row, 17) = "ActWages"
        C1fle(C1fle.Row, 22) = "Branch"
        C1fle(C1fle.Row, 23) = "Designation"

        C1fle(C1fle.Row, 24) = "NILate"
        C1fle.Cols(24).Width = 50

        ' Columns 18 to 21 have no header text; the reader loop stores the unformatted FITime,
        ' FOTime, SITime and SOTime values in them.
        C1fle.Cols(18).Visible = False
        C1fle.Cols(19).Visible = False
        C1fle.Cols(20).Visible = False
        C1fle.Cols(21).Visible = False
        C1fle.Cols(22).Visible = False
        C1fle.Cols(23).Visible = False

        ' Scratch table names end with Node_Id, so each node builds its own copies. SKCLEAR is
        ' called with the name before the table is created again, and its result is not checked
        ' here.
        conset.SKCLEAR("SKAttnd1" & Node_Id, MainCon)

        ' SKAttnd1 becomes a calendar with one row per day from the from-date to the to-date. It
        ' is later cross joined with the employee list so that days without any punch still get a
        ' row.
        conset.SKCREATE("Create Table SKAttnd1" & Node_Id & "(Rno int Identity(1,1),TmpAdate smalldatetime)", MainCon)
        ' Formatting to dd/MMM/yyyy and assigning back drops the time of day, so the loop starts
        ' at midnight of the from-date. Midnight of the to-date can never exceed the to-date
        ' picker's value, so the last day is included. Example: from the 1st to the 3rd of a month
        ' inserts three rows. A to-date before the from-date inserts none.
        DtpTmpDate.Value = Format(DtpFrDate.Value, "dd/MMM/yyyy")
        Do While DtpTmpDate.Value <= DtpToDate.Value
            conset.SKCREATE("Insert into SKAttnd1" & Node_Id & " values ('" & Format(DtpTmpDate.Value, "dd/MMM/yyyy") & "')", MainCon)
            DtpTmpDate.Value = DateAdd(DateInterval.Day, 1, DtpTmpDate.Value)
        Loop

        Dim StrSaveView As String
        Dim StrFnl As String
        StrSaveView = "0"
        StrFnl = ""

        ' SKTime holds the raw punches for the range, one row per punch, with Chk='N'. The four
        ' passes below set Chk to 'Y' on each punch they consume.
        conset.SKCLEAR("SKTime" & Trim(Node_Id), MainCon)
        ' The ANNAI, ANNA0, KOVIL and HOANN compcode group reads PunchTimeDetails from the linked
        ' server named by TimeSoftServer. The same four-code test recurs below to choose the
        ' Employees and companies tables on that server instead of Operator.
        If UCase(Trim(compcode)) = "ANNAI" Or UCase(Trim(compcode)) = "ANNA0" Or UCase(Trim(compcode)) = "KOVIL" Or UCase(Trim(compcode)) = "HOANN" Then
            ' CONVERT to DATE compares whole days, so punches at any time on the to-date are kept.
            ' strmcode is pasted into IN(...) as a comma list of ticket numbers. When it is blank,
            ' no employee filter is added and all punches in range are copied.
            If conset.SKCREATE("select *,'N' Chk into SKTime" & Trim(Node_Id) & " from " & TimeSoftServer & ".etimetracklite1.dbo.PunchTimeDetails where CONVERT (DATE, [DATE]) between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'  " & IIf(Trim(strmcode) = "", "", " and tktno in(" & strmcode & ")"), MainCon) = False Then
                MsgBox("Generate Error")
                Exit Sub
            End If
        Else
            ' Other compcode values read staffattnd, renaming ATime to Date and Oper_Code to TktNo
            ' so the passes below treat both sources alike. Rows with de='Y' are left out.
            If conset.SKCREATE("select ATime Date,Oper_Code TktNo, 'N' Chk into SKTime" & Trim(Node_Id) & " from staffattnd where isnull(de,'')<>'Y' and ADATE between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'  " & IIf(Trim(strmcode) = "", "", " and Oper_Code in(" & strmcode & ")"), MainCon) = False Then
                MsgBox("Generate Error")
                Exit Sub
            End If
        End If

        conset.SKCLEAR("SKAttnd" & Node_Id, MainCon)

        ' SKAttnd receives up to four rows per employee per day, one from each pass below, each
        ' filling only one of InTime, OutTime, LOut or LIn. ADate is derived afterwards from TDay,
        ' TMon and TYear, and the rows are merged per day in SKAttndNew.
        If conset.SKCREATE("Create Table SKAttnd" & Node_Id & "(Rno int identity(1,1),Gender Varchar(20),MCode Decimal(20,5),ADate smalldatetime,OutTime datetime,TDay int,TMon int,TYear int,InTime datetime,LOut datetime,LIn datetime,Count int)", MainCon) = False Then
            MsgBox("Generate Error")
        Else
            ' First pass: the earliest unconsumed punch of each employee on each day becomes
            ' InTime. Grouping by day, month and year of the punch keeps the days of a multi-day
            ' range apart.
            If conset.SKCREATE("insert into SKAttnd" & Node_Id & "(MCode,InTime,TDay,Tmon,Tyear) select TktNo,Min(Date) FDate,day(Date) TDay,MONTH(Date) Tmon,YEAR(Date) TYear  from SKTime" & Node_Id & " where isnull(Chk,'')<>'Y' group by day(Date),MONTH(Date),YEAR(Date),Tktno", MainCon) = False Then
                MsgBox("Generate Error")
            Else
                ' Marks the punches just used: every SKTime row with the same ticket and exactly
                ' the InTime value gets Chk='Y', so two identical punches are both consumed. Only
                ' InTime rows of SKAttnd can match, because their other time columns are null.
                If conset.SKCREATE("update SKTime" & Node_Id & " set chk='Y' from SKTime" & Node_Id & " A,SKAttnd" & Node_Id & " B where a.tktno=b.mcode and a.Date=B.InTime", MainCon) = False Then
                    MsgBox("Generate Error")
                Else
                    ' Second pass: of the punches left, the latest per employee-day becomes
                    ' OutTime. A day with a single punch has nothing left and keeps only its
                    ' InTime row.
                    If conset.SKCREATE("insert into SKAttnd" & Node_Id & "(MCode,OutTime,TDay,Tmon,Tyear) select TktNo,MAX(Date) OutTime,day(Date) TDay,MONTH(Date) Tmon,YEAR(Date) TYear  from SKTime" & Trim(Node_Id) & " where isnull(Chk,'')<>'Y' group by day(Date),MONTH(Date),YEAR(Date),Tktno ", MainCon) = False Then
                        MsgBox("Generate Error")
                    Else
                        If conset.SKCREATE("update SKTime" & Node_Id & " set chk='Y' from SKTime" & Node_Id & " A,SKAttnd" & Node_Id & " B where a.tktno=b.mcode and a.Date=B.OutTime", MainCon) = False Then
                            MsgBox("Generate Error")
                        Else
                            ' Third pass: the earliest remaining punch becomes LOut. With punches
                            ' at 09:02, 13:00, 13:45 and 18:10, the passes give InTime 09:02,
                            ' OutTime 18:10, LOut 13:00 and then LIn 13:45. With three punches the
                            ' middle one lands in LOut and LIn stays empty.
                            If conset.SKCREATE("insert into SKAttnd" & Node_Id & " (MCode,LOut,TDay,Tmon,Tyear) select TktNo,Min(Date) FDate,day(Date) TDay,MONTH(Date) Tmon,YEAR(Date) TYear  from SKTime" & Node_Id & " where isnull(Chk,'')<>'Y' group by day(Date),MONTH(Date),YEAR(Date),Tktno", MainCon) = False Then
                                MsgBox("Generate Error")
                            Else
                                If conset.SKCREATE("update SKTime" & Node_Id & " set chk='Y' from SKTime" & Node_Id & " A,SKAttnd" & Node_Id & " B where a.tktno=b.mcode and a.Date=B.LOut", MainCon) = False Then
                                    MsgBox("Generate Error")
                                Else
                                    ' Fourth pass: the latest remaining punch becomes LIn. No
                                    ' later step reads SKTime, so on a day with five punches the
                                    ' middle one is never used.
                                    If conset.SKCREATE("insert into SKAttnd" & Node_Id & " (MCode,LIn,TDay,Tmon,Tyear) select TktNo,Max(Date) FDate,day(Date) TDay,MONTH(Date) Tmon,YEAR(Date) TYear  from SKTime" & Node_Id & " where isnull(Chk,'')<>'Y' group by day(Date),MONTH(Date),YEAR(Date),Tktno", MainCon) = False Then
                                        MsgBox("Generate Error")
                                    Else
                                        If conset.SKCREATE("update SKTime" & Node_Id & " set chk='Y' from SKTime" & Node_Id & " A,SKAttnd" & Node_Id & " B where a.tktno=b.mcode and a.Date=B.LIn", MainCon) = False Then
                                            MsgBox("Generate Error")
                                        Else
                                            ' Builds a yyyyMMdd string from the parts, padding a
                                            ' one-digit month or day with a zero (TMon 3 and TDay
                                            ' 7 give '03' and '07'). It is then converted to
                                            ' smalldatetime, so ADate is the day at midnight and
                                            ' matches the calendar dates in SKAttnd1 later.
                                            If conset.SKCREATE("UpDate SKAttnd" & Node_Id & " set ADate=convert (smalldatetime,CONVERT(varchar(20),cast(Tyear as varchar(4)) +  (case when LEN(tmon)=1 then '0' else '' end)+cast(TMon as varchar(2)) + (case when LEN(tday)=1 then '0'  else '' end)+cast(TDay as varchar(2))))", MainCon) = False Then
                                                MsgBox("Generate Error")
                                            Else
                                                If conset.SKCREATE("UpDate SKAttnd" & Node_Id & " set Count=0", MainCon) = False Then
                                                    MsgBox("Generate Error")
                                                Else
                                                    conset.SKCLEAR("SKAttndNew" & Node_Id, MainCon)
                                                    If UCase(Trim(compcode)) = "ANNAI" Or UCase(Trim(compcode)) = "ANNA0" Or UCase(Trim(compcode)) = "KOVIL" Or UCase(Trim(compcode)) = "HOANN" Then
                                                        ' For the first compcode group, Extra is 1 when the
                                                        ' day's OutTime falls late in the evening. CONVERT
                                                        ' style 100 ends in hh:miAM or PM, Right 7 keeps
                                                        ' that part (such as '10:05PM'), and converting it
                                                        ' back gives 22:05 on 1900-01-01. Women get 1 only
                                                        ' past 21:55 when ChkFemaleTime is ticked, and on
                                                        ' any day otherwise; men get 1 past 22:27.
                                                        StrStr = "select e.companyid BranchCode,(case when E.Gender='Female' " & IIf(ChkFemaleTime.Checked = True, " and convert(datetime,LTrim(Right(CONVERT(VARCHAR(20), max(OutTime), 100),7)))>'1900-01-01 21:55:00.000' ", "") & " then 1 when E.Gender='Male' and convert(datetime,LTrim(Right(CONVERT(VARCHAR(20), max(OutTime), 100),7)))>'1900-01-01 22:27:00.000' then 1 else 0 end) Extra,ADate,E.Employeename MName,E.Designation,Null Department,(select CompanySName from " & TimeSoftServer & ".etimetracklite1.dbo.companies where companyid=e.companyid)Branch,MCode,MAX(InTime) InTime,MAX(LOut) LOut,MAX(LIn) LIn,MAX(OutTime) OutTime into SKAttndNew" & Node_Id & " from SKAttnd" & Node_Id & " S inner join " & TimeSoftServer & ".etimetracklite1.dbo.Employees E "
                                                        ' SKAttndNew gets one row per employee-day by taking
                                                        ' MAX of each slot over the up-to-four pass rows.
                                                        ' Department stays null for this group, and only
                                                        ' employees with a non-empty designation are kept.
                                                        StrStr = StrStr & " on E.Employeecode=mcode where ISNULL(designation,'')<>'' "
                                                        StrStr = StrStr & " group by E.Gender,Mcode,ADate,E.Employeename,E.Designation,e.companyid "
                                                    Else
                                                        ' For other compcode values the shift times and
                                                        ' LunchHrs come from Operator, and BranchCode from
                                                        ' the OperDepartment row with no end date. A
                                                        ' non-zero TxtExTime adds that many minutes to the
                                                        ' first-half start on DtpExDate only. The first
                                                        ' SELECT takes every other date and the UNION ALL
                                                        ' part takes that date; FInTime 09:00 with TxtExTime
                                                        ' 15 gives 09:15.
                                                        If Val(TxtExTime.Text) <> 0 Then
                                                            StrStr = "select (select top 1 Branch from OperDepartment where isnull(enddate,'')='' and Oper_Code=S.MCode) BranchCode,0 Extra,ADate,E.Opername MName,(select top 1 Designation from Designation where Designationcode=E.DesignationCode) Designation,(select top 1 Department from Department where Departmentcode=E.DepartmentCode) Department,(select top 1 Branch from Branch where BranchCode=(select top 1 Branch from OperDepartment where isnull(enddate,'')='' and Oper_Code=S.MCode)) Branch,MCode,MAX(InTime) InTime,MAX(LOut) LOut,MAX(LIn) LIn,MAX(OutTime) OutTime,E.FInTime FInTimes,E.FOutTime FOutTimes,E.SInTime SInTimes,E.SOutTime SOutTimes,E.LunchHrs into SKAttndNew" & Node_Id & " from SKAttnd" & Node_Id & " S inner join Operator E "
                                                            StrStr = StrStr & " on E.Oper_code=mcode where ISNULL(de,'')<>'Y'  and isnull(ADate,'') <>'" & Format(DtpExDate.Value, "dd/MMM/yyyy") & "' "
                                                            StrStr = StrStr & " group by Mcode,ADate,E.OperName,E.DesignationCode,E.FInTime,E.FOutTime,E.SInTime,E.SOutTime,E.LunchHrs,E.Departmentcode "
                                                            StrStr = StrStr & " union all "
                                                            StrStr = StrStr & " select (select top 1 Branch from OperDepartment where isnull(enddate,'')='' and Oper_Code=S.MCode) BranchCode,0 Extra,ADate,E.Opername MName,(select top 1 Designation from Designation where Designationcode=E.DesignationCode) Designation,(select top 1 Department from Department where Departmentcode=E.DepartmentCode) Department,(select top 1 Branch from Branch where BranchCode=(select top 1 Branch from OperDepartment where isnull(enddate,'')='' and Oper_Code=S.MCode)) Branch,MCode,MAX(InTime) InTime,MAX(LOut) LOut,MAX(LIn) LIn,MAX(OutTime) OutTime,DATEADD(MINUTE," & Val(TxtExTime.Text) & ",E.FInTime) FInTimes,E.FOutTime FOutTimes,E.SInTime SInTimes,E.SOutTime SOutTimes,E.LunchHrs from SKAttnd" & Node_Id & " S inner join Operator E "
                                                            StrStr = StrStr & " on E.Oper_code=mcode where ISNULL(de,'')<>'Y'  and isnull(ADate,'') ='" & Format(DtpExDate.Value, "dd/MMM/yyyy") & "' "
                                                            StrStr = StrStr & " group by Mcode,ADate,E.OperName,E.DesignationCode,E.FInTime,E.FOutTime,E.SInTime,E.SOutTime,E.LunchHrs,E.Departmentcode "
                                                        Else
                                                            ' Without an extra-time value every day uses the
                                                            ' stored shift start. Grouping includes the shift
                                                            ' columns, so each employee-day still gives one row.
                                                            StrStr = "select (select top 1 Branch from OperDepartment where isnull(enddate,'')='' and Oper_Code=S.MCode) BranchCode,0 Extra,ADate,E.Opername MName,(select top 1 Designation from Designation where Designationcode=E.DesignationCode) Designation,(select top 1 Department from Department where Departmentcode=E.DepartmentCode) Department,(select top 1 Branch from Branch where BranchCode=(select top 1 Branch from OperDepartment where isnull(enddate,'')='' and Oper_Code=S.MCode)) Branch,MCode,MAX(InTime) InTime,MAX(LOut) LOut,MAX(LIn) LIn,MAX(OutTime) OutTime,E.FInTime FInTimes,E.FOutTime FOutTimes,E.SInTime SInTimes,E.SOutTime SOutTimes,E.LunchHrs into SKAttndNew" & Node_Id & " from SKAttnd" & Node_Id & " S inner join Operator E "
                                                            StrStr = StrStr & " on E.Oper_code=mcode where ISNULL(de,'')<>'Y' "
                                                            StrStr = StrStr & " group by Mcode,ADate,E.OperName,E.DesignationCode,E.FInTime,E.FOutTime,E.SInTime,E.SOutTime,E.LunchHrs,E.Departmentcode "
                                                        End If
                                                    End If
                                                    ' From here on, a failed statement ends the method
                                                    ' at once after the message.
                                                    If conset.SKCREATE(StrStr, MainCon) = False Then
                                                        MsgBox("Generate Error")
                                                        Exit Sub
                                                    Else
                                                        ' The four late columns are added empty. For the
                                                        ' first compcode group they stay null, because that
                                                        ' group skips the calculations below.
                                                        If conset.SKCREATE("Alter Table SKAttndNew" & Trim(Node_Id) & " Add AMLate decimal(20,2),PMLate decimal(20,2),LULate decimal(20,2),NILate decimal(20,2)", MainCon) = False Then
                                                            MsgBox("Generate Error")
                                                            Exit Sub
                                                        Else
                                                            ' The first compcode group goes straight to AttndChk
                                                            ' with its query-built Extra; every statement up to
                                                            ' the end of this block runs only for other compcode
                                                            ' values.
                                                            If UCase(Trim(compcode)) = "ANNAI" Or UCase(Trim(compcode)) = "ANNA0" Or UCase(Trim(compcode)) = "KOVIL" Or UCase(Trim(compcode)) = "HOANN" Then
                                                            Else
                                                                ' Zeroing first lets later steps use isnull(x,0)=0
                                                                ' to mean "not set yet". Each late column then takes
                                                                ' its value from the first statement that matches,
                                                                ' and later statements leave it alone.
                                                                StrStr = "update SKAttndNew" & Node_Id & " set extra=0,AmLate=0,PmLate=0,LuLate=0,NiLate=0"
                                                                If conset.SKCREATE(StrStr, MainCon) = False Then
                                                                    MsgBox("Generate Error")
                                                                    Exit Sub
                                                                End If
                                                                ' Operator shift times carry a date of their own.
                                                                ' DATEADD of the day difference keeps the time of
                                                                ' day and moves it onto ADate, so minute differences
                                                                ' against that day's punches are meaningful. For
                                                                ' example, 09:00 on any stored date becomes 09:00 on
                                                                ' ADate.
                                                                StrStr = "update skattndnew" & Node_Id & " set FInTimes=DATEadd(DAY,DATEDIFF(day,FInTimes,ADate),FInTimes),FOutTimes=DATEadd(DAY,DATEDIFF(day,FOutTimes,ADate),FOutTimes),SInTimes=DATEadd(DAY,DATEDIFF(day,SInTimes,ADate),SInTimes),SOutTimes=DATEadd(DAY,DATEDIFF(day,SOutTimes,ADate),SOutTimes)"
                                                                If conset.SKCREATE(StrStr, MainCon) = False Then
                                                                    MsgBox("Generate Error")
                                                                    Exit Sub
                                                                End If
                                                                ' Days with exactly two punches (InTime and OutTime)
                                                                ' are reinterpreted here. If the first punch is less
                                                                ' than 120 minutes after the first-half start, the
                                                                ' second punch is taken as the lunch out and OutTime
                                                                ' is cleared. Example: start 09:00 with punches
                                                                ' 09:05 and 13:00 gives LOut 13:00 and no OutTime.
                                                                StrStr = "update skattndnew" & Trim(Node_Id) & " set LOut=OutTime,OutTime=Null where isnull(OutTime,'')<>'' and isnull(LOut,'')='' and isnull(LIn,'')='' and isnull(InTime,'')<>'' and DATEDIFF(MINUTE,FInTimes,InTime)<120"
                                                                If conset.SKCREATE(StrStr, MainCon) = False Then
                                                                    MsgBox("Generate Error")
                                                                    Exit Sub
                                                                End If

                                                                ' If the first punch is more than 120 minutes after
                                                                ' the start, it becomes LIn instead. Example: start
                                                                ' 09:00 with punches 13:40 and 18:00 gives LIn 13:40
                                                                ' and OutTime 18:00. At exactly 120 minutes neither
                                                                ' update matches, and the day keeps InTime and
                                                                ' OutTime.
                                                                StrStr = "update skattndnew" & Trim(Node_Id) & " set LIn=InTime,InTime=Null where isnull(OutTime,'')<>'' and isnull(LOut,'')='' and isnull(LIn,'')='' and isnull(InTime,'')<>'' and DATEDIFF(MINUTE,FInTimes,InTime)>120"
                                                                If conset.SKCREATE(StrStr, MainCon) = False Then
                                                                    MsgBox("Generate Error")
                                                                    Exit Sub
                                                                End If
                                                                ' Late minutes are stored negative. With all four
                                                                ' punches present, InTime 09:07 against FInTimes
                                                                ' 09:00 gives DATEDIFF 7 and AMLate -7. Arrivals on
                                                                ' time or early leave 0.
                                                                StrStr = "update skattndnew" & Node_Id & " set AMLate=isnull(DATEDIFF(MINUTE,FInTimes,InTime),0)*-1 where ISNULL(InTime,'')<>'' and   ISNULL(LOut,'')<>'' and  ISNULL(LIn,'')<>'' and  ISNULL(OutTime,'')<>'' and DATEDIFF(MINUTE,FInTimes,InTime)>=1"
                                                                If conset.SKCREATE(StrStr, MainCon) = False Then
                                                                    MsgBox("Generate Error")
                                                                    Exit Sub
                                                                End If
                                                                ' Days without LIn get AMLate only when the arrival
                                                                ' is 1 to 120 minutes late. A later arrival is
                                                                ' handled by the next statement as a second-half
                                                                ' start instead.
                                                                StrStr = "update skattndnew" & Node_Id & " set AMLate=isnull(DATEDIFF(MINUTE,FInTimes,InTime),0)*-1 where isnull(AMLate,0)=0 and ISNULL(InTime,'')<>'' and  ISNULL(LIn,'')='' and DATEDIFF(MINUTE,FInTimes,InTime)>=1 and DATEDIFF(MINUTE,FInTimes,InTime) <=120 "
                                                                If conset.SKCREATE(StrStr, MainCon) = False Then
                                                                    MsgBox("Generate Error")
                                                                    Exit Sub
                                                                End If
                                                                ' PMLate measures an InTime more than 120 minutes
                                                                ' after the first-half start against the second-half
                                                                ' start SInTimes. Example: FInTimes 09:00, SInTimes
                                                                ' 13:30 and InTime 13:40 give 280 minutes past the
                                                                ' first start, and PMLate -10.
                                                                StrStr = "update skattndnew" & Node_Id & " set PMLate=isnull(DATEDIFF(MINUTE,SInTimes,InTime),0)*-1 where isnull(PMLate,0)=0 and ISNULL(InTime,'')<>'' and  ISNULL(LIn,'')='' and DATEDIFF(MINUTE,SInTimes,InTime)>=1 and DATEDIFF(MINUTE,FInTimes,InTime) >120 "
                                                                If conset.SKCREATE(StrStr, MainCon) = False Then
                                                                    MsgBox("Generate Error")
                                                                    Exit Sub
                                                                End If
                                                                ' The same AM test for days whose arrival sits in
                                                                ' LIn while InTime is empty, such as the
                                                                ' late-arrival two-punch days moved above.
                                                                StrStr = "update skattndnew" & Node_Id & " set AMLate=isnull(DATEDIFF(MINUTE,FInTimes,Lin),0)*-1 where isnull(AMLate,0)=0 and ISNULL(InTime,'')='' and  ISNULL(LIn,'')<>'' and DATEDIFF(MINUTE,FInTimes,Lin)>=1 and DATEDIFF(MINUTE,FInTimes,Lin) <=120 "
                                                                If conset.SKCREATE(StrStr, MainCon) = False Then
                                                                    MsgBox("Generate Error")
                                                                    Exit Sub
                                                                End If
                                                                ' PM counterpart using LIn: with the figures of the
                                                                ' InTime example, LIn 13:40 also gives PMLate -10.
                                                                StrStr = "update skattndnew" & Node_Id & " set PMLate=isnull(DATEDIFF(MINUTE,SInTimes,Lin),0)*-1 where isnull(PMLate,0)=0 and ISNULL(InTime,'')='' and  ISNULL(LIn,'')<>'' and DATEDIFF(MINUTE,SInTimes,Lin)>=1 and DATEDIFF(MINUTE,FInTimes,Lin) >120 "
                                                                If conset.SKCREATE(StrStr, MainCon) = False Then
                                                                    MsgBox("Generate Error")
                                                                    Exit Sub
                                                                End If

                                                                ' LunchHrs is subtracted from a minute difference,
                                                                ' so it is read as minutes. Example: LOut 13:00, LIn
                                                                ' 13:50 and LunchHrs 45 give 50 - 45 = 5, so LuLate
                                                                ' is -5. Only four-punch days with a positive
                                                                ' LunchHrs are checked, and breaks within the
                                                                ' allowance leave 0.
                                                                StrStr = "update skattndnew" & Node_Id & " set LuLate=((isnull(DATEDIFF(MINUTE,LOut,Lin),0)-ISNULL(lunchhrs,0))*-1) where ISNULL(InTime,'')<>'' and   ISNULL(LOut,'')<>'' and  ISNULL(LIn,'')<>'' and  ISNULL(OutTime,'')<>'' and isnull(DATEDIFF(MINUTE,LOut,Lin),0)-ISNULL(lunchhrs,0)>=1 and isnull(LunchHrs,0)>0 "
                                                                If conset.SKCREATE(StrStr, MainCon) = False Then
                                                                    MsgBox("Generate Error")
                                                                    Exit Sub
                                                                End If

                                                                ' Early leaving: a final OutTime before SOutTimes
                                                                ' gives a negative DATEDIFF that is stored as it is.
                                                                ' Leaving at 17:40 against 18:00 gives NILate -20;
                                                                ' leaving late never gives a positive value.
                                                                StrStr = "update skattndnew" & Node_Id & " set NILate=isnull(DATEDIFF(MINUTE,SOutTimes,outTime),0) where isnull(NILate,0)=0 and ISNULL(OutTime,'')<>'' and isnull(DATEDIFF(MINUTE,SOutTimes,outTime),0)<0 "
                                                                If conset.SKCREATE(StrStr, MainCon) = False Then
                                                                    MsgBox("Generate Error")
                                                                    Exit Sub
                                                                End If

                                                                ' Rows whose NILate is still 0 are checked against
                                                                ' LOut. If LOut is before SOutTimes and at least 120
                                                                ' minutes after SInTimes, NILate is the negative
                                                                ' gap. Example: SInTimes 13:30, SOutTimes 18:00 and
                                                                ' LOut 16:00 give 150 minutes past SInTimes, and
                                                                ' NILate -120.
                                                                StrStr = "update skattndnew" & Node_Id & " set NiLate=isnull(DATEDIFF(MINUTE,SOutTimes,LOut),0) where isnull(NILate,0)=0 and LOut<SOutTimes and DATEDIFF(MINUTE,SInTimes,LOut) >=120 and isnull(LOut,'')<>'' "
                                                                If conset.SKCREATE(StrStr, MainCon) = False Then
                                                                    MsgBox("Generate Error")
                                                                    Exit Sub
                                                                End If

                                                                ' For compcode SRRA2 early leaving is not reported:
                                                                ' NILate is reset to 0 on every row after being
                                                                ' computed.
                                                                If UCase(Trim(compcode)) = "SRRA2" Then
                                                                    StrStr = "update skattndnew" & Node_Id & " set NILate=0 "
                                                                    If conset.SKCREATE(StrStr, MainCon) = False Then
                                                                        MsgBox("Generate Error")
                                                                        Exit Sub
                                                                    End If
                                                                End If

                                                                ' Non-zero Extra is divided by 10 and rounded. The
                                                                ' SRR report queries below multiply Extra by 10 when
                                                                ' reading AttndChk.
                                                                StrStr = "update skattndnew" & Node_Id & " set Extra=round(isnull(Extra,0)/10,0) where  ISNULL(extra,0)<>0"
                                                                If conset.SKCREATE(StrStr, MainCon) = False Then
                                                                    MsgBox("Generate Error")
                                                                    Exit Sub
                                                                End If
                                                            End If

                                                            ' AttndChk is the per-day result table. It holds one
                                                            ' row for every employee and calendar day, with the
                                                            ' four slots reduced to time of day, the late
                                                            ' values, Coun (the day value) and the branch,
                                                            ' department and designation.
                                                            conset.SKCLEAR("Attndchk" & Trim(Node_Id), MainCon)
                                                            If conset.SKCREATE("create Table AttndChk" & Trim(Node_Id) & " (Rno Int identity(1,1),Mcode Decimal(20,5),Adate smallDateTime,FITime Datetime,FOTime Datetime,SITime Datetime,SOTime Datetime,Coun Decimal(20,2),Extra decimal(20,2),AMLate decimal(20,2),PMLate decimal(20,2),NILate decimal(20,2),LULate decimal(20,2),Designation varchar(100),Department varchar(100),BranchCode int)", MainCon) = False Then
                                                                MsgBox("Generate Error")
                                                                Exit Sub
                                                            End If

                                                            If UCase(Trim(compcode)) = "ANNAI" Or UCase(Trim(compcode)) = "ANNA0" Or UCase(Trim(compcode)) = "KOVIL" Or UCase(Trim(compcode)) = "HOANN" Then
                                                                ' There is no join condition between the calendar
                                                                ' and Employees, so every day pairs with every
                                                                ' employee that has a non-zero code. For example, 3
                                                                ' days and 40 employees give 120 rows. strmcode
                                                                ' narrows the employees the same way as the punch
                                                                ' filter.
                                                                If conset.SKCREATE("Insert into AttndChk" & Trim(Node_Id) & " (MCode,ADate) select B.EmployeeCode,A.TmpADate from SKAttnd1" & Node_Id & " A," & TimeSoftServer & ".etimetracklite1.dbo.Employees B where isnull(B.Employeecode,0)<>0 " & IIf(Trim(strmcode) = "", "", " and B.EmployeeCode in(" & strmcode & ")"), MainCon) = False Then
                                                                    MsgBox("Generate Error")
                                                                    Exit Sub
                                                                End If
                                                            Else
                                                                ' Same cross join with Operator for other compcode
                                                                ' values, skipping employees with de='Y'.
                                                                If conset.SKCREATE("Insert into AttndChk" & Trim(Node_Id) & " (MCode,ADate) select B.Oper_Code,A.TmpADate from SKAttnd1" & Node_Id & " A,Operator B where isnull(B.de,'')<>'Y' " & IIf(Trim(strmcode) = "", "", " and B.Oper_Code in(" & strmcode & ")"), MainCon) = False Then
                                                                    MsgBox("Generate Error")
                                                                    Exit Sub
                                                                End If
                                                            End If
                                                            ' Fills the rows that have a matching employee-day
                                                            ' in SKAttndNew; days without punches keep null
                                                            ' times and late values. FITime takes InTime, FOTime
                                                            ' LOut, SITime LIn and SOTime OutTime. The style 100
                                                            ' and Right 7 conversion leaves only the time of day
                                                            ' on 1900-01-01, which the fixed-clock comparisons
                                                            ' below rely on.
                                                            StrStr = "update attndchk" & Trim(Node_Id) & " set BranchCode=B.BranchCode,Designation=B.Designation,Department=B.Department,Extra=B.Extra,AMLate=B.AmLate,PMLate=B.PmLate,NILate=B.NILate,LuLate=B.LuLate,FITime=convert(datetime,LTrim(Right(CONVERT(VARCHAR(20), B.InTime, 100),7))),FOTime=convert(datetime,LTrim(Right(CONVERT(VARCHAR(20), B.LOut, 100),7))),SITime=convert(datetime,LTrim(Right(CONVERT(VARCHAR(20), B.LIn, 100),7))),SOTime=convert(datetime,LTrim(Right(CONVERT(VARCHAR(20), B.OutTime, 100),7))) from attndchk" & Trim(Node_Id) & " a,SKAttndNew" & Trim(Node_Id) & " b where a.mcode=b.mcode and a.ADate=B.ADate "
                                                            If conset.SKCREATE(StrStr, MainCon) = False Then
                                                                MsgBox("Generate Error")
                                                            Else

                                                                ' Coun is set by a cascade of updates, each touching
                                                                ' only rows whose coun is still null or 0, so the
                                                                ' first rule that matches decides the value. The
                                                                ' four full-day (1) rules come first, then the
                                                                ' half-day (0.5) rules; reordering them changes the
                                                                ' result for rows that match more than one rule.
                                                                If UCase(Trim(compcode)) = "ANNAI" Or UCase(Trim(compcode)) = "ANNA0" Or UCase(Trim(compcode)) = "KOVIL" Or UCase(Trim(compcode)) = "HOANN" Then
                                                                    ' First group: fixed clock windows. An arrival
                                                                    ' between 09:00 and 10:01 with a leaving time at or
                                                                    ' after 18:00 gives a full day. A null slot makes
                                                                    ' the comparison false, so the rule does not match.
                                                                    StrStr = "update attndchk" & Trim(Node_Id) & " set coun=1 where Fitime between '1900-01-01 09:00:00.000' and '1900-01-01 10:01:00.000' and fotime >='1900-01-01 18:00:00.000' and isnull(coun,0)=0"
                                                                Else
                                                                    ' Other compcode values compare against the
                                                                    ' employee's own Operator shift, using time of day
                                                                    ' only. All four slots must be present, the arrival
                                                                    ' no later than two hours after FInTime, and the
                                                                    ' leaving time at or after SOutTime.
                                                                    StrStr = "update attndchk" & Trim(Node_Id) & " set coun=1 from attndchk" & Trim(Node_Id) & " A,Operator B where isnull(Fitime,'')<>'' and isnull(fotime,'')<>'' and isnull(sitime,'')<>'' and isnull(sotime,'')<>'' and cast(Fitime as time)<=cast(DATEADD(hour,2,B.FInTime) as time) and cast(fotime as time) >=cast(B.SOutTime as time) and isnull(A.Mcode,0)=isnull(B.Oper_Code,0) and isnull(coun,0)=0"
                                                                End If
                                                                If conset.SKCREATE(StrStr, MainCon) = False Then
                                                                    MsgBox("Generate Error")
                                                                    Exit Sub
                                                                End If
                                                                If UCase(Trim(compcode)) = "ANNAI" Or UCase(Trim(compcode)) = "ANNA0" Or UCase(Trim(compcode)) = "KOVIL" Or UCase(Trim(compcode)) = "HOANN" Then
                                                                    ' Same full-day test with the final out SOTime as
                                                                    ' the leaving time. Example: FInTime 09:00 and
                                                                    ' SOutTime 18:00, with FITime 10:30 (not after
                                                                    ' 11:00) and SOTime 18:05, give Coun 1.
                                                                    StrStr = "update attndchk" & Trim(Node_Id) & " set coun=1 where Fitime between '1900-01-01 09:00:00.000' and '1900-01-01 10:01:00.000' and Sotime >='1900-01-01 18:00:00.000' and isnull(coun,0)=0"
                                                                Else
                                                                    StrStr = "update attndchk" & Trim(Node_Id) & " set coun=1 from attndchk" & Trim(Node_Id) & " A,Operator B where isnull(Fitime,'')<>'' and isnull(fotime,'')<>'' and isnull(sitime,'')<>'' and isnull(sotime,'')<>'' and cast(Fitime as time)<=cast(DATEADD(hour,2,B.FInTime) as time) and cast(Sotime as time) >=cast(B.SOutTime as time) and isnull(A.Mcode,0)=isnull(B.Oper_Code,0) and isnull(coun,0)=0"
                                                                End If
                                                                If conset.SKCREATE(StrStr, MainCon) = False Then
                                                                    MsgBox("Generate Error")
                                                                    Exit Sub
                                                                End If
                                                                If UCase(Trim(compcode)) = "ANNAI" Or UCase(Trim(compcode)) = "ANNA0" Or UCase(Trim(compcode)) = "KOVIL" Or UCase(Trim(compcode)) = "HOANN" Then
                                                                    ' The next two full-day rules take the lunch-return
                                                                    ' SITime as the arrival, for days whose first punch
                                                                    ' was stored as LIn. Other compcode values compare
                                                                    ' it with SInTime plus two hours.
                                                                    StrStr = "update attndchk" & Trim(Node_Id) & " set coun=1 where Sitime between '1900-01-01 09:00:00.000' and '1900-01-01 10:01:00.000' and fotime >='1900-01-01 18:00:00.000' and isnull(coun,0)=0"
                                                                Else
                                                                    StrStr = "update attndchk" & Trim(Node_Id) & " set coun=1 from attndchk" & Trim(Node_Id) & " A,Operator B where isnull(Fitime,'')<>'' and isnull(fotime,'')<>'' and isnull(sitime,'')<>'' and isnull(sotime,'')<>'' and cast(Sitime as time)<=cast(DATEADD(hour,2,B.SInTime) as time) and cast(fotime as time) >=cast(B.SOutTime as time) and isnull(A.Mcode,0)=isnull(B.Oper_Code,0) and isnull(coun,0)=0"
                                                                End If
                                                                If conset.SKCREATE(StrStr, MainCon) = False Then
                                                                    MsgBox("Generate Error")
                                                                    Exit Sub
                                                                End If
                                                                If UCase(Trim(compcode)) = "ANNAI" Or UCase(Trim(compcode)) = "ANNA0" Or UCase(Trim(compcode)) = "KOVIL" Or UCase(Trim(compcode)) = "HOANN" Then
                                                                    StrStr = "update attndchk" & Trim(Node_Id) & " set coun=1 where Sitime between '1900-01-01 09:00:00.000' and '1900-01-01 10:01:00.000' and Sotime >='1900-01-01 18:00:00.000' and isnull(coun,0)=0"
                                                                Else
                                                                    StrStr = "update attndchk" & Trim(Node_Id) & " set coun=1 from attndchk" & Trim(Node_Id) & " A,Operator B where isnull(Fitime,'')<>'' and isnull(fotime,'')<>'' and isnull(sitime,'')<>'' and isnull(sotime,'')<>'' and cast(Sitime as time)<=cast(DATEADD(hour,2,B.SInTime) as time) and cast(Sotime as time) >=cast(B.SOutTime as time) and isnull(A.Mcode,0)=isnull(B.Oper_Code,0) and isnull(coun,0)=0"
                                                                End If
                                                                If conset.SKCREATE(StrStr, MainCon) = False Then
                                                                    MsgBox("Generate Error")
                                                                    Exit Sub
                                                                End If
                                                                If UCase(Trim(compcode)) = "ANNAI" Or UCase(Trim(compcode)) = "ANNA0" Or UCase(Trim(compcode)) = "KOVIL" Or UCase(Trim(compcode)) = "HOANN" Then
                                                                    ' Half-day rules start here: an arrival inside the
                                                                    ' window with a leaving time before 18:00, or before
                                                                    ' SOutTime, gives 0.5. The non-first-group versions
                                                                    ' do not test the slots for null, but a null slot
                                                                    ' still fails the cast comparison.
                                                                    StrStr = "update attndchk" & Trim(Node_Id) & " set coun=.5 where Fitime between '1900-01-01 09:00:00.000' and '1900-01-01 10:01:00.000' and fotime<'1900-01-01 18:00:00.000' and isnull(coun,0)=0"
                                                                Else
                                                                    StrStr = "update attndchk" & Trim(Node_Id) & " set coun=.5 from attndchk" & Trim(Node_Id) & " A,Operator B where cast(Fitime as time)<=cast(DATEADD(hour,2,B.FInTime) as time) and cast(Fotime as time) <cast(B.SOutTime as time) and isnull(A.Mcode,0)=isnull(B.Oper_Code,0) and isnull(coun,0)=0"
                                                                End If
                                                                If conset.SKCREATE(StrStr, MainCon) = False Then
                                                                    MsgBox("Generate Error")
                                                                    Exit Sub
                                                                End If
                                                                If UCase(Trim(compcode)) = "ANNAI" Or UCase(Trim(compcode)) = "ANNA0" Or UCase(Trim(compcode)) = "KOVIL" Or UCase(Trim(compcode)) = "HOANN" Then
                                                                    StrStr = "update attndchk" & Trim(Node_Id) & " set coun=.5 where Fitime between '1900-01-01 09:00:00.000' and '1900-01-01 10:01:00.000' and sotime<'1900-01-01 18:00:00.000' and isnull(coun,0)=0"
                                                                Else
                                                                    StrStr = "update attndchk" & Trim(Node_Id) & " set coun=.5 from attndchk" & Trim(Node_Id) & " A,Operator B where cast(Fitime as time)<=cast(DATEADD(hour,2,B.FInTime) as time) and cast(Sotime as time) <cast(B.SOutTime as time) and isnull(A.Mcode,0)=isnull(B.Oper_Code,0) and isnull(coun,0)=0"
                                                                End If
                                                                If conset.SKCREATE(StrStr, MainCon) = False Then
                                                                    MsgBox("Generate Error")
                                                                    Exit Sub
                                                                End If
                                                                If UCase(Trim(compcode)) = "ANNAI" Or UCase(Trim(compcode)) = "ANNA0" Or UCase(Trim(compcode)) = "KOVIL" Or UCase(Trim(compcode)) = "HOANN" Then
                                                                    ' These non-first-group half-day rules compare
                                                                    ' SITime with FInTime plus two hours, the same bound
                                                                    ' used for FITime.
                                                                    StrStr = "update attndchk" & Trim(Node_Id) & " set coun=.5 where Sitime between '1900-01-01 09:00:00.000' and '1900-01-01 10:01:00.000' and fotime<'1900-01-01 18:00:00.000' and isnull(coun,0)=0"
                                                                Else
                                                                    StrStr = "update attndchk" & Trim(Node_Id) & " set coun=.5 from attndchk" & Trim(Node_Id) & " A,Operator B where cast(Sitime as time)<=cast(DATEADD(hour,2,B.FInTime) as time) and cast(Fotime as time) <cast(B.SOutTime as time) and isnull(A.Mcode,0)=isnull(B.Oper_Code,0) and isnull(coun,0)=0"
                                                                End If
                                                                If conset.SKCREATE(StrStr, MainCon) = False Then
                                                                    MsgBox("Generate Error")
                                                                    Exit Sub
                                                                End If
                                                                If UCase(Trim(compcode)) = "ANNAI" Or UCase(Trim(compcode)) = "ANNA0" Or UCase(Trim(compcode)) = "KOVIL" Or UCase(Trim(compcode)) = "HOANN" Then
                                                                    StrStr = "update attndchk" & Trim(Node_Id) & " set coun=.5 where Sitime between '1900-01-01 09:00:00.000' and '1900-01-01 10:01:00.000' and sotime<'1900-01-01 18:00:00.000' and isnull(coun,0)=0"
                                                                Else
                                                                    StrStr = "update attndchk" & Trim(Node_Id) & " set coun=.5 from attndchk" & Trim(Node_Id) & " A,Operator B where cast(Sitime as time)<=cast(DATEADD(hour,2,B.FInTime) as time) and cast(Sotime as time) <cast(B.SOutTime as time) and isnull(A.Mcode,0)=isnull(B.Oper_Code,0) and isnull(coun,0)=0"
                                                                End If
                                                                If conset.SKCREATE(StrStr, MainCon) = False Then
                                                                    MsgBox("Generate Error")
                                                                    Exit Sub
                                                                End If
                                                                If UCase(Trim(compcode)) = "ANNAI" Or UCase(Trim(compcode)) = "ANNA0" Or UCase(Trim(compcode)) = "KOVIL" Or UCase(Trim(compcode)) = "HOANN" Then
                                                                    ' Late-arrival half days: an arrival after 10:01, or
                                                                    ' more than two hours after FInTime, with a leaving
                                                                    ' time before 18:00 or SOutTime still gives 0.5.
                                                                    StrStr = "update attndchk" & Trim(Node_Id) & " set coun=.5 where Fitime > '1900-01-01 10:01:00.000' and fotime<'1900-01-01 18:00:00.000' and isnull(coun,0)=0"
                                                                Else
                                                                    StrStr = "update attndchk" & Trim(Node_Id) & " set coun=.5 from attndchk" & Trim(Node_Id) & " A,Operator B where cast(Fitime as time)>cast(DATEADD(hour,2,B.FInTime) as time) and cast(fotime as time) <cast(B.SOutTime as time) and isnull(A.Mcode,0)=isnull(B.Oper_Code,0) and isnull(coun,0)=0"
                                                                End If
                                                                If conset.SKCREATE(StrStr, MainCon) = False Then
                                                                    MsgBox("Generate Error")
                                                                    Exit Sub
                                                                End If
                                                                If UCase(Trim(compcode)) = "ANNAI" Or UCase(Trim(compcode)) = "ANNA0" Or UCase(Trim(compcode)) = "KOVIL" Or UCase(Trim(compcode)) = "HOANN" Then
                                                                    StrStr = "update attndchk" & Trim(Node_Id) & " set coun=.5 where Fitime >'1900-01-01 10:01:00.000' and sotime<'1900-01-01 18:00:00.000' and isnull(coun,0)=0"
                                                                Else
                                                                    StrStr = "update attndchk" & Trim(Node_Id) & " set coun=.5 from attndchk" & Trim(Node_Id) & " A,Operator B where cast(Fitime as time)>cast(DATEADD(hour,2,B.FInTime) as time) and cast(Sotime as time) <cast(B.SOutTime as time) and isnull(A.Mcode,0)=isnull(B.Oper_Code,0) and isnull(coun,0)=0"
                                                                End If
                                                                If conset.SKCREATE(StrStr, MainCon) = False Then
                                                                    MsgBox("Generate Error")
                                                                    Exit Sub
                                                                End If
                                                                If UCase(Trim(compcode)) = "ANNAI" Or UCase(Trim(compcode)) = "ANNA0" Or UCase(Trim(compcode)) = "KOVIL" Or UCase(Trim(compcode)) = "HOANN" Then
                                                                    StrStr = "update attndchk" & Trim(Node_Id) & " set coun=.5 where Sitime >'1900-01-01 10:01:00.000' and fotime<'1900-01-01 18:00:00.000' and isnull(coun,0)=0"
                                                                Else
                                                                    StrStr = "update attndchk" & Trim(Node_Id) & " set coun=.5 from attndchk" & Trim(Node_Id) & " A,Operator B where cast(Sitime as time)>cast(DATEADD(hour,2,B.FInTime) as time) and cast(fotime as time) <cast(B.SOutTime as time) and isnull(A.Mcode,0)=isnull(B.Oper_Code,0) and isnull(coun,0)=0"
                                                                End If
                                                                If conset.SKCREATE(StrStr, MainCon) = False Then
                                                                    MsgBox("Generate Error")
                                                                    Exit Sub
                                                                End If
                                                                If UCase(Trim(compcode)) = "ANNAI" Or UCase(Trim(compcode)) = "ANNA0" Or UCase(Trim(compcode)) = "KOVIL" Or UCase(Trim(compcode)) = "HOANN" Then
                                                                    StrStr = "update attndchk" & Trim(Node_Id) & " set coun=.5 where Sitime>'1900-01-01 10:01:00.000' and sotime<'1900-01-01 18:00:00.000' and isnull(coun,0)=0"
                                                                Else
                                                                    StrStr = "update attndchk" & Trim(Node_Id) & " set coun=.5 from attndchk" & Trim(Node_Id) & " A,Operator B where cast(Sitime as time)>cast(DATEADD(hour,2,B.FInTime) as time) and cast(Sotime as time) <cast(B.SOutTime as time) and isnull(A.Mcode,0)=isnull(B.Oper_Code,0) and isnull(coun,0)=0"
                                                                End If
                                                                If conset.SKCREATE(StrStr, MainCon) = False Then
                                                                    MsgBox("Generate Error")
                                                                    Exit Sub
                                                                End If
                                                                If UCase(Trim(compcode)) = "ANNAI" Or UCase(Trim(compcode)) = "ANNA0" Or UCase(Trim(compcode)) = "KOVIL" Or UCase(Trim(compcode)) = "HOANN" Then
                                                                    StrStr = "update attndchk" & Trim(Node_Id) & " set coun=.5 where Sitime>'1900-01-01 10:01:00.000' and sotime<'1900-01-01 18:00:00.000' and isnull(coun,0)=0"
                                                                Else
                                                                    ' The last non-first-group rule differs from the
                                                                    ' others. An arrival through SITime after FInTime
                                                                    ' plus two hours, with a final out later than two
                                                                    ' hours before SOutTime (after 16:00 for an 18:00
                                                                    ' end), gives 0.5. Rows matching no rule keep a null
                                                                    ' Coun.
                                                                    StrStr = "update attndchk" & Trim(Node_Id) & " set coun=.5 from attndchk" & Trim(Node_Id) & " A,Operator B where  A.Mcode=B.Oper_Code and cast(Sitime as time)>cast(DATEADD(hour,2,B.FInTime) as time) and cast(Sotime as time) >cast(dateadd(minute,-120,B.SoutTime) as time) and isnull(A.Mcode,0)=isnull(B.Oper_Code,0) and isnull(coun,0)=0"
                                                                End If
                                                                If conset.SKCREATE(StrStr, MainCon) = False Then
                                                                    MsgBox("Generate Error")
                                                                    Exit Sub
                                                                End If
                                                                ' The report query depends on compcode. For this
                                                                ' group both queries keep only employee-days with
                                                                ' some non-zero late value, multiply Extra by 10,
                                                                ' and sort by department and staff name. These codes
                                                                ' are not in the incentive list used by the reader
                                                                ' loop.
                                                                If UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR99" Or UCase(Trim(compcode)) = "SRR13" Or UCase(Trim(compcode)) = "SRR14" Or UCase(Trim(compcode)) = "SRR18" Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR16" Or UCase(Trim(compcode)) = "SRR17" Or UCase(Trim(compcode)) = "SRR19" Or UCase(Trim(compcode)) = "SRR20" Then
                                                                    StrStr = "Select BranchCode,(Select Top 1 AttnCode from Operator where Oper_Code=D.MCode) AttndCode,(Select Top 1 DepartmentCode from Operator where Oper_Code=D.MCode) DepartmentCode,Department,(Select Top 1 OperName from Operator where Oper_Code=D.MCode) StaffName,Designation, 0 Rno,Mcode,ADate,FITime,FOTime,SITime,SOTime,Coun,isnull(Extra,0)*10 Extra,AMLate,PMLate,NILate,LuLate Lunch from AttndChk" & Trim(Node_Id) & " D where MCode in(" & Trim(strmcode) & ") and (isnull(AMLate,0)<>0 or isnull(PMLate,0)<>0 or isnull(NILate,0)<>0 or isnull(LuLate,0)<>0) "
                                                                    StrStr = StrStr & " Order by Department,StaffName "
                                                                    ' StrSaveView is the same selection with INTO, so it
                                                                    ' creates SKAttndVi plus Node_Id in the BACKDB
                                                                    ' database. SELECT INTO needs that table not to
                                                                    ' exist yet.
                                                                    StrSaveView = "Select BranchCode,(Select Top 1 AttnCode from Operator where Oper_Code=D.MCode) AttndCode,(Select Top 1 DepartmentCode from Operator where Oper_Code=D.MCode) DepartmentCode,Department,(Select Top 1 OperName from Operator where Oper_Code=D.MCode) StaffName,Designation, 0 Rno,Mcode,ADate,FITime,FOTime,SITime,SOTime,Coun,isnull(Extra,0)*10 Extra,AMLate,PMLate,NILate,LuLate Lunch into " & BACKDB & ".Dbo.SKAttndVi" & Trim(Node_Id) & " from AttndChk" & Trim(Node_Id) & " D where MCode in(" & Trim(strmcode) & ") and (isnull(AMLate,0)<>0 or isnull(PMLate,0)<>0 or isnull(NILate,0)<>0 or isnull(LuLate,0)<>0) "
                                                                    StrSaveView = StrSaveView & " Order by Department,StaffName "
                                                                ElseIf UCase(Trim(compcode)) = "SRR34" Or UCase(Trim(compcode)) = "SRRM0" Or UCase(Trim(compcode)) = "SRRD2" Or UCase(Trim(compcode)) = "SRR50" Or UCase(Trim(compcode)) = "SRRA2" Or UCase(Trim(compcode)) = "SRR76" Or UCase(Trim(compcode)) = "SRR55" Or UCase(Trim(compcode)) = "SRR74" Or UCase(Trim(compcode)) = "SRR54" Or UCase(Trim(compcode)) = "KPAYR" Then
                                                                    ' For this second group the saved view keeps every
                                                                    ' employee-day of the selected codes and adds NH, FH
                                                                    ' and WO flags. The display query is filtered below
                                                                    ' according to Spl.
                                                                    StrStr = "Select BranchCode,(Select Top 1 AttnCode from Operator where Oper_Code=D.MCode) AttndCode,(Select Top 1 DepartmentCode from Operator where Oper_Code=D.MCode) DepartmentCode,Department,(Select Top 1 OperName from Operator where Oper_Code=D.MCode) StaffName,Designation, 0 Rno,Mcode,ADate,FITime,FOTime,SITime,SOTime,Coun,isnull(Extra,0)*10 Extra,AMLate,PMLate,NILate,LuLate Lunch "

                                                                    StrSaveView = "Select BranchCode,(Select Top 1 AttnCode from Operator where Oper_Code=D.MCode) AttndCode,(Select Top 1 DepartmentCode from Operator where Oper_Code=D.MCode) DepartmentCode,Department,(Select Top 1 OperName from Operator where Oper_Code=D.MCode) StaffName,Designation, 0 Rno,Mcode,ADate,FITime,FOTime,SITime,SOTime,Coun,isnull(Extra,0)*10 Extra,AMLate,PMLate,NILate,LuLate Lunch "
                                                                    ' NH is 1 when Holidays lists the day as NATIONAL
                                                                    ' HOLIDAY, and FH is 1 for any other holiday type.
                                                                    ' WO is 1 when the employee's weekoff equals
                                                                    ' DATEPART(w, ADate), the server's weekday number
                                                                    ' for that date. Each subquery yields null when
                                                                    ' nothing matches.
                                                                    StrSaveView = StrSaveView & ",(select (Case when Types='NATIONAL HOLIDAY' then 1 else 0 end) from Holidays where isnull(de,'')<>'Y' and RDate=D.ADate Group By RDate,Types) NH,(select (Case when Types<>'NATIONAL HOLIDAY' then 1 else 0 end) from Holidays where isnull(de,'')<>'Y' and RDate=D.ADate Group By RDate,Types) FH,(select 1 from operator where weekoff=isnull((select DATEPART(w,D.ADate) as W_Off),0) and Oper_Code=D.MCode) WO "
                                                                    StrStr = StrStr & " from AttndChk" & Trim(Node_Id) & " D where MCode in(" & Trim(strmcode) & ") "
                                                                    StrSaveView = StrSaveView & " into " & BACKDB & ".Dbo.SKAttndVi" & Trim(Node_Id) & " from AttndChk" & Trim(Node_Id) & " D where MCode in(" & Trim(strmcode) & ") "

                                                                    ' With Spl = "SPL" the display keeps every day that
                                                                    ' has at least one punch; otherwise it keeps only
                                                                    ' days with a non-zero late value.
                                                                    If Spl = "SPL" Then
                                                                        StrStr = StrStr & " and (ISNULL(FITime,'')<>'' or ISNULL(FOTime,'')<>'' or ISNULL(SITime,'')<>'' or ISNULL(SOTime,'')<>'') "
                                                                    Else
                                                                        StrStr = StrStr & " and (isnull(AMLate,0)<>0 or isnull(PMLate,0)<>0  or isnull(NILate,0)<>0 or isnull(LuLate,0)<>0)"
                                                                    End If
                                                                    StrStr = StrStr & " Order by Department,StaffName "
                                                                    StrSaveView = StrSaveView & " Order by Department,StaffName "
                                                                Else
                                                                    ' Every other compcode, the first group included,
                                                                    ' lists only days with a non-zero Extra. Each
                                                                    ' employee also gets a summary row (Rno 1) with the
                                                                    ' sums, and ordering by mcode then rno puts it
                                                                    ' directly under that employee's days. The saved
                                                                    ' view omits the name and department columns.
                                                                    StrStr = "Select BranchCode,(Select Top 1 AttnCode from Operator where Oper_Code=D.MCode) AttndCode,(Select Top 1 DepartmentCode from Operator where Oper_Code=D.MCode) DepartmentCode,Department,(Select Top 1 OperName from Operator where Oper_Code=D.MCode) StaffName,Designation,0 Rno,Mcode,ADate,FITime,FOTime,SITime,SOTime,Coun,Extra,AMLate,PMLate,NILate,LuLate Lunch from AttndChk" & Trim(Node_Id) & " D where MCode in(" & Trim(strmcode) & ")  and isnull(Extra,0)<>0 "
                                                                    StrSaveView = "Select BranchCode,0 Rno,Mcode,ADate,FITime,FOTime,SITime,SOTime,Coun,Extra,AMLate,PMLate,NILate,LuLate Lunch into " & BACKDB & ".Dbo.SKAttndVi" & Trim(Node_Id) & " from AttndChk" & Trim(Node_Id) & " D where MCode in(" & Trim(strmcode) & ")  and isnull(Extra,0)<>0 "
                                                                    ' Summary rows carry nulls for the name, date and
                                                                    ' times, so the grid loop leaves those cells empty;
                                                                    ' column 0 stays blank for them when the range spans
                                                                    ' several days.
                                                                    StrStr = StrStr & " union all Select BranchCode,Null AttndCode,Null DepartmentCode,Null Department,Null StaffName,Null Designation,1 Rno,Mcode,Null ADate,Null FITime,Null FOTime,Null SITime,Null SOTime,sum(Coun) Coun,sum(Extra) Extra,sum(AMLate) AMLate,sum(PMLate) PMLate,sum(NILate) NILate,sum(LuLate) Lunch from AttndChk" & Trim(Node_Id) & " D  where MCode in(" & Trim(strmcode) & ")  and isnull(Extra,0)<>0  group by mcode,BranchCode "
                                                                    StrSaveView = StrSaveView & " union all Select BranchCode,1 Rno,Mcode,Null ADate,Null FITime,Null FOTime,Null SITime,Null SOTime,sum(Coun) Coun,sum(Extra) Extra,sum(AMLate) AMLate,sum(PMLate) PMLate,sum(NILate) NILate,sum(LuLate) Lunch from AttndChk" & Trim(Node_Id) & " D  where MCode in(" & Trim(strmcode) & ")  and isnull(Extra,0)<>0  group by mcode,BranchCode "
                                                                    StrStr = StrStr & " Order by mcode,rno "
                                                                    StrSaveView = StrSaveView & " Order by mcode,rno "
                                                                End If
                                                                ' The saved view is created before the grid is
                                                                ' filled; if that fails, the grid keeps only its
                                                                ' header.
                                                                If conset.SKCREATE(StrSaveView, MainCon) = False Then
                                                                    MsgBox("Create Error. Kindly ReTry")
                                                                    Exit Sub
                                                                Else
                                                                    ' For SRR34, SRRM0 and SRRD2 with Spl = "SPL", the
                                                                    ' method ends once the view is saved, without
                                                                    ' reading rows into the grid.
                                                                    If UCase(Trim(compcode)) = "SRR34" Or UCase(Trim(compcode)) = "SRRM0" Or UCase(Trim(compcode)) = "SRRD2" Then
                                                                        If Spl = "SPL" Then
                                                                            Exit Sub
                                                                        End If
                                                                    End If
                                                                    Dim DOrd As SqlDataReader
                                                                    DOrd = conset.SKDATA(StrStr, MainCon)
                                                                    Dim Rno As Integer
                                                                    Dim WagesTot As Double
                                                                    Dim WagesInc As Double
                                                                    Dim LastDepartment As String
                                                                    Dim LastMCode As Double
                                                                    Dim CountIncTot As Double
                                                                    Dim Incentive As Double
                                                                    Dim ADatess As Date


                                                                    ' Rno counts grid rows for the serial column.
                                                                    ' WagesInc is the incentive of the latest row,
                                                                    ' CountIncTot the running total of the current
                                                                    ' department, and WagesTot the grand total.
                                                                    ' LastMCode and LastDepartment start with values no
                                                                    ' real row is expected to have, so the first row
                                                                    ' counts as a change.
                                                                    Rno = 0
                                                                    WagesTot = 0
                                                                    WagesInc = 0
                                                                    CountIncTot = 0
                                                                    LastMCode = 9999999.5555555
                                                                    LastDepartment = "xxxxxxxxxx"
                                                                    While DOrd.Read
                                                                        ' Break handling applies only to the ten compcode
                                                                        ' values listed. When the department or employee
                                                                        ' changes, the pending incentive and the department
                                                                        ' subtotal are written onto the current row. That
                                                                        ' row is still the last one of the previous group,
                                                                        ' because the new row is added after this block; on
                                                                        ' the first row both totals are 0, so the header is
                                                                        ' not touched.
                                                                        If UCase(Trim(compcode)) = "SRR34" Or UCase(Trim(compcode)) = "SRRM0" Or UCase(Trim(compcode)) = "SRRD2" Or UCase(Trim(compcode)) = "SRR50" Or UCase(Trim(compcode)) = "SRRA2" Or UCase(Trim(compcode)) = "SRR76" Or UCase(Trim(compcode)) = "SRR55" Or UCase(Trim(compcode)) = "SRR74" Or UCase(Trim(compcode)) = "SRR54" Or UCase(Trim(compcode)) = "KPAYR" Then
                                                                            If Trim(LastDepartment) <> Trim(DOrd("Department") & "") Or Val(LastMCode) <> Val(DOrd("Mcode")) Then
                                                                                If Val(WagesInc) <> 0 Then
                                                                                    C1fle(C1fle.Row, 14) = Val(WagesInc)
                                                                                    C1fle(C1fle.Row, 17) = Val(WagesInc)
                                                                                    WagesInc = 0
                                                                                    LastMCode = Val(DOrd("Mcode"))
                                                                                End If

                                                                                ' The department subtotal goes to column 15 of the
                                                                                ' last row of the finished department. For example,
                                                                                ' two rows with incentives 20 and 60 put 80 there.
                                                                                If Trim(LastDepartment) <> Trim(DOrd("Department") & "") Then
                                                                                    If Val(CountIncTot) <> 0 Then
                                                                                        C1fle(C1fle.Row, 15) = Val(CountIncTot)
                                                                                        CountIncTot = 0
                                                                                    End If
                                                                                    LastDepartment = Trim(DOrd("Department") & "")
                                                                                End If
                                                                            End If
                                                                        End If

                                                                        C1fle.Rows.Count = C1fle.Rows.Count + 1
                                                                        C1fle.Row = C1fle.Rows.Count - 1
                                                                        Rno = Rno + 1

                                                                        ' Column 0 gets the date when the range spans more
                                                                        ' than one day, and the serial otherwise.
                                                                        If DtpFrDate.Value <> DtpToDate.Value Then
                                                                            If Not DOrd("Adate") Is DBNull.Value Then C1fle(C1fle.Row, 0) = Format(DOrd("Adate"), "dd/MMM/yyyy")
                                                                        Else
                                                                            C1fle(C1fle.Row, 0) = Rno
                                                                        End If
                                                                        If Not DOrd("DepartMent") Is DBNull.Value Then C1fle(C1fle.Row, 1) = Trim(DOrd("DepartMent") & "")
                                                                        If Not DOrd("Mcode") Is DBNull.Value Then C1fle(C1fle.Row, 2) = Val(Trim(DOrd("Mcode")))
                                                                        If Not DOrd("AttndCode") Is DBNull.Value Then C1fle(C1fle.Row, 3) = Trim(DOrd("AttndCode"))
                                                                        If Not DOrd("StaffName") Is DBNull.Value Then C1fle(C1fle.Row, 4) = Trim(DOrd("StaffName"))
                                                                        ' Punch slots are written as 12-hour text such as
                                                                        ' 09:05 AM; the unformatted values go to columns 18
                                                                        ' to 21 further down, for the incentive group only.
                                                                        If Not DOrd("FItime") Is DBNull.Value Then C1fle(C1fle.Row, 5) = Format(DOrd("FItime"), "hh:mm tt")
                                                                        If Not DOrd("FOTime") Is DBNull.Value Then C1fle(C1fle.Row, 6) = Format(DOrd("FOTime"), "hh:mm tt")
                                                                        If Not DOrd("SItime") Is DBNull.Value Then C1fle(C1fle.Row, 7) = Format(DOrd("SItime"), "hh:mm tt")
                                                                        If Not DOrd("SOTime") Is DBNull.Value Then C1fle(C1fle.Row, 8) = Format(DOrd("SOTime"), "hh:mm tt")
                                                                        If Not DOrd("Coun") Is DBNull.Value Then C1fle(C1fle.Row, 9) = Val(DOrd("Coun"))
                                                                        If Not DOrd("Extra") Is DBNull.Value Then C1fle(C1fle.Row, 10) = Val(DOrd("Extra"))
                                                                        ' Zero lateness is shown blank rather than 0. Val of
                                                                        ' a blank cell is 0, so the incentive checks below
                                                                        ' treat blank and zero alike.
                                                                        If Not DOrd("AMLate") Is DBNull.Value Then C1fle(C1fle.Row, 11) = IIf(Val(DOrd("AMLate")) = 0, "", Val(DOrd("AMLate")))
                                                                        If Not DOrd("PMLate") Is DBNull.Value Then C1fle(C1fle.Row, 12) = IIf(Val(DOrd("PMLate")) = 0, "", Val(DOrd("PMLate")))
                                                                        If Not DOrd("Lunch") Is DBNull.Value Then C1fle(C1fle.Row, 13) = IIf(Val(DOrd("Lunch")) = 0, "", Val(DOrd("Lunch")))
                                                                        If Not DOrd("NILate") Is DBNull.Value Then C1fle(C1fle.Row, 24) = IIf(Val(DOrd("NILate")) = 0, "", Val(DOrd("NILate")))
                                                                        If Not DOrd("DepartmentCode") Is DBNull.Value Then C1fle(C1fle.Row, 16) = Trim(DOrd("DepartmentCode"))
                                                                        If Not DOrd("BranchCode") Is DBNull.Value Then C1fle(C1fle.Row, 22) = Trim(DOrd("BranchCode"))
                                                                        If Not DOrd("Designation") Is DBNull.Value Then C1fle(C1fle.Row, 23) = Trim(DOrd("Designation"))
                                                                        ' Incentive is reset for each row and worked out
                                                                        ' only for the ten compcode values; other rows get
                                                                        ' no Wages value. Each check negates the stored
                                                                        ' minutes back to a positive lateness.
                                                                        Incentive = 0
                                                                        If UCase(Trim(compcode)) = "SRR34" Or UCase(Trim(compcode)) = "SRRM0" Or UCase(Trim(compcode)) = "SRRD2" Or UCase(Trim(compcode)) = "SRR50" Or UCase(Trim(compcode)) = "SRRA2" Or UCase(Trim(compcode)) = "SRR76" Or UCase(Trim(compcode)) = "SRR55" Or UCase(Trim(compcode)) = "SRR74" Or UCase(Trim(compcode)) = "SRR54" Or UCase(Trim(compcode)) = "KPAYR" Then
                                                                            ' SRR76: AM lateness of 1 to 5 minutes gives 20,
                                                                            ' over 5 up to 20 gives 40, and over 20 gives 80.
                                                                            ' Any PM lateness adds 80. A lunch overrun of 1 to 5
                                                                            ' adds 20 and more adds 80. Example: AMLate -12 and
                                                                            ' Lunch -3 give 40 + 20 = 60.
                                                                            If UCase(Trim(compcode)) = "SRR76" Then
                                                                                If Val(C1fle(C1fle.Row, 11)) * -1 >= 1 And Val(C1fle(C1fle.Row, 11)) * -1 <= 5 Then
                                                                                    Incentive = 20
                                                                                ElseIf Val(C1fle(C1fle.Row, 11)) * -1 > 5 And Val(C1fle(C1fle.Row, 11)) * -1 <= 20 Then
                                                                                    Incentive = 40
                                                                                ElseIf Val(C1fle(C1fle.Row, 11)) * -1 > 20 Then
                                                                                    Incentive = 80
                                                                                End If

                                                                                If Val(C1fle(C1fle.Row, 12)) * -1 >= 1 Then
                                                                                    Incentive = Incentive + 80
                                                                                End If

                                                                                If Val(C1fle(C1fle.Row, 13)) * -1 >= 1 And Val(C1fle(C1fle.Row, 13)) * -1 <= 5 Then
                                                                                    Incentive = Incentive + 20
                                                                                ElseIf Val(C1fle(C1fle.Row, 13)) * -1 > 5 Then
                                                                                    Incentive = Incentive + 80
                                                                                End If
                                                                            ElseIf UCase(Trim(compcode)) = "SRRA2" Then
                                                                                ' SRRA2: AM lateness of 1 to 7 minutes gives 20,
                                                                                ' over 7 up to 16 gives 40, and over 16 gives 80; PM
                                                                                ' lateness adds nothing. Lunch of 1 to 5 adds 20, 6
                                                                                ' to 10 adds 40, and over 10 adds 80. Example:
                                                                                ' AMLate -10 and Lunch -8 give 40 + 40 = 80.
                                                                                If Val(C1fle(C1fle.Row, 11)) * -1 >= 1 And Val(C1fle(C1fle.Row, 11)) * -1 <= 7 Then
                                                                                    Incentive = 20
                                                                                ElseIf Val(C1fle(C1fle.Row, 11)) * -1 > 7 And Val(C1fle(C1fle.Row, 11)) * -1 <= 16 Then
                                                                                    Incentive = 40
                                                                                ElseIf Val(C1fle(C1fle.Row, 11)) * -1 > 16 Then
                                                                                    Incentive = 80
                                                                                End If
                                                                                If Val(C1fle(C1fle.Row, 13)) * -1 >= 1 And Val(C1fle(C1fle.Row, 13)) * -1 <= 5 Then
                                                                                    Incentive = Incentive + 20
                                                                                ElseIf Val(C1fle(C1fle.Row, 13)) * -1 >= 6 And Val(C1fle(C1fle.Row, 13)) * -1 <= 10 Then
                                                                                    Incentive = Incentive + 40
                                                                                ElseIf Val(C1fle(C1fle.Row, 13)) * -1 > 10 Then
                                                                                    Incentive = Incentive + 80
                                                                                End If
                                                                            Else
                                                                                ' SRR34, SRRM0, SRRD2 and SRR50 use a date-dependent
                                                                                ' AM table and the shared PM and lunch table at
                                                                                ' Alls. SRR55, SRR74, SRR54 and KPAYR fall to the
                                                                                ' Else further down.
                                                                                If UCase(Trim(compcode)) = "SRR34" Or UCase(Trim(compcode)) = "SRRM0" Or UCase(Trim(compcode)) = "SRRD2" Or UCase(Trim(compcode)) = "SRR50" Then
                                                                                    If Not DOrd("Adate") Is DBNull.Value Then
                                                                                        ' The date is formatted to text and converted back
                                                                                        ' to Date with the current culture, then compared
                                                                                        ' with the fixed cutoff date literal. Rows on or
                                                                                        ' after it use the tables that jump to Alls.
                                                                                        ADatess = Format(DOrd("Adate"), "dd/MMM/yyyy")
                                                                                        If ADatess >= "23/Mar/2019" Then
                                                                                            If ChkGrace.Checked = True Then
                                                                                                ' With ChkGrace ticked, AM lateness over 2 minutes
                                                                                                ' after the cutoff gives 80. One or two minutes
                                                                                                ' jumps nowhere and falls through to the grace table
                                                                                                ' below, which also pays nothing at 2 or under, so
                                                                                                ' the incentive stays 0.
                                                                                                If Val(C1fle(C1fle.Row, 11)) * -1 > 2 Then
                                                                                                    Incentive = 80
                                                                                                    GoTo Alls
                                                                                                End If

                                                                                            Else
                                                                                                ' Without grace after the cutoff: 1 to 10 minutes
                                                                                                ' gives 20, over 10 up to 60 gives 80, over 60 up to
                                                                                                ' 65 gives 100, and over 65 up to 115 gives 160.
                                                                                                ' Above 115 nothing jumps, but the table below also
                                                                                                ' gives 160 for it.
                                                                                                If Val(C1fle(C1fle.Row, 11)) * -1 >= 1 And Val(C1fle(C1fle.Row, 11)) * -1 <= 10 Then
                                                                                                    Incentive = 20
                                                                                                    GoTo Alls
                                                                                                ElseIf Val(C1fle(C1fle.Row, 11)) * -1 > 10 And Val(C1fle(C1fle.Row, 11)) * -1 <= 60 Then
                                                                                                    Incentive = 80
                                                                                                    GoTo Alls
                                                                                                ElseIf Val(C1fle(C1fle.Row, 11)) * -1 > 60 And Val(C1fle(C1fle.Row, 11)) * -1 <= 65 Then
                                                                                                    Incentive = 100
                                                                                                    GoTo Alls
                                                                                                ElseIf Val(C1fle(C1fle.Row, 11)) * -1 > 65 And Val(C1fle(C1fle.Row, 11)) * -1 <= 115 Then
                                                                                                    Incentive = 160
                                                                                                    GoTo Alls
                                                                                                End If
                                                                                            End If
                                                                                        End If
                                                                                    End If
                                                                                    ' Rows before the cutoff, rows with no Adate and
                                                                                    ' rows that fell through above use this table. With
                                                                                    ' grace, over 2 up to 10 gives 20, over 10 up to 20
                                                                                    ' gives 40, and over 20 gives 80. Without grace it
                                                                                    ' matches the post-cutoff table, but the 160 tier
                                                                                    ' has no upper limit.
                                                                                    If ChkGrace.Checked = True Then
                                                                                        If Val(C1fle(C1fle.Row, 11)) * -1 > 2 And Val(C1fle(C1fle.Row, 11)) * -1 <= 10 Then
                                                                                            Incentive = 20
                                                                                        ElseIf Val(C1fle(C1fle.Row, 11)) * -1 > 10 And Val(C1fle(C1fle.Row, 11)) * -1 <= 20 Then
                                                                                            Incentive = 40
                                                                                        ElseIf Val(C1fle(C1fle.Row, 11)) * -1 > 20 Then
                                                                                            Incentive = 80
                                                                                        End If
                                                                                    Else
                                                                                        If Val(C1fle(C1fle.Row, 11)) * -1 >= 1 And Val(C1fle(C1fle.Row, 11)) * -1 <= 10 Then
                                                                                            Incentive = 20
                                                                                        ElseIf Val(C1fle(C1fle.Row, 11)) * -1 > 10 And Val(C1fle(C1fle.Row, 11)) * -1 <= 60 Then
                                                                                            Incentive = 80
                                                                                        ElseIf Val(C1fle(C1fle.Row, 11)) * -1 > 60 And Val(C1fle(C1fle.Row, 11)) * -1 <= 65 Then
                                                                                            Incentive = 100
                                                                                        ElseIf Val(C1fle(C1fle.Row, 11)) * -1 > 65 Then
                                                                                            Incentive = 160
                                                                                        End If
                                                                                    End If
Alls:
                                                                                    ' Alls adds the PM and lunch amounts after either AM
                                                                                    ' table. PM lateness of 1 to 30 adds 40, over 30 up
                                                                                    ' to 90 adds 80, over 90 up to 120 adds 100, and
                                                                                    ' over 120 adds 160. Lunch of 1 to 5 adds 20, over 5
                                                                                    ' up to 60 adds 80, and over 60 adds 160. Example:
                                                                                    ' after the cutoff without grace, AMLate -15 and
                                                                                    ' PMLate -40 give 160.
                                                                                    If Val(C1fle(C1fle.Row, 12)) * -1 >= 1 And Val(C1fle(C1fle.Row, 12)) * -1 <= 30 Then
                                                                                        Incentive = Incentive + 40
                                                                                    ElseIf Val(C1fle(C1fle.Row, 12)) * -1 > 30 And Val(C1fle(C1fle.Row, 12)) * -1 <= 90 Then
                                                                                        Incentive = Incentive + 80
                                                                                    ElseIf Val(C1fle(C1fle.Row, 12)) * -1 > 90 And Val(C1fle(C1fle.Row, 12)) * -1 <= 120 Then
                                                                                        Incentive = Incentive + 100
                                                                                    ElseIf Val(C1fle(C1fle.Row, 12)) * -1 > 120 Then
                                                                                        Incentive = Incentive + 160
                                                                                    End If
                                                                                    If Val(C1fle(C1fle.Row, 13)) * -1 >= 1 And Val(C1fle(C1fle.Row, 13)) * -1 <= 5 Then
                                                                                        Incentive = Incentive + 20
                                                                                    ElseIf Val(C1fle(C1fle.Row, 13)) * -1 > 5 And Val(C1fle(C1fle.Row, 13)) * -1 <= 30 Then
                                                                                        Incentive = Incentive + 80
                                                                                    ElseIf Val(C1fle(C1fle.Row, 13)) * -1 > 30 And Val(C1fle(C1fle.Row, 13)) * -1 <= 60 Then
                                                                                        Incentive = Incentive + 80
                                                                                    ElseIf Val(C1fle(C1fle.Row, 13)) * -1 > 60 Then
                                                                                        Incentive = Incentive + 160
                                                                                    End If
                                                                                Else
                                                                                    ' SRR55, SRR74, SRR54 and KPAYR: AM and PM lateness
                                                                                    ' each give 20 for 1 to 10 minutes, 40 for over 10
                                                                                    ' up to 20, and 80 beyond that. Lunch of 1 to 5 adds
                                                                                    ' 20 and more adds 80. Example: AMLate -25 and
                                                                                    ' PMLate -5 give 80 + 20 = 100. NILate never affects
                                                                                    ' the incentive for any code.
                                                                                    If Val(C1fle(C1fle.Row, 11)) * -1 >= 1 And Val(C1fle(C1fle.Row, 11)) * -1 <= 10 Then
                                                                                        Incentive = 20
                                                                                    ElseIf Val(C1fle(C1fle.Row, 11)) * -1 > 10 And Val(C1fle(C1fle.Row, 11)) * -1 <= 20 Then
                                                                                        Incentive = 40
                                                                                    ElseIf Val(C1fle(C1fle.Row, 11)) * -1 > 20 Then
                                                                                        Incentive = 80
                                                                                    End If

                                                                                    If Val(C1fle(C1fle.Row, 12)) * -1 >= 1 And Val(C1fle(C1fle.Row, 12)) * -1 <= 10 Then
                                                                                        Incentive = Incentive + 20
                                                                                    ElseIf Val(C1fle(C1fle.Row, 12)) * -1 > 10 And Val(C1fle(C1fle.Row, 12)) * -1 <= 20 Then
                                                                                        Incentive = Incentive + 40
                                                                                    ElseIf Val(C1fle(C1fle.Row, 12)) * -1 > 20 Then
                                                                                        Incentive = Incentive + 80
                                                                                    End If

                                                                                    If Val(C1fle(C1fle.Row, 13)) * -1 >= 1 And Val(C1fle(C1fle.Row, 13)) * -1 <= 5 Then
                                                                                        Incentive = Incentive + 20
                                                                                    ElseIf Val(C1fle(C1fle.Row, 13)) * -1 > 5 Then
                                                                                        Incentive = Incentive + 80
                                                                                    End If
                                                                                End If
                                                                            End If

                                                                            ' WagesInc holds only this row's incentive, so the
                                                                            ' break code rewrites that same value into the row.
                                                                            ' CountIncTot sums per department until a department
                                                                            ' change resets it, and WagesTot sums over the whole
                                                                            ' report.
                                                                            WagesInc = Val(Incentive)
                                                                            CountIncTot = Val(CountIncTot) + Val(Incentive)
                                                                            WagesTot = Val(WagesTot) + Val(Incentive)


                                                                            C1fle(C1fle.Row, 14) = Val(WagesInc)
                                                                            C1fle(C1fle.Row, 17) = Val(WagesInc)
                                                                            ' Columns 18 to 21 get the slot values exactly as
                                                                            ' the reader returns them, for the ten-code group
                                                                            ' only.
                                                                            If Not DOrd("FItime") Is DBNull.Value Then C1fle(C1fle.Row, 18) = DOrd("FItime")
                                                                            If Not DOrd("FOTime") Is DBNull.Value Then C1fle(C1fle.Row, 19) = DOrd("FOTime")
                                                                            If Not DOrd("SItime") Is DBNull.Value Then C1fle(C1fle.Row, 20) = DOrd("SItime")
                                                                            If Not DOrd("SOTime") Is DBNull.Value Then C1fle(C1fle.Row, 21) = DOrd("SOTime")
                                                                        End If
                                                                        ' R is not declared in this method; it is advanced
                                                                        ' once for each reader row.
                                                                        R = R + 1
                                                                    End While
                                                                    ' After the last row, the pending incentive and the
                                                                    ' final department's subtotal go onto the last grid
                                                                    ' row, since no further department change triggers
                                                                    ' the break code.
                                                                    If Val(WagesInc) <> 0 Then
                                                                        C1fle(C1fle.Row, 14) = Val(WagesInc)
                                                                        C1fle(C1fle.Row, 17) = Val(WagesInc)
                                                                        WagesInc = 0
                                                                    End If
                                                                    If Val(CountIncTot) <> 0 Then
                                                                        C1fle(C1fle.Row, 15) = Val(CountIncTot)
                                                                        CountIncTot = 0
                                                                    End If
                                                                    ' A grand total row is appended only when some
                                                                    ' incentive was paid, with "Total" in column 14 and
                                                                    ' the sum in column 15.
                                                                    If Val(WagesTot) <> 0 Then
                                                                        C1fle.Rows.Count = C1fle.Rows.Count + 1
                                                                        C1fle.Row = C1fle.Rows.Count - 1
                                                                        C1fle(C1fle.Row, 14) = "Total"
                                                                        C1fle(C1fle.Row, 15) = Val(WagesTot)
                                                                        WagesTot = 0
                                                                    End If

                                                                    ' Con.State is a ConnectionState value; converted to
                                                                    ' Boolean it is True for every state except Closed
                                                                    ' (0), so Con is closed whenever it is not already
                                                                    ' closed.
                                                                    If Con.State Then Con.Close()
                                                                    C1fle = Nothing
                                                                End If
                                                            End If
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If
    End Sub

End Class
