' Shows the open bills of one party and handles keys and focus on the entry form. When a bill
' number is chosen, the rows of the Outstanding table for the party's unsettled bills are read,
' ordered by bill and date, and folded into one grid row per bill with payment, receipt, balance
' and day columns. The same pass builds the grand totals in the total boxes. The other handlers
' renumber the added-items list after a delete, with calc called after each delete, and move focus
' between entry fields.
Imports System.Data.SqlClient
Partial Public Class FrmOutStandingMulty
    Inherits System.Windows.Forms.Form

    Private Sub CboTranNo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboTranNo.SelectedIndexChanged
        Dim RDate As Date
        Dim Rsbtn As SqlDataReader
        Dim TEMPSTR As String
        Dim TEMPBILNO As String
        TxtTotCr.Text = ""
        TxtTotDr.Text = ""
        TxtTotBal.Text = ""
        TxtCr.Text = ""
        TxtDr.Text = ""
        TxtBal.Text = ""
        ' Blank or "NONE" lists every unsettled bill of the party (the Else branch); any other
        ' text lists only that bill.
        If Not (Trim(CboTranNo.Text) = "" Or Trim(CboTranNo.Text) = "NONE") Then
            ' The party code is the number after the first backtick in the party text: "ABC
            ' Traders`125" gives 125. With no backtick the whole text goes to Val, which gives 0
            ' unless the text begins with digits.
            If Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) = 0 Then
                MsgBox("Party Name Invalid")
                CmbParty.Focus()
                Exit Sub
            End If
            TxtTotCr.Text = ""
            TxtTotDr.Text = ""
            TxtTotBal.Text = ""
            ' The subquery keeps only bills whose net amount, receipts (R) counted plus and all
            ' other rows minus, is not zero, so settled bills never appear. Rows flagged de='Y'
            ' are left out at both levels.
            TEMPSTR = "Select * from Outstanding Where isnull(de,'')<>'Y' and CusCode=" & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) & " and Billno in(Select distinct Billno from outstanding where isnull(de,'')<>'Y'  and CusCode=" & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) & "  and isnull(Billno,'')='" & Replace(Trim(CboTranNo.Text), "'", "''") & "' group by billno having sum(case when reciss='R' then amount else -amount end)<>0) and isnull(Billno,'')='" & Replace(Trim(CboTranNo.Text), "'", "''") & "'  Order by  BillNo,RDate"
            Rsbtn = SKDATA(TEMPSTR, tRANCon)
            With Msf
                .Clear()
                ' Row 0 is the header row; data rows are added below it. Column 7 holds the bill
                ' number at zero width, and nothing here fills column 6.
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
            End With
            ' Because rows come ordered by BillNo, all rows of one bill arrive together; a new
            ' grid row starts only when the trimmed, case-insensitive bill number changes.
            TEMPBILNO = ""
            Do While Rsbtn.Read
                If UCase(Trim(TEMPBILNO)) = UCase(Trim(Rsbtn("billno") & "")) Then
                Else
                    ' RDate keeps the date of the first, earliest row of the bill, so Days counts
                    ' from that date.
                    RDate = Format(Rsbtn("Rdate"), "dd/MMM/yyyy")
                    With Msf
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        RDate = Format(Rsbtn("Rdate"), "dd/MMM/yyyy")
                        TEMPBILNO = Rsbtn("billno") & ""
                        .Item(.Row, 0) = Format(Rsbtn("RDate"), "dd/MMM/yyyy")
                        .Item(.Row, 7) = Rsbtn("BillNo") & ""
                        .Item(.Row, 1) = Rsbtn("RecIssNo") & ""
                    End With
                End If
                ' Example: a bill with an R row of 1000 and another row of 400 ends with Receipt
                ' 1000.00, Payment 400.00 and Balance 600.00.
                If UCase(Trim(Rsbtn("RecIss") & "")) = "R" Then
                    With Msf
                        .Item(.Row, 4) = Format(Val(.Item(.Row, 4)) + Val(Rsbtn("Amount") & ""), "0.00")
                        TxtTotCr.Text = Format(Val(TxtTotCr.Text) + Val(Rsbtn("Amount") & ""), "0.00")
                    End With
                Else
                    With Msf
                        .Item(.Row, 3) = Format(Val(.Item(.Row, 3)) + Val(Rsbtn("Amount") & ""), "0.00")
                        TxtTotDr.Text = Format(Val(TxtTotDr.Text) + Val(Rsbtn("Amount") & ""), "0.00")
                    End With
                End If
                With Msf
                    .Item(.Row, 5) = Format(Val(.Item(.Row, 4)) - Val(.Item(.Row, 3)), "0.00")
                    ' Days is the count of days from the bill's first date to the date in
                    ' DtpTranDate; a later first date gives a negative count.
                    .Item(.Row, 2) = DateDiff(DateInterval.Day, RDate, DtpTranDate.Value)
                End With
            Loop
            Rsbtn.Close()
            ' The grand balance is total receipts minus total payments, the same sign rule as each
            ' grid row.
            TxtTotBal.Text = Format(Val(TxtTotCr.Text) - Val(TxtTotDr.Text), "0.00")
        Else
            If Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) = 0 Then
                MsgBox("Party Name Invalid")
                CmbParty.Focus()
                Exit Sub
            End If
            TxtTotCr.Text = ""
            TxtTotDr.Text = ""
            TxtTotBal.Text = ""
            ' Same query as the single-bill branch, but it takes every non-blank bill number of
            ' the party.
            TEMPSTR = "Select * from Outstanding Where isnull(de,'')<>'Y' and CusCode=" & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) & " and Billno in(Select distinct Billno from outstanding where isnull(de,'')<>'Y'  and CusCode=" & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) & "  and isnull(Billno,'')<>'' group by billno having sum(case when reciss='R' then amount else -amount end)<>0) and isnull(Billno,'')<>''  Order by  BillNo,RDate"
            Rsbtn = SKDATA(TEMPSTR, tRANCon)
            With Msf
                .Clear()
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
            End With
            TEMPBILNO = ""
            Do While Rsbtn.Read
                If UCase(Trim(TEMPBILNO)) = UCase(Trim(Rsbtn("billno") & "")) Then
                Else
                    RDate = Format(Rsbtn("Rdate"), "dd/MMM/yyyy")
                    With Msf
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        RDate = Format(Rsbtn("Rdate"), "dd/MMM/yyyy")
                        TEMPBILNO = Rsbtn("billno") & ""
                        .Item(.Row, 0) = Format(Rsbtn("RDate"), "dd/MMM/yyyy")
                        .Item(.Row, 7) = Rsbtn("BillNo") & ""
                        .Item(.Row, 1) = Rsbtn("RecIssNo") & ""
                    End With
                End If
                If UCase(Trim(Rsbtn("RecIss") & "")) = "R" Then
                    With Msf
                        .Item(.Row, 4) = Format(Val(.Item(.Row, 4)) + Val(Rsbtn("Amount") & ""), "0.00")
                        TxtTotCr.Text = Format(Val(TxtTotCr.Text) + Val(Rsbtn("Amount") & ""), "0.00")
                    End With
                Else
                    With Msf
                        .Item(.Row, 3) = Format(Val(.Item(.Row, 3)) + Val(Rsbtn("Amount") & ""), "0.00")
                        TxtTotDr.Text = Format(Val(TxtTotDr.Text) + Val(Rsbtn("Amount") & ""), "0.00")
                    End With
                End If
                With Msf
                    .Item(.Row, 5) = Format(Val(.Item(.Row, 4)) - Val(.Item(.Row, 3)), "0.00")
                    .Item(.Row, 2) = DateDiff(DateInterval.Day, RDate, DtpTranDate.Value)
                End With
            Loop
            Rsbtn.Close()
            TxtTotBal.Text = Format(Val(TxtTotCr.Text) - Val(TxtTotDr.Text), "0.00")

        End If
    End Sub

    Private Sub LstAdd_KeyDown1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstAdd.KeyDown
        Dim R As Integer
        With LstAdd
            ' Only the first selected item is removed, even when several are selected.
            If e.KeyCode = Keys.Delete And .SelectedItems.Count > 0 Then
                .SelectedItems(0).Remove()
                ' Every remaining item is renumbered from 1 in list order: deleting item 2 of 1,
                ' 2, 3 leaves 1, 2.
                For R = 1 To .Items.Count
                    .Items(R - 1).Text = R
                Next
                Call calc()
            End If
        End With
    End Sub

    Private Sub LstAdd_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LstAdd.SelectedIndexChanged

    End Sub

    Private Sub CboColl_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboColl.Enter
        BackColorSk(sender, 1)
        LblHelp.Text = "[F4]  EXPAN/SHRINK"
    End Sub

    Private Sub CboColl_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboColl.KeyDown
        ' Enter needs a non-blank choice before focus moves on to TxtAmount; Escape clears the
        ' discount and goes back to it.
        If e.KeyCode = Keys.Enter Then
            If Trim(CboColl.Text) = "" Then
                MsgBox("Invalid Selection")
                Exit Sub
            End If
            TxtAmount.Focus()
        ElseIf e.KeyCode = Keys.Escape Then
            TxtDiscount.Text = ""
            TxtDiscount.Focus()
        End If

    End Sub

    Private Sub CmbParty_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Enter
        BackColorSk(sender, 1)
        LblHelp.Text = "[F1]  REFRESH   [F4]  EXPAN/SHRINK"
        ' On a combo box F4 opens or closes the drop-down, so the party list opens as soon as the
        ' field gets focus.
        SendKeys.Send("{f4}")
    End Sub


End Class
