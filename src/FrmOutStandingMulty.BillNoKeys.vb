' Shows a party's unsettled bills in the grid Msf. Pressing Enter in CboTranNo loads either the
' one bill typed there or, when it is blank or "NONE", every open bill of that party. The party
' code is read from the text after the backtick in CmbParty. The loop turns the query rows into
' one grid row per bill and keeps running totals in TxtTotCr, TxtTotDr and TxtTotBal, then moves
' focus to CboColl. F1 refills CboTranNo with the party's open bill numbers.
Partial Public Class FrmOutStandingMulty
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds a bill number to look up; blank or "NONE" means all open bills of the party.
    ''' </summary>
    Friend WithEvents CboTranNo As System.Windows.Forms.ComboBox

    Private Sub CboTranNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboTranNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' A real bill number takes this branch; blank or "NONE" falls to the all-bills branch
            ' below.
            If Trim(CboTranNo.Text) <> "" And Trim(CboTranNo.Text) <> "NONE" Then
                ' The party code is the numeric value after the first backtick, e.g. "ABC
                ' Traders`125" gives 125. Without a backtick InStr returns 0, Mid starts at 1, and
                ' Val of the whole name gives 0, which is rejected here.
                If Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) = 0 Then MsgBox("Party Name Invalid") : CmbParty.Focus() : Exit Sub
                Dim SqlStr As String
                Dim MySqlDatRead As SqlClient.SqlDataReader
                Dim BillNo As String
                Dim RD As Date

                ' The totals are cleared so that Val of each empty box starts the sums from 0.
                TxtTotCr.Text = ""
                TxtTotDr.Text = ""
                TxtTotBal.Text = ""
                ' Selects rows of this party and bill not marked de='Y', kept only if the bill's R
                ' amounts minus all other amounts are non-zero. Ordering by BillNo then RDate
                ' keeps each bill's rows together, earliest first, which the grouping loop below
                ' depends on.
                SqlStr = "Select * from Outstanding Where isnull(de,'')<>'Y' and CusCode=" & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) & " and Billno in(Select distinct Billno from outstanding where isnull(de,'')<>'Y'  and CusCode=" & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) & "  and isnull(Billno,'')='" & Replace(Trim(CboTranNo.Text), "'", "''") & "' group by billno having sum(case when reciss='R' then amount else -amount end)<>0) and isnull(Billno,'')='" & Replace(Trim(CboTranNo.Text), "'", "''") & "'  Order by  BillNo,RDate"
                MySqlDatRead = SKDATA(SqlStr, TranCon)
                With Msf
                    .Clear()
                    ' Row 0 becomes the header over eight columns; column 7 keeps the bill number
                    ' but is hidden by zero width.
                    .Rows.Count = 1 : .Cols.Count = 8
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
                    BillNo = ""
                    While MySqlDatRead.Read = True
                        ' A new grid row starts only when the bill number changes (trimmed,
                        ' case-insensitive), so every later row of the same bill adds into that
                        ' row. RD and the date and number columns come from the bill's first,
                        ' earliest row.
                        If UCase(Trim(BillNo)) <> UCase(Trim(MySqlDatRead.Item("billno") & "")) Then
                            RD = Format(MySqlDatRead.Item("Rdate"), "dd/MMM/yyyy")
                            .Rows.Count = .Rows.Count + 1 : .Row = .Rows.Count - 1
                            RD = Format(MySqlDatRead.Item("Rdate"), "dd/MMM/yyyy")
                            BillNo = MySqlDatRead.Item("billno") & ""
                            .Item(.Row, 0) = Format(MySqlDatRead.Item("RDate"), "dd/MMM/yyyy")
                            .Item(.Row, 7) = MySqlDatRead.Item("BillNo") & ""
                            .Item(.Row, 1) = MySqlDatRead.Item("RecIssNo") & ""
                        End If
                        ' Rows with RecIss "R" add to Receipt and the credit total; any other
                        ' value adds to Payment and the debit total.
                        If UCase(Trim(MySqlDatRead.Item("RecIss") & "")) = "R" Then
                            .Item(.Row, 4) = Format(Val(.Item(.Row, 4)) + Val(MySqlDatRead.Item("Amount") & ""), "0.00")
                            TxtTotCr.Text = Format(Val(TxtTotCr.Text) + Val(MySqlDatRead.Item("Amount") & ""), "0.00")
                        Else
                            .Item(.Row, 3) = Format(Val(.Item(.Row, 3)) + Val(MySqlDatRead.Item("Amount") & ""), "0.00")
                            TxtTotDr.Text = Format(Val(TxtTotDr.Text) + Val(MySqlDatRead.Item("Amount") & ""), "0.00")
                        End If
                        ' Balance is recomputed after every row, so it covers the whole bill once
                        ' its last row is read, e.g. receipts 1000 and payments 400 give 600.00.
                        .Item(.Row, 5) = Format(Val(.Item(.Row, 4)) - Val(.Item(.Row, 3)), "0.00")
                        ' Days since the bill's earliest date, counted up to the date in
                        ' DtpTranDate, e.g. 1 Jan to 31 Jan gives 30.
                        .Item(.Row, 2) = DateDiff(DateInterval.Day, RD, DtpTranDate.Value, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1)

                    End While
                    MySqlDatRead.Close()
                    ' The overall balance follows the same sign as each row: credits minus debits.
                    TxtTotBal.Text = Format(Val(TxtTotCr.Text) - Val(TxtTotDr.Text), "0.00")

                End With



            Else
                If Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) = 0 Then MsgBox("Party Name Invalid") : CmbParty.Focus() : Exit Sub
                Dim SqlStr As String
                Dim MySqlDatRead As SqlClient.SqlDataReader
                Dim BillNo As String
                Dim RD As Date

                TxtTotCr.Text = ""
                TxtTotDr.Text = ""
                TxtTotBal.Text = ""
                ' The same filter as the single-bill query, but for every non-empty bill number of
                ' the party.
                SqlStr = "Select * from Outstanding Where isnull(de,'')<>'Y' and CusCode=" & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) & " and Billno in(Select distinct Billno from outstanding where isnull(de,'')<>'Y'  and CusCode=" & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) & "  and isnull(Billno,'')<>'' group by billno having sum(case when reciss='R' then amount else -amount end)<>0) and isnull(Billno,'')<>''  Order by  BillNo,RDate"
                MySqlDatRead = SKDATA(SqlStr, TranCon)
                With Msf
                    .Clear()
                    .Rows.Count = 1 : .Cols.Count = 8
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
                    BillNo = ""
                    While MySqlDatRead.Read = True
                        If UCase(Trim(BillNo)) <> UCase(Trim(MySqlDatRead.Item("billno") & "")) Then
                            RD = Format(MySqlDatRead.Item("Rdate"), "dd/MMM/yyyy")
                            .Rows.Count = .Rows.Count + 1 : .Row = .Rows.Count - 1
                            RD = Format(MySqlDatRead.Item("Rdate"), "dd/MMM/yyyy")
                            BillNo = MySqlDatRead.Item("billno") & ""
                            .Item(.Row, 0) = Format(MySqlDatRead.Item("RDate"), "dd/MMM/yyyy")
                            .Item(.Row, 7) = MySqlDatRead.Item("BillNo") & ""
                            .Item(.Row, 1) = MySqlDatRead.Item("RecIssNo") & ""
                        End If
                        If UCase(Trim(MySqlDatRead.Item("RecIss") & "")) = "R" Then
                            .Item(.Row, 4) = Format(Val(.Item(.Row, 4)) + Val(MySqlDatRead.Item("Amount") & ""), "0.00")
                            TxtTotCr.Text = Format(Val(TxtTotCr.Text) + Val(MySqlDatRead.Item("Amount") & ""), "0.00")
                        Else
                            .Item(.Row, 3) = Format(Val(.Item(.Row, 3)) + Val(MySqlDatRead.Item("Amount") & ""), "0.00")
                            TxtTotDr.Text = Format(Val(TxtTotDr.Text) + Val(MySqlDatRead.Item("Amount") & ""), "0.00")
                        End If
                        .Item(.Row, 5) = Format(Val(.Item(.Row, 4)) - Val(.Item(.Row, 3)), "0.00")
                        .Item(.Row, 2) = DateDiff(DateInterval.Day, RD, DtpTranDate.Value, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1)

                    End While
                    MySqlDatRead.Close()
                    TxtTotBal.Text = Format(Val(TxtTotCr.Text) - Val(TxtTotDr.Text), "0.00")

                End With
            End If
            ' Both Enter branches end here, selecting the first entry of CboColl and moving focus
            ' to it. CboColl needs at least one item.
            CboColl.Text = CboColl.Items(0)
            CboColl.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' Lists the same unsettled bills as the Enter queries but also leaves out rows whose
            ' Flag is 'DRIV', and passes "NONE" to the fill routine.
            CboTranNo = FillComboBoxNormal(CboTranNo, "Select distinct Billno from outstanding where isnull(de,'')<>'Y'  and CusCode=" & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) & " and isnull(Flag,'') not in('DRIV') and isnull(billno,'')<>'' group by billno having sum(case when reciss='R' then amount else -amount end)<>0 Order by  BillNo", TranCon, "NONE")
            ' Preselects the first listed entry so that a following Enter acts on it.
            If CboTranNo.Items.Count > 0 Then CboTranNo.Text = CboTranNo.Items.Item(0)
        End If
    End Sub

    Private Sub CboTranNo_Layout(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LayoutEventArgs) Handles CboTranNo.Layout
    End Sub

    ''' <summary>
    ''' Leaving the combo calls BackColorSk with 0.
    ''' </summary>
    Private Sub CboTranNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboTranNo.Leave
        BackColorSk(sender, 0)
    End Sub

End Class
