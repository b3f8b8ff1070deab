' Fills in salary figures for each row of the Msf grid over the DtpFrDate–DtpToDate range, and
' handles name search and exit for the form. FillDetails needs the grid already loaded with the
' input columns it reads (3, 4, 6, 19, 22, 29, 30, 36, 37). For each row it adds outstanding
' totals from TranCon and attendance totals from MainCon, then derives the pay breakdown from
' them. The search handler only moves the grid's current row and leaves cell values alone.
Imports C1.Win.C1FlexGrid
Imports System.Data.SqlClient

Partial Public Class FrmSalaryS
    Inherits System.Windows.Forms.Form

    Private Sub FillDetails()


        ' Starts at row 1 so row 0, the header row, is skipped. .Row is set to each row so the
        ' .Row and Row indexes below name the same row.
        With Msf
            Dim Row As Integer
            For Row = 1 To .Rows.Count - 1

                .Row = Row
                Dim Esi As Double, PF As Double
                Dim ExcessPF As Double
                Dim VPF As Double, PTax As Double, ExcessBS As Double
                Dim hra As Double, da As Double
                Dim giws As Double, Total As Double
                Dim Esiamt As Double, AdvanceforEsi As Double, NetAmount As Double
                Dim Deduction As Double
                Dim Rs As SqlDataReader

                AdvanceforEsi = 0
                ExcessPF = 0
                PF = 0
                Esi = 0
                hra = 0
                giws = 0
                VPF = 0
                da = 0
                PTax = 0
                ExcessBS = 0
                Esiamt = 0
                Deduction = 0
                NetAmount = 0
                Total = 0


                ' Blanked so the Val-based adding in the loop below starts from zero for these
                ' four columns.
                .Item(Row, 39) = ""
                .Item(Row, 40) = ""
                .Item(Row, 41) = ""
                .Item(Row, 42) = ""

                ' Sums per Flag value for the customer code in column 4, leaving out rows with
                ' de='Y'. OpAmount and BalAmount add 'I' amounts and subtract all others, before
                ' the from-date and up to the to-date. RAmount and IAmount sum only 'R' or only
                ' 'I' amounts inside the range.
                Rs = SKDATA("Select sum(case when RDate<'" & [Format](DtpFrDate.Value, "dd/MMM/yyyy") & "' then (case when RecIss='I' then Amount else -Amount end) end) OpAmount,sum(case when RDate<='" & [Format](DtpToDate.Value, "dd/MMM/yyyy") & "' then (case when RecIss='I' then Amount else -Amount end) end) BalAmount,sum(case when RDate between '" & [Format](DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & [Format](DtpToDate.Value, "dd/MMM/yyyy") & "' then (case when RecIss='R' then Amount else 0 end) end) RAmount,sum(case when RDate between '" & [Format](DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & [Format](DtpToDate.Value, "dd/MMM/yyyy") & "' then (case when RecIss='I' then Amount else 0 end) end) IAmount,isnull(Flag,'') Flag from outstanding where isnull(de,'')<>'Y' and Cuscode=" & Val(.Item(Row, 4) & "") & " group by isnull(Flag,'') ", TranCon)
                Do While Rs.Read = True
                    ' Groups whose Flag is PB, ignoring case and spaces, go to columns 43-46.
                    ' Every other group is added into 39-42.
                    If UCase(Trim(Rs("Flag") & "")) = "PB" Then
                        .Item(Row, 43) = Val(.Item(Row, 43) & "") + Val(Rs("OpAmount") & "")
                        .Item(Row, 44) = Val(.Item(Row, 44) & "") + Val(Rs("IAmount") & "")
                        .Item(Row, 45) = Val(.Item(Row, 45) & "") + Val(Rs("RAmount") & "")
                        .Item(Row, 46) = Val(.Item(Row, 46) & "") + Val(Rs("BalAmount") & "")
                    Else
                        .Item(Row, 39) = Val(.Item(Row, 39) & "") + Val(Rs("OpAmount") & "")
                        .Item(Row, 40) = Val(.Item(Row, 40) & "") + Val(Rs("IAmount") & "")
                        .Item(Row, 41) = Val(.Item(Row, 41) & "") + Val(Rs("RAmount") & "")
                        .Item(Row, 42) = Val(.Item(Row, 42) & "") + Val(Rs("BalAmount") & "")
                    End If

                Loop

                ' An aggregate with no GROUP BY returns one row, and `& ""` turns NULL sums into
                ' 0. Only attendance periods whose FrDate..ToDate contains the from-date count.
                Rs = SKDATA("select sum(Nights) Nights,sum(Extra) Extras from StaffAttndDetailss where isnull(De,'')<>'Y' and '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' Between FrDate and ToDate  and Oper_Code=" & Val(.Item(.Row, 36) & ""), MainCon)
                If Rs.Read = True Then
                    .Item(.Row, 25) = Val(Rs("Extras") & "")
                    .Item(.Row, 33) = Val(Rs("Nights") & "")
                End If


                .Item(.Row, 24) = 0
                .Item(.Row, 26) = Val(.Item(.Row, 24) & "") + Val(.Item(.Row, 25) & "")
                .Item(.Row, 27) = 0
                .Item(.Row, 28) = 0
                .Item(.Row, 32) = 50
                ' Nights are paid at a fixed 50 each. For example, 3 nights give 150 in column 34.
                .Item(.Row, 34) = Val(.Item(.Row, 33) & "") * Val(.Item(.Row, 32) & "")
                ' A positive extras count is priced at column 29. Zero or negative counts use
                ' column 30.
                If Val(.Item(.Row, 25) & "") > 0 Then
                    .Item(.Row, 35) = Val(.Item(.Row, 25) & "") * Val(.Item(.Row, 29) & "")
                Else
                    .Item(.Row, 35) = Val(.Item(.Row, 25) & "") * Val(.Item(.Row, 30) & "")
                End If
                .Item(.Row, 23) = Val(.Item(.Row, 35) & "") + Val(.Item(.Row, 34) & "")


                If Val(.Item(.Row, 25) & "") > 0 Then

                Else
                    ' When extras are not positive, the attendance amount becomes a negative
                    ' column 10. For example, 2 nights and 0 extras give column 23 = 100 and
                    ' column 10 = -100.
                    .Item(.Row, 10) = .Item(.Row, 23) * -1

                End If
                ExcessBS = Val(.Item(.Row, 10) & "")
                ExcessPF = Val(.Item(.Row, 6) & "")
                ' Column 6 less column 10. A zero result skips every calculation and write for
                ' this row, so its earlier values stay in place.
                AdvanceforEsi = Val(.Item(.Row, 6) & "") - Val(.Item(.Row, 10) & "")
                If Val(AdvanceforEsi) = 0 Then

                Else
                    If Val(.Item(.Row, 37) & "") = 0 Then
                        PF = 0
                        Esi = 0
                        hra = 0
                    ElseIf Val(.Item(.Row, 6) & "") * 0.6 < Val(BasicSalDefault) Then
                        PF = Val(BasicSalDefault)
                        ExcessPF = Val(BasicSalDefault)
                        Esi = 0
                        hra = 0
                    ElseIf Val(AdvanceforEsi) * 0.6 < Val(BasicSalDefault) Then
                        PF = Val(AdvanceforEsi)
                        Esi = 0
                        hra = 0
                    Else
                        ' Format(...,"0") rounds to a whole number before the value is stored as a
                        ' Double. For example, AdvanceforEsi = 10000 gives PF 6000, Esi 2400 and
                        ' hra 1600, so the three always add back to AdvanceforEsi.
                        PF = Format(Val(AdvanceforEsi) * 0.6, "0")
                        Esi = Format(Val(Val(AdvanceforEsi) - Val(PF)) * 0.6, "0")
                        hra = Format(Val(AdvanceforEsi) - Val(Val(PF) + Val(Esi)), "0")

                    End If
                    ' Continuing the example, giws = 816 and da = 720. If ExcessPF does not exceed
                    ' ESIAMTALLOWVALUE, VPF = 325 and PTax = 75.
                    giws = Format(Val(PF) * 0.136, "0")
                    If Val(ExcessPF) > Val(ESIAMTALLOWVALUE) Then
                        VPF = 0
                    Else
                        VPF = Format(Val(Val(PF) + Val(Esi) + Val(hra)) * 0.0325, "0")
                    End If
                    da = Format(Val(PF) * 0.12, "0")
                    If Val(ExcessPF) > Val(ESIAMTALLOWVALUE) Then
                        PTax = 0
                    Else
                        PTax = Format(Val(Val(PF) + Val(Esi) + Val(hra)) * 0.0075, "0")
                    End If

                    ' When column 37 is zero, the figures in columns 15-18 stay at 0.
                    If Val(.Item(.Row, 37) & "") = 0 Then

                    Else
                        ' Esiamt equals column 6 here, because PF+Esi+hra is AdvanceforEsi. So
                        ' NetAmount works out to AdvanceforEsi minus da and PTax.
                        Esiamt = Val(PF) + Val(Esi) + Val(hra) + Val(ExcessBS)
                        Deduction = Val(da) + Val(PTax)
                        NetAmount = Val(Esiamt) - Val(Val(Deduction) + Val(ExcessBS))
                        Total = Val(PF) + Val(Esi) + Val(hra) + Val(ExcessBS) + Val(giws) + Val(VPF)
                    End If
                    .Item(.Row, 7) = PF
                    .Item(.Row, 8) = Esi
                    .Item(.Row, 9) = hra
                    .Item(.Row, 11) = giws
                    .Item(.Row, 12) = VPF
                    .Item(.Row, 13) = da
                    .Item(.Row, 14) = PTax
                    .Item(.Row, 15) = Esiamt
                    .Item(.Row, 16) = Deduction
                    .Item(.Row, 17) = NetAmount
                    .Item(.Row, 18) = Total

                    ' Column 22 decides where NetAmount less column 19 goes. A value of Y sends it
                    ' to column 21, anything else to column 20.
                    If Not UCase(Trim(.Item(.Row, 22) & "")) = "Y" Then
                        .Item(.Row, 20) = NetAmount - Val(.Item(.Row, 19) & "")
                    Else
                        .Item(.Row, 21) = NetAmount - Val(.Item(.Row, 19) & "")
                    End If
                    If Val(.Item(.Row, 37) & "") = 0 Then
                        ' When column 37 is zero, column 38 adds ExcessPF, which is column 6 in
                        ' this case, to the attendance amount.
                        .Item(.Row, 38) = Val(ExcessPF) + Val(.Item(.Row, 23) & "")
                    Else
                        .Item(.Row, 38) = Val(.Item(.Row, 23) & "")
                    End If
                End If

            Next
            .Refresh()
            .Focus()
        End With
    End Sub

    Private Sub DtpToDate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DtpToDate.ValueChanged

    End Sub

    Private Sub TxtName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtName.KeyDown
        If e.KeyCode = Keys.Enter Then
            Dim Idx As Integer
            ' Each Enter first moves one row down, wrapping from the last row to row 1. Repeated
            ' Enters therefore find the next match instead of the same one.
            If Msf.Rows.Count - 1 = Msf.Row Then
                Msf.Row = 1
            Else
                Msf.Row = Msf.Row + 1
            End If
20:
            ' Label 20 is the restart point when the user asks to search again from the start.
            ' Empty text leaves the row already advanced.
            If Trim(TxtName.Text) = "" Then Exit Sub
            With Msf
                Dim pos As String = ""
                If .Row < 1 Then Exit Sub
                For Idx = .Row To .Rows.Count - 1
                    If Not Trim(.Item(Idx, 3) & "") = "" Then
                        ' InStr's position is stored in a String and compared to 0 through
                        ' implicit conversion. Any case-insensitive substring of column 3 counts
                        ' as a match.
                        pos = InStr(UCase(Trim(.Item(Idx, 3) & "")), UCase(Trim(TxtName.Text)))
                        If pos > 0 Then
                            .Row = Idx
                            .Focus()
                            Exit Sub
                        End If
                    End If
                Next
                ' No match resets to row 1. Answering Yes jumps back to label 20, which scans from
                ' row 1 without the one-row advance.
                .Row = 1 : If MsgBox("No Record Found Are You Find First", vbYesNo, "J.Smith") = vbYes Then GoTo 20

            End With
        End If
    End Sub

    Private Sub TxtName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtName.TextChanged

    End Sub

    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        MainForm.Picture1.Visible = True
        ' The form is minimized rather than closed, so its state is kept while MainForm's picture
        ' is shown and ViewSet runs.
        Me.WindowState = FormWindowState.Minimized : MainForm.ViewSet()
    End Sub

End Class
