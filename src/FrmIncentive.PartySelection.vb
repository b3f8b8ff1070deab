' Handles choosing a party on the incentive form. It reads the numeric code after the backtick in
' the combo text, fills the grid with that party's open incentive bills, one row per bill, and
' accumulates the credit and debit totals. It then lists the customer's name and address lines,
' and derives the overall balance from the two totals. The grid grouping depends on the query
' returning rows sorted by bill number. The other handlers pass 0 or 1 to BackColorSk on focus
' changes, stop the program when MainForm's date range is reversed, and set help text for the data
' view.
Imports System.Data.SqlClient
Partial Public Class FrmIncentive
    Inherits System.Windows.Forms.Form

    Private Sub CmbParty_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.SelectedIndexChanged
        ' The code is taken from the text after the first backtick. For "RAMU`125", InStr gives 5,
        ' Mid from 6 gives "125" and Val gives 125. With no backtick, InStr is 0, Mid returns the
        ' whole text, and Val of a name starting with letters is 0, so the party is rejected.
        If Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) = 0 Then
            MsgBox("Party Name Invalid")
            CmbParty.Focus()
            Exit Sub
        End If
        Dim FirstDate As Date
        ' The totals are emptied so the accumulation below starts from zero, since Val("") is 0.
        TxtTotCr.Text = ""
        TxtTotDr.Text = ""
        TxtTotBal.Text = ""
        Dim Rs As SqlDataReader
        ' The subquery keeps bills whose signed sum, with R rows positive and all others negative,
        ' is not zero, so fully settled bills are left out. The outer order by BillNo then RDate
        ' makes each bill's rows arrive together and puts its earliest row first.
        Rs = SKDATA("Select * from StaffCommission Where  EntryPoint='INCENTIVE TRANS' and isnull(de,'')<>'Y' and CusCode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & " and Billno in(Select distinct Billno from StaffCommission where  EntryPoint='INCENTIVE TRANS' and isnull(de,'')<>'Y'  and CusCode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & " group by billno having sum(case when reciss='R' then amount else -amount end)<>0) and isnull(Billno,'')<>'' Order by  BillNo,RDate", TranCon)
        With Msf
            .Clear()
            ' Only the header row is kept. Column 7 keeps the bill number but has zero width, so
            ' it stays hidden.
            .Rows.Count = 1
            .Cols.Count = 8
            .Row = .Rows.Count - 1
            .Item(.Row, 0) = "RDate"
            .Item(.Row, 1) = "InvNo"
            .Item(.Row, 3) = "Payment"
            .Item(.Row, 4) = "Receipt"
            .Item(.Row, 5) = "Balance"
            .Item(.Row, 2) = "Days"
            .Item(.Row, 6) = "Credit"
            .Item(.Row, 7) = "BillNo"
            .Cols(7).Width = 0
            Dim Bno As String
            Bno = ""
            Do While Rs.Read
                ' A row with the same bill number as the previous one, compared trimmed and
                ' case-insensitively, adds into the current grid row. A different bill number
                ' starts a new grid row. This only groups correctly because of the ORDER BY.
                If UCase(Trim(Bno)) = UCase(Trim(Rs!billno & "")) Then
                Else
                    ' FirstDate comes from the bill's first and therefore earliest row, and Days
                    ' is measured from it. For example, 01/Mar with a transaction date of 31/Mar
                    ' gives 30.
                    FirstDate = Format(Rs!Rdate, "dd/MMM/yyyy")
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    FirstDate = Format(Rs!Rdate, "dd/MMM/yyyy")
                    Bno = Rs!billno & ""
                    .Item(.Row, 0) = Format(Rs!RDate, "dd/MMM/yyyy")
                    .Item(.Row, 7) = Rs!BillNo & ""
                    .Item(.Row, 1) = Rs!RecIssNo & ""
                End If
                ' Rows marked R add to Receipt and the credit total. Any other value, including
                ' blank, adds to Payment and the debit total.
                If UCase(Trim(Rs!RecIss & "")) = "R" Then
                    .Item(.Row, 4) = Format((Val(.Item(.Row, 4)) + Val(Rs!Amount & "")), "0.00")
                    TxtTotCr.Text = Format((Val(TxtTotCr.Text) + Val(Rs!Amount & "")), "0.00")
                Else
                    .Item(.Row, 3) = Format((Val(.Item(.Row, 3)) + Val(Rs!Amount & "")), "0.00")
                    TxtTotDr.Text = Format((Val(TxtTotDr.Text) + Val(Rs!Amount & "")), "0.00")
                End If
                ' The balance is recalculated after every entry, so the row ends with the bill's
                ' net. For a bill with R 500 and one other row of 200, this gives Receipt 500.00,
                ' Payment 200.00 and Balance 300.00.
                .Item(.Row, 5) = Format((Val(.Item(.Row, 4)) - Val(.Item(.Row, 3))), "0.00")
                ' This is recomputed on every row of a bill, but stays the same because FirstDate
                ' changes only when a new bill starts.
                .Item(.Row, 2) = DateDiff(DateInterval.Day, FirstDate, DtpTranDate.Value)
            Loop
        End With
        Dim Lststr As String
        With LstName
            .Items.Clear()
            .Clear()
            ' The bill reader is closed before Rs is reused for the customer lookup on MainCon.
            Rs.Close()
            Rs = SKDATA("select * from Customer where cuscode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))), MainCon)
            ' R counts the customer rows found. A count of zero is reported as an invalid party
            ' after the grid has already been filled.
            R = 0
            Do While Rs.Read
                ' Clearing on each row removes the previous header column. The customer name then
                ' becomes the single column heading, 500 wide.
                .Clear()
                .Columns.Add(IIf(Rs!cusname & "" = "", "", Rs!cusname), 500, HorizontalAlignment.Left)
                Lststr = ""
                Lststr = IIf(Rs!sof & "" = "", "", Rs!sof)
                ' Each address field is added only when it is non-blank after trimming, so missing
                ' fields leave no empty lines.
                If Trim(Lststr) <> "" Then .Items.Add(Trim(Lststr))
                Lststr = ""
                Lststr = IIf(Rs!cof & "" = "", "", Rs!cof)
                If Trim(Lststr) <> "" Then .Items.Add(Trim(Lststr))
                Lststr = ""
                Lststr = IIf(Rs!doorno & "" = "", "", Rs!doorno)
                If Trim(Lststr) <> "" Then .Items.Add(Trim(Lststr))
                Lststr = ""
                Lststr = IIf(Rs!add1 & "" = "", "", Rs!add1)
                If Trim(Lststr) <> "" Then .Items.Add(Trim(Lststr))
                Lststr = ""
                Lststr = IIf(Rs!add2 & "" = "", "", Rs!add2)
                If Trim(Lststr) <> "" Then .Items.Add(Trim(Lststr))
                Lststr = ""
                Lststr = IIf(Rs!add3 & "" = "", "", Rs!add3)
                If Trim(Lststr) <> "" Then .Items.Add(Trim(Lststr))
                Lststr = ""
                Lststr = IIf(Rs!area & "" = "", "", Rs!area)
                If Trim(Lststr) <> "" Then .Items.Add(Trim(Lststr))
                Lststr = ""
                ' City and pincode share one line, separated by three spaces. If both are blank,
                ' the trimmed text is empty and the line is skipped. If only one is present, Trim
                ' removes the extra spaces.
                Lststr = IIf(Rs!city & "" = "", "", Rs!city) & "   " & IIf(Rs!pincode & "" = "", "", Rs!pincode)
                If Trim(Lststr) <> "" Then .Items.Add(Trim(Lststr))
                Lststr = ""
                Lststr = IIf(Rs!phone & "" = "", "", Rs!phone)
                If Trim(Lststr) <> "" Then .Items.Add(Trim(Lststr))
                Lststr = ""
                Lststr = IIf(Rs!cell & "" = "", "", Rs!cell)
                If Trim(Lststr) <> "" Then .Items.Add(Trim(Lststr))
                R = R + 1
            Loop
            If R = 0 Then
                MsgBox("Party Name Invalid")
            End If
            Rs.Close()
        End With
        ' Overall balance is credits minus debits, for example 500 − 200 = 300.00. It is set even
        ' when no customer row was found.
        TxtTotBal.Text = Format((Val(TxtTotCr.Text) - Val(TxtTotDr.Text)), "0.00")
    End Sub
    Private Sub TxtRemarks_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRemarks.Leave
        ' Leave handlers pass 0 to BackColorSk, and Enter handlers pass 1.
        BackColorSk(sender, 0)
    End Sub
    Private Sub CboCashCounter_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCashCounter.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CboBranch_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtBal_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBal.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtCr_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCr.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtDr_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDr.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtTotal_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotal.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtTotBal_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotBal.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtTotCr_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotCr.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtTotDr_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotDr.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtTotDr_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotDr.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtTotCr_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotCr.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtTotBal_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotBal.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtTotal_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotal.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtDr_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDr.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtCr_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCr.Leave
        BackColorSk(sender, 0)
    End Sub
    ''' <summary>
    ''' TxtBal passes 0 from its Layout event rather than from Leave.
    ''' </summary>
    Private Sub TxtBal_Layout(ByVal sender As Object, ByVal e As System.Windows.Forms.LayoutEventArgs) Handles TxtBal.Layout
        BackColorSk(sender, 0)
    End Sub
    Private Sub cboProject_Layout(ByVal sender As Object, ByVal e As System.Windows.Forms.LayoutEventArgs) Handles cboProject.Layout
    End Sub
    Private Sub cboProject_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboProject.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CboPBranch_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboPBranch.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub SkTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        ' The timer is disabled before the message box so further ticks don't raise it again. End
        ' then stops the whole application.
        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then
            SkTimer.Enabled = False
            MsgBox("License Expired")
            End
        End If
    End Sub
    Private Sub DataView_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataView.Enter
        ' Sets help text for the keys while the data view has focus.
        LblHelp.Text = "[D]  DUBLICATE PRINT  [DELETE] DELETE THE RECORD  [ESC] HIDE"
    End Sub
End Class
