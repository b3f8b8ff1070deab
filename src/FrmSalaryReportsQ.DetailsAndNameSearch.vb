' Fills the salary grid `Msf` row by row and lets the user search it by name. For each data row,
' `FillDetails` does three things: it totals outstanding amounts for the customer code in column
' 4, it reads attendance nights and extras for the operator code in column 36, and it splits the
' row's amount into three parts with the deductions derived from them, writing everything back
' into fixed column numbers. The name search moves `Msf.Row` to the next row whose column 3
' contains the typed text, and either routine leaves the grid positioned for the user.
Imports System.Data.SqlClient
Partial Public Class FrmSalaryReportsQ
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs over rows 1 to `Rows.Count - 1`, so row 0 is never touched; `.Row` is set to `Cnt`
    ''' first, so the `.Item(.Row, …)` calls below address the same row as `.Item(Cnt, …)`.
    ''' </summary>
    Private Sub FillDetails()

        'grid to refresh
        With Msf
            Dim Cnt As Integer
            Dim WithPF As Double
            Dim WithoutPF As Double
            Dim IncentAmount As Double
            Dim WithTotal As Double
            Dim WOTotal As Double
            Dim PFAmt As Double
            Dim ESIAmt As Double
            Dim EPFAmt As Double
            Dim EESIAmt As Double
            Dim NetTotal As Double
            Dim TotalDeduction As Double
            Dim Excess As Double
            Dim Balance As Double
            Dim Salary As Double
            'Filling Grid Data
            For Cnt = 1 To .Rows.Count - 1
                .Row = Cnt

                Salary = 0
                WOTotal = 0
                WithPF = 0
                WithoutPF = 0
                IncentAmount = 0
                WithTotal = 0
                NetTotal = 0
                PFAmt = 0
                ESIAmt = 0
                EPFAmt = 0
                EESIAmt = 0
                Excess = 0
                TotalDeduction = 0
                Balance = 0
                ' Columns 39–46 are cleared because the outstanding loop below adds into them
                ' rather than assigning them.
                .Item(Cnt, 39) = ""
                .Item(Cnt, 40) = ""
                .Item(Cnt, 41) = ""
                .Item(Cnt, 42) = ""
                .Item(Cnt, 43) = ""
                .Item(Cnt, 44) = ""
                .Item(Cnt, 45) = ""
                .Item(Cnt, 46) = ""

                Dim RSc As SqlDataReader
                RSc = SKDATA("Select sum(case when RDate<'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' then (case when RecIss='I' then Amount else -Amount end) end) OpAmount,sum(case when RDate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' then (case when RecIss='I' then Amount else -Amount end) end) BalAmount,sum(case when RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' then (case when RecIss='R' then Amount else 0 end) end) RAmount,sum(case when RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' then (case when RecIss='I' then Amount else 0 end) end) IAmount,isnull(Flag,'') Flag from outstanding where isnull(de,'')<>'Y' and Cuscode=" & Val(.Item(Cnt, 4) & "") & " group by isnull(Flag,'') ", TranCon)
                Do While RSc.Read
                    If UCase(Trim(RSc!Flag & "")) = "PB" Then
                        .Item(Cnt, 43) = Val(.Item(Cnt, 43) & "") + Val(RSc!OpAmount & "")
                        .Item(Cnt, 44) = Val(.Item(Cnt, 44) & "") + Val(RSc!IAmount & "")
                        .Item(Cnt, 45) = Val(.Item(Cnt, 45) & "") + Val(RSc!RAmount & "")
                        .Item(Cnt, 46) = Val(.Item(Cnt, 46) & "") + Val(RSc!BalAmount & "")
                    Else
                        .Item(Cnt, 39) = Val(.Item(Cnt, 39) & "") + Val(RSc!OpAmount & "")
                        .Item(Cnt, 40) = Val(.Item(Cnt, 40) & "") + Val(RSc!IAmount & "")
                        .Item(Cnt, 41) = Val(.Item(Cnt, 41) & "") + Val(RSc!RAmount & "")
                        .Item(Cnt, 42) = Val(.Item(Cnt, 42) & "") + Val(RSc!BalAmount & "")
                    End If
                Loop

                ' The query has aggregates and no GROUP BY, so it returns one row even with no
                ' match; the null sums then become 0 through `Val(… & "")`.
                RSc = SKDATA("select sum(Nights) Nights,sum(Extra) Extras from StaffAttndDetailss where isnull(De,'')<>'Y' and '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' Between FrDate and ToDate  and Oper_Code=" & Val(.Item(.Row, 36) & ""), MainCon)
                If RSc.Read Then
                    .Item(.Row, 25) = Val(RSc!Extras & "")
                    .Item(.Row, 33) = Val(RSc!Nights & "")
                End If
                ' Column 26 ends up equal to the extras, because column 24 is forced to 0 first.
                .Item(.Row, 24) = 0
                .Item(.Row, 26) = Val(.Item(.Row, 24) & "") + Val(.Item(.Row, 25) & "")

                .Item(.Row, 27) = 0
                .Item(.Row, 28) = 0
                .Item(.Row, 32) = 50
                ' Column 34 is nights times the fixed 50, e.g. 3 nights give 150.
                .Item(.Row, 34) = Val(.Item(.Row, 33) & "") * Val(.Item(.Row, 32) & "")
                ' When extras are above 0, column 35 is extras times column 29; otherwise extras
                ' (zero or negative) are multiplied by column 30.
                If Val(.Item(.Row, 25) & "") > 0 Then
                    .Item(.Row, 35) = Val(.Item(.Row, 25) & "") * Val(.Item(.Row, 29) & "")
                Else
                    .Item(.Row, 35) = Val(.Item(.Row, 25) & "") * Val(.Item(.Row, 30) & "")
                End If

                .Item(.Row, 23) = Val(.Item(.Row, 35) & "") + Val(.Item(.Row, 34) & "")
                ' Only when extras are not above 0 is column 10 overwritten with minus column 23.
                ' For example, 3 nights and 0 extras give column 23 = 150 and column 10 = -150,
                ' which raises `WOTotal` below by 150.
                If Val(.Item(.Row, 25) & "") > 0 Then
                Else
                    .Item(.Row, 10) = .Item(.Row, 23) * -1
                End If

                Excess = Val(.Item(.Row, 10) & "")
                Salary = Val(.Item(.Row, 6) & "")
                WOTotal = Val(.Item(.Row, 6) & "") - Val(.Item(.Row, 10) & "")

                ' When `WOTotal` is 0, none of columns 7–21 or 38 are written, so they keep
                ' whatever the grid held.
                If Val(WOTotal) <> 0 Then
                    If Val(.Item(.Row, 37) & "") <> 0 Then
                        ' Example: with column 6 = 9000, 9000 × 0.6 = 5400, which is below 5900,
                        ' so `WithPF` and `Salary` become 5900. With column 6 = 20000 and column
                        ' 10 = 1000, `WOTotal` = 19000, so `WithPF` = 11400, `WithoutPF` = (19000
                        ' − 11400) × 0.6 = 4560, and `IncentAmount` = 3040.
                        If Val(.Item(.Row, 6) & "") * 0.6 < 5900 Then
                            WithPF = 5900
                            Salary = 5900
                            WithoutPF = 0
                            IncentAmount = 0
                        Else
                            If Val(WOTotal) * 0.6 < 5900 Then
                                WithPF = Val(WOTotal)
                                WithoutPF = 0
                                IncentAmount = 0
                            Else
                                ' `Format(…, "0")` yields a whole-number string, and assigning it
                                ' to a `Double` stores the rounded value.
                                WithPF = Format(Val(WOTotal) * 0.6, "0")
                                WithoutPF = Format(Val(Val(WOTotal) - Val(WithPF)) * 0.6, "0")
                                IncentAmount = Format(Val(WOTotal) - Val(Val(WithPF) + Val(WithoutPF)), "0")
                            End If
                        End If
                    Else
                        WithPF = 0
                        WithoutPF = 0
                        IncentAmount = 0
                    End If


                    ' `ESIAmt` is computed whether or not column 37 is set; with `WithPF` = 11400,
                    ' it is 1550 and `PFAmt` is 1368.
                    ESIAmt = Format(Val(WithPF) * 0.136, "0")
                    ' The test uses `Salary`, which is 5900 in the low-amount branch and column 6
                    ' otherwise; at 15000 or more, both `EESIAmt` and `EPFAmt` are 0.
                    If Val(Salary) >= 15000 Then
                        EESIAmt = 0
                    Else
                        EESIAmt = Format(Val(Val(WithPF) + Val(WithoutPF) + Val(IncentAmount)) * 0.0325, "0")
                    End If
                    PFAmt = Format(Val(WithPF) * 0.12, "0")
                    If Val(Salary) >= 15000 Then
                        EPFAmt = 0
                    Else
                        EPFAmt = Format(Val(Val(WithPF) + Val(WithoutPF) + Val(IncentAmount)) * 0.0075, "0.00")
                    End If
                    ' `EPFAmt` is a `Double`, so `InStr` sees its text form; any nonzero fraction
                    ' is rounded up to the next whole number, e.g. 9000 × 0.0075 = 67.5 becomes
                    ' 68.
                    If InStr(EPFAmt, ".") > 0 Then
                        If Val(Mid(EPFAmt, InStr(EPFAmt, ".") + 1)) > 0 Then
                            EPFAmt = Val(Mid(EPFAmt, 1, InStr(EPFAmt, ".") - 1)) + 1
                        End If
                    End If

                    If Val(.Item(.Row, 37) & "") <> 0 Then
                        WithTotal = Val(WithPF) + Val(WithoutPF) + Val(IncentAmount) + Val(Excess)
                        TotalDeduction = Val(PFAmt) + Val(EPFAmt)
                        ' `Excess` is added into `WithTotal` and then subtracted again, so
                        ' `Balance` is the three parts minus `PFAmt` and `EPFAmt`.
                        Balance = Val(WithTotal) - Val(Val(TotalDeduction) + Val(Excess))
                        NetTotal = Val(WithPF) + Val(WithoutPF) + Val(IncentAmount) + Val(Excess) + Val(ESIAmt) + Val(EESIAmt)
                    End If

                    .Item(.Row, 7) = WithPF
                    .Item(.Row, 8) = WithoutPF
                    .Item(.Row, 9) = IncentAmount
                    .Item(.Row, 11) = ESIAmt
                    .Item(.Row, 12) = EESIAmt
                    .Item(.Row, 13) = PFAmt
                    .Item(.Row, 14) = EPFAmt
                    .Item(.Row, 15) = WithTotal
                    .Item(.Row, 16) = TotalDeduction
                    .Item(.Row, 17) = Balance
                    .Item(.Row, 18) = NetTotal
                    ' Column 22 equal to "Y" routes `Balance` minus column 19 into column 21
                    ' instead of column 20.
                    If UCase(Trim(.Item(.Row, 22) & "")) <> "Y" Then
                        .Item(.Row, 20) = Balance - Val(.Item(.Row, 19) & "")
                    Else
                        .Item(.Row, 21) = Balance - Val(.Item(.Row, 19) & "")
                    End If
                    ' When column 37 is 0, the totals above stay 0, and column 38 is `Salary` plus
                    ' column 23.
                    If Val(.Item(.Row, 37) & "") = 0 Then
                        .Item(.Row, 38) = Val(Salary) + Val(.Item(.Row, 23) & "")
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
            ' Pressing Enter first moves the start row one forward, wrapping from the last row to
            ' row 1, so repeated Enter finds the next match rather than the current one.
            If Msf.Rows.Count - 1 = Msf.Row Then
                Msf.Row = 1
            Else
                Msf.Row = Msf.Row + 1
            End If
1:
            ' Label 1 is re-entered from the message box below; that retry starts at row 1 without
            ' moving forward first.
            If Trim(TxtName.Text) = "" Then Exit Sub

            With Msf
                Dim R As Integer
                Dim Rw As String

                Rw = ""
                If .Row < 1 Then Exit Sub

                For R = .Row To .Rows.Count - 1

                    If Trim(.Item(R, 3) & "") <> "" Then
                        ' The match is a case-insensitive substring test on trimmed column 3 text,
                        ' and rows with blank names are skipped.
                        Rw = InStr(UCase(Trim(.Item(R, 3) & "")), UCase(Trim(TxtName.Text)))
                        If Rw > 0 Then .Row = R : .Focus() : Exit Sub
                    End If
                Next
            End With
            Msf.Row = 1
            ' Answering Yes jumps back to label 1 and searches again from row 1; this repeats for
            ' as long as Yes is chosen and no row matches.
            If MsgBox("No Record Found Are You Find First", MsgBoxStyle.YesNo, "Payroll Admin") = MsgBoxResult.Yes Then GoTo 1
        End If
    End Sub

    Private Sub TxtName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtName.TextChanged

    End Sub

    ''' <summary>
    ''' Shows `MainForm.Picture1`, minimizes this form rather than closing it, and then calls
    ''' `MainForm.ViewSet`.
    ''' </summary>
    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        MainForm.Picture1.Visible = True
        Me.WindowState = FormWindowState.Minimized
        MainForm.ViewSet()
    End Sub

End Class
