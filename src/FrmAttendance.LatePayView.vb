' Fills the MsfAttnd grid with the late-pay records of the operator selected in C1FlexGrid1, for
' the dates between DtpFrDate and DtpToDate, and labels each morning, afternoon, lunch and night
' lateness. For three company codes it reads StaffLatePay rows in date order. Each late entry uses
' up a small allowance (free late, one-hour permission, excused late) if one is left, and
' otherwise is charged as deduction minutes or a half day. The allowances and totals are locals
' shared by every row of one call. A final summary row shows the minute total and the half-day
' count. For any other company code the grid shows only the header and a zero summary row.
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid

Partial Public Class FrmAttendance
    Inherits System.Windows.Forms.Form

    Private Sub LatePayViews()
        ' LateDays counts half-day charges and DFlexLate adds up deduction minutes; FlexLate,
        ' ShortLeave and LatePer are allowance counters that get a value only in the company
        ' branch below.
        Dim LatSelLine As Double, LateDays As Double = 0, DFlexLate As Double, FlexLate As Double = 0, ShortLeave As Double = 0, LatePer As Double, LateBal As Double : Dim i As Integer
        With MsfAttnd
            DFlexLate = 0
            LatePer = 0
            LateBal = 0 : LatSelLine = 0
            ' The operator code is still read from the current row of C1FlexGrid1, column 14, even
            ' though that grid is hidden here.
            .Visible = True : C1FlexGrid1.Visible = False
            ' Clearing and setting Rows.Count to 1 leaves only the header row, so each call
            ' rebuilds the grid from scratch in columns 0 to 19.
            .Clear() : .Rows.Count = 1 : .Cols.Count = 20 : .Row = .Rows.Count - 1
            .Item(.Row, 0) = "Date" : .Item(.Row, 2) = "OperCode" : .Item(.Row, 3) = "AttndCode"

            .Item(.Row, 5) = "InTime" : .Item(.Row, 6) = "OutTime" : .Item(.Row, 7) = "InTime" : .Item(.Row, 8) = "OutTime" : .Item(.Row, 9) = "Count"
            .Item(.Row, 10) = "Extra" : .Item(.Row, 11) = "LunchEx" : .Item(.Row, 12) = "AmLate" : .Item(.Row, 13) = "Details"
            .Item(.Row, 14) = "PmLate" : .Item(.Row, 15) = "Details" : .Item(.Row, 16) = "LULate" : .Item(.Row, 17) = "Details"
            .Item(.Row, 18) = "NiLate" : .Item(.Row, 19) = "Details"

            ' Columns 1 and 4 have no header and are hidden, so they stay empty spacers.
            .Cols(1).Visible = False : .Cols(2).Width = 75 : .Cols(3).Width = 75 : .Cols(4).Visible = False
            .Cols(5).Width = 60 : .Cols(6).Width = 60 : .Cols(7).Width = 60 : .Cols(8).Width = 60 : .Cols(9).Width = 30 : .Cols(10).Width = 30
            .Cols(11).Width = 50
            ' Only these company codes get the late classification; every other code falls through
            ' to the summary row with both totals at zero.
            If UCase(Trim(compcode)) = "SRR34" Or UCase(Trim(compcode)) = "SRRM0" Or UCase(Trim(compcode)) = "SRRD2" Then
                ' Each allowance starts at 2 for the whole period, not per day, and ShortLeave is
                ' shared by the morning, afternoon and night checks.
                LateDays = 0 : FlexLate = 2 : ShortLeave = 2 : LatePer = 2
                Dim tReader As SqlDataReader
                ' Rows marked de = 'Y' are skipped, and ordering by RDate makes the earliest late
                ' entries use up the allowances first.
                tReader = SKDATA("Select * from StaffLatePay where isnull(de,'')<>'Y' and Oper_code=" & Val(C1FlexGrid1.Item(C1FlexGrid1.Row, 14) & "") & " and Rdate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' Order by RDate", MainCon)
                While tReader.Read()
                    .Rows.Count += 1 : .Row = .Rows.Count - 1
                    If tReader.Item("Rdate") IsNot System.DBNull.Value Then .Item(.Row, 0) = Trim(tReader.Item("Rdate"))
                    If tReader.Item("Oper_Code") IsNot System.DBNull.Value Then .Item(.Row, 2) = Val(Trim(tReader.Item("Oper_Code")))
                    If tReader.Item("AttnCode") IsNot System.DBNull.Value Then .Item(.Row, 3) = Val(Trim(tReader.Item("Attncode")))
                    If tReader.Item("FIntime") IsNot System.DBNull.Value Then .Item(.Row, 5) = Format(tReader.Item("FIntime"), "hh:mm tt")
                    If tReader.Item("FOuttime") IsNot System.DBNull.Value Then .Item(.Row, 6) = Format(tReader.Item("FOuttime"), "hh:mm tt")

                    If tReader.Item("SIntime") IsNot System.DBNull.Value Then .Item(.Row, 7) = Format(tReader.Item("SIntime"), "hh:mm tt")
                    If tReader.Item("SOuttime") IsNot System.DBNull.Value Then .Item(.Row, 8) = Format(tReader.Item("SOuttime"), "hh:mm tt")
                    If tReader.Item("Couns") IsNot System.DBNull.Value Then .Item(.Row, 9) = Val(tReader.Item("Couns"))
                    If tReader.Item("Extra") IsNot System.DBNull.Value Then .Item(.Row, 10) = Val(tReader.Item("Extra"))

                    ' Late values are stored as negative minutes, so multiplying by -1 gives
                    ' minutes late; zero or a positive value leaves Details blank. Example: AmLate
                    ' -10 gives 10, which falls in the first band and, with FlexLate at 2, is
                    ' marked FreeLate and leaves FlexLate at 1.
                    .Item(.Row, 12) = Val(tReader.Item("AmLate") & "")
                    If Val((Val(tReader.Item("AmLate") & "") * -1)) > 0 And Val((Val(tReader.Item("AmLate") & "") * -1)) <= 15 Then
                        ' Order of use for 1 to 15 minutes: free late, then permission, then
                        ' excused late at 20 minutes, and after that 60 deduction minutes.
                        If Val(FlexLate) > 0 Then
                            .Item(.Row, 13) = "FreeLate" : FlexLate -= 1
                        ElseIf Val(ShortLeave) > 0 Then
                            .Item(.Row, 13) = "OneHrsPermission" : ShortLeave -= 1
                        ElseIf LatePer > 0 Then
                            .Item(.Row, 13) = "ExLate LateLess 20" : LatePer -= 1 : DFlexLate += 20
                        Else
                            .Item(.Row, 13) = "LateLess 60" : DFlexLate += 60
                        End If
                    ElseIf Val((Val(tReader.Item("AmLate") & "") * -1)) > 15 And Val((Val(tReader.Item("AmLate") & "") * -1)) <= 30 Then
                        ' A 16 to 30 minute late cannot use a free late; an excused late here
                        ' costs 40 minutes, and with nothing left it costs 100.
                        If Val(ShortLeave) > 0 Then
                            .Item(.Row, 13) = "OneHrsPermission" : ShortLeave -= 1
                        ElseIf LatePer > 0 Then
                            .Item(.Row, 13) = "ExLate LateLess 40" : LatePer -= 1 : DFlexLate += 40
                        Else
                            .Item(.Row, 13) = "LateLess 100" : DFlexLate += 100
                        End If
                    ElseIf Val((Val(tReader.Item("AmLate") & "") * -1)) > 30 And Val((Val(tReader.Item("AmLate") & "") * -1)) <= 60 Then
                        ' From 31 to 60 minutes only a permission can cover the late; otherwise it
                        ' costs half a day, and anything over 60 always costs half a day.
                        If Val(ShortLeave) > 0 Then
                            .Item(.Row, 13) = "OneHrsPermission" : ShortLeave -= 1
                        Else
                            .Item(.Row, 13) = "LateDays 0.5" : LateDays += 0.5
                        End If
                    ElseIf Val((Val(tReader.Item("AmLate") & "") * -1)) > 60 Then
                        .Item(.Row, 13) = "LateDays 0.5" : LateDays += 0.5
                    End If

                    .Item(.Row, 14) = Val(tReader.Item("PmLate") & "")
                    ' The afternoon uses the same bands and allowance order as the morning, but
                    ' once allowances run out it charges half a day instead of minutes.
                    If Val((Val(tReader.Item("PmLate") & "") * -1)) > 0 And Val((Val(tReader.Item("PmLate") & "") * -1)) <= 15 Then
                        If Val(FlexLate) > 0 Then
                            .Item(.Row, 15) = "FreeLate" : FlexLate -= 1
                        ElseIf Val(ShortLeave) > 0 Then
                            .Item(.Row, 15) = "OneHrsPermission" : ShortLeave -= 1
                        ElseIf LatePer > 0 Then
                            .Item(.Row, 15) = "ExLate LateLess 20" : LatePer -= 1 : DFlexLate += 20
                        Else
                            .Item(.Row, 15) = "LateDays 0.5" : LateDays += 0.5
                        End If
                    ElseIf Val((Val(tReader.Item("PmLate") & "") * -1)) > 15 And Val((Val(tReader.Item("PmLate") & "") * -1)) <= 30 Then
                        If Val(ShortLeave) > 0 Then
                            .Item(.Row, 15) = "OneHrsPermission" : ShortLeave -= 1
                        ElseIf LatePer > 0 Then
                            .Item(.Row, 15) = "ExLate LateLess 40" : LatePer -= 1 : DFlexLate += 40
                        Else
                            .Item(.Row, 15) = "LateDays 0.5" : LateDays += 0.5
                        End If
                    ElseIf Val((Val(tReader.Item("PmLate") & "") * -1)) > 30 And Val((Val(tReader.Item("PmLate") & "") * -1)) <= 60 Then
                        If Val(ShortLeave) > 0 Then
                            .Item(.Row, 15) = "OneHrsPermission" : ShortLeave -= 1
                        Else
                            .Item(.Row, 15) = "LateDays 0.5" : LateDays += 0.5
                        End If
                    ElseIf Val((Val(tReader.Item("PmLate") & "") * -1)) > 60 Then
                        .Item(.Row, 15) = "LateDays 0.5" : LateDays += 0.5
                    End If


                    ' Lunch lateness never uses an allowance and goes up in 20-minute steps by
                    ' band. Example: LuLate -50 gives 50, in the 46 to 60 band, so it adds 80
                    ' minutes.
                    .Item(.Row, 16) = Val(tReader.Item("LuLate") & "")
                    If Val((Val(tReader.Item("LuLate") & "") * -1)) > 0 And Val((Val(tReader.Item("LuLate") & "") * -1)) <= 15 Then
                        .Item(.Row, 17) = "LateLess 20" : DFlexLate += 20
                    ElseIf Val((Val(tReader.Item("LuLate") & "") * -1)) > 15 And Val((Val(tReader.Item("LuLate") & "") * -1)) <= 30 Then
                        .Item(.Row, 17) = "LateLess 40" : DFlexLate += 40
                    ElseIf Val((Val(tReader.Item("LuLate") & "") * -1)) > 30 And Val((Val(tReader.Item("LuLate") & "") * -1)) <= 45 Then
                        .Item(.Row, 17) = "LateLess 60" : DFlexLate += 60
                    ElseIf Val((Val(tReader.Item("LuLate") & "") * -1)) > 45 And Val((Val(tReader.Item("LuLate") & "") * -1)) <= 60 Then
                        .Item(.Row, 17) = "LateLess 80" : DFlexLate += 80
                    ElseIf Val((Val(tReader.Item("LuLate") & "") * -1)) > 60 And Val((Val(tReader.Item("LuLate") & "") * -1)) <= 65 Then
                        .Item(.Row, 17) = "LateLess 100" : DFlexLate += 100
                    ElseIf Val((Val(tReader.Item("LuLate") & "") * -1)) > 65 Then
                        .Item(.Row, 17) = "LateDays 0.5" : LateDays += 0.5
                    End If

                    .Item(.Row, 18) = Val(tReader.Item("NiLate") & "")
                    ' A night late of up to 75 minutes can still use a permission; past 75 it
                    ' always costs half a day.
                    If Val((Val(tReader.Item("NiLate") & "") * -1)) > 0 And Val((Val(tReader.Item("NiLate") & "") * -1)) <= 75 Then
                        If Val(ShortLeave) > 0 Then
                            .Item(.Row, 19) = "OneHrsPermission" : ShortLeave -= 1
                        Else
                            .Item(.Row, 19) = "LateDays 0.5" : LateDays += 0.5
                        End If
                    ElseIf Val((Val(tReader.Item("NiLate") & "") * -1)) > 75 Then
                        .Item(.Row, 19) = "LateDays 0.5" : LateDays += 0.5
                    End If
                End While
                tReader.Close()
                ' The minute total is made negative so the summary reads as a deduction. Example:
                ' excused lates of 20 and 40 show "LateLess -60".
                DFlexLate *= -1
            End If
            ' The summary row is added after all data rows, with the minute total under the lunch
            ' Details column and the half-day count under the night Details column. Example: three
            ' half-day charges show "LateDays 1.5".
            .Rows.Count += 1 : .Row = .Rows.Count - 1 : .Item(.Row, 17) = "LateLess " & Val(DFlexLate) : LateBal -= LateDays
            .Item(.Row, 19) = "LateDays " & LateDays
            ' Columns are sized to the filled content only after the summary row exists, so the
            ' totals are taken into account.
            .AutoSizeCols()
        End With
    End Sub
End Class
