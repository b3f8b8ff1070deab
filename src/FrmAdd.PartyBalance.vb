' Lists the outstanding bills of the party chosen in CmbParty and the party's contact details, and
' handles colour changes on focus, a licence-date check and a help caption. Picking a party reads
' its numeric code, loads that party's open bill transactions into the Msf grid (one row per
' bill), and accumulates receipt and payment totals into TxtTotCr and TxtTotDr. It then reads the
' Customer record into LstName, and finally sets TxtTotBal from the two totals. Focus handlers
' pass 1 on Enter and 0 on Leave to BackColorSk.
Imports System.Data.SqlClient
Partial Public Class FrmAdd
    Inherits System.Windows.Forms.Form

    Private Sub CmbParty_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbParty.SelectedIndexChanged
        ' The party code is the number after the backtick in the combo text, e.g. "RAMESH `125"
        ' gives InStr 8, Mid from 9 gives "125", and Val gives 125. Text with no backtick makes
        ' InStr return 0, so Val reads the whole text. A zero code stops here with the grid and
        ' totals untouched.
        If Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) = 0 Then
            MsgBox("Party Name Invalid") : CmbParty.Focus() : Exit Sub
        End If
        Dim Rs As SqlDataReader, SqlStr1 As String, Dateval As Date

        Dim Billno As String
        TxtTotCr.Text = ""
        TxtTotDr.Text = ""
        TxtTotBal.Text = ""
        ' Keeps only 'Add Trans' rows not flagged de='Y' whose bill number is non-empty and whose
        ' net (R amounts added, others subtracted) is non-zero, so settled bills drop out.
        ' Ordering by BillNo keeps each bill's rows together for the merge loop below.
        SqlStr1 = "Select * from FineTrans Where  EntryPoint='Add Trans' and isnull(de,'')<>'Y' and CusCode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & " and Billno in(Select distinct Billno from FineTrans where  EntryPoint='Add Trans' and isnull(de,'')<>'Y'  and CusCode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & " group by billno having sum(case when reciss='R' then amount else -amount end)<>0) and isnull(Billno,'')<>'' Order by  BillNo,RDate"

        Rs = SKDATA(SqlStr1, TranCon)
        With Msf
            ' Resets the grid to a header row only; hidden column 7 (width 0) carries the bill
            ' number.
            .Clear() : .Rows.Count = 1 : .Cols.Count = 8 : .Row = .Rows.Count - 1
            .Item(.Row, 0) = "RDate"
            .Item(.Row, 1) = "InvNo"
            .Item(.Row, 3) = "Payment"
            .Item(.Row, 4) = "Receipt"
            .Item(.Row, 5) = "Balance"
            .Item(.Row, 2) = "Days"
            .Item(.Row, 6) = "Credit"
            .Item(.Row, 7) = "BillNo" : .Cols(7).Width = 0


            Billno = ""
            While Rs.Read
                ' Consecutive rows with the same bill number, compared trimmed and
                ' case-insensitively, add into one grid row. A new bill opens a row that takes the
                ' date and RecIssNo of its earliest row.
                If UCase(Trim(Billno)) = UCase(Trim(Rs!billno & "")) Then

                Else
                    Dateval = Format(Rs!Rdate, "dd/MMM/yyyy")
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    Dateval = Format(Rs!Rdate, "dd/MMM/yyyy")
                    Billno = Rs!billno & ""
                    .Item(.Row, 0) = Format(Rs!RDate, "dd/MMM/yyyy")
                    .Item(.Row, 7) = Rs!BillNo & ""
                    .Item(.Row, 1) = Rs!RecIssNo & ""
                End If
                ' R rows add to the Receipt column and the credit total; any other value adds to
                ' the Payment column and the debit total.
                If UCase(Trim(Rs!RecIss & "")) = "R" Then
                    .Item(.Row, 4) = Format(Val(.Item(.Row, 4)) + Val(Rs!Amount & ""), "0.00")
                    TxtTotCr.Text = Format(Val(TxtTotCr.Text) + Val(Rs!Amount & ""), "0.00")
                Else
                    .Item(.Row, 3) = Format(Val(.Item(.Row, 3)) + Val(Rs!Amount & ""), "0.00")
                    TxtTotDr.Text = Format(Val(TxtTotDr.Text) + Val(Rs!Amount & ""), "0.00")
                End If
                ' Recomputed after every row, so it ends as the bill's receipts minus payments,
                ' e.g. 1000.00 received and 400.00 paid gives 600.00.
                .Item(.Row, 5) = Format(Val(.Item(.Row, 4)) - Val(.Item(.Row, 3)), "0.00")
                ' Days counts from the bill's first transaction date to DtpTranDate, e.g. 01/Jan
                ' to 31/Jan gives 30.
                .Item(.Row, 2) = DateDiff(DateInterval.Day, Dateval, DtpTranDate.Value)
            End While
        End With
        Rs.Close()
        Dim LstName As ListView

        LstName = Me.LstName
        LstName.Items.Clear()
        LstName.Clear()
        ' The customer record comes from MainCon, while the transactions above come from TranCon.
        Rs = SKDATA("select * from Customer where cuscode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))), MainCon)
        ' R counts customer rows found; zero means the code matched no customer even though it
        ' passed the earlier check.
        R = 0
        While Rs.Read
            ' Clear drops both the columns and the items, so only the last matching row is left.
            ' The customer name becomes the single column header, and each non-blank detail below
            ' is added as its own line.
            LstName.Clear()
            LstName.Columns.Add(IIf(Rs!cusname & "" = "", "", Rs!cusname), 500, HorizontalAlignment.Left)
            Dim Str As String = ""
            Str = IIf(Rs!sof & "" = "", "", Rs!sof)
            If Trim(Str) <> "" Then
                LstName.Items.Add(Trim(Str))
            End If
            Str = ""
            Str = IIf(Rs!cof & "" = "", "", Rs!cof)
            If Trim(Str) <> "" Then
                LstName.Items.Add(Trim(Str))
            End If
            Str = ""
            Str = IIf(Rs!doorno & "" = "", "", Rs!doorno)
            If Trim(Str) <> "" Then
                LstName.Items.Add(Trim(Str))
            End If
            Str = ""

            Str = IIf(Rs!add1 & "" = "", "", Rs!add1)
            If Trim(Str) <> "" Then
                LstName.Items.Add(Trim(Str))
            End If
            Str = ""
            Str = IIf(Rs!add2 & "" = "", "", Rs!add2)
            If Trim(Str) <> "" Then
                LstName.Items.Add(Trim(Str))
            End If
            Str = ""
            Str = IIf(Rs!add3 & "" = "", "", Rs!add3)
            If Trim(Str) <> "" Then
                LstName.Items.Add(Trim(Str))
            End If
            Str = ""
            Str = IIf(Rs!area & "" = "", "", Rs!area)
            If Trim(Str) <> "" Then
                LstName.Items.Add(Trim(Str))
            End If
            Str = ""
            ' City and pincode share one line, three spaces apart; Trim removes the gap only when
            ' the blank part is at an end.
            Str = IIf(Rs!city & "" = "", "", Rs!city) & "   " & IIf(Rs!pincode & "" = "", "", Rs!pincode)
            If Trim(Str) <> "" Then
                LstName.Items.Add(Trim(Str))
            End If
            Str = ""
            Str = IIf(Rs!phone & "" = "", "", Rs!phone)
            If Trim(Str) <> "" Then
                LstName.Items.Add(Trim(Str))
            End If
            Str = ""
            Str = IIf(Rs!cell & "" = "", "", Rs!cell)
            If Trim(Str) <> "" Then
                LstName.Items.Add(Trim(Str))
            End If
            R = R + 1
        End While
        If R = 0 Then MsgBox("Party Name Invalid")
        Rs.Close()
        LstName = Nothing
        ' Net balance is total receipts minus total payments, e.g. 1500.00 − 600.00 gives 900.00.
        TxtTotBal.Text = Format(Val(TxtTotCr.Text) - Val(TxtTotDr.Text), "0.00")
    End Sub
    Private Sub TxtRemarks_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRemarks.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub CboCashCounter_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCashCounter.Leave
        Call BackColorSk(sender, 0)
    End Sub
    Private Sub CboBranch_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Leave
        Call BackColorSk(sender, 0)
    End Sub
    Private Sub TxtBal_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBal.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub TxtCr_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCr.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub TxtDr_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDr.Enter
        Call BackColorSk(sender, 1)
    End Sub


    Private Sub TxtTotal_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotal.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub TxtTotBal_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotBal.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub TxtTotCr_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotCr.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub TxtTotDr_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotDr.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub TxtTotDr_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotDr.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtTotCr_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotCr.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtTotBal_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotBal.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtTotal_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotal.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtDr_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDr.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtCr_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCr.Leave
        Call BackColorSk(sender, 0)
    End Sub

    ''' <summary>
    ''' Passes 0 on every layout pass of TxtBal, not only when focus leaves it.
    ''' </summary>
    Private Sub TxtBal_Layout(ByVal sender As Object, ByVal e As System.Windows.Forms.LayoutEventArgs) Handles TxtBal.Layout
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub cboProject_Layout(ByVal sender As Object, ByVal e As System.Windows.Forms.LayoutEventArgs) Handles cboProject.Layout

    End Sub

    Private Sub cboProject_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboProject.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub CboPBranch_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboPBranch.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub SkTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        ' If MainForm's from-date is later than its to-date, the timer stops, the message appears,
        ' and End terminates the whole application without further form events.
        If My.Forms.MainForm.DtpFrDate.Value > My.Forms.MainForm.DtpToDate.Value Then SkTimer.Enabled = False : MsgBox("License Expired") : End
    End Sub

    Private Sub DataView_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataView.Enter
        ' Shown while DataView has focus to list its keys.
        LblHelp.Text = "[D]  DUBLICATE PRINT  [DELETE] DELETE THE RECORD  [ESC] HIDE"
    End Sub
End Class
