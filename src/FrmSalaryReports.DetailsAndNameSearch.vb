' Recomputes each data row of the Msf grid into a pay breakdown and lets the user step through
' rows by name. FillDetails walks rows from 1 onward. For each row it reads outstanding totals
' grouped by Flag, using column 4 as Cuscode, and attendance totals, using column 36 as Oper_Code.
' It then derives split amounts and percentage figures from column 6 and writes them back into
' fixed grid columns, so those source columns must already be loaded. Enter in TxtName searches
' column 3 starting from the next row, and CmdExit hands control back to MainForm.
Imports System.Data.SqlClient
Partial Public Class FrmSalaryReports
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Row 0 is skipped, so it is treated as the header. Every working total is reset at the top of
    ''' each pass, so no value carries over from the previous row.
    ''' </summary>
    Private Sub FillDetails()
        With Msf
            Dim j As Integer
            Dim BasicAry As Double
            Dim BasicDed As Double
            Dim BasicBal As Double
            Dim BasicAlw As Double
            Dim HRAAlw As Double
            Dim PFAmount As Double
            Dim PfDeduction As Double
            Dim ESIAmount As Double
            Dim TOTALDEDUCTION As Double
            Dim NETPAY As Double
            Dim TOTALPAY As Double
            Dim NETAMOUNT As Double
            Dim TOTALCOST As Double
            Dim GrossPay As Double
            Dim IRAMT As Double
            Dim IRACALC As Double
            Dim PFCALC As Double

            For j = 1 To .Rows.Count - 1
                ' Setting .Row to j keeps the later .Item(.Row, ...) references pointing at the
                ' same row as .Item(j, ...).
                .Row() = j
                TOTALPAY = 0
                NETPAY = 0
                BasicAry = 0
                BasicDed = 0
                BasicBal = 0
                HRAAlw = 0
                ESIAmount = 0
                PfDeduction = 0
                PFAmount = 0
                TOTALDEDUCTION = 0
                GrossPay = 0
                IRAMT = 0
                IRACALC = 0
                NETAMOUNT = 0
                PFCALC = 0
                BasicAlw = 0
                TOTALCOST = 0
                ' Columns 39-46 are accumulated by the reader loop below, so they are blanked
                ' first to keep repeated runs from adding onto old totals.
                .Item(j, 39) = ""
                .Item(j, 40) = ""
                .Item(j, 41) = ""
                .Item(j, 42) = ""
                .Item(j, 43) = ""
                .Item(j, 44) = ""
                .Item(j, 45) = ""
                .Item(j, 46) = ""
                Dim DRRCVSET As SqlDataReader = conset.SKDATA("Select sum(case when RDate<'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' then (case when RecIss='I' then Amount else -Amount end) end) OpAmount," & _
                "sum(case when RDate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' then (case when RecIss='I' then Amount else -Amount end) end) BalAmount," & _
                "sum(case when RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' then (case when RecIss='R' then Amount else 0 end) end) RAmount," & _
                "sum(case when RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' then (case when RecIss='I' then Amount else 0 end) end) IAmount," & _
                "isnull(Flag,'') Flag from outstanding where isnull(de,'')<>'Y' and Cuscode=" & Val(.Item(j, 4) & "") & " group by isnull(Flag,'') ", conset.TranCon)
                Do While DRRCVSET.Read
                    ' Groups flagged PB, with case and surrounding spaces ignored, add into
                    ' columns 43-46. All other flags, including the empty one, are summed together
                    ' into columns 39-42.
                    If UCase(Trim(DRRCVSET!Flag & "")) = "PB" Then
                        .Item(j, 43) = Val(.Item(j, 43) & "") + Val(DRRCVSET!OpAmount & "")
                        .Item(j, 44) = Val(.Item(j, 44) & "") + Val(DRRCVSET!IAmount & "")
                        .Item(j, 45) = Val(.Item(j, 45) & "") + Val(DRRCVSET!RAmount & "")
                        .Item(j, 46) = Val(.Item(j, 46) & "") + Val(DRRCVSET!BalAmount & "")
                    Else
                        .Item(j, 39) = Val(.Item(j, 39) & "") + Val(DRRCVSET!OpAmount & "")
                        .Item(j, 40) = Val(.Item(j, 40) & "") + Val(DRRCVSET!IAmount & "")
                        .Item(j, 41) = Val(.Item(j, 41) & "") + Val(DRRCVSET!RAmount & "")
                        .Item(j, 42) = Val(.Item(j, 42) & "") + Val(DRRCVSET!BalAmount & "")
                    End If


                Loop
                ' Only attendance entries whose FrDate-ToDate range contains the from-date are
                ' counted, and this query runs on MainCon rather than TranCon.
                DRRCVSET = conset.SKDATA("select sum(Nights) Nights,sum(Extra) Extras from StaffAttndDetailss where isnull(De,'')<>'Y' and '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' Between FrDate and ToDate  and Oper_Code=" & Val(.Item(.Row, 36) & ""), conset.MainCon)


                ' A SUM without GROUP BY returns one row, so Read succeeds even when nothing
                ' matches, and null sums become 0 through Val.
                If DRRCVSET.Read = True Then
                    .Item(.Row, 25) = Val(DRRCVSET!Extras & "")
                    .Item(.Row, 33) = Val(DRRCVSET!Nights & "")
                End If
                .Item(.Row, 24) = 0
                .Item(.Row, 26) = Val(.Item(.Row, 24) & "") + Val(.Item(.Row, 25) & "")
                .Item(.Row, 27) = 0
                .Item(.Row, 28) = 0
                .Item(.Row, 32) = 50
                ' Column 34 is the night count times the fixed 50 in column 32; for example, 4
                ' nights give 200.
                .Item(.Row, 34) = Val(.Item(.Row, 33) & "") * Val(.Item(.Row, 32) & "")
                ' A positive extras value is priced with column 29. A zero or negative value is
                ' priced with column 30, so zero extras give 0 either way.
                If Val(.Item(.Row, 25) & "") > 0 Then
                    .Item(.Row, 35) = Val(.Item(.Row, 25) & "") * Val(.Item(.Row, 29) & "")
                Else
                    .Item(.Row, 35) = Val(.Item(.Row, 25) & "") * Val(.Item(.Row, 30) & "")
                End If
                .Item(.Row, 23) = Val(.Item(.Row, 35) & "") + Val(.Item(.Row, 34) & "")

                ' Only zero or negative extras overwrite column 10 with the negated column 23
                ' total. With positive extras, column 10 keeps its loaded value.
                If Val(.Item(.Row, 25) & "") > 0 Then
                Else
                    .Item(.Row, 10) = .Item(.Row, 23) * (-1)
                End If
                TOTALDEDUCTION = Val(.Item(.Row, 10) & "")
                NETPAY = Val(.Item(.Row, 6) & "")

                ' TOTALPAY is column 6 less column 10; for example, 10000 with column 10 at -300
                ' gives 10300. When this is 0 the row is skipped, and columns 7-21 and 38 keep
                ' their old contents.
                TOTALPAY = Val(.Item(.Row, 6) & "") - Val(.Item(.Row, 10) & "")

                If Val(TOTALPAY) = 0 Then
                    Continue For
                End If

                If Val(.Item(.Row, 37) & "") = 0 Then
                    BasicAry = 0
                    BasicDed = 0
                    BasicBal = 0
                Else
                    ' When 60% of column 6 is below 5900, the first portion becomes 5900 and
                    ' NETPAY is also replaced by 5900. That keeps the ESI and PF branches below
                    ' the 15000 cut-off active.
                    If Val(.Item(.Row, 6) & "") * 0.6 < 5900 Then
                        BasicAry = 5900
                        NETPAY = 5900
                        BasicDed = 0
                        BasicBal = 0
                    Else
                        ' TOTALPAY can exceed or fall below column 6 because of column 10, so this
                        ' check can pass after the first one failed. In that case the whole
                        ' TOTALPAY becomes the first portion.
                        If Val(TOTALPAY) * 0.6 < 5900 Then
                            BasicAry = Val(TOTALPAY)
                            BasicDed = 0
                            BasicBal = 0
                        Else
                            ' Each value is rounded to a whole number through Format, and the
                            ' balance takes the remainder so the three portions add back to
                            ' TOTALPAY. For example, 20000 gives 12000, then 4800 (60% of 8000),
                            ' then 3200.
                            BasicAry = Format(Val(TOTALPAY) * 0.6, "0")
                            BasicDed = Format(Val(Val(TOTALPAY) - Val(BasicAry)) * 0.6, "0")
                            BasicBal = Format(Val(TOTALPAY) - Val(Val(BasicAry) + Val(BasicDed)), "0")
                        End If
                    End If

                End If
                HRAAlw = Format(Val(BasicAry) * 0.136, "0")
                ' NETPAY here is column 6, or 5900 from above, not TOTALPAY.
                If Val(NETPAY) >= 15000 Then
                    ESIAmount = 0
                Else
                    ESIAmount = Format(Val(Val(BasicAry) + Val(BasicDed) + Val(BasicBal)) * 0.0325, "0")
                End If
                PfDeduction = Format(Val(BasicAry) * 0.12, "0")

                If Val(NETPAY) >= 15000 Then
                    PFAmount = 0
                Else
                    PFAmount = Format(Val(Val(BasicAry) + Val(BasicDed) + Val(BasicBal)) * 0.0075, "0.00")
                End If
                ' Any nonzero fraction lifts PFAmount to the next whole number; for example,
                ' 0.0075 of 16700 is 125.25, which becomes 126.
                If InStr(PFAmount, ".") > 0 Then
                    If Val(Mid(PFAmount, InStr(PFAmount, ".") + 1)) > 0 Then
                        PFAmount = Val(Mid(PFAmount, 1, InStr(PFAmount, ".") - 1)) + 1
                    End If
                End If

                ' With column 37 at zero, GrossPay, IRAMT, NETAMOUNT and TOTALCOST stay 0, so
                ' columns 15-18 are written as 0.
                If Val(.Item(.Row, 37) & "") = 0 Then
                Else
                    GrossPay = Val(BasicAry) + Val(BasicDed) + Val(BasicBal) + Val(TOTALDEDUCTION)
                    IRAMT = Val(PfDeduction) + Val(PFAmount)
                    ' TOTALDEDUCTION is added into GrossPay and subtracted again here, so
                    ' NETAMOUNT equals the three portions minus IRAMT.
                    NETAMOUNT = Val(GrossPay) - Val(Val(IRAMT) + Val(TOTALDEDUCTION))
                    TOTALCOST = Val(BasicAry) + Val(BasicDed) + Val(BasicBal) + Val(TOTALDEDUCTION) + Val(HRAAlw) + Val(ESIAmount)
                End If


                .Item(.Row, 7) = BasicAry
                .Item(.Row, 8) = BasicDed
                .Item(.Row, 9) = BasicBal
                .Item(.Row, 11) = HRAAlw
                .Item(.Row, 12) = ESIAmount
                .Item(.Row, 13) = PfDeduction
                .Item(.Row, 14) = PFAmount

                .Item(.Row, 15) = GrossPay
                .Item(.Row, 16) = IRAMT
                .Item(.Row, 17) = NETAMOUNT
                .Item(.Row, 18) = TOTALCOST
                ' A Y in column 22 sends the amount less column 19 to column 21 instead of column
                ' 20; the other of the two columns is left untouched.
                If Not UCase(Trim(.Item(.Row, 22) & "")) = "Y" Then
                    .Item(.Row, 20) = NETAMOUNT - Val(.Item(.Row, 19) & "")
                Else
                    .Item(.Row, 21) = NETAMOUNT - Val(.Item(.Row, 19) & "")
                End If

                ' NETPAY is added to column 23 only for rows whose column 37 is zero.
                If Val(.Item(.Row, 37) & "") = 0 Then
                    .Item(.Row, 38) = Val(NETPAY) + Val(.Item(.Row, 23) & "")
                Else
                    .Item(.Row, 38) = Val(.Item(.Row, 23) & "")
                End If

            Next
            .Refresh()
            .Focus()
        End With
    End Sub

    Private Sub DtpToDate_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtpToDate.ValueChanged

    End Sub

    Private Sub TxtName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtName.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter first moves to the next row, wrapping from the last row to row 1, so repeated
            ' presses find later matches instead of the same row again.
            If Msf.Rows.Count - 1 = Msf.Row Then
                Msf.Row = 1
            Else
                Msf.Row = Msf.Row + 1
            End If
1:
            ' Empty search text stops here, but only after the row has already moved.
            If Trim(TxtName.Text) = "" Then
                Exit Sub
            End If
            With Msf
                Dim i As Integer
                Dim j As String = ""
                If .Row < 1 Then
                    Exit Sub
                End If
                For i = .Row To .Rows.Count - 1
                    If Not Trim(.Item(i, 3) & "") = "" Then
                        ' A match is a case-insensitive substring test on trimmed column 3. The j
                        ' variable holds InStr's position as text and is compared as a number.
                        j = InStr(UCase(Trim(.Item(i, 3) & "")), UCase(Trim(TxtName.Text)))
                        If j > 0 Then
                            .Row = i
                            .Focus()
                            Exit Sub
                        End If
                    End If
                Next
                ' With no match to the end, the row resets to 1. A Yes answer jumps back to label
                ' 1, which rescans from row 1 without advancing the row again.
                .Row = 1
                If MsgBox("No Record Found Are You Find First", MsgBoxStyle.YesNo, "T.Nolan") = MsgBoxResult.Yes Then
                    GoTo 1
                End If

            End With
        End If
    End Sub

    Private Sub TxtName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtName.TextChanged

    End Sub

    ''' <summary>
    ''' Exit minimizes the form rather than closing it, so the grid and the dates keep their values.
    ''' </summary>
    Private Sub CmdExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        MainForm.Picture1.Visible = True
        Me.WindowState = FormWindowState.Minimized
        MainForm.ViewSet()
    End Sub

End Class
