Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid

Partial Public Class FrmAttendance
   Inherits Form

   ''' <summary>
   ''' Builds the absence list for the chosen date range in C1FlexGrid1 by running a chain of SQL
   ''' statements through SKCREATE on MainCon. Each statement feeds the next through work tables
   ''' whose names end in Node_Id. Raw punches are split per staff and day into up to four times,
   ''' then matched against every staff member for every date. Each staff-day is scored as a full
   ''' day (Coun 1) or a half day (Coun 0.5), and the scores are summed into SKAttndAbsendLists. The
   ''' compcode value picks both the punch source and the scoring rules. When strmcode is not blank,
   ''' every stage is limited to the staff codes it lists.
   ''' </summary>
   Private Sub AbsentDaysNew()
      Dim RecSetAttnd As SqlDataReader

      With C1FlexGrid1
         LblResult.Text = ""
         LblResult.Refresh()
         .Visible = True
         MsfAttnd.Visible = False
         .Clear()
         ' The grid is cut back to the header row only. Each checked step below that fails calls
         ' Exit Sub before any data row is added, so a failed run shows an empty list.
         .Rows.Count = 1
         .Cols.Count = 15

         ' SKPrint_PrintPage prints columns 1 to 4 of these rows (department or branch, name,
         ' designation, date). Moving these columns changes the printed absence list too.
         .Row = .Rows.Count - 1
         .Item(.Row, 0) = "MCode"
         .Item(.Row, 1) = "Department"
         .Item(.Row, 2) = "StaffName"
         .Item(.Row, 3) = "Designation"
         .Item(.Row, 4) = "Date"
         .Item(.Row, 5) = "Absent"
         .Item(.Row, 6) = "Half"
         .Item(.Row, 7) = "WeekOff"
         ' Column 14 gets the same code as column 0 for each row, but the loop below hides it
         ' along with columns 8 to 13, which are never given headers or values here.
         .Item(.Row, 14) = "Oper_Code"
         .Cols(0).Width = 50
         .Cols(1).Width = 100
         .Cols(2).Width = 200
         .Cols(3).Width = 175

         For i = 8 To 14
            .Cols(i).Visible = False
         Next


         ' SKAttnd1 is a calendar with one row per date from DtpFrDate to DtpToDate, both
         ' inclusive. It is cross joined with the staff list later, so a day with no punches still
         ' gets a row. For example, a range of the 1st to the 3rd of a month gives three rows with
         ' Rno 1 to 3. If the start date is after the end date, the calendar is empty.
         SKCLEAR("SKAttnd1" + Node_Id, MainCon)
         SKCREATE("Create Table SKAttnd1" & Node_Id & "(Rno int Identity(1,1),TmpAdate smalldatetime)", MainCon)
         ' DtpTmpDate is used as the loop counter. Formatting to dd/MMM/yyyy first drops the time
         ' part of DtpFrDate, so each inserted value is a plain date.
         DtpTmpDate.Value = Format(DtpFrDate.Value, "dd/MMM/yyyy")
         Do While DtpTmpDate.Value <= DtpToDate.Value
            SKCREATE("Insert into SKAttnd1" & Node_Id & " values ('" & Format(DtpTmpDate.Value, "dd/MMM/yyyy") & "')", MainCon)
            DtpTmpDate.Value = DateAdd(DateInterval.Day, 1, DtpTmpDate.Value)
         Loop

         ' SKTime holds one row per punch, with the punch datetime in Date, the staff code in
         ' TktNo and Chk set to 'N'. The four passes below mark rows 'Y' as they use them.
         SKCLEAR("SKTime" & Trim(Node_Id), MainCon)
         ' These four codes read punches from the PunchTimeDetails table on TimeSoftServer. Every
         ' other code reads staffattnd rows not flagged de='Y'. Both sources end up with the same
         ' Date and TktNo column names, so the later steps treat them the same way.
         If Trim(UCase(compcode)) = "ANNAI" Or Trim(UCase(compcode)) = "ANNA0" Or Trim(UCase(compcode)) = "KOVIL" Or Trim(UCase(compcode)) = "HOANN" Then
            If Not SKCREATE("select *,'N' Chk into SKTime" & Trim(Node_Id) & " from " & TimeSoftServer & ".etimetracklite1.dbo.PunchTimeDetails" _
                            & " where CONVERT (DATE, [DATE]) between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'  " & IIf(Trim(strmcode) = "", "", " and tktno in(" & strmcode & ")"), MainCon) Then
               MsgBox("Generate Error")
               Exit Sub
            End If
         Else
            If Not SKCREATE("select ATime Date,Oper_Code TktNo, 'N' Chk into SKTime" & Trim(Node_Id) & " from staffattnd where isnull(de,'')<>'Y' and ADATE between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'  " & IIf(Trim(strmcode) = "", "", " and Oper_Code in(" & strmcode & ")"), MainCon) Then
               MsgBox("Generate Error")
               Exit Sub
            End If
         End If

         SKCLEAR("SKAttnd" & Node_Id, MainCon)
         ' SKAttnd gets one row per time found. A single staff-day can therefore have up to four
         ' rows, each with only one of InTime, OutTime, LOut or LIn filled. These rows are
         ' collapsed later with MAX.
         If Not SKCREATE("Create Table SKAttnd" & Node_Id & "(Rno int identity(1,1),Gender Varchar(20),MCode Decimal(20,5),ADate smalldatetime,OutTime datetime,TDay int,TMon int,TYear int,InTime datetime,LOut datetime,LIn datetime,Count int)", MainCon) Then
            MsgBox("Generate Error")
            Exit Sub
         End If

         ' First pass: the earliest unmarked punch per staff per calendar day becomes InTime.
         ' Grouping by day, month and year splits punches by date whatever their time.
         If Not SKCREATE("insert into SKAttnd" & Node_Id & "(MCode,InTime,TDay,Tmon,Tyear) " _
                & "select TktNo,Min(Date) FDate,day(Date) TDay,MONTH(Date) Tmon,YEAR(Date) TYear " _
                & " from SKTime" & Node_Id & " where isnull(Chk,'')<>'Y' group by day(Date),MONTH(Date),YEAR(Date),Tktno", MainCon) Then
            MsgBox("Generate Error")
            Exit Sub
         End If

         ' Marking the punches just used as Chk='Y' is what stops the next pass from picking the
         ' same punch again. All punches at the same exact time for that staff are marked
         ' together.
         If Not SKCREATE("update SKTime" & Node_Id & " set chk='Y' from SKTime" _
                & "" & Node_Id & " A,SKAttnd" & Node_Id & " B" _
                & " where a.tktno=b.mcode and a.Date=B.InTime", MainCon) Then
            MsgBox("Generate Error")
            Exit Sub
         End If


         ' Second pass: the latest remaining punch becomes OutTime. For punches at 09:00, 13:00,
         ' 13:30 and 18:00, the passes give InTime 09:00, OutTime 18:00, LOut 13:00 and LIn 13:30.
         ' With only two punches, the third and fourth passes find nothing.
         If Not SKCREATE("insert into SKAttnd" & Node_Id & "(MCode,OutTime,TDay,Tmon,Tyear) " _
                & "select TktNo,MAX(Date) OutTime,day(Date) TDay,MONTH(Date) Tmon,YEAR(Date) TYear " _
                & " from SKTime" & Trim(Node_Id) & " where isnull(Chk,'')<>'Y' group by day(Date),MONTH(Date),YEAR(Date),Tktno ", MainCon) Then
            MsgBox("Generate Error")
            Exit Sub
         End If


         If Not SKCREATE("update SKTime" & Node_Id & " set chk='Y' from SKTime" _
                & "" & Node_Id & " A,SKAttnd" & Node_Id & " B" _
                & " where a.tktno=b.mcode and a.Date=B.OutTime", MainCon) Then
            MsgBox("Generate Error")
            Exit Sub
         End If

         ' Third pass: the earliest punch still unmarked becomes LOut. This pass only runs after
         ' the first two have removed the day's first and last punches.
         If Not SKCREATE("insert into SKAttnd" & Node_Id & " (MCode,LOut,TDay,Tmon,Tyear) " _
                & "select TktNo,Min(Date) FDate,day(Date) TDay,MONTH(Date) Tmon,YEAR(Date) TYear " _
                & " from SKTime" & Node_Id & " where isnull(Chk,'')<>'Y' group by day(Date),MONTH(Date),YEAR(Date),Tktno", MainCon) Then
            MsgBox("Generate Error")
            Exit Sub
         End If

         If Not SKCREATE("update SKTime" & Node_Id & " set chk='Y' from SKTime" _
                & "" & Node_Id & " A,SKAttnd" & Node_Id & " B" _
                & " where a.tktno=b.mcode and a.Date=B.LOut", MainCon) Then
            MsgBox("Generate Error")
            Exit Sub
         End If

         ' Fourth pass: the latest punch still unmarked becomes LIn. On a day with three punches,
         ' nothing is left by now, so LIn stays empty.
         If Not SKCREATE("insert into SKAttnd" & Node_Id & " (MCode,LIn,TDay,Tmon,Tyear) " _
                & "select TktNo,Max(Date) FDate,day(Date) TDay,MONTH(Date) Tmon,YEAR(Date) TYear " _
                & " from SKTime" & Node_Id & " where isnull(Chk,'')<>'Y' group by day(Date),MONTH(Date),YEAR(Date),Tktno", MainCon) Then
            MsgBox("Generate Error")
            Exit Sub
         End If

         If Not SKCREATE("update SKTime" & Node_Id & " set chk='Y' from SKTime" _
                & "" & Node_Id & " A,SKAttnd" & Node_Id & " B" _
                & " where a.tktno=b.mcode and a.Date=B.LIn", MainCon) Then
            MsgBox("Generate Error")
            Exit Sub
         End If

         ' Builds ADate from its parts as a yyyymmdd string. A one-digit month or day gets a
         ' leading zero, so TMon 3 and TDay 5 become '03' and '05'. The rows of one staff-day then
         ' share the same ADate for grouping.
         If Not SKCREATE("UpDate SKAttnd" & Node_Id & " set ADate=convert (smalldatetime,CONVERT(varchar(20),cast(Tyear as varchar(4)) + " _
                        & " (case when LEN(tmon)=1 then '0' else '' end)+cast(TMon as varchar(2)) +" _
                        & " (case when LEN(tday)=1 then '0'  else '' end)+cast(TDay as varchar(2))))", MainCon) Then
            MsgBox("Generate Error")
            Exit Sub
         End If

         If Not SKCREATE("UpDate SKAttnd" & Node_Id & " set Count=0", MainCon) Then
            MsgBox("Generate Error")
            Exit Sub
         End If

         ' SKAttndNew collapses the up-to-four SKAttnd rows per staff and day into one row, using
         ' MAX on each time column.
         SKCLEAR("SKAttndNew" & Node_Id, MainCon)
         If Trim(UCase(compcode)) = "ANNAI" Or Trim(UCase(compcode)) = "ANNA0" Or Trim(UCase(compcode)) = "KOVIL" Or Trim(UCase(compcode)) = "HOANN" Then
            ' Extra is 1 for a male whose last punch is after 22:27. For a female it is 1 whenever
            ' ChkFemaleTime is unchecked, and only after 21:55 when it is checked. The time comes
            ' from style 100 text, whose last seven characters, such as "9:45PM", convert to that
            ' time on 1900-01-01. The shift time columns are set to null for this group.
            StrStr = "select (case when E.Gender='Female' " &
                                                    IIf(ChkFemaleTime.Checked, " and convert(datetime,LTrim(Right(CONVERT(VARCHAR(20), max(OutTime), 100),7)))>'1900-01-01 21:55:00.000' ", "") &
                                                    " then 1 when E.Gender='Male' and convert(datetime,LTrim(Right(CONVERT(VARCHAR(20), max(OutTime), 100),7)))>'1900-01-01 22:27:00.000' then 1 else 0 end) Extra,ADate,E.Employeename MName,E.Designation,(select CompanySName from " & TimeSoftServer & ".etimetracklite1.dbo.companies where companyid=e.companyid)Branch,MCode" _
                    & ",MAX(InTime) InTime,MAX(LOut) LOut,MAX(LIn) LIn,MAX(OutTime) OutTime" _
                    & ",cast(null as datetime) FInTimes,cast(null as datetime) FOutTimes,cast(null as datetime) SInTimes,cast(null as datetime) SOutTimes into SKAttndNew" & Node_Id _
                    & " from SKAttnd" & Node_Id & " S inner join " & TimeSoftServer & ".etimetracklite1.dbo.Employees E "
            StrStr = StrStr & " on E.Employeecode=mcode where ISNULL(designation,'')<>'' "
            StrStr = StrStr & " group by E.Gender,Mcode,ADate,E.Employeename,E.Designation,e.companyid "
         Else
            ' For the other companies, Extra is always 0. Branch comes from the staff member's
            ' OperDepartment row with no end date, and the shift start and end times plus LunchHrs
            ' are copied from Operator.
            StrStr = "select 0 Extra,ADate,E.Opername MName," _
                    & "(select top 1 Designation from Designation where Designationcode=E.DesignationCode) Designation," _
                    & "(select top 1 Branch from Branch where BranchCode=(select top 1 Branch from OperDepartment where isnull(enddate,'')='' " _
                    & "and Oper_Code=S.MCode)) Branch," _
                    & "MCode" _
                    & ",MAX(InTime) InTime,MAX(LOut) LOut,MAX(LIn) LIn" _
                    & ",MAX(OutTime) OutTime,E.FInTime FInTimes,E.FOutTime FOutTimes,E.SInTime SInTimes,E.SOutTime SOutTimes" _
                    & ",E.LunchHrs into SKAttndNew" & Node_Id _
                    & " from SKAttnd" & Node_Id & " S inner join Operator E "
            StrStr = StrStr & " on E.Oper_code=mcode where ISNULL(de,'')<>'Y' "
            StrStr = StrStr & " group by Mcode,ADate,E.OperName,E.DesignationCode,E.FInTime," _
                     & "E.FOutTime,E.SInTime,E.SOutTime,E.LunchHrs "
         End If


         If Not SKCREATE(StrStr, MainCon) Then
            MsgBox("Generate Error")
            Exit Sub
         End If

            ' Moves each shift time onto the ADate of its row while keeping its time of day, so
            ' the shift times can be compared with that day's punches with DATEDIFF. Null shift
            ' times stay null.
            StrStr = "update skattndnew" & Node_Id & " set FInTimes=DATEadd(DAY,DATEDIFF(day,FInTimes,ADate),FInTimes)" _
                 & ",FOutTimes=DATEadd(DAY,DATEDIFF(day,FOutTimes,ADate),FOutTimes)" _
                 & ",SInTimes=DATEadd(DAY,DATEDIFF(day,SInTimes,ADate),SInTimes)" _
                 & ",SOutTimes=DATEadd(DAY,DATEDIFF(day,SOutTimes,ADate),SOutTimes)"
            If Not SKCREATE(StrStr, MainCon) Then
               MsgBox("Generate Error")
               Exit Sub
            End If

            ' Handles a day with only InTime and OutTime. If the staff member came in less than
            ' 120 minutes after the shift start (or early, which gives a negative difference),
            ' OutTime is treated as the first-half out and moved to LOut. For example, a 09:00
            ' shift with InTime 09:30 gives 30.
            StrStr = "update skattndnew" & Trim(Node_Id) & " set LOut=OutTime,OutTime=Null" _
                 & " where isnull(OutTime,'')<>'' and isnull(LOut,'')='' and isnull(LIn,'')=''" _
                 & " and isnull(InTime,'')<>'' and DATEDIFF(MINUTE,FInTimes,InTime)<120"
            If Not SKCREATE(StrStr, MainCon) Then
               MsgBox("Generate Error")
               Exit Sub
            End If

            ' If instead the arrival was more than 120 minutes after the shift start, InTime is
            ' treated as the second-half in and moved to LIn. Exactly 120 minutes matches neither
            ' update. When FInTimes is null, DATEDIFF is null and neither update applies.
            StrStr = "update skattndnew" & Trim(Node_Id) & " set LIn=InTime,InTime=Null" _
                 & " where isnull(OutTime,'')<>'' and isnull(LOut,'')='' and isnull(LIn,'')=''" _
                 & " and isnull(InTime,'')<>'' and DATEDIFF(MINUTE,FInTimes,InTime)>120"
            If Not SKCREATE(StrStr, MainCon) Then
               MsgBox("Generate Error")
               Exit Sub
            End If

            SKCLEAR("Attndchk" & Trim(Node_Id), MainCon)
            ' AttndChk is the scoring table, with one row per staff per date. Coun holds the day's
            ' score, and Counts holds the number of punch slots present.
            If Not SKCREATE("create Table AttndChk" & Trim(Node_Id) _
                      & " (Rno Int identity(1,1),Mcode Decimal(20,5),Adate smallDateTime," _
                     & "FITime Datetime,FOTime Datetime,SITime Datetime,SOTime Datetime," _
                     & "Coun Decimal(20,2),Extra decimal(20,2),LunExtra decimal(20,2),Counts decimal(7,2))", MainCon) Then
               MsgBox("Generate Error")
               Exit Sub
            End If

            If Trim(UCase(compcode)) = "ANNAI" Or Trim(UCase(compcode)) = "ANNA0" Or Trim(UCase(compcode)) = "KOVIL" Or Trim(UCase(compcode)) = "HOANN" Then
               ' A cross join of the calendar with every staff member gives staff count times day
               ' count rows. Staff with no punches on a date still appear with null times and can
               ' be listed as absent.
               If Not SKCREATE("Insert into AttndChk" & Trim(Node_Id) _
                        & " (MCode,ADate) select B.EmployeeCode,A.TmpADate from SKAttnd1" & Node_Id _
                        & " A," & TimeSoftServer & ".etimetracklite1.dbo.Employees B where isnull(B.Employeecode,0)<>0 " _
                        & IIf(Trim(strmcode) = "", "", " and B.EmployeeCode in(" & strmcode & ")"), MainCon) Then
                  MsgBox("Generate Error")
                  Exit Sub
               End If

            Else
               If Not SKCREATE("Insert into AttndChk" & Trim(Node_Id) _
                           & " (MCode,ADate) select B.Oper_Code,A.TmpADate from SKAttnd1" & Node_Id _
                           & " A,Operator B where isnull(B.de,'')<>'Y' " _
                           & IIf(Trim(strmcode) = "", "", " and B.Oper_Code in(" & strmcode & ")"), MainCon) Then
                  MsgBox("Generate Error")
                  Exit Sub
               End If
            End If

            ' Copies Extra and the four times, reduced to time of day on 1900-01-01, by matching
            ' code and date. InTime goes to FITime, LOut to FOTime, LIn to SITime and OutTime to
            ' SOTime. Rows with no match keep null times.
            StrStr = "update attndchk" & Trim(Node_Id) _
            & " set Extra=B.Extra,FITime=convert(datetime,LTrim(Right(CONVERT(VARCHAR(20), B.InTime, 100),7))),FOTime=convert(datetime,LTrim(Right(CONVERT(VARCHAR(20), B.LOut, 100),7))),SITime=convert(datetime,LTrim(Right(CONVERT(VARCHAR(20), B.LIn, 100),7))),SOTime=convert(datetime,LTrim(Right(CONVERT(VARCHAR(20), B.OutTime, 100),7)))" _
            & " from attndchk" & Trim(Node_Id) & " a,SKAttndNew" & Trim(Node_Id) _
            & " b where a.mcode=b.mcode and a.ADate=B.ADate "
            If Not SKCREATE(StrStr, MainCon) Then
               MsgBox("Generate Error")
               Exit Sub
            End If

            ' For this list of codes, Counts becomes the number of filled slots among the four
            ' times, from 0 to 4. For all other codes, Counts stays null.
            If Trim(UCase(compcode)) = "SRR34" Or Trim(UCase(compcode)) = "SRRM0" Or Trim(UCase(compcode)) = "SRRD2" Or
         Trim(UCase(compcode)) = "SRR50" Or Trim(UCase(compcode)) = "SRRA2" Or Trim(UCase(compcode)) = "SRR76" Or Trim(UCase(compcode)) = "SRR55" Or Trim(UCase(compcode)) = "SRR74" Or Trim(UCase(compcode)) = "SRR54" Or Trim(UCase(compcode)) = "KPAYR" Then
               StrStr = "update attndchk" & Trim(Node_Id) _
            & " set counts=B.Counts" _
            & " from attndchk" & Trim(Node_Id) & " A" _
            & " ,(select  MCode,ADate,isnull((case when ISNULL(FITime,'')<>'' then 1 else 0 end),0)+isnull((case " _
            & "when ISNULL(SITime,'')<>'' then 1 else 0 end),0)+isnull((case " _
            & "when ISNULL(FOTime,'')<>'' then 1 else 0 end),0)+isnull((case " _
            & "when ISNULL(SOTime,'')<>'' then 1 else 0 end),0) as Counts from attndchk" & Trim(Node_Id) & ") B" _
            & " where A.MCode=B.MCode and A.ADate=B.ADate "

               If Not SKCREATE(StrStr, MainCon) Then
                  MsgBox("Generate Error")
                  Exit Sub
               End If
            End If
            If Trim(UCase(compcode)) = "SRR34" Or Trim(UCase(compcode)) = "SRRM0" Or Trim(UCase(compcode)) = "SRRD2" Or
         Trim(UCase(compcode)) = "SRR50" Or Trim(UCase(compcode)) = "SRRA2" Or Trim(UCase(compcode)) = "SRR76" Or Trim(UCase(compcode)) = "SRR55" Or Trim(UCase(compcode)) = "SRR74" Or Trim(UCase(compcode)) = "SRR54" Or Trim(UCase(compcode)) = "KPAYR" Then
               ' For the same codes, a day with exactly one filled slot is scored as a full day
               ' before any of the time rules below run.
               StrStr = "update attndchk" & Trim(Node_Id) & " set coun=1" _
                        & " where isnull(counts,0)=1 "
               If Not SKCREATE(StrStr, MainCon) Then
                  MsgBox("Generate Error")
                  Exit Sub
               End If
            End If

            ' The full-day rules start here. Each one only touches rows whose coun is still null
            ' or 0, so the first rule that matches a row decides its score. These four codes use
            ' the fixed limits 10:01 and 18:00, which can be compared directly because the times
            ' sit on 1900-01-01.
            If Trim(UCase(compcode)) = "ANNAI" Or Trim(UCase(compcode)) = "ANNA0" Or Trim(UCase(compcode)) = "KOVIL" Or Trim(UCase(compcode)) = "HOANN" Then
               StrStr = "update attndchk" & Trim(Node_Id) & " set coun=1 " _
                        & "where Fitime <= '1900-01-01 10:01:00.000' " _
                        & "and fotime >='1900-01-01 18:00:00.000' and isnull(coun,0)=0"
            Else
               ' The other companies need all four times present, a first in no later than two
               ' hours after Operator.FInTime, and FOTime at or after SOutTime. For example, with
               ' a 09:00 to 18:00 shift, FITime 10:30 (before 11:00) and FOTime 18:05 give 1.
               StrStr = "update attndchk" & Trim(Node_Id) & " set coun=1" _
                        & " from attndchk" & Trim(Node_Id) & " A,Operator B" _
                        & " where  A.Mcode=B.Oper_Code and isnull(Fitime,'')<>''" _
                        & " and isnull(fotime,'')<>'' and isnull(sitime,'')<>'' and isnull(sotime,'')<>''" _
                        & " and cast(Fitime as time)<=cast(DATEADD(hour,2,B.FInTime) as time)" _
                        & " and cast(fotime as time) >=cast(B.SOutTime as time) and isnull(coun,0)=0"
            End If

            If Not SKCREATE(StrStr, MainCon) Then
               MsgBox("Generate Error")
               Exit Sub
            End If

            If Trim(UCase(compcode)) = "ANNAI" Or Trim(UCase(compcode)) = "ANNA0" Or Trim(UCase(compcode)) = "KOVIL" Or Trim(UCase(compcode)) = "HOANN" Then
               ' Same full-day test, but it pairs the first in with SOTime as the leaving time
               ' instead of FOTime.
               StrStr = "update attndchk" & Trim(Node_Id) & " set coun=1 " _
                         & "where Fitime <= '1900-01-01 10:01:00.000' " _
                         & "and Sotime >='1900-01-01 18:00:00.000' and isnull(coun,0)=0"
            Else
               StrStr = "update attndchk" & Trim(Node_Id) & " set coun=1" _
                        & " from attndchk" & Trim(Node_Id) & " A,Operator B" _
                        & " where  A.Mcode=B.Oper_Code and isnull(Fitime,'')<>''" _
                        & " and isnull(fotime,'')<>'' and isnull(sitime,'')<>'' and isnull(sotime,'')<>''" _
                        & " and cast(Fitime as time)<=cast(DATEADD(hour,2,B.FInTime) as time)" _
                        & " and cast(Sotime as time) >=cast(B.SOutTime as time) and isnull(coun,0)=0"
            End If

            If Not SKCREATE(StrStr, MainCon) Then
               MsgBox("Generate Error")
               Exit Sub
            End If

            If Trim(UCase(compcode)) = "ANNAI" Or Trim(UCase(compcode)) = "ANNA0" Or Trim(UCase(compcode)) = "KOVIL" Or Trim(UCase(compcode)) = "HOANN" Then
               ' Same test using the second in, SITime, as the arrival. The other companies
               ' measure it against SInTime plus two hours rather than FInTime.
               StrStr = "update attndchk" & Trim(Node_Id) & " set coun=1 " _
                         & "where Sitime <= '1900-01-01 10:01:00.000' " _
                         & "and fotime >='1900-01-01 18:00:00.000' and isnull(coun,0)=0"
            Else
               StrStr = "update attndchk" & Trim(Node_Id) & " set coun=1" _
                        & " from attndchk" & Trim(Node_Id) & " A,Operator B" _
                        & " where  A.Mcode=B.Oper_Code and isnull(Fitime,'')<>''" _
                        & " and isnull(fotime,'')<>'' and isnull(sitime,'')<>'' and isnull(sotime,'')<>''" _
                        & " and cast(Sitime as time)<=cast(DATEADD(hour,2,B.SInTime) as time)" _
                        & " and cast(fotime as time) >=cast(B.SOutTime as time) and isnull(coun,0)=0"
            End If

            If Not SKCREATE(StrStr, MainCon) Then
               MsgBox("Generate Error")
               Exit Sub
            End If

            If Trim(UCase(compcode)) = "ANNAI" Or Trim(UCase(compcode)) = "ANNA0" Or Trim(UCase(compcode)) = "KOVIL" Or Trim(UCase(compcode)) = "HOANN" Then
               ' The last full-day pairing: the second in with the second out.
               StrStr = "update attndchk" & Trim(Node_Id) & " set coun=1 " _
                        & "where Sitime <= '1900-01-01 10:01:00.000' " _
                        & "and Sotime >='1900-01-01 18:00:00.000' and isnull(coun,0)=0"
            Else
               StrStr = "update attndchk" & Trim(Node_Id) & " set coun=1" _
                        & " from attndchk" & Trim(Node_Id) & " A,Operator B" _
                        & " where  A.Mcode=B.Oper_Code and isnull(Fitime,'')<>''" _
                        & " and isnull(fotime,'')<>'' and isnull(sitime,'')<>'' and isnull(sotime,'')<>''" _
                        & " and cast(Sitime as time)<=cast(DATEADD(hour,2,B.SInTime) as time)" _
                        & " and cast(Sotime as time) >=cast(B.SOutTime as time) and isnull(coun,0)=0"
            End If

            If Not SKCREATE(StrStr, MainCon) Then
               MsgBox("Generate Error")
               Exit Sub
            End If

            If Trim(UCase(compcode)) = "ANNAI" Or Trim(UCase(compcode)) = "ANNA0" Or Trim(UCase(compcode)) = "KOVIL" Or Trim(UCase(compcode)) = "HOANN" Then
               ' The half-day rules start here. They cover an arrival within the limit with a
               ' leaving time before it. For the other companies, these rules do not require all
               ' four times, so a day whose FOTime is before SOutTime can still get 0.5.
               StrStr = "update attndchk" & Trim(Node_Id) & " set coun=.5 " _
                         & "where Fitime <= '1900-01-01 10:01:00.000' " _
                         & "and fotime<'1900-01-01 18:00:00.000' and isnull(coun,0)=0"
            Else
               StrStr = "update attndchk" & Trim(Node_Id) & " set coun=.5" _
                        & " from attndchk" & Trim(Node_Id) & " A,Operator B" _
                        & " where  A.Mcode=B.Oper_Code" _
                        & " and cast(Fitime as time)<=cast(DATEADD(hour,2,B.FInTime) as time)" _
                        & " and cast(Fotime as time) <cast(B.SOutTime as time)" _
                        & " and isnull(coun,0)=0"
            End If

            If Not SKCREATE(StrStr, MainCon) Then
               MsgBox("Generate Error")
               Exit Sub
            End If

            If Trim(UCase(compcode)) = "ANNAI" Or Trim(UCase(compcode)) = "ANNA0" Or Trim(UCase(compcode)) = "KOVIL" Or Trim(UCase(compcode)) = "HOANN" Then
               ' Half day: the first in is within the limit and SOTime is early.
               StrStr = "update attndchk" & Trim(Node_Id) & " set coun=.5 " _
                         & "where Fitime <= '1900-01-01 10:01:00.000' " _
                         & "and sotime<'1900-01-01 18:00:00.000' and isnull(coun,0)=0"
            Else
               StrStr = "update attndchk" & Trim(Node_Id) & " set coun=.5" _
                        & " from attndchk" & Trim(Node_Id) & " A,Operator B" _
                        & " where A.Mcode=B.Oper_Code" _
                        & " and cast(Fitime as time)<=cast(DATEADD(hour,2,B.FInTime) as time)" _
                        & " and cast(Sotime as time) <cast(B.SOutTime as time)" _
                        & " and isnull(coun,0)=0"
            End If

            If Not SKCREATE(StrStr, MainCon) Then
               MsgBox("Generate Error")
               Exit Sub
            End If

            If Trim(UCase(compcode)) = "ANNAI" Or Trim(UCase(compcode)) = "ANNA0" Or Trim(UCase(compcode)) = "KOVIL" Or Trim(UCase(compcode)) = "HOANN" Then

               ' Half day: the second in is within the limit and FOTime is early. For the other
               ' companies, SITime is measured here against FInTime plus two hours.
               StrStr = "update attndchk" & Trim(Node_Id) & " set coun=.5 " _
                         & "where Sitime <= '1900-01-01 10:01:00.000' " _
                         & "and fotime<'1900-01-01 18:00:00.000' and isnull(coun,0)=0"
            Else
               StrStr = "update attndchk" & Trim(Node_Id) & " set coun=.5" _
                        & " from attndchk" & Trim(Node_Id) & " A,Operator B" _
                        & " where  A.Mcode=B.Oper_Code" _
                        & " and cast(Sitime as time)<=cast(DATEADD(hour,2,B.FInTime) as time)" _
                        & " and cast(Fotime as time) <cast(B.SOutTime as time)" _
                        & " and isnull(coun,0)=0"
            End If

            If Not SKCREATE(StrStr, MainCon) Then
               MsgBox("Generate Error")
               Exit Sub
            End If

            If Trim(UCase(compcode)) = "ANNAI" Or Trim(UCase(compcode)) = "ANNA0" Or Trim(UCase(compcode)) = "KOVIL" Or Trim(UCase(compcode)) = "HOANN" Then
               ' Half day: the second in is within the limit and SOTime is early.
               StrStr = "update attndchk" & Trim(Node_Id) & " set coun=.5 " _
                         & "where Sitime <= '1900-01-01 10:01:00.000' " _
                         & "and sotime<'1900-01-01 18:00:00.000' and isnull(coun,0)=0"
            Else
               StrStr = "update attndchk" & Trim(Node_Id) & " set coun=.5" _
                        & " from attndchk" & Trim(Node_Id) & " A,Operator B" _
                        & " where  A.Mcode=B.Oper_Code" _
                        & " and cast(Sitime as time)<=cast(DATEADD(hour,2,B.FInTime) as time)" _
                        & " and cast(Sotime as time) <cast(B.SOutTime as time)" _
                        & " and isnull(coun,0)=0"
            End If

            If Not SKCREATE(StrStr, MainCon) Then
               MsgBox("Generate Error")
               Exit Sub
            End If

            If Trim(UCase(compcode)) = "ANNAI" Or Trim(UCase(compcode)) = "ANNA0" Or Trim(UCase(compcode)) = "KOVIL" Or Trim(UCase(compcode)) = "HOANN" Then

               ' Late arrival and early leaving also score 0.5 rather than 0. This rule uses the
               ' first in with FOTime.
               StrStr = "update attndchk" & Trim(Node_Id) & " set coun=.5 " _
                         & "where Fitime > '1900-01-01 10:01:00.000' and fotime<'1900-01-01 18:00:00.000' and isnull(coun,0)=0"
            Else
               StrStr = "update attndchk" & Trim(Node_Id) & " set coun=.5" _
                        & " from attndchk" & Trim(Node_Id) & " A,Operator B" _
                        & " where  A.Mcode=B.Oper_Code" _
                        & " and cast(Fitime as time)>cast(DATEADD(hour,2,B.FInTime) as time)" _
                        & " and cast(fotime as time) <cast(B.SOutTime as time)" _
                        & " and isnull(coun,0)=0"
            End If

            If Not SKCREATE(StrStr, MainCon) Then
               MsgBox("Generate Error")
               Exit Sub
            End If

            If Trim(UCase(compcode)) = "ANNAI" Or Trim(UCase(compcode)) = "ANNA0" Or Trim(UCase(compcode)) = "KOVIL" Or Trim(UCase(compcode)) = "HOANN" Then
               ' Late first in with early SOTime also scores 0.5.
               StrStr = "update attndchk" & Trim(Node_Id) & " set coun=.5 " _
                         & "where Fitime >'1900-01-01 10:01:00.000' and sotime<'1900-01-01 18:00:00.000' and isnull(coun,0)=0"
            Else
               StrStr = "update attndchk" & Trim(Node_Id) & " set coun=.5" _
                        & " from attndchk" & Trim(Node_Id) & " A,Operator B" _
                        & " where  A.Mcode=B.Oper_Code" _
                        & " and cast(Fitime as time)>cast(DATEADD(hour,2,B.FInTime) as time)" _
                        & " and cast(Sotime as time) <cast(B.SOutTime as time)" _
                        & " and isnull(coun,0)=0"
            End If

            If Not SKCREATE(StrStr, MainCon) Then
               MsgBox("Generate Error")
               Exit Sub
            End If

            If Trim(UCase(compcode)) = "ANNAI" Or Trim(UCase(compcode)) = "ANNA0" Or Trim(UCase(compcode)) = "KOVIL" Or Trim(UCase(compcode)) = "HOANN" Then

               ' Late second in with early FOTime also scores 0.5.
               StrStr = "update attndchk" & Trim(Node_Id) & " set coun=.5 " _
                         & "where Sitime >'1900-01-01 10:01:00.000' and fotime<'1900-01-01 18:00:00.000' and isnull(coun,0)=0"
            Else
               StrStr = "update attndchk" & Trim(Node_Id) & " set coun=.5" _
                        & " from attndchk" & Trim(Node_Id) & " A,Operator B" _
                        & " where  A.Mcode=B.Oper_Code" _
                        & " and cast(Sitime as time)>cast(DATEADD(hour,2,B.FInTime) as time)" _
                        & " and cast(fotime as time) <cast(B.SOutTime as time)" _
                        & " and isnull(coun,0)=0"
            End If

            If Not SKCREATE(StrStr, MainCon) Then
               MsgBox("Generate Error")
               Exit Sub
            End If

            If Trim(UCase(compcode)) = "ANNAI" Or Trim(UCase(compcode)) = "ANNA0" Or Trim(UCase(compcode)) = "KOVIL" Or Trim(UCase(compcode)) = "HOANN" Then
               ' For the other companies, this statement differs in shape from the rules above. It
               ' gives 0.5 when SITime is after FInTime plus two hours and SOTime is later than
               ' SOutTime minus 120 minutes.
               StrStr = "update attndchk" & Trim(Node_Id) & " set coun=.5 " _
                         & "where Sitime>'1900-01-01 10:01:00.000' and sotime<'1900-01-01 18:00:00.000' and isnull(coun,0)=0"
            Else
               StrStr = "update attndchk" & Trim(Node_Id) & " set coun=.5" _
                        & " from attndchk" & Trim(Node_Id) & " A,Operator B" _
                        & " where  A.Mcode=B.Oper_Code" _
                        & " and cast(Sitime as time)>cast(DATEADD(hour,2,B.FInTime) as time)" _
                        & " and cast(Sotime as time) >cast(dateadd(minute,-120,B.SoutTime) as time)" _
                        & " and isnull(coun,0)=0"
            End If


            If Not SKCREATE(StrStr, MainCon) Then
               MsgBox("Generate Error")
               Exit Sub
            End If

            If Trim(UCase(compcode)) = "ANNAI" Or Trim(UCase(compcode)) = "ANNA0" Or Trim(UCase(compcode)) = "KOVIL" Or Trim(UCase(compcode)) = "HOANN" Then
            Else
               ' Late first arrival but SOTime at or after the shift end also scores 0.5.
               StrStr = "update attndchk" & Trim(Node_Id) & " set coun=.5" _
                        & " from attndchk" & Trim(Node_Id) & " A,Operator B" _
                        & " where  A.Mcode=B.Oper_Code and cast(Fitime as time)>cast(DATEADD(hour,2,B.FInTime) as time)" _
                        & " and cast(Sotime as time) >=cast(B.SOutTime as time) and isnull(coun,0)=0"
            End If
            If Not SKCREATE(StrStr, MainCon) Then
               MsgBox("Generate Error")
               Exit Sub
            End If
            If Trim(UCase(compcode)) = "SRR76" Or Trim(UCase(compcode)) = "SRR34" Or Trim(UCase(compcode)) = "SRRM0" Or Trim(UCase(compcode)) = "SRRD2" Or Trim(UCase(compcode)) = "SRR50" Then

               StrStr = "update AttndChk" & Node_Id & " set coun=1 from AttndChk" & Node_Id _
                        & " A,Operator B where A.Mcode=B.Oper_Code and isnull(coun,0)=0.5 and isnull(Counts,0)=4 and cast(Fotime as time)<cast(B.SOutTime as time)"
               If Not SKCREATE(StrStr, MainCon) Then
                  MsgBox("Generate Error")
                  Exit Sub
               End If
            End If

            Dim PResCode As String
            ' ATTENDANCERESTRICTCODE gives the staff codes to leave out of the list. A blank value
            ' is replaced with a single number so the NOT IN list below is never empty.
            PResCode = SKPARAMCONTROL("ATTENDANCERESTRICTCODE", "ParamText")
            If Trim(PResCode) = "" Then
               PResCode = "9999999999.99999999"

            End If
            SKCLEAR("SKAttndAbsendLists" & Trim(Node_Id), MainCon)

            If Trim(UCase(compcode)) = "ANNAI" Or Trim(UCase(compcode)) = "ANNA0" Or Trim(UCase(compcode)) = "KOVIL" Or Trim(UCase(compcode)) = "HOANN" Then

            ' SKAttndAbsendLists has one row per staff per ADate, with Nos as the sum of Coun.
            ' WeekOff counts the calendar rows on that ADate whose weekday number equals the staff
            ' member's categoryid, so it is 1 on their weekly day off and 0 otherwise. Weekday
            ' numbers follow the server's DATEFIRST setting. NoDays is the inclusive day count of
            ' the range, so a range of the 1st to the 7th gives 7.
            StrStr = "Select Null Department,ADate,M.Designation,(select CompanySName from " & TimeSoftServer & ".etimetracklite1.dbo.companies where companyid=M.companyid)Branch" _
            & ",(Select count(*) from Skattnd1" & Node_Id & " where datepart(weekday,TmpAdate)=m.categoryid and isnull(TmpADate,'')<>'' and TmpAdate=ADate) WeekOff" _
            & ",datediff(""D"",'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "','" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "')+1 as NoDays, M.Employeecode MCode,M.EmployeeName MName," _
                  & "sum(coun) as [Nos],sum(Extra) as [Extra],sum(counts) as [Counts] " _
                 & " into SKAttndAbsendLists" & Trim(Node_Id) & " from " & TimeSoftServer & ".etimetracklite1.dbo.employees as M " _
                 & " left join (select Adate,MCode,sum(Coun) Coun,sum(Extra) Extra,sum(Counts) Counts " _
                 & " from AttndChk" & Node_Id & " where CONVERT (DATE, [ADATE]) " _
                 & " between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' " _
                 & IIf(Trim(strmcode) = "", "", " and mcode in(" & strmcode & ")") & " group by MCode,Adate) As A " _
                 & "on A.Mcode=M.Employeecode where isnull(m.employeecode,0)<>0 and  " _
                 & " M.Employeecode not in(" & Trim(PResCode) & ") " _
                 & IIf(Trim(strmcode) = "", "", " and m.employeecode in(" & strmcode & ")") & " group by CAtegoryid,M.Employeecode,M.EmployeeName,M.Designation,M.CompanyId,ADate "

            Else

            ' Same summary for the other companies, with the weekly day off taken from
            ' Operator.WeekOff. Days before the joining date JDate are never counted as week off.
            ' The left join keeps staff who have no AttndChk rows in the range.
            StrStr = "Select (select top 1 Department from Department where Departmentcode=M.DepartmentCode) Department" _
           & ",ADate,(select top 1 Designation from Designation where Designationcode=M.DesignationCode) Designation" _
           & ",(Select top 1 Branch from OperDepartMent where Oper_Code=M.Oper_Code and isnull(EndDate,'')='' and isnull(De,'')<>'Y') Branch" _
           & ",(Select count(*) from Skattnd1" & Node_Id & " where datepart(weekday,TmpAdate)=m.weekoff and isnull(TmpADate,'')<>'' and TmpAdate=ADate and TmpADate>=M.JDate) WeekOff" _
           & ",datediff(""D"",'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "','" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "')+1 as NoDays, M.Oper_code MCode,M.OperName MName," _
                 & "sum(coun) as [Nos],sum(Extra) as [Extra],sum(Counts) as [Counts] " _
                & " into SKAttndAbsendLists" & Trim(Node_Id) & " from Operator as M " _
                & " left join (select Adate,MCode,sum(Coun) Coun,sum(Extra) Extra,sum(Counts) Counts " _
                & " from AttndChk" & Node_Id & " where CONVERT (DATE, [ADATE]) " _
                & " between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' " _
                & IIf(Trim(strmcode) = "", "", " and mcode in(" & strmcode & ")") & " group by MCode,Adate) As A " _
                & "on A.Mcode=M.Oper_code where isnull(m.Oper_code,0)<>0 and  " _
                & " M.Oper_code not in(" & Trim(PResCode) & ") " _
                & IIf(Trim(strmcode) = "", "", " and m.Oper_Code in(" & strmcode & ")") & " group by Designationcode,WeekOff,M.Oper_Code,M.OperName,ADate,Departmentcode,M.JDate "
            End If
            SKCREATE(StrStr, MainCon)
            If Trim(UCase(compcode)) = "SRR34" Or Trim(UCase(compcode)) = "SRRM0" Or Trim(UCase(compcode)) = "SRRD2" Then
                StrStr = "update SKAttndAbsendLists" & Trim(Node_Id) & " set MCode=0 from SKAttndAbsendLists" & Trim(Node_Id) & " M" _
                & " inner join Operator O on O.Oper_Code=M.MCode where Adate<O.JDate"
                If Not SKCREATE(StrStr, MainCon) Then
                    MsgBox("Create Error Kindly ReTry")
                    Exit Sub
                End If
                If RadioWeekOff.Checked = True Then
                Else
                    ' Unless the week-off list is selected, these codes drop week-off days
                    ' entirely, so those days cannot show as absent.
                    If Not SKCREATE("Delete from SKAttndAbsendLists" & Trim(Node_Id) & " where isnull(WeekOff,0)>0", MainCon) Then
                        MsgBox("Create Error Kindly ReTry")
                        Exit Sub
                    End If
                End If
                If Not SKCREATE("Delete from SKAttndAbsendLists" & Trim(Node_Id) & " where isnull(MCode,0)=0 ", MainCon) Then
                    MsgBox("Create Error Kindly ReTry")
                    Exit Sub
                End If
            End If

            ' The week-off option lists only week-off rows. Otherwise, rows with Nos below 1 are
            ' listed: a null or 0 is absent and 0.5 is a half day. A day scored full, or with two
            ' halves adding up to 1, is left out.
            If RadioWeekOff.Checked = True Then
                StrStr = "select * from SKAttndAbsendLists" & Trim(Node_Id) & " M where isnull(WeekOff,0)>0 "
            Else
                StrStr = "select * from SKAttndAbsendLists" & Trim(Node_Id) & " M where isnull(nos,0)<1 "
            End If

            ' Both branches build the same ORDER BY, and the RadioName and default cases are the
            ' same too. Sorting on Nos before branch puts all absent rows ahead of the half-day
            ' rows within each week-off group.
            If Trim(UCase(compcode)) = "SRR34" Or Trim(UCase(compcode)) = "SRRM0" Or Trim(UCase(compcode)) = "SRRD2" Then
                If RadioCode.Checked = True Then
                    StrStr = StrStr & " Order By isnull(WeekOff,0),isnull(nos,0),Branch,Department,M.Mcode "
                ElseIf RadioName.Checked = True Then
                    StrStr = StrStr & " Order By isnull(WeekOff,0),isnull(nos,0),Branch,Department,M.MName"
                Else
                    StrStr = StrStr & " Order By isnull(WeekOff,0),isnull(nos,0),Branch,Department,M.MName"
                End If
            Else
                If RadioCode.Checked = True Then
                    StrStr = StrStr & " Order By isnull(WeekOff,0),isnull(nos,0),Branch,Department,M.Mcode "
                ElseIf RadioName.Checked = True Then
                    StrStr = StrStr & " Order By isnull(WeekOff,0),isnull(nos,0),Branch,Department,M.MName"
                Else
                    StrStr = StrStr & " Order By isnull(WeekOff,0),isnull(nos,0),Branch,Department,M.MName"
                End If
            End If
            ' R counts the rows read for LblResult. Each record becomes one new grid row, added
            ' after the header.
            R = 0
            RecSetAttnd = SKDATA(StrStr, MainCon)
            Do While RecSetAttnd.Read
               .Rows.Count = .Rows.Count + 1
               .Row = .Rows.Count - 1
               If RecSetAttnd.Item("Mcode") IsNot DBNull.Value Then .Item(.Row, 0) = Trim(RecSetAttnd.Item("Mcode"))
               If RecSetAttnd.Item("Mcode") IsNot DBNull.Value Then .Item(.Row, 14) = Trim(RecSetAttnd.Item("Mcode"))
               ' For these four codes, column 1 shows the Branch, because their query sets
               ' Department to null. For all other codes it shows the Department.
               If Trim(UCase(compcode)) = "ANNAI" Or Trim(UCase(compcode)) = "ANNA0" Or Trim(UCase(compcode)) = "KOVIL" Or Trim(UCase(compcode)) = "HOANN" Then
                  If RecSetAttnd.Item("Branch") IsNot DBNull.Value Then .Item(.Row, 1) = Trim(RecSetAttnd.Item("Branch"))
               Else
                  If RecSetAttnd.Item("Department") IsNot DBNull.Value Then .Item(.Row, 1) = Trim(RecSetAttnd.Item("Department"))
               End If
               If RecSetAttnd.Item("MName") IsNot DBNull.Value Then .Item(.Row, 2) = Trim(RecSetAttnd.Item("MName"))
               If RecSetAttnd.Item("Designation") IsNot DBNull.Value Then .Item(.Row, 3) = Trim(RecSetAttnd.Item("Designation"))
               If RecSetAttnd.Item("ADate") IsNot DBNull.Value Then .Item(.Row, 4) = Format(RecSetAttnd.Item("ADate"), "dd/MMM/yyyy")

               ' Appending "" turns a DBNull into "", which Val reads as 0, so a null Nos counts
               ' as no attendance. A day with Nos 0 that is a week off gets only "WEEK OFF" in
               ' column 7, not "ABSENT".
               If Val(Trim(RecSetAttnd.Item("Nos") & "")) = 0 Then
                  If Val(Trim(RecSetAttnd.Item("WeekOff") & "")) = 0 Then
                     .Item(.Row, 5) = "ABSENT"
                  Else

                  End If
               Else
                  ' Only an exact total of 0.5 is marked as a half day. Other totals below 1 leave
                  ' columns 5 and 6 empty.
                  If Val(Trim(RecSetAttnd.Item("Nos") & "")) = 0.5 Then
                     .Item(.Row, 6) = "HALF DAY"
                  End If
               End If
               If Val(Trim(RecSetAttnd.Item("WeekOff") & "")) > 0 Then
                  .Item(.Row, 7) = "WEEK OFF"
               End If
               R = R + 1
               LblResult.Text = "No Of Records " & R
               LblResult.Refresh()
            Loop
            ' Closes the reader from SKDATA. The connection checked next is the form's Con field,
            ' while every query above ran on MainCon.
            RecSetAttnd.Close()
            If Con.State <> ConnectionState.Closed Then
               Con.Close()
            End If

         End With
   End Sub

End Class
