Imports C1.Win.C1FlexGrid
Imports System.Data.SqlClient
Partial Public Class FrmAttendance
    Inherits System.Windows.Forms.Form

    '20/Oct/2012
    Private Sub LateList()
        '03/Jul/2020
        If UCase(Trim(compcode)) = "SRR34" Or UCase(Trim(compcode)) = "SRRM0" Or UCase(Trim(compcode)) = "SRRD2" _
        Or UCase(Trim(compcode)) = "SRR50" Or UCase(Trim(compcode)) = "SRRA2" Or UCase(Trim(compcode)) = "SRR76" Or UCase(Trim(compcode)) = "SRR55" _
        Or UCase(Trim(compcode)) = "SRR74" Or UCase(Trim(compcode)) = "SRR54" _
        Or UCase(Trim(compcode)) = "KPAYR" Or UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR99" Then
            LateListNew()
            Exit Sub
        End If


        Dim MsfAttnd As C1FlexGrid
        MsfAttnd = Me.MsfAttnd


        Dim IntInTime As Double
        Dim TmpIntInTime As Double

        ' The prompt's default is 10. The entry is read as hours, or as hours and minutes after
        ' the point, and is turned into minutes past midnight below.
        IntInTime = Val(InputBox("Enter The In Time Ex: 10 or 10.05 or 10.30", "Attendance", 10))

        TmpIntInTime = 0

        ' Val gives 0 for empty, cancelled or non-numeric input, so the cut-off falls back to 600
        ' minutes, which is 10:00.
        If Val(IntInTime) = 0 Then
            IntInTime = 600
        Else
            TmpIntInTime = IntInTime
            If InStr(Val(TmpIntInTime), ".") > 0 Then
                ' The two digits after the point are minutes, not a decimal fraction of an hour.
                ' For example, 10.05 is formatted as "10.05" and gives 10*60 + 5 = 605, and 9.3
                ' becomes "9.30" and gives 540 + 30 = 570.
                IntInTime = Val((Val(Mid(Format(Val(TmpIntInTime), "0.00"), 1, InStr(Format(Val(TmpIntInTime), "0.00"), ".") - 1)) * 60)) + Val(Mid(Format(Val(TmpIntInTime), "0.00"), InStr(Format(Val(TmpIntInTime), "0.00"), ".") + 1))
            Else
                ' A whole hour such as 10 becomes 600 minutes.
                IntInTime = Val(IntInTime) * 60
            End If
        End If

        MsfAttnd.Visible = True
        C1FlexGrid1.Visible = False

        MsfAttnd.Clear()
        ' Clearing down to one row leaves only the header row, so the captions below go into row 0
        ' and each reader row is appended after it.
        MsfAttnd.Rows.Count = 1
        MsfAttnd.Cols.Count = 11

        MsfAttnd.Row = MsfAttnd.Rows.Count - 1
        MsfAttnd(MsfAttnd.Row, 0) = "Date"
        MsfAttnd(MsfAttnd.Row, 1) = "Branch"
        MsfAttnd(MsfAttnd.Row, 2) = "MCode"
        MsfAttnd(MsfAttnd.Row, 3) = "StaffName"
        MsfAttnd(MsfAttnd.Row, 4) = "Desigination"
        MsfAttnd(MsfAttnd.Row, 5) = "InTime"
        MsfAttnd(MsfAttnd.Row, 6) = "LateTime"
        MsfAttnd(MsfAttnd.Row, 7) = "OutTime"
        ' Columns 7 and 8 repeat the OutTime and InTime captions, but the loop fills them with the
        ' lunch-out and lunch-in punches. Column 10 gets the final out punch.
        MsfAttnd(MsfAttnd.Row, 8) = "InTime"
        MsfAttnd(MsfAttnd.Row, 9) = "LunchTime"
        MsfAttnd(MsfAttnd.Row, 10) = "OutTime"

        MsfAttnd.Cols(1).Width = 90
        MsfAttnd.Cols(2).Width = 50
        MsfAttnd.Cols(3).Width = 225
        MsfAttnd.Cols(4).Width = 150
        MsfAttnd.Cols(5).Width = 60
        MsfAttnd.Cols(6).Width = 60
        MsfAttnd.Cols(7).Width = 60
        MsfAttnd.Cols(8).Width = 60
        MsfAttnd.Cols(9).Width = 60
        MsfAttnd.Cols(10).Width = 60


        ' The scratch table names end in Node_Id, and each one is dropped before it is created so
        ' that a rerun starts empty.
        SKCLEAR("SKAttnd" & Node_Id, MainCon)
        SKCREATE("Create Table SKAttnd" & Node_Id & "(Rno int Identity(1,1),TmpAdate smalldatetime)", MainCon)


        ' One row is inserted for each calendar day from the From date to the To date, both
        ' included. If the To date is earlier, no rows are added.
        DtpTmpDate.Value = Format(DtpFrDate.Value, "dd/MMM/yyyy")
        Do While DtpTmpDate.Value <= DtpToDate.Value
            SKCREATE("Insert into SKAttnd" & Node_Id & " values ('" & Format(DtpTmpDate.Value, "dd/MMM/yyyy") & "')", MainCon)
            DtpTmpDate.Value = DateAdd(DateInterval.Day, 1, DtpTmpDate.Value)
        Loop

        SKCLEAR("Attndchk" & Trim(Node_Id), MainCon)
        If Not SKCREATE("create Table AttndChk" & Trim(Node_Id) & " (Rno Int identity(1,1),Mcode Decimal(20,5),Adate smallDateTime,FITime Datetime,FOTime Datetime,SITime Datetime,SOTime Datetime,Coun Decimal(20,2))", MainCon) Then
            MsgBox("Generate Error")
            Exit Sub
        End If
        ' With no comma-separated table references, a single condition is added to the FROM
        ' clause, so every date is paired with every employee. This gives one row per employee per
        ' day, limited to the codes in strmcode when it is not blank.
        If Not SKCREATE("Insert into AttndChk" & Trim(Node_Id) & " (MCode,ADate) select B.EmployeeCode,A.TmpADate from SKAttnd" & Node_Id & " A," & TimeSoftServer & ".etimetracklite1.dbo.Employees B " & IIf(Trim(strmcode) = "", "", " where B.EmployeeCode in(" & strmcode & ")"), MainCon) Then
            MsgBox("Generate Error")
            Exit Sub
        End If

        SKCLEAR("SKTime" & Trim(Node_Id), MainCon)
        ' Punches in the date range are copied with Chk set to 'N'. The four passes below each
        ' take one punch per employee per day and mark it 'Y', so the next pass sees only what is
        ' left.
        If Not SKCREATE("select *,'N' Chk into SKTime" & Trim(Node_Id) & " from " & TimeSoftServer & ".etimetracklite1.dbo.PunchTimeDetails where CONVERT (DATE, [DATE])  between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'  " & IIf(Trim(strmcode) = "", "", " and tktno in(" & strmcode & ")"), MainCon) Then
            MsgBox("Generate Error")
            Exit Sub
        End If

        SKCLEAR("SKAttnd" & Node_Id, MainCon)
        ' The day table is dropped and rebuilt as a table of punch slots. Each pass below inserts
        ' a separate row, so one employee-day can have up to four rows here.
        If Not SKCREATE("Create Table SKAttnd" & Node_Id & "(Rno int identity(1,1),ADate1 datetime,LateTime decimal(15,2),LunchTime decimal(15,2),Gender Varchar(20),MCode Decimal(20,5),ADate smalldatetime,OutTime datetime,TDay int,TMon int,TYear int,InTime datetime,LOut datetime,LIn datetime,Count int)", MainCon) Then
            MsgBox("Generate Error")
            Exit Sub
        End If
        ' Pass 1 takes the earliest unmarked punch of each employee's calendar day as InTime.
        If Not SKCREATE("insert into SKAttnd" & Node_Id & "(MCode,InTime,TDay,Tmon,Tyear) select TktNo,Min(Date) FDate,day(Date) TDay,MONTH(Date) Tmon,YEAR(Date) TYear  from SKTime" & Node_Id & " where isnull(Chk,'')<>'Y' group by day(Date),MONTH(Date),YEAR(Date),Tktno", MainCon) Then
            MsgBox("Generate Error")
            Exit Sub
        End If

        ' Every punch whose timestamp equals a chosen slot is marked 'Y'. This includes duplicate
        ' punches at the same instant, so a duplicate is never picked twice.
        If Not SKCREATE("update SKTime" & Node_Id & " set chk='Y' from SKTime" & Node_Id & " A,SKAttnd" & Node_Id & " B where a.tktno=b.mcode and a.Date=B.InTime", MainCon) Then
            MsgBox("Generate Error")
            Exit Sub
        End If

        ' Pass 2 takes the latest remaining punch as OutTime. For punches at 09:50, 13:05, 13:50
        ' and 19:00, the passes give InTime 09:50, OutTime 19:00, LOut 13:05 and LIn 13:50. A day
        ' with only two punches leaves LOut and LIn null.
        If Not SKCREATE("insert into SKAttnd" & Node_Id & "(MCode,OutTime,TDay,Tmon,Tyear) select TktNo,MAX(Date) OutTime,day(Date) TDay,MONTH(Date) Tmon,YEAR(Date) TYear  from SKTime" & Trim(Node_Id) & " where isnull(Chk,'')<>'Y' group by day(Date),MONTH(Date),YEAR(Date),Tktno ", MainCon) Then
            MsgBox("Generate Error")
            Exit Sub
        End If

        If Not SKCREATE("update SKTime" & Node_Id & " set chk='Y' from SKTime" & Node_Id & " A,SKAttnd" & Node_Id & " B where a.tktno=b.mcode and a.Date=B.OutTime", MainCon) Then
            MsgBox("Generate Error")
            Exit Sub
        End If
        ' Pass 3 takes the earliest punch still unmarked as the lunch-out time.
        If Not SKCREATE("insert into SKAttnd" & Node_Id & " (MCode,LOut,TDay,Tmon,Tyear) select TktNo,Min(Date) FDate,day(Date) TDay,MONTH(Date) Tmon,YEAR(Date) TYear  from SKTime" & Node_Id & " where isnull(Chk,'')<>'Y' group by day(Date),MONTH(Date),YEAR(Date),Tktno", MainCon) Then
            MsgBox("Generate Error")
            Exit Sub
        End If

        If Not SKCREATE("update SKTime" & Node_Id & " set chk='Y' from SKTime" & Node_Id & " A,SKAttnd" & Node_Id & " B where a.tktno=b.mcode and a.Date=B.LOut", MainCon) Then
            MsgBox("Generate Error")
            Exit Sub
        End If

        ' Pass 4 takes the latest punch still unmarked as the lunch-in time. With three punches,
        ' the third punch is used as LOut, so nothing is left and LIn stays null.
        If Not SKCREATE("insert into SKAttnd" & Node_Id & " (MCode,LIn,TDay,Tmon,Tyear) select TktNo,Max(Date) FDate,day(Date) TDay,MONTH(Date) Tmon,YEAR(Date) TYear  from SKTime" & Node_Id & " where isnull(Chk,'')<>'Y' group by day(Date),MONTH(Date),YEAR(Date),Tktno",
                 MainCon) Then
            MsgBox("Generate Error")
            Exit Sub
        End If

        If Not SKCREATE("update SKTime" & Node_Id & " set chk='Y' from SKTime" & Node_Id & " A,SKAttnd" & Node_Id & " B where a.tktno=b.mcode and a.Date=B.LIn", MainCon) Then
            MsgBox("Generate Error")
            Exit Sub
        End If

        ' The day is rebuilt as a yyyymmdd string, with month and day padded to two digits, so
        ' month 7 becomes '07'. That string converts to a smalldatetime at midnight.
        If Not SKCREATE("UpDate SKAttnd" & Node_Id & " set ADate=convert (smalldatetime,CONVERT(varchar(20),cast(Tyear as varchar(4)) +  (case when LEN(tmon)=1 then '0' else '' end)+cast(TMon as varchar(2)) + (case when LEN(tday)=1 then '0'  else '' end)+cast(TDay as varchar(2))))", MainCon) Then
            MsgBox("Generate Error")
            Exit Sub
        End If

        ' ADate1 is that day's cut-off: midnight plus the entered minutes. For example, 605 gives
        ' 10:05.
        If Not SKCREATE("UpDate SKAttnd" & Node_Id & " set Count=0,ADate1=DATEADD(minute," & IIf(Val(IntInTime) = 0, 600, Val(IntInTime)) & ",ADate)", MainCon) Then
            MsgBox("Generate Error")
            Exit Sub
        End If
        ' The up-to-four slot rows of each employee-day are merged into one row with MAX. Extra is
        ' 1 when the last out punch's clock time, read through style 100 as "hh:miAM/PM" on a
        ' 1900-01-01 base, is after 22:27 for males. For females the limit is 21:55 when
        ' ChkFemaleTime is checked; if it is unchecked, every female row gets 1.
        StrStr = "select 0 Rno,(select top 1 LunchHrs from " & MAINDB & ".Dbo.Operator where AttnCode=E.Employeecode) LunchHrs,E.Gender,max(ADate1) ADate1,max(LunchTime) LunchTime,max(LateTime) LateTime,(case when E.Gender='Female' " &
        IIf(ChkFemaleTime.Checked = True, " and convert(datetime,LTrim(Right(CONVERT(VARCHAR(20), max(OutTime), 100),7)))>'1900-01-01 21:55:00.000' ", "") &
        " then 1 when E.Gender='Male' and convert(datetime,LTrim(Right(CONVERT(VARCHAR(20), max(OutTime), 100),7)))>'1900-01-01 22:27:00.000' then 1 else 0 end) Extra,ADate,E.Employeename MName,E.Designation,(select CompanySName from " & TimeSoftServer & ".etimetracklite1.dbo.companies where companyid=e.companyid)Branch,MCode,MAX(InTime) InTime,MAX(LOut) LOut,MAX(LIn) LIn,MAX(OutTime) OutTime into SKATTNDS" & Trim(Node_Id) & " from SKAttnd" & Node_Id & " S inner join " & TimeSoftServer & ".etimetracklite1.dbo.Employees E "
        ' The inner join and the designation test drop punches whose code has no employee record
        ' or whose designation is blank.
        StrStr = StrStr + " on E.Employeecode=mcode where ISNULL(designation,'')<>'' "
        If Not Trim(strmcode) = "" Then
            StrStr = StrStr + " and mcode in(" & strmcode & ") "
        End If
        StrStr = StrStr + " group by E.Gender,Mcode,ADate,E.Employeename,E.Designation,e.companyid,E.Employeecode "
        ' SELECT INTO fails if the target table already exists, so the table is dropped first.
        SKCLEAR("SKATTNDS" & Trim(Node_Id), MainCon)
        If Not SKCREATE(StrStr, MainCon) Then
            MsgBox("Create Error Kindly ReTry")
            Exit Sub
        End If
        If Not SKCREATE("UpDate SKAttnds" & Node_Id & " set ADate1=DATEADD(minute," & IIf(Val(IntInTime) = 0, 600, Val(IntInTime)) & ",ADate) ", MainCon) Then
            MsgBox("Create Error Kindly ReTry")
            Exit Sub
        End If
        ' Both values are in minutes. Arriving at 10:17 against a 10:05 cut-off gives LateTime
        ' -12, and lunch from 13:05 to 13:50 gives LunchTime 45. If either punch is missing, the
        ' result is null.
        If Not SKCREATE("UpDate SKAttnds" & Node_Id & " set LateTime=DATEDIFF(MINUTE,InTime,ADate1),LunchTime=cast(DATEDIFF(MINUTE,LOut,Lin) as decimal(15,2))", MainCon) Then
            MsgBox("Generate Error")
            Exit Sub
        End If
        ' Only a negative LateTime is shown. LunchTime is shown only when it is greater than
        ' LunchHrs, with a null LunchHrs read as 0. The HAVING clause keeps a row only if at least
        ' one of the two survives.
        StrStr = "select 0 Rno,ADate,MName,Designation,Branch,MCode,InTime,(case when isnull(LateTime,0)<0 then isnull(LateTime,0) else Null end) LateTime,LOut,Lin,(case when LunchTime >isnull(LunchHrs,0) then LunchTime else Null end) LunchTime,OutTime from SKATTNDS" & Trim(Node_Id)

        StrStr = StrStr + " group by gender,LunchTime,ADate,MName,Designation,Branch,MCode,InTime,LOut,Lin,OutTime,LunchTime,LateTime,ADate1,isnull(LunchHrs,0) having isnull((case when LunchTime >isnull(LunchHrs,0) then LunchTime else Null end),0)>0 or isnull(LateTime,0)<0 "

        ' The radio buttons choose the sort order. If neither is checked, rows are sorted by date
        ' and then name.
        If RadioCode.Checked = True Then
            StrStr = StrStr + " Order By Mcode,Adate,Rno "
        ElseIf RadioName.Checked = True Then
            StrStr = StrStr + " Order By MName,Adate,Rno "
        Else
            StrStr = StrStr + " Order By ADate,MName,Rno "
        End If
        Dim RsLate As SqlDataReader
        RsLate = SKDATA(StrStr, MainCon)

        Dim I As Integer

        Do While RsLate.Read
            MsfAttnd.Rows.Count = MsfAttnd.Rows.Count + 1
            MsfAttnd.Row = MsfAttnd.Rows.Count - 1

            ' Rows with Rno 0 are filled as detail lines. Any other Rno writes a labelled "Total"
            ' row with Extra in column 9.
            If Val(RsLate("Rno") & "") = 0 Then
                If Not RsLate("Adate") Is DBNull.Value Then
                    MsfAttnd.Item(MsfAttnd.Row, 0) = Trim(RsLate("Adate"))
                End If
                If Not RsLate("Branch") Is DBNull.Value Then
                    MsfAttnd.Item(MsfAttnd.Row, 1) = Trim(RsLate("Branch"))
                End If
                If Not RsLate("Mcode") Is DBNull.Value Then
                    MsfAttnd.Item(MsfAttnd.Row, 2) = Val(Trim(RsLate("Mcode")))
                End If
                If Not RsLate("MName") Is DBNull.Value Then
                    MsfAttnd.Item(MsfAttnd.Row, 3) = Trim(RsLate("MName"))
                End If
                If Not RsLate("Designation") Is DBNull.Value Then
                    MsfAttnd.Item(MsfAttnd.Row, 4) = Trim(RsLate("Designation"))
                End If
                If Not RsLate("Intime") Is DBNull.Value Then
                    MsfAttnd.Item(MsfAttnd.Row, 5) = Format(RsLate("Intime"), "HH:mm")
                End If
                If Not RsLate("LateTime") Is DBNull.Value Then
                    ' LateTime is written as it comes, as a negative number of minutes.
                    MsfAttnd.Item(MsfAttnd.Row, 6) = RsLate("LateTime")
                End If
                If Not RsLate("LOut") Is DBNull.Value Then
                    MsfAttnd.Item(MsfAttnd.Row, 7) = Format(RsLate("LOut"), "HH:mm")
                End If
                If Not RsLate("LIn") Is DBNull.Value Then
                    MsfAttnd.Item(MsfAttnd.Row, 8) = Format(RsLate("LIn"), "HH:mm")
                End If
                ' A null or zero lunch is left blank. Otherwise minutes are shown as hours, a
                ' point and two minute digits, so 75 becomes 1 and 15, shown as "1.15".
                If Not Val(RsLate("LunchTime") & "") = 0 Then
                    MsfAttnd.Item(MsfAttnd.Row, 9) = CStr(Val(RsLate("LunchTime")) \ 60) & "." & Format(Val(RsLate("LunchTime")) Mod 60, "00")
                End If
                If Not RsLate("OutTime") Is DBNull.Value Then
                    MsfAttnd.Item(MsfAttnd.Row, 10) = Format(RsLate("OutTime"), "HH:mm")
                End If
            Else
                If Not RsLate("Branch") Is DBNull.Value Then
                    MsfAttnd.Item(MsfAttnd.Row, 1) = Trim(RsLate("Branch"))
                End If
                If Not RsLate("Mcode") Is DBNull.Value Then
                    MsfAttnd.Item(MsfAttnd.Row, 2) = Val(Trim(RsLate("Mcode")))
                End If
                If Not RsLate("MName") Is DBNull.Value Then
                    MsfAttnd.Item(MsfAttnd.Row, 3) = Trim(RsLate("MName"))
                End If
                If Not RsLate("Designation") Is DBNull.Value Then
                    MsfAttnd.Item(MsfAttnd.Row, 4) = Trim(RsLate("Designation"))
                End If
                MsfAttnd.Item(MsfAttnd.Row, 5) = "Total"
                If Not RsLate("Extra") Is DBNull.Value Then
                    MsfAttnd.Item(MsfAttnd.Row, 9) = Val(RsLate("Extra"))
                End If

                Dim st As CellStyle = Nothing

                ' The yellow style is applied to every column of the total row.
                st = C1FlexGrid1.Styles.Add("blue")
                st.BackColor = Color.Yellow

                For I = 0 To MsfAttnd.Cols.Count - 1
                    MsfAttnd.SetCellStyle(MsfAttnd.Row, I, st)
                Next

            End If

            R = R + 1
        Loop
        If CInt(Con.State) Then Con.Close()
        MsfAttnd = Nothing
    End Sub

End Class
