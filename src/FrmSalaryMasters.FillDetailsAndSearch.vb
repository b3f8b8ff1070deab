' Recomputes payroll figures and outstanding balances for every grid row over the range set by
' DtpFrDate and DtpToDate, and supports name search and exit. FillDetails walks each data row of
' Msf. It sums outstanding ledger entries for the row's customer code (column 4) into two groups
' of four columns. It reads the summed nights and extras for the row's operator code (column 36).
' It then splits the remaining amount into basic, staff PF and ESI allowance and derives
' contributions, totals and net pay. Pressing Enter in TxtName searches column 3 for the typed
' text, starting at the row after the current one.
Imports System.Data.SqlClient
Partial Public Class FrmSalaryMasters
    Inherits System.Windows.Forms.Form
#Region "Fill Record Details"
    Private Sub FillDetails()
        Dim I As Integer, ESIEMPCONTRI As Double, PFEMPCONTRI As Double, PFEMPLCONTRI As Double, ESIEMPLCONTRI As Double, STAFFPF As Double, LOP As Double, LOPAMT As Double
        Dim EARNINGS As Double, TOTDED As Double, BASICSAL As Double, NITEEXTAMT As Double, LOPNITEEXTAMT As Double, TOTALSAL As Double
        Dim OTHERALLOW As Double, PTAX As Double, ESIAMTALLOW As Double, GRATUITY As Double
        Dim RSS As SqlClient.SqlDataReader
        With Msf
            For I = 1 To .Rows.Count - 1
                .Row = I
                ' Resets every working value for each row. Branches that skip assignment, such as
                ' column 37 being zero, rely on these zeros so that the previous row's figures are
                ' not written.
                LOPNITEEXTAMT = 0 : LOP = 0 : BASICSAL = 0 : STAFFPF = 0 : ESIAMTALLOW = 0 : PFEMPCONTRI = 0 : ESIEMPCONTRI = 0 : PFEMPLCONTRI = 0 : ESIEMPLCONTRI = 0
                LOPAMT = 0 : TOTALSAL = 0 : TOTDED = 0 : OTHERALLOW = 0 : NITEEXTAMT = 0 : PTAX = 0 : GRATUITY = 0 : EARNINGS = 0
                .Item(I, 39) = "" : .Item(I, 40) = "" : .Item(I, 41) = "" : .Item(I, 42) = ""
                .Item(I, 43) = "" : .Item(I, 44) = "" : .Item(I, 45) = "" : .Item(I, 46) = ""
                ' Clears columns 39-46 because the reader loop below adds into them. Example: 1000
                ' issued before the period and 200 received within it gives OpAmount 1000, RAmount
                ' 200 and BalAmount 800.
                RSS = conset.SKDATA("Select sum(case when RDate<'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' then (case when RecIss='I' then Amount else -Amount end) end) OpAmount,sum(case when RDate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' then (case when RecIss='I' then Amount else -Amount end) end) BalAmount,sum(case when RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' then (case when RecIss='R' then Amount else 0 end) end) RAmount,sum(case when RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' then (case when RecIss='I' then Amount else 0 end) end) IAmount,isnull(Flag,'') Flag from outstanding where isnull(de,'')<>'Y' and Cuscode=" & Val(.Item(I, 4) & "") & " group by isnull(Flag,'') ", conset.TranCon)
                ' The query groups by Flag, so several reader rows can arrive. Flags equal to PB
                ' after trimming and upper-casing go to columns 43-46, and all other flags are
                ' added together into columns 39-42.
                Do While RSS.Read
                    If UCase(Trim(RSS("Flag") & "")) = "PB" Then
                        .Item(I, 43) = Val(.Item(I, 43) & "") + Val(RSS("OpAmount") & "")
                        .Item(I, 44) = Val(.Item(I, 44) & "") + Val(RSS("IAmount") & "")
                        .Item(I, 45) = Val(.Item(I, 45) & "") + Val(RSS("RAmount") & "")
                        .Item(I, 46) = Val(.Item(I, 46) & "") + Val(RSS("BalAmount") & "")
                    Else
                        .Item(I, 39) = Val(.Item(I, 39) & "") + Val(RSS("OpAmount") & "")
                        .Item(I, 40) = Val(.Item(I, 40) & "") + Val(RSS("IAmount") & "")
                        .Item(I, 41) = Val(.Item(I, 41) & "") + Val(RSS("RAmount") & "")
                        .Item(I, 42) = Val(.Item(I, 42) & "") + Val(RSS("BalAmount") & "")
                    End If
                Loop
                ' Sums attendance over every record whose FrDate to ToDate period contains the
                ' from date. Without GROUP BY, SQL returns one row even when nothing matches. The
                ' NULL sums then become 0 through Val.
                RSS = conset.SKDATA("select sum(Nights) Nights,sum(Extra) Extras from StaffAttndDetailss where isnull(De,'')<>'Y' and '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' Between FrDate and ToDate  and Oper_Code=" & Val(.Item(.Row, 36) & ""), conset.MainCon)
                If RSS.Read Then
                    .Item(.Row, 25) = Val(RSS("Extras") & "")
                    .Item(.Row, 33) = Val(RSS("Nights") & "")
                End If
                ' Column 24 is forced to 0, so column 26 equals the extras. Column 32 is fixed at
                ' 50, so 4 nights give 200 in column 34.
                .Item(.Row, 24) = 0
                .Item(.Row, 26) = Val(.Item(.Row, 24) & "") + Val(.Item(.Row, 25) & "")
                .Item(.Row, 27) = 0
                .Item(.Row, 28) = 0
                .Item(.Row, 32) = 50
                .Item(.Row, 34) = Val(.Item(.Row, 33) & "") * Val(.Item(.Row, 32) & "")
                ' The rate comes from column 29 when extras are positive and from column 30
                ' otherwise. Example: 3 extras at a column 29 value of 100 give 300, and with 200
                ' for nights column 23 becomes 500.
                If Val(.Item(.Row, 25) & "") > 0 Then
                    .Item(.Row, 35) = Val(.Item(.Row, 25) & "") * Val(.Item(.Row, 29) & "")
                Else
                    .Item(.Row, 35) = Val(.Item(.Row, 25) & "") * Val(.Item(.Row, 30) & "")
                End If
                .Item(.Row, 23) = Val(.Item(.Row, 35) & "") + Val(.Item(.Row, 34) & "")

                ' Column 10 is overwritten with the negated column 23 only when extras are not
                ' positive; otherwise it keeps its existing value. Example: 0 extras and 4 nights
                ' give column 23 = 200 and column 10 = -200.
                If Val(.Item(.Row, 25) & "") > 0 Then
                Else
                    .Item(.Row, 10) = .Item(.Row, 23) * (-1)
                End If

                LOPAMT = Val(.Item(.Row, 10) & "")
                LOP = Val(.Item(.Row, 6) & "")

                ' With column 6 at 10000 and column 10 at -200 this is 10200. When it is zero, the
                ' whole block is skipped and columns 7-21 and 38 keep their earlier values.
                LOPNITEEXTAMT = Val(.Item(.Row, 6) & "") - Val(.Item(.Row, 10) & "")
                If Val(LOPNITEEXTAMT) = 0 Then
                Else
                    ' When column 37 is zero, all three parts are zero. When 60% of column 6 is
                    ' below BasicSalDefault, basic and LOP both take the default. When 60% of the
                    ' amount is below the default, basic takes the whole amount. Otherwise, for
                    ' 10200: basic 6120, staff PF 2448, ESI allowance 1632.
                    If (Val(.Item(.Row, 37) & "")) = 0 Then
                        BASICSAL = 0 : STAFFPF = 0 : ESIAMTALLOW = 0
                    ElseIf (Val(.Item(.Row, 6) & "") * 0.6) < Val(BasicSalDefault) Then
                        BASICSAL = Val(BasicSalDefault) : LOP = Val(BasicSalDefault) : STAFFPF = 0 : ESIAMTALLOW = 0
                    ElseIf (Val(LOPNITEEXTAMT) * 0.6) < Val(BasicSalDefault) Then
                        BASICSAL = Val(LOPNITEEXTAMT) : STAFFPF = 0 : ESIAMTALLOW = 0
                    Else
                        BASICSAL = Format(Val(LOPNITEEXTAMT) * 0.6, "0")
                        STAFFPF = Format((Val(Val(LOPNITEEXTAMT) - Val(BASICSAL)) * 0.6), "0")
                        ESIAMTALLOW = Format((Val(LOPNITEEXTAMT) - (Val(BASICSAL) + Val(STAFFPF))), "0")
                    End If

                    ' Format with "0" rounds to a whole number, so 13.6% of 6120 (832.32) stores
                    ' 832. Both ESI contributions drop to zero when LOP exceeds ESIAMTALLOWVALUE.
                    PFEMPCONTRI = Format(Val(BASICSAL) * 0.136, "0")
                    If Val(LOP) > Val(ESIAMTALLOWVALUE) Then
                        ESIEMPCONTRI = 0
                    Else
                        ESIEMPCONTRI = Format(Val(Val(BASICSAL) + Val(STAFFPF) + Val(ESIAMTALLOW)) * 0.0325, "0") '0.0325=3.25%
                    End If

                    PFEMPLCONTRI = Format(Val(BASICSAL) * 0.12, "0")
                    If Val(LOP) > Val(ESIAMTALLOWVALUE) Then
                        ESIEMPLCONTRI = 0
                    Else
                        ESIEMPLCONTRI = Format(Val(Val(BASICSAL) + Val(STAFFPF) + Val(ESIAMTALLOW)) * 0.0075, "0.00") '0.0075 = 0.75%
                    End If

                    ' Rounds the employee ESI up to the next whole number whenever any fraction
                    ' remains. For example, 0.75% of 10200 is 76.5, which becomes 77.
                    If InStr(ESIEMPLCONTRI, ".") > 0 Then
                        If Val(Mid(ESIEMPLCONTRI, (InStr(ESIEMPLCONTRI, ".") + 1))) > 0 Then ESIEMPLCONTRI = Val(Mid(ESIEMPLCONTRI, 1, (InStr(ESIEMPLCONTRI, ".") - 1))) + 1
                    End If
                    ' When column 37 is zero, the totals stay at the zeros set at the top of the
                    ' loop. Example: TOTALSAL = 10200 + (-200) = 10000, TOTDED = 734 + 77 = 811,
                    ' and NITEEXTAMT = 10000 - (811 - 200) = 9389.
                    If Val(.Item(.Row, 37) & "") = 0 Then
                    Else
                        TOTALSAL = Val(BASICSAL) + Val(STAFFPF) + Val(ESIAMTALLOW) + Val(LOPAMT) 'TOTAL PAYABLE (TOTAL MONTH SALARY)
                        TOTDED = Val(PFEMPLCONTRI) + Val(ESIEMPLCONTRI)
                        NITEEXTAMT = Val(TOTALSAL) - (Val(TOTDED) + Val(LOPAMT))
                        EARNINGS = Val(BASICSAL) + Val(STAFFPF) + Val(ESIAMTALLOW) + Val(LOPAMT) + Val(PFEMPCONTRI) + Val(ESIEMPCONTRI)  'TOTAL EARNING
                    End If

                    .Item(.Row, 7) = BASICSAL
                    .Item(.Row, 8) = STAFFPF
                    .Item(.Row, 9) = ESIAMTALLOW
                    .Item(.Row, 11) = PFEMPCONTRI
                    .Item(.Row, 12) = ESIEMPCONTRI
                    .Item(.Row, 13) = PFEMPLCONTRI
                    .Item(.Row, 14) = ESIEMPLCONTRI
                    .Item(.Row, 15) = TOTALSAL
                    .Item(.Row, 16) = TOTDED
                    .Item(.Row, 17) = NITEEXTAMT
                    .Item(.Row, 18) = EARNINGS

                    ' A "Y" in column 22 sends net pay less column 19 to column 21 instead of
                    ' column 20. The other column keeps its old value.
                    If UCase(Trim(.Item(.Row, 22) & "")) <> "Y" Then
                        .Item(.Row, 20) = NITEEXTAMT - Val(.Item(.Row, 19) & "")
                    Else
                        .Item(.Row, 21) = NITEEXTAMT - Val(.Item(.Row, 19) & "")
                    End If
                    ' Column 38 adds LOP to column 23 only for rows whose column 37 is zero.
                    If Val(.Item(.Row, 37) & "") = 0 Then
                        .Item(.Row, 38) = Val(LOP) + Val(.Item(.Row, 23) & "")
                    Else
                        .Item(.Row, 38) = Val(.Item(.Row, 23) & "")
                    End If
                End If
            Next
            .Refresh() : .Focus()
        End With
    End Sub
#End Region

    Private Sub DtpToDate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DtpToDate.ValueChanged
    End Sub


    Private Sub TxtName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtName.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Moves one row past the current selection before searching, so repeated Enter presses
            ' find the next match instead of the same row. From the last row it wraps to row 1.
            If (Msf.Rows.Count - 1) = Msf.Row Then
                Msf.Row = 1
            Else
                Msf.Row = Msf.Row + 1
            End If
' GoTo target for a retry. Blank search text ends the search without moving further.
SearchAgain: If Trim(TxtName.Text) = "" Then Exit Sub
            With Msf
                Dim MatchPos As String = ""
                If .Row < 1 Then Exit Sub
                For I As Integer = .Row To .Rows.Count - 1
                    ' Rows with a blank column 3 are skipped. The comparison is a case-insensitive
                    ' substring match.
                    If Trim(.Item(I, 3) & "") <> "" Then
                        ' MatchPos holds the match position returned by InStr, so any value above
                        ' 0 means the typed text occurs in the name.
                        MatchPos = InStr(UCase(Trim(.Item(I, 3) & "")), UCase(Trim(TxtName.Text)))
                        If MatchPos > 0 Then .Row = I : .Focus() : Exit Sub
                    End If
                Next I
                ' After a miss, selection returns to row 1. Answering Yes restarts from there, so
                ' the whole grid is scanned.
                .Row = 1
                If MsgBox("No Record Found Are You Find First", MsgBoxStyle.YesNo, "S.Solsatro") = MsgBoxResult.Yes Then GoTo SearchAgain
            End With
        End If
    End Sub

    Private Sub TxtName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtName.TextChanged

    End Sub

    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        ' Minimises the form instead of closing it, so the grid contents remain for the next time
        ' the form is shown.
        MainForm.Picture1.Visible = True : Me.WindowState = FormWindowState.Minimized : MainForm.ViewSet()
    End Sub


End Class
