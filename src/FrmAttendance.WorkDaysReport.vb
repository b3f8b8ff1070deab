Imports System.Data.SqlClient
Imports System.Data.OleDb
Partial Public Class FrmAttendance
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills the grid with one row per staff member: days in the range, days scored present from
    ''' punch times, weekly-off days, and the surplus of present days over working days. Scores are
    ''' worked out in the AttndChk work table, one row per staff member and day, before the final
    ''' query sums them.
    ''' </summary>
    Private Sub WorkDays()
        Dim DR As SqlDataReader

        ' Yes runs WorkDaysOld and leaves; DefaultButton2 makes No the default, so Enter runs this
        ' report.
        If MsgBox("Do You Want Run Old Report", MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.YesNo, "S.Solsatro") = MsgBoxResult.Yes Then WorkDaysOld() : Exit Sub

        With C1FlexGrid1
            .Visible = True
            MsfAttnd.Visible = False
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

            SKCLEAR("SKAttnd" & Node_Id, MainCon)
            ' SKAttnd gets one row per calendar day from DtpFrDate to DtpToDate inclusive; the
            ' final query counts those whose weekday equals each person's mweek_off. Example: a
            ' 14-day range holding two of a person's off weekdays gives WeekOff 2.
            SKCREATE("Create Table SKAttnd" & Node_Id & "(Rno int Identity(1,1),TmpAdate smalldatetime)", MainCon)

            DtpTmpDate.Value = Format(DtpFrDate.Value, "dd/MMM/yyyy")
            While DtpTmpDate.Value <= DtpToDate.Value
                SKCREATE("Insert into SKAttnd" & Node_Id & " values ('" & Format(DtpTmpDate.Value, "dd/MMM/yyyy") & "')", MainCon)
                DtpTmpDate.Value = DateAdd(DateInterval.Day, 1, DtpTmpDate.Value)
            End While

            Dim StrRestrict As String
            ' This text is placed inside NOT IN(...) in the final query, so it must be a comma
            ' list of codes to leave out.
            StrRestrict = SKPARAMCONTROL("ATTENDANCERESTRICTCODE", "ParamText")

            SKCLEAR("Attndchk" & Trim(Node_Id), MainCon)
            ' Each step from here stops the report with 'Generate Error' when SKCREATE returns
            ' False, leaving only the caption row.
            If SKCREATE("create Table AttndChk" & Trim(Node_Id) & " (Rno Int identity(1,1),Mcode Decimal(20,5),Adate DateTime,FITime Datetime,FOTime Datetime,SITime Datetime,SOTime Datetime,Coun Decimal(20,2))", MainCon) = False Then MsgBox("Generate Error") : Exit Sub
            ' One row per staff member and day that has any punch in the range, in either
            ' direction.
            StrStr = "insert into attndchk" & Trim(Node_Id) & " (Mcode,ADate) select MCode,Adate from [Attnd] where Adate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' " & IIf(Trim(strmcode) = "", "", " and mcode in(" & strmcode & ")") & " group by MCode,Adate "
            If SKCREATE(StrStr, MainCon) = False Then MsgBox("Generate Error") : Exit Sub

            ''Insert correct FI Time
            StrStr = "update attndchk" & Trim(Node_Id) & " set FITime=null,SITime=Null,FOTime=Null,SOTime=Null"
            If SKCREATE(StrStr, MainCon) = False Then MsgBox("Generate Error") : Exit Sub


            ' SITime takes the latest 'I' punch of the day; the FITime step reads it, so this must
            ' run first.
            StrStr = "update AttndChk" & Trim(Node_Id) & " Set SITime =ATime from AttndChk" & Trim(Node_Id) & " A,(select MCode,Adate,Max(ATime) Atime from [Attnd] where Adate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and ainout='I' " & IIf(Trim(strmcode) = "", "", " and mcode in(" & strmcode & ")") & " group by MCode,Adate) B "
            StrStr = StrStr & " where B.Adate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' " & IIf(Trim(strmcode) = "", "", " and B.mcode in(" & strmcode & ")") & " and a.mcode=b.mcode and a.adate=b.adate "
            If SKCREATE(StrStr, MainCon) = False Then MsgBox("Generate Error") : Exit Sub


            ' SOTime takes the latest 'O' punch; the FOTime step reads it.
            StrStr = "update AttndChk" & Trim(Node_Id) & " Set SOTime =ATime from AttndChk" & Trim(Node_Id) & " A,(select MCode,Adate,Max(ATime) Atime from [Attnd] where Adate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and ainout='O' " & IIf(Trim(strmcode) = "", "", " and mcode in(" & strmcode & ")") & " group by MCode,Adate) B "
            StrStr = StrStr & " where B.Adate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' " & IIf(Trim(strmcode) = "", "", " and B.mcode in(" & strmcode & ")") & " and a.mcode=b.mcode and a.adate=b.adate "
            If SKCREATE(StrStr, MainCon) = False Then MsgBox("Generate Error") : Exit Sub

            ' FITime takes the earliest 'I' punch differing from SITime. Example: in-punches at
            ' 09:00 and 13:30 give SITime 13:30 and FITime 09:00; a lone 09:00 punch fills only
            ' SITime, and FITime stays null.
            StrStr = "update AttndChk" & Trim(Node_Id) & " Set FITime =ATime from AttndChk" & Trim(Node_Id) & " A,(select ata.MCode,ata.Adate,Min(ATime) Atime from [Attnd] Ata inner join AttndChk" & Trim(Node_Id) & " Atb on ata.mcode=atb.mcode and ata.adate=atb.adate where ata.Adate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and ainout='I' " & IIf(Trim(strmcode) = "", "", " and ata.mcode in(" & strmcode & ")") & "  and ata.ATime<>atb.SITime group by ata.MCode,ata.Adate) B "
            StrStr = StrStr & " where B.Adate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' " & IIf(Trim(strmcode) = "", "", " and B.mcode in(" & strmcode & ")") & " and a.mcode=b.mcode and a.adate=b.adate "
            If SKCREATE(StrStr, MainCon) = False Then MsgBox("Generate Error") : Exit Sub


            ' Same as above for out-punches against SOTime.
            StrStr = "update AttndChk" & Trim(Node_Id) & " Set FOTime =ATime from AttndChk" & Trim(Node_Id) & " A,(select ata.MCode,ata.Adate,Min(ATime) Atime from [Attnd] Ata inner join AttndChk" & Trim(Node_Id) & " Atb on ata.mcode=atb.mcode and ata.adate=atb.adate where ata.Adate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and ainout='O' " & IIf(Trim(strmcode) = "", "", " and ata.mcode in(" & strmcode & ")") & "  and ata.ATime<>atb.SOTime group by ata.MCode,ata.Adate) B "
            StrStr = StrStr & " where B.Adate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' " & IIf(Trim(strmcode) = "", "", " and B.mcode in(" & strmcode & ")") & " and a.mcode=b.mcode and a.adate=b.adate "
            If SKCREATE(StrStr, MainCon) = False Then MsgBox("Generate Error") : Exit Sub


            ' Each scoring update below only touches rows still at 0, so the first matching rule
            ' sets the score; full-day rules run first and win over half-day ones.
            StrStr = "update attndchk" & Trim(Node_Id) & " set coun=0"
            If SKCREATE(StrStr, MainCon) = False Then MsgBox("Generate Error") : Exit Sub

            ' Times are compared on 1900-01-01, so ATime is expected to hold only a time of day. A
            ' full day (1) needs an in-punch at or before 10:01 and an out-punch at or after
            ' 18:00, tried over all four first/second pairs; a null time makes its pair fail.
            StrStr = "update attndchk" & Trim(Node_Id) & " set coun=1 where Fitime <= '1900-01-01 10:01:00.000' and fotime >='1900-01-01 18:00:00.000' and isnull(coun,0)=0"
            If SKCREATE(StrStr, MainCon) = False Then MsgBox("Generate Error") : Exit Sub

            StrStr = "update attndchk" & Trim(Node_Id) & " set coun=1 where Fitime <= '1900-01-01 10:01:00.000' and Sotime >='1900-01-01 18:00:00.000' and isnull(coun,0)=0"
            If SKCREATE(StrStr, MainCon) = False Then MsgBox("Generate Error") : Exit Sub

            StrStr = "update attndchk" & Trim(Node_Id) & " set coun=1 where Sitime <= '1900-01-01 10:01:00.000' and fotime >='1900-01-01 18:00:00.000' and isnull(coun,0)=0"
            If SKCREATE(StrStr, MainCon) = False Then MsgBox("Generate Error") : Exit Sub

            StrStr = "update attndchk" & Trim(Node_Id) & " set coun=1 where Sitime <= '1900-01-01 10:01:00.000' and Sotime >='1900-01-01 18:00:00.000' and isnull(coun,0)=0"
            If SKCREATE(StrStr, MainCon) = False Then MsgBox("Generate Error") : Exit Sub

            ' Half day (0.5) when an in-punch is at or before 10:01 but the out-punch is before
            ' 18:00.
            StrStr = "update attndchk" & Trim(Node_Id) & " set coun=.5 where Fitime <= '1900-01-01 10:01:00.000' and fotime<'1900-01-01 18:00:00.000' and isnull(coun,0)=0"
            If SKCREATE(StrStr, MainCon) = False Then MsgBox("Generate Error") : Exit Sub

            StrStr = "update attndchk" & Trim(Node_Id) & " set coun=.5 where Fitime <= '1900-01-01 10:01:00.000' and sotime<'1900-01-01 18:00:00.000' and isnull(coun,0)=0"
            If SKCREATE(StrStr, MainCon) = False Then MsgBox("Generate Error") : Exit Sub

            StrStr = "update attndchk" & Trim(Node_Id) & " set coun=.5 where Sitime <= '1900-01-01 10:01:00.000' and fotime<'1900-01-01 18:00:00.000' and isnull(coun,0)=0"
            If SKCREATE(StrStr, MainCon) = False Then MsgBox("Generate Error") : Exit Sub

            StrStr = "update attndchk" & Trim(Node_Id) & " set coun=.5 where Sitime <= '1900-01-01 10:01:00.000' and sotime<'1900-01-01 18:00:00.000' and isnull(coun,0)=0"
            If SKCREATE(StrStr, MainCon) = False Then MsgBox("Generate Error") : Exit Sub

            ' Also half day for an in-punch after 10:01 with an out-punch before 18:00. Example:
            ' SITime 10:15 with SOTime 17:00 scores 0.5, but with SOTime 18:30 and no first
            ' punches no rule matches and it stays 0.
            StrStr = "update attndchk" & Trim(Node_Id) & " set coun=.5 where Fitime > '1900-01-01 10:01:00.000' and fotime<'1900-01-01 18:00:00.000' and isnull(coun,0)=0"
            If SKCREATE(StrStr, MainCon) = False Then MsgBox("Generate Error") : Exit Sub

            StrStr = "update attndchk" & Trim(Node_Id) & " set coun=.5 where Fitime >'1900-01-01 10:01:00.000' and sotime<'1900-01-01 18:00:00.000' and isnull(coun,0)=0"
            If SKCREATE(StrStr, MainCon) = False Then MsgBox("Generate Error") : Exit Sub


            StrStr = "update attndchk" & Trim(Node_Id) & " set coun=.5 where Sitime >'1900-01-01 10:01:00.000' and fotime<'1900-01-01 18:00:00.000' and isnull(coun,0)=0"
            If SKCREATE(StrStr, MainCon) = False Then MsgBox("Generate Error") : Exit Sub

            StrStr = "update attndchk" & Trim(Node_Id) & " set coun=.5 where Sitime>'1900-01-01 10:01:00.000' and sotime<'1900-01-01 18:00:00.000' and isnull(coun,0)=0"
            If SKCREATE(StrStr, MainCon) = False Then MsgBox("Generate Error") : Exit Sub


            ' WeekOff counts SKAttnd days matching mweek_off; NoDays is datediff plus one,
            ' counting both ends; Nos sums coun. The left join keeps staff without punches, whose
            ' null Nos leaves Present blank.
            StrStr = "Select (Select count(*) from Skattnd" & Node_Id & " where datepart(weekday,TmpAdate)=m.mweek_off and isnull(TmpADate,'')<>'') WeekOff," _
                & "datediff(""D"",'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "','" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "')+1 as NoDays, [M].[Mcode],[M].[MName],sum([coun]) as [Nos] from [MATTD] as M " _
                & " left join (select Adate,MCode,sum(Coun) Coun " _
                & " from [AttndChk" & Node_Id & "] where Adate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' " _
                & IIf(Trim(strmcode) = "", "", " and mcode in(" & strmcode & ")") _
                & " group by MCode,Adate) As A on A.Mcode=M.Mcode where " _
                & " M.Mcode not in(" & Trim(StrRestrict) & ") " _
                & IIf(Trim(strmcode) = "", "", " and m.mcode in(" & strmcode & ")") _
                & " group by MWeek_Off,M.Mcode,MName "
            ' The code option casts Mcode to int; every other choice sorts by MName.
            If RadioCode.Checked = True Then
                StrStr = StrStr & " Order By cast (M.Mcode as int) "
            ElseIf RadioName.Checked = True Then
                StrStr = StrStr & " Order By MName"
            Else
                StrStr = StrStr & " Order By MName"
            End If
            DR = SKDATA(StrStr, MainCon)
            While DR.Read
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                If Not DR("Mcode") Is DBNull.Value Then .Item(.Row, 0) = Trim(DR("Mcode"))
                If Not DR("MName") Is DBNull.Value Then .Item(.Row, 1) = Trim(DR("MName"))
                If Not DR("Nodays") Is DBNull.Value Then .Item(.Row, 2) = Trim(DR("Nodays"))
                If Not DR("Nos") Is DBNull.Value Then .Item(.Row, 3) = Trim(DR("Nos"))
                If Not DR("WeekOff") Is DBNull.Value Then .Item(.Row, 4) = Trim(DR("WeekOff"))
                ' Extra is present days minus working days (NoDays less WeekOff). Example: 30
                ' days, 4 off days and 27.5 present give 27.5 - 26 = 1.5; a blank Present reads as
                ' 0 through Val, giving -26.
                .Item(.Row, 5) = Val(.Item(.Row, 3)) - Val(Val(.Item(.Row, 2)) - Val(.Item(.Row, 4)))

                R = R + 1
            End While
            If Con.State Then Con.Close()
        End With

    End Sub

End Class
