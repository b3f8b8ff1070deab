' Builds the outstanding report for parties when a key is pressed in the party combo box. F1
' reloads the party list with customers who still have an unsettled bill. F3 lists one party's
' movements day by day and adds a yellow subtotal row after each date. Enter runs one of several
' queries chosen by party, category, the ChkTransaction and ChkSummary boxes and a Yes/No prompt,
' and fills Msf from the result. In the non-summary case it then writes the grid to a per-node
' table, reads it back sorted and rebuilds the grid. Every query uses the same sign rule (receipts
' 'R' count plus, everything else minus), and the party code is always parsed from the text after
' the backtick in CmbParty.
Imports System.Data.SqlClient
Partial Public Class FrmOutStandingReport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The key decides the branch: F1, F3 or Enter. Any other key only clears ViewState and does
    ''' nothing else.
    ''' </summary>
    Private Sub CmbParty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbParty.KeyDown
        Dim TmpDate As Date
        Dim Prvbillno As String
        Dim PrvDate As String
        Dim RS As SqlDataReader
        Dim Qry As String
        Dim Str1 As String
        Dim SalesStyle As C1.Win.C1FlexGrid.CellStyle
        Dim CrStyle As C1.Win.C1FlexGrid.CellStyle
        Dim CCol As Integer
        Dim CusCode As Long
        Dim TmpArr As String
        Dim FBSalesStyle As C1.Win.C1FlexGrid.CellStyle
        ' ViewState is cleared for every key and set back to True only at the end of the Enter
        ' path. After F1, F3, any other key, or an early Exit Sub it stays False.
        ViewState = False
        If e.KeyCode = Keys.F1 Then
            If Trim(CboCategory.Text) = "" Or Trim(CboCategory.Text) = "ALL" Then
                ' The subquery groups each customer's non-deleted rows by BillNo and keeps
                ' customers with at least one bill whose net is nonzero. Example: a bill with R
                ' 500 and I 500 nets 0 and does not list the customer on its own, while R 500 with
                ' I 300 nets 200 and does.
                CmbParty = FillComboBox1(CmbParty, "select CusName Name,CusCode Code from Customer where Cuscode in(Select distinct CusCode from " & TRANDB & ".Dbo.outstanding where isnull(de,'')<>'Y' group by BillNo,CusCode having  sum(case when reciss='R' then Amount else -Amount End)<>0) Order by CusName", MainCon, "", 1)
            Else
                ' Same party list, further limited to customers whose category equals the trimmed
                ' combo text. A quote in that text is doubled so the SQL literal stays closed.
                CmbParty = FillComboBox1(CmbParty, "select CusName Name,CusCode Code from Customer where Cuscode in(Select distinct CusCode from " & TRANDB & ".Dbo.outstanding where isnull(de,'')<>'Y' group by BillNo,CusCode having  sum(case when reciss='R' then Amount else -Amount End)<>0) and cuscode in(Select cuscode from customer where isnull(category,'')='" & Replace(Trim(CboCategory.Text), "'", "''") & "') Order by CusName", MainCon, "", 1)
            End If
        ElseIf e.KeyCode = Keys.F3 Then
            ' F3 is the day-wise ledger for a single party, with subtotals per date.
            With Msf
                SalesStyle = Nothing
                SalesStyle = Msf.Styles.Add("Green")
                SalesStyle.BackColor = Color.LightGreen
                FBSalesStyle = Nothing
                ' FBSalesStyle is the yellow style that SetCellStyle later applies to every cell
                ' of a TOTAL row.
                FBSalesStyle = Msf.Styles.Add("Yellow")
                FBSalesStyle.BackColor = Color.Yellow
                CrStyle = Nothing
                CrStyle = Msf.Styles.Add("Cyan")
                CrStyle.BackColor = Color.Cyan

                ' The grid is reset to just the header row with 11 columns. Columns 8 to 10 get no
                ' caption on this path, and 9 and 10 are hidden by zero width.
                .Clear()
                .Rows.Count = 1
                .Cols.Count = 11
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = "RDate"
                .Item(.Row, 1) = "CusCode"
                .Item(.Row, 2) = "AcName"
                .Item(.Row, 3) = "Payment"
                .Item(.Row, 4) = "Receipt"
                .Item(.Row, 5) = "Balance"
                .Item(.Row, 6) = "Days"
                .Item(.Row, 7) = "BillNo"
                ' The party code is the number after the backtick in the combo text. Example: "ABC
                ' TRADERS`125" has the backtick at position 12, so Mid from 13 gives "125" and Val
                ' gives 125. Text without a backtick makes InStr return 0, so Val reads the whole
                ' text, which is normally 0 and is rejected here.
                If Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) = 0 Then
                    MsgBox("Invalid Party")
                    ' Leaving here keeps the freshly cleared grid, which shows only the header
                    ' row.
                    Exit Sub
                End If
                .Cols(2).Width = 250
                .Cols(6).Width = 50
                .Cols(7).Width = 150
                .Cols(9).Width = 0
                .Cols(10).Width = 0
                Prvbillno = ""


                ' Checked means an opening-balance row plus every movement in the date range.
                ' Unchecked means one row per still-open bill.
                If ChkTransaction.Checked = True Then
                    ' This opening row has Sno 0, the from-date as its rdate, and the signed net
                    ' of all earlier rows as Amount. Example: earlier R 1000 and I 400 give Amount
                    ' 600 with reciss 'R'. There is no HAVING clause, so a zero net still yields a
                    ' row when earlier rows exist.
                    Qry = "Select 'OPENING BALANCE' AcName,0 Sno,o.cuscode,0 RecIssNo,'' BillNo,'' invoiceno,'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' rdate,(case when sum(case when o.reciss='R' then o.amount else -o.amount end)>0 then 'R' else 'I' end) reciss,sum(case when o.reciss='R' then o.amount else -o.amount end) Amount,'Opening' CusName,C.DoorNo,C.Add1,C.Add2,C.Add3,C.Area,C.City,C.Pincode,C.Phone,C.Cell from Outstanding o left join " & MAINDB & ".Dbo.Customer C on C.Cuscode=O.Cuscode Where rdate <'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and isnull(o.de,'')<>'Y' and isnull(c.de,'')<>'Y' and o.CusCode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & " and isnull(Billno,'')<>'' "
                    If Trim(TxtTranNo.Text) <> "" Then
                        ' A bill number in TxtTranNo limits the opening part to that bill. The
                        ' same filter is added again to the detail part, because each side of the
                        ' union carries its own WHERE.
                        Qry = Qry & "  and isnull(O.Billno,'')='" & Replace(Trim(TxtTranNo.Text), "'", "''") & "' "
                    End If
                    ' Detail rows have Sno 1 and a signed amount. AcName is the name of the
                    ' AgainstCuscode customer, not of the party itself.
                    Qry = Qry & " group by C.CusName,C.DoorNo,C.Add1,C.Add2,C.Add3,C.Area,C.City,C.Pincode,C.Phone,C.Cell,o.cuscode " & _
                     " union all Select (select top 1 cusname from " & MAINDB & ".Dbo.customer where cuscode=O.AgainstCuscode) AcName,1 Sno,o.cuscode,o.RecIssNo,o.BillNo,o.invoiceno,o.rdate,o.reciss,isnull((case when reciss='R' then o.Amount else -o.Amount End),0) amount,C.CusName,C.DoorNo,C.Add1,C.Add2,C.Add3,C.Area,C.City,C.Pincode,C.Phone,C.Cell from Outstanding o left join " & MAINDB & ".Dbo.Customer C on C.Cuscode=O.Cuscode Where rdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(o.de,'')<>'Y' and isnull(c.de,'')<>'Y' and o.CusCode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & " and isnull(Billno,'')<>'' "
                    If Trim(TxtTranNo.Text) <> "" Then
                        Qry = Qry & "  and isnull(O.Billno,'')='" & Replace(Trim(TxtTranNo.Text), "'", "''") & "' "
                    End If
                    ' The ORDER BY sorts the whole union. The opening row carries the from-date
                    ' and an empty BillNo, so it comes ahead of details dated the same day.
                    Qry = Qry & "  Order by  RDate,BillNo"
                Else
                    ' Each bill for the party collapses to one row. Its RDate is the bill's
                    ' earliest date and its Amount is the signed net, split further by
                    ' AgainstCuscode.
                    Qry = "select 1 Sno,Min(Rdate) RDate,BillNo,sum(case when reciss='R' then Amount else -Amount End) Amount,CusCode,(select top 1 cusname from " & MAINDB & ".Dbo.customer where cuscode=D.Cuscode) CusName," & _
                      " (select top 1 cusname from " & MAINDB & ".Dbo.customer where cuscode=D.AgainstCuscode) AcName,AgainstCuscode from outstanding D where isnull(de,'')<>'Y' and cuscode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & " "
                    If Trim(TxtTranNo.Text) <> "" Then
                        Qry = Qry & "  and isnull(D.Billno,'')='" & Replace(Trim(TxtTranNo.Text), "'", "''") & "' "
                    End If
                    Qry = Qry & " group by BillNo,CusCode,Againstcuscode "
                    ' Settled bills, whose net is zero, are dropped by the HAVING clause.
                    Qry = Qry & " having (sum(case when reciss='R' then Amount else -Amount End)<>0) order by Rdate,billno "
                End If
                RS = SKDATA(Qry, TranCon)
                ' The plain totals take every row. The "1" totals take only rows with a nonzero
                ' Sno, which leaves out the opening row.
                TxtTotCr.Text = "" : TxtTotDr.Text = "" : TxtTotBal.Text = ""
                TxtTotCr1.Text = "" : TxtTotDr1.Text = "" : TxtTotBal1.Text = ""
                Dim SubTotalCr As Double
                Dim SubTotalDr As Double
                SubTotalCr = 0 : SubTotalDr = 0
                While RS.Read
                    ' A date break flushes the running subtotals of the previous date. On the
                    ' first record PrvDate is empty, so it differs, but both subtotals are still 0
                    ' and no TOTAL row appears.
                    If Trim(PrvDate) <> Format(RS!Rdate, "dd/MMM/yyyy") Then
                        If Val(SubTotalCr) <> 0 Or Val(SubTotalDr) <> 0 Then
                            .Rows.Count = .Rows.Count + 1
                            .Row = .Rows.Count - 1
                            .Item(.Row, 2) = "TOTAL"
                            ' The TOTAL row takes its CusCode from the record that starts the new
                            ' date. Every record here belongs to the same party, so the value
                            ' matches.
                            .Item(.Row, 1) = RS!CusCode & ""
                            If Val(SubTotalCr) <> 0 Then .Item(.Row, 4) = Format(Val(SubTotalCr), "0.00")
                            If Val(SubTotalDr) <> 0 Then .Item(.Row, 3) = Format(Val(SubTotalDr), "0.00")
                            ' The subtotal balance is receipts minus payments. Example: SubTotalCr
                            ' 1000 and SubTotalDr 250 give cells 1000.00, 250.00 and 750.00. A
                            ' cell left blank reads as 0 through Val.
                            .Item(.Row, 5) = Format(Val(.Item(.Row, 4)) - Val(.Item(.Row, 3)), "0.00")
                            For CCol = 0 To Msf.Cols.Count - 1
                                Msf.SetCellStyle(Msf.Rows.Count - 1, CCol, FBSalesStyle)
                            Next
                        End If
                        ' Subtotals restart whenever the date changes, whether or not a TOTAL row
                        ' was written.
                        SubTotalCr = 0 : SubTotalDr = 0
                    End If
                    PrvDate = Format(RS!Rdate, "dd/MMM/yyyy")
                    ' Formatting and re-parsing the date drops any time part, so Days below counts
                    ' whole calendar days.
                    TmpDate = CDate(Format(RS!Rdate, "dd/MMM/yyyy"))
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1

                    TmpDate = CDate(Format(RS!Rdate, "dd/MMM/yyyy"))
                    Prvbillno = RS!billno & ""
                    .Item(.Row, 0) = Format(RS!RDate, "dd/MMM/yyyy")
                    .Item(.Row, 7) = Mid(RS!BillNo & "", 1, 30)
                    .Item(.Row, 2) = Mid(RS!AcName & "", 1, 49)
                    .Item(.Row, 1) = RS!CusCode & ""
                    ' The sign of the signed Amount picks the column. Zero or positive goes to
                    ' Receipt (column 4); negative goes to Payment (column 3).
                    If Val(UCase(Trim(RS!Amount & ""))) >= 0 Then
                        .Item(.Row, 4) = Format(Val(.Item(.Row, 4)) + Val(RS!Amount & ""), "0.00")
                        TxtTotCr.Text = Format(Val(TxtTotCr.Text) + Val(RS!Amount & ""), "0.00")
                        ' Sno 0 marks the opening row. In the open-bill query Sno is always 1, so
                        ' there every row counts toward the "1" totals.
                        If Val(RS!Sno & "") <> 0 Then
                            TxtTotCr1.Text = Format(Val(TxtTotCr1.Text) + Val(RS!Amount & ""), "0.00")
                        End If
                        SubTotalCr = Val(SubTotalCr) + Val(RS!Amount & "")
                    Else
                        ' A negative amount is stored as a positive payment. Example: -250 becomes
                        ' 250.00 in column 3 and adds 250 to TxtTotDr.
                        .Item(.Row, 3) = Format(Val(.Item(.Row, 3)) + Val(Val(RS!Amount & "") * -1), "0.00")
                        TxtTotDr.Text = Format(Val(TxtTotDr.Text) + Val((Val(RS!Amount & "") * -1)), "0.00")
                        If Val(RS!Sno & "") <> 0 Then
                            TxtTotDr1.Text = Format(Val(TxtTotDr1.Text) + Val((Val(RS!Amount & "") * -1)), "0.00")
                        End If
                        SubTotalDr = Val(SubTotalDr) + Val((Val(RS!Amount & "") * -1))
                    End If
                    ' Row balance is receipt minus payment. Only one of the two cells is filled
                    ' per record, so the result is plus or minus that amount.
                    .Item(.Row, 5) = Format(Val(.Item(.Row, 4)) - Val(.Item(.Row, 3)), "0.00")
                    ' Days is the count from the record's date to DtpTranDate. A record dated 10
                    ' days before DtpTranDate shows 10, and one after it shows a negative number.
                    .Item(.Row, 6) = DateDiff(DateInterval.Day, TmpDate, DtpTranDate.Value)
                End While
                TxtTotBal.Text = Format(Val(TxtTotCr.Text) - Val(TxtTotDr.Text), "0.00")
                TxtTotBal1.Text = Format(Val(TxtTotCr1.Text) - Val(TxtTotDr1.Text), "0.00")
                ' The last date has no following break, so its subtotal is written here after the
                ' loop ends.
                If Val(SubTotalCr) <> 0 Or Val(SubTotalDr) <> 0 Then
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    .Item(.Row, 2) = "TOTAL"
                    If Val(SubTotalCr) <> 0 Then .Item(.Row, 4) = Format(Val(SubTotalCr), "0.00")
                    If Val(SubTotalDr) <> 0 Then .Item(.Row, 3) = Format(Val(SubTotalDr), "0.00")
                    .Item(.Row, 5) = Format(Val(.Item(.Row, 4)) - Val(.Item(.Row, 3)), "0.00")
                    For CCol = 0 To Msf.Cols.Count - 1
                        Msf.SetCellStyle(Msf.Rows.Count - 1, CCol, FBSalesStyle)
                    Next
                    SubTotalCr = 0 : SubTotalDr = 0
                End If
            End With
        ElseIf e.KeyCode = Keys.Enter Then
            ' In transaction mode CrWithOPB means "include opening rows". In bill mode the same
            ' flag means "filter bills by their first date".
            Dim CrWithOPB As Boolean

            CrWithOPB = False
            Qry = "" : TxtTotCr.Text = "" : TxtTotDr.Text = "" : TxtTotBal.Text = ""
            ' Code 0, meaning no backtick-coded party is chosen, runs the report across all
            ' parties.
            If Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) = 0 Then
                If ChkTransaction.Checked = True Then
                    If MsgBox("With Opening", MsgBoxStyle.YesNo, "A.Sample") = MsgBoxResult.Yes Then
                        CrWithOPB = True
                    End If
                    If Trim(CboCategory.Text) = "" Or Trim(CboCategory.Text) = "ALL" Then
                        If CrWithOPB = True Then
                            ' One opening row per customer. Amount is the absolute value of the
                            ' net, and reciss records its sign. Example: a net of -300 gives
                            ' reciss 'I' and Amount 300. HAVING drops customers whose earlier rows
                            ' net to zero.
                            Qry = "Select 0 Sno,o.cuscode,0 RecIssNo,'' BillNo,'' invoiceno,'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' rdate,(case when sum(case when o.reciss='R' then o.amount else -o.amount end)>0 then 'R' else 'I' end) reciss,(case when sum(case when o.reciss='R' then o.amount else -o.amount end)>0 then sum(case when o.reciss='R' then o.amount else -o.amount end) else sum(case when o.reciss='R' then o.amount else -o.amount end)*-1 end) Amount,C.CusName CusName,C.DoorNo,C.Add1,C.Add2,C.Add3,C.Area,C.City,C.Pincode,C.Phone,C.Cell from Outstanding o left join " & MAINDB & ".Dbo.Customer C on C.Cuscode=O.Cuscode Where rdate <'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and isnull(o.de,'')<>'Y' and isnull(c.de,'')<>'Y' and isnull(Billno,'')<>'' group by C.CusName,C.DoorNo,C.Add1,C.Add2,C.Add3,C.Area,C.City,C.Pincode,C.Phone,C.Cell,o.cuscode having isnull(sum(case when o.reciss='R' then o.amount else -o.amount end),0)<>0 "
                            ' When opening rows are not requested, Qry is still empty here, so the
                            ' detail select below becomes the whole query.
                            Qry = Qry & " union all"
                        End If
                        ' Details keep the raw unsigned amount together with reciss. Ordering by
                        ' CusName then Sno puts each customer's opening row before their
                        ' movements.
                        Qry = Qry & " Select 1 Sno,o.cuscode,o.RecIssNo,o.BillNo,o.invoiceno,o.rdate,o.reciss,o.amount,C.CusName,C.DoorNo,C.Add1,C.Add2,C.Add3,C.Area,C.City,C.Pincode,C.Phone,C.Cell from Outstanding o left join " & MAINDB & ".Dbo.Customer C on C.Cuscode=O.Cuscode Where rdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(o.de,'')<>'Y' and isnull(c.de,'')<>'Y'  and isnull(Billno,'')<>'' Order by  Cusname,Sno,RDate,BillNo"
                    Else
                        If CrWithOPB = True Then
                            ' Same opening query, restricted to customers in the chosen category.
                            Qry = "Select 0 Sno,o.cuscode,0 RecIssNo,'' BillNo,'' invoiceno,'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' rdate,(case when sum(case when o.reciss='R' then o.amount else -o.amount end)>0 then 'R' else 'I' end) reciss,(case when sum(case when o.reciss='R' then o.amount else -o.amount end)>0 then sum(case when o.reciss='R' then o.amount else -o.amount end) else sum(case when o.reciss='R' then o.amount else -o.amount end)*-1 end) Amount,C.CusName CusName,C.DoorNo,C.Add1,C.Add2,C.Add3,C.Area,C.City,C.Pincode,C.Phone,C.Cell from Outstanding o left join " & MAINDB & ".Dbo.Customer C on C.Cuscode=O.Cuscode Where rdate <'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and isnull(o.de,'')<>'Y' and isnull(c.de,'')<>'Y' and isnull(Billno,'')<>''  and o.cuscode in(Select cuscode from " & MAINDB & ".Dbo.customer where isnull(category,'')='" & Replace(Trim(CboCategory.Text), "'", "''") & "') group by C.CusName,C.DoorNo,C.Add1,C.Add2,C.Add3,C.Area,C.City,C.Pincode,C.Phone,C.Cell,o.cuscode having isnull(sum(case when o.reciss='R' then o.amount else -o.amount end),0)<>0 "
                            Qry = Qry & " union all "
                        End If
                        Qry = Qry & " Select 1 Sno,o.cuscode,o.RecIssNo,o.BillNo,o.invoiceno,o.rdate,o.reciss,o.amount,C.CusName,C.DoorNo,C.Add1,C.Add2,C.Add3,C.Area,C.City,C.Pincode,C.Phone,C.Cell from Outstanding o left join " & MAINDB & ".Dbo.Customer C on C.Cuscode=O.Cuscode Where rdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(o.de,'')<>'Y' and isnull(c.de,'')<>'Y' and isnull(Billno,'')<>''  and o.cuscode in(Select cuscode from " & MAINDB & ".Dbo.customer where isnull(category,'')='" & Replace(Trim(CboCategory.Text), "'", "''") & "') Order by  Cusname,Sno,RDate,BillNo"
                    End If
                Else
                    ' This prompt sets the same flag, which here switches on the first-date filter
                    ' for bills.
                    If MsgBox("Bill Date Filter", MsgBoxStyle.YesNo, "A.Sample") = MsgBoxResult.Yes Then
                        CrWithOPB = True
                    End If
                    If Trim(CboCategory.Text) = "" Or Trim(CboCategory.Text) = "ALL" Then
                        If CrWithOPB = True Then
                            Qry = "Select *,C.CusName,C.DoorNo,C.Add1,C.Add2,C.Add3,C.Area,C.City,C.Pincode,C.Phone,C.Cell from Outstanding o left join " & MAINDB & ".Dbo.Customer C on C.Cuscode=O.Cuscode Where isnull(o.de,'')<>'Y' and isnull(c.de,'')<>'Y' and Billno in(select BillNo from outstanding D where isnull(de,'')<>'Y' and D.CusCode=o.CusCode " & _
                                " group by billno,CusCode having sum(Case when RecIss='I' then Amount else -Amount end)<>0 and MIN(RDate) Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "') and isnull(Billno,'')<>''  Order by  C.CusName,BillNo,RDate"
                        Else
                            ' Without the date filter, every row of every bill with a nonzero net
                            ' is returned, whatever its dates. Sorting by BillNo keeps each bill's
                            ' rows together for the grouping loop.
                            Qry = "Select *,C.CusName,C.DoorNo,C.Add1,C.Add2,C.Add3,C.Area,C.City,C.Pincode,C.Phone,C.Cell from Outstanding o left join " & MAINDB & ".Dbo.Customer C on C.Cuscode=O.Cuscode Where isnull(o.de,'')<>'Y' and isnull(c.de,'')<>'Y' and Billno in(Select distinct Billno from outstanding D where isnull(de,'')<>'Y' and D.CusCode=o.CusCode group by billno,cuscode having sum(case when reciss='R' then amount else -amount end)<>0) and isnull(Billno,'')<>''  Order by  C.CusName,BillNo,RDate"
                        End If
                    Else
                        If CrWithOPB = True Then
                            Qry = "Select *,C.CusName,C.DoorNo,C.Add1,C.Add2,C.Add3,C.Area,C.City,C.Pincode,C.Phone,C.Cell from Outstanding o left join " & MAINDB & ".Dbo.Customer C on C.Cuscode=O.Cuscode Where isnull(o.de,'')<>'Y' and isnull(c.de,'')<>'Y' and Billno in(select BillNo from outstanding D where isnull(de,'')<>'Y' and D.CusCode=o.CusCode " & _
                                " group by billno,CusCode having sum(Case when RecIss='I' then Amount else -Amount end)<>0 and MIN(RDate) Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "') and isnull(Billno,'')<>''  and o.cuscode in(Select cuscode from " & MAINDB & ".Dbo.customer where isnull(category,'')='" & Replace(Trim(CboCategory.Text), "'", "''") & "') Order by  C.CusName,BillNo,RDate"
                        Else
                            Qry = "Select *,C.CusName,C.DoorNo,C.Add1,C.Add2,C.Add3,C.Area,C.City,C.Pincode,C.Phone,C.Cell from Outstanding o left join " + conset.MAINDB + ".Dbo.Customer C on C.Cuscode=O.Cuscode Where isnull(o.de,'')<>'Y' and isnull(c.de,'')<>'Y' and Billno in(Select distinct Billno from outstanding D where isnull(de,'')<>'Y' and D.CusCode=o.CusCode group by billno,cuscode having sum(case when reciss='R' then amount else -amount end)<>0) and isnull(Billno,'')<>'' and o.cuscode in(Select cuscode from " + conset.MAINDB + ".Dbo.customer where isnull(category,'')='" & Replace(Trim(CboCategory.Text), "'", "''") & "') Order by  C.CusName,BillNo,RDate"
                        End If
                    End If
                End If
            Else
                If ChkTransaction.Checked = True Then
                    If MsgBox("With Opening", MsgBoxStyle.YesNo, "A.Sample") = MsgBoxResult.Yes Then
                        CrWithOPB = True
                    End If
                    If CrWithOPB = True Then
                        ' For a single party the opening row is labelled 'Opening' instead of the
                        ' customer name. No HAVING clause is used, so a zero net still gives a
                        ' row.
                        Qry = "Select 0 Sno,o.cuscode,0 RecIssNo,'' BillNo,'' invoiceno,'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' rdate,(case when sum(case when o.reciss='R' then o.amount else -o.amount end)>0 then 'R' else 'I' end) reciss,(case when sum(case when o.reciss='R' then o.amount else -o.amount end)>0 then sum(case when o.reciss='R' then o.amount else -o.amount end) else sum(case when o.reciss='R' then o.amount else -o.amount end)*-1 end) Amount,'Opening' CusName,C.DoorNo,C.Add1,C.Add2,C.Add3,C.Area,C.City,C.Pincode,C.Phone,C.Cell from Outstanding o left join " & MAINDB & ".Dbo.Customer C on C.Cuscode=O.Cuscode Where rdate <'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and isnull(o.de,'')<>'Y' and isnull(c.de,'')<>'Y' and o.CusCode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & " and isnull(Billno,'')<>'' group by C.CusName,C.DoorNo,C.Add1,C.Add2,C.Add3,C.Area,C.City,C.Pincode,C.Phone,C.Cell,o.cuscode "
                        Qry = Qry + " union all "
                    End If
                    ' Detail movements for the one party inside the date range, with raw amounts,
                    ' sorted by date.
                    Qry = Qry & " Select 1 Sno,o.cuscode,o.RecIssNo,o.BillNo,o.invoiceno,o.rdate,o.reciss,o.amount,C.CusName,C.DoorNo,C.Add1,C.Add2,C.Add3,C.Area,C.City,C.Pincode,C.Phone,C.Cell from Outstanding o left join " & MAINDB & ".Dbo.Customer C on C.Cuscode=O.Cuscode Where rdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(o.de,'')<>'Y' and isnull(c.de,'')<>'Y' and o.CusCode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & " and isnull(Billno,'')<>'' Order by  RDate,BillNo"
                Else
                    ' All rows of this party's bills that still net nonzero, sorted by BillNo and
                    ' then RDate. The grouping loop depends on each bill's rows being adjacent.
                    Qry = "Select *,C.CusName,C.DoorNo,C.Add1,C.Add2,C.Add3,C.Area,C.City,C.Pincode,C.Phone,C.Cell from Outstanding o left join " & MAINDB & ".Dbo.Customer C on C.Cuscode=O.Cuscode Where isnull(o.de,'')<>'Y' and isnull(c.de,'')<>'Y' and o.CusCode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & " and Billno in(Select distinct Billno from outstanding where isnull(de,'')<>'Y'  and CusCode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & " group by billno having sum(case when reciss='R' then amount else -amount end)<>0) and isnull(Billno,'')<>'' Order by  BillNo,RDate"
                End If
            End If
            RS = SKDATA(Qry, TranCon)
            ' The grid is rebuilt with captions for all 11 columns. BillNo, Cell and Address are
            ' hidden by zero width.
            With Msf
                .Clear()
                .Rows.Count = 1
                .Cols.Count = 11
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = "RDate"
                .Item(.Row, 1) = "CusCode"
                .Item(.Row, 2) = "Name"
                .Item(.Row, 3) = "Payment"
                .Item(.Row, 4) = "Receipt"
                .Item(.Row, 5) = "Balance"
                .Item(.Row, 6) = "Days"
                .Item(.Row, 7) = "BillNo"
                .Item(.Row, 8) = "InvNo"
                .Item(.Row, 9) = "Cell"
                .Item(.Row, 10) = "Address"
                .Cols(2).Width = 250
                .Cols(6).Width = 50
                .Cols(7).Width = 0
                .Cols(9).Width = 0
                .Cols(10).Width = 0
                Prvbillno = ""
                ' Transaction listing without summary writes one grid row per record, with no
                ' grouping.
                If ChkTransaction.Checked = True And ChkSummary.Checked = False Then
                    While RS.Read
                        TmpDate = CDate(Format(RS!Rdate, "dd/MMM/yyyy"))
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1

                        TmpDate = CDate(Format(RS!Rdate, "dd/MMM/yyyy"))
                        Prvbillno = RS!billno & ""
                        .Item(.Row, 0) = Format(RS!RDate, "dd/MMM/yyyy")
                        .Item(.Row, 7) = Mid(RS!BillNo & "", 1, 30)
                        ' When there is no invoice number, InvNo falls back to RecIssNo. Cells are
                        ' cut to 30, 49 and 499 characters.
                        .Item(.Row, 8) = Mid(IIf(Trim(RS!InvoiceNo & "") = "", Trim(RS!recissno & ""), Trim(RS!InvoiceNo & "")), 1, 30)
                        .Item(.Row, 2) = Mid(RS!CusName & "", 1, 49)
                        .Item(.Row, 9) = Mid(Trim(RS!Cell & " ") & Trim(RS!Phone & " "), 1, 49)
                        .Item(.Row, 10) = Mid(Trim(RS!DoorNo & " ") & Trim(RS!Add1 & " ") & Trim(RS!Add2 & " ") & Trim(RS!Add3 & " ") & Trim(RS!Area & " ") & Trim(RS!City & " ") & Trim(RS!Pincode & " "), 1, 499)
                        .Item(.Row, 1) = RS!CusCode & ""
                        ' Amounts here are unsigned, so reciss picks the column. 'R' goes to
                        ' Receipt; anything else goes to Payment.
                        If UCase(Trim(RS!RecIss & "")) = "R" Then
                            .Item(.Row, 4) = Format(Val(.Item(.Row, 4)) + Val(RS!Amount & ""), "0.00")
                            TxtTotCr.Text = Format(Val(TxtTotCr.Text) + Val(RS!Amount & ""), "0.00")
                        Else
                            .Item(.Row, 3) = Format(Val(.Item(.Row, 3)) + Val(RS!Amount & ""), "0.00")
                            TxtTotDr.Text = Format(Val(TxtTotDr.Text) + Val(RS!Amount & ""), "0.00")
                        End If
                        .Item(.Row, 5) = Format(Val(.Item(.Row, 4)) - Val(.Item(.Row, 3)), "0.00")
                        .Item(.Row, 6) = DateDiff(DateInterval.Day, TmpDate, DtpTranDate.Value)
                    End While
                Else
                    ' Grouping loop. Consecutive records are merged into one grid row per bill, or
                    ' one per customer when ChkSummary is checked.
                    While RS.Read
                        If Not ChkSummary.Checked Then
                            ' A new row starts only when the bill number changes, compared
                            ' case-insensitively. Example: a bill's rows I 1000 and R 400 end up
                            ' as Payment 1000.00, Receipt 400.00 and Balance -600.00 on a single
                            ' row.
                            If UCase(Trim(Prvbillno)) <> UCase(Trim(RS!billno & "")) Then
                                TmpDate = CDate(Format(RS!Rdate, "dd/MMM/yyyy"))
                                .Rows.Count = .Rows.Count + 1
                                .Row = .Rows.Count - 1
                                TmpDate = CDate(Format(RS!Rdate, "dd/MMM/yyyy"))
                                Prvbillno = RS!billno & ""
                                .Item(.Row, 0) = Format(RS!RDate, "dd/MMM/yyyy")
                                .Item(.Row, 7) = RS!BillNo & ""
                                .Item(.Row, 8) = IIf(Trim(RS!InvoiceNo & "") = "", Trim(RS!recissno & ""), Trim(RS!InvoiceNo & ""))
                                .Item(.Row, 2) = RS!CusName & ""
                                .Item(.Row, 9) = Trim(RS!Cell & " ") & Trim(RS!Phone & " ")
                                .Item(.Row, 10) = Trim(RS!DoorNo & " ") & Trim(RS!Add1 & " ") & Trim(RS!Add2 & " ") & Trim(RS!Add3 & " ") & Trim(RS!Area & " ") & Trim(RS!City & " ") & Trim(RS!Pincode & " ")
                                .Item(.Row, 1) = RS!CusCode & ""
                            End If
                        Else
                            ' In summary mode Prvbillno holds the customer code, so each run of
                            ' one customer's records shares a single row.
                            If UCase(Trim(Prvbillno)) <> UCase(Trim(RS!Cuscode & "")) Then
                                TmpDate = CDate(Format(RS!Rdate, "dd/MMM/yyyy"))
                                .Rows.Count = .Rows.Count + 1
                                .Row = .Rows.Count - 1
                                TmpDate = CDate(Format(RS!Rdate, "dd/MMM/yyyy"))
                                Prvbillno = RS!Cuscode & ""
                                .Item(.Row, 0) = Format(RS!RDate, "dd/MMM/yyyy")
                                .Item(.Row, 2) = RS!CusName & ""
                                .Item(.Row, 9) = Trim(RS!Cell & " ") & Trim(RS!Phone & " ")
                                .Item(.Row, 10) = Trim(RS!DoorNo & " ") & Trim(RS!Add1 & " ") & Trim(RS!Add2 & " ") & Trim(RS!Add3 & " ") & Trim(RS!Area & " ") & Trim(RS!City & " ") & Trim(RS!Pincode & " ")
                                .Item(.Row, 1) = RS!CusCode & ""
                            End If
                        End If
                        ' The amount is added to whichever row is current, which is either the row
                        ' just created or the group's existing row.
                        If UCase(Trim(RS!RecIss & "")) = "R" Then
                            .Item(.Row, 4) = Format(Val(.Item(.Row, 4)) + Val(RS!Amount & ""), "0.00")
                            TxtTotCr.Text = Format(Val(TxtTotCr.Text) + Val(RS!Amount & ""), "0.00")
                        Else
                            .Item(.Row, 3) = Format(Val(.Item(.Row, 3)) + Val(RS!Amount & ""), "0.00")
                            TxtTotDr.Text = Format(Val(TxtTotDr.Text) + Val(RS!Amount & ""), "0.00")
                        End If
                        .Item(.Row, 5) = Format(Val(.Item(.Row, 4)) - Val(.Item(.Row, 3)), "0.00")
                        ' Zero cells are blanked after each record. A fully settled group
                        ' therefore shows empty Payment and Receipt cells and no balance.
                        If Val(.Item(.Row, 5)) = 0 Then .Item(.Row, 5) = ""
                        If Val(.Item(.Row, 4)) = 0 Then .Item(.Row, 4) = ""
                        If Val(.Item(.Row, 3)) = 0 Then .Item(.Row, 3) = ""
                        ' TmpDate is set only when a group starts, so Days counts from the group's
                        ' first record.
                        .Item(.Row, 6) = DateDiff(DateInterval.Day, TmpDate, DtpTranDate.Value)
                    End While
                    TxtTotBal.Text = Format(Val(TxtTotCr.Text) - Val(TxtTotDr.Text), "0.00")
                    ' Outside summary mode, the grouped grid is saved to a table and read back in
                    ' a new order.
                    If Not ChkSummary.Checked Then
                        ' The working table name carries Node_Id. SKCLEAR runs on that name before
                        ' the table is created again.
                        SKCLEAR("OutStand" & Trim(Node_Id), TranCon)
                        ' The Credit and Debit columns take two decimals. Address allows 500
                        ' characters, which matches the 499-character cut on the transaction path.
                        SKCREATE("Create Table OutStand" & Trim(Node_Id) & "(Rno int identity(1,1),RDate smalldatetime,BillNo varchar(30),InvoiceNo varchar(30),CusName varchar(50),Cell Varchar(50),Address varchar(500),CusCode Decimal(20,5),Credit Decimal(15,2),Debit Decimal(15,2),Balance Decimal(15,2),Days int)", TranCon)
                        With Msf
                            ' CusCode serves only as the row index here. Starting at 1 skips the
                            ' header row.
                            For CusCode = 1 To .Rows.Count - 1
                                .Row = CusCode
                                TmpArr = "RDate,"
                                ' The date is written as the grid's dd/MMM/yyyy text, and SQL
                                ' Server converts it for the smalldatetime column.
                                Qry = "'" & Trim(.Item(.Row, 0)) & "',"
                                TmpArr = TmpArr & "BillNo,"
                                Qry = Qry & "'" & Replace(Trim(.Item(.Row, 7)), "'", "''") & "',"
                                TmpArr = TmpArr & "InvoiceNo,"
                                Qry = Qry & "'" & Replace(Trim(.Item(.Row, 8)), "'", "''") & "',"
                                TmpArr = TmpArr & "CusName,"
                                Qry = Qry & "'" & Replace(Trim(.Item(.Row, 2)), "'", "''") & "',"
                                TmpArr = TmpArr & "Cell,"
                                Qry = Qry & "'" & Replace(Trim(.Item(.Row, 9)), "'", "''") & "',"
                                TmpArr = TmpArr & "Address,"
                                Qry = Qry & "'" & Replace(Trim(.Item(.Row, 10)), "'", "''") & "',"
                                TmpArr = TmpArr & "CusCode,"
                                ' Blank numeric cells read as 0 through Val, so empty Payment or
                                ' Receipt cells are stored as 0.00.
                                Qry = Qry & Val(Trim(.Item(.Row, 1))) & ","
                                TmpArr = TmpArr & "Credit,"
                                ' Credit stores column 3 (Payment) and Debit stores column 4
                                ' (Receipt). Example: Payment 500 and Receipt 200 store Credit
                                ' 500.00, Debit 200.00 and Balance -300.00.
                                Qry = Qry & Format(Val(.Item(.Row, 3)), "0.00") & ","
                                TmpArr = TmpArr & "Debit,"
                                Qry = Qry & Format(Val(.Item(.Row, 4)), "0.00") & ","
                                TmpArr = TmpArr & "Balance,"
                                Qry = Qry & Format(Val(.Item(.Row, 4)) - Val(.Item(.Row, 3)), "0.00") & ","
                                TmpArr = TmpArr & "Days"
                                Qry = Qry & Val(Trim(.Item(.Row, 6))) & ""
                                ' When an insert fails, a message is shown and the handler exits.
                                ' Rows already inserted stay in the table and ViewState stays
                                ' False.
                                If Not SKCREATE("Insert into OutStand" & Trim(Node_Id) & "(" & TmpArr & ") values (" & Qry & ")", TranCon) Then
                                    MsgBox("Error Occured Kindly Retry")
                                    Exit Sub
                                End If
                            Next
                        End With
                        TxtTotCr.Text = "" : TxtTotDr.Text = "" : TxtTotBal.Text = ""
                        ' Without a category the rows are sorted by date. With a category they are
                        ' sorted by name first, so each customer's bills sit together.
                        If Trim(CboCategory.Text) = "" Or Trim(CboCategory.Text) = "ALL" Then
                            Qry = "Select * from Outstand" & Trim(Node_Id) & "  Order by  RDate,BillNo"
                        Else
                            Qry = "Select * from Outstand" & Trim(Node_Id) & "  Order by  CusName,RDate,BillNo"
                        End If
                        RS = SKDATA(Qry, TranCon)
                        With Msf
                            ' The grid is cleared again and rebuilt from the table with the same
                            ' header and widths as before.
                            .Clear()
                            .Rows.Count = 1
                            .Cols.Count = 11
                            .Row = .Rows.Count - 1
                            .Item(.Row, 0) = "RDate"
                            .Item(.Row, 1) = "CusCode"
                            .Item(.Row, 2) = "Name"
                            .Item(.Row, 3) = "Payment"
                            .Item(.Row, 4) = "Receipt"
                            .Item(.Row, 5) = "Balance"
                            .Item(.Row, 6) = "Days"
                            .Item(.Row, 7) = "BillNo"
                            .Item(.Row, 8) = "InvNo"
                            .Item(.Row, 9) = "Cell"
                            .Item(.Row, 10) = "Address"
                            .Cols(2).Width = 250
                            .Cols(6).Width = 50
                            .Cols(7).Width = 0
                            .Cols(9).Width = 0
                            .Cols(10).Width = 0
                            Prvbillno = ""
                            While RS.Read
                                ' Rows are merged again by consecutive BillNo, now in the table's
                                ' sort order. Each stored row is usually already one bill, so most
                                ' rows pass straight through.
                                If UCase(Trim(Prvbillno)) <> UCase(Trim(RS!billno & "")) Then
                                    TmpDate = CDate(Format(RS!Rdate, "dd/MMM/yyyy"))
                                    .Rows.Count = .Rows.Count + 1
                                    .Row = .Rows.Count - 1
                                    TmpDate = CDate(Format(RS!Rdate, "dd/MMM/yyyy"))
                                    Prvbillno = RS!billno & ""
                                    .Item(.Row, 0) = Format(RS!RDate, "dd/MMM/yyyy")
                                    .Item(.Row, 7) = Trim(RS!BillNo & "")
                                    .Item(.Row, 8) = Trim(RS!InvoiceNo & "")
                                    .Item(.Row, 2) = Trim(RS!CusName & "")
                                    .Item(.Row, 9) = Trim(RS!Cell & " ")
                                    .Item(.Row, 10) = Trim(RS!Address & " ")
                                    .Item(.Row, 1) = Val(RS!CusCode & "")
                                End If
                                ' Debit goes back to Receipt and Credit goes back to Payment, so
                                ' the columns come out as they went in. The stored 500/200 example
                                ' again shows Payment 500.00, Receipt 200.00 and Balance -300.00.
                                .Item(.Row, 4) = Format(Val(.Item(.Row, 4)) + Val(RS!Debit & ""), "0.00")
                                TxtTotCr.Text = Format(Val(TxtTotCr.Text) + Val(RS!Debit & ""), "0.00")
                                .Item(.Row, 3) = Format(Val(.Item(.Row, 3)) + Val(RS!Credit & ""), "0.00")
                                TxtTotDr.Text = Format(Val(TxtTotDr.Text) + Val(RS!Credit & ""), "0.00")
                                .Item(.Row, 5) = Format(Val(.Item(.Row, 4)) - Val(.Item(.Row, 3)), "0.00")
                                If Val(.Item(.Row, 5)) = 0 Then .Item(.Row, 5) = ""
                                If Val(.Item(.Row, 4)) = 0 Then .Item(.Row, 4) = ""
                                If Val(.Item(.Row, 3)) = 0 Then .Item(.Row, 3) = ""
                                ' Days is taken from the stored value rather than recomputed
                                ' against DtpTranDate.
                                .Item(.Row, 6) = Val(RS!Days & "")
                            End While
                        End With
                        ' The totals from this re-read replace the first pass's totals, which were
                        ' cleared before the re-read.
                        TxtTotBal.Text = Format(Val(TxtTotCr.Text) - Val(TxtTotDr.Text), "0.00")
                    End If
                End If
            End With

            ' When a party code was parsed, its address block is shown in LstName.
            If Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) > 0 Then
                With LstName
                    .Items.Clear()
                    .Clear()
                    ' DealerSeal comes from AcHeadMaster in the transaction database. The customer
                    ' row itself is read over MainCon.
                    RS = SKDATA("select *,(select Top 1 DealerSeal from " & TRANDB & ".Dbo.AcHeadMaster where CusCode=D.CusCode) DealerSeal from Customer D where cuscode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & "", MainCon)
                    ' R counts the customer rows read, so that a missing customer can be reported.
                    R = 0
                    While RS.Read
                        .Clear()
                        ' The column header is the customer name. Each address field that follows
                        ' is added as an item only when it is not blank after trimming.
                        .Columns.Add(IIf(RS!cusname & "" = "", "", RS!cusname), 500, HorizontalAlignment.Left)
                        Str1 = "" : Str1 = IIf(RS!DealerSeal & "" = "", "", RS!DealerSeal) : If Trim(Str1) <> "" Then .Items.Add(Trim(Str1))
                        Str1 = "" : Str1 = IIf(RS!sof & "" = "", "", RS!sof) : If Trim(Str1) <> "" Then .Items.Add(Trim(Str1))
                        Str1 = "" : Str1 = IIf(RS!cof & "" = "", "", RS!cof) : If Trim(Str1) <> "" Then .Items.Add(Trim(Str1))
                        Str1 = "" : Str1 = IIf(RS!doorno & "" = "", "", RS!doorno) : If Trim(Str1) <> "" Then .Items.Add(Trim(Str1))
                        Str1 = "" : Str1 = IIf(RS!add1 & "" = "", "", RS!add1) : If Trim(Str1) <> "" Then .Items.Add(Trim(Str1))
                        Str1 = "" : Str1 = IIf(RS!add2 & "" = "", "", RS!add2) : If Trim(Str1) <> "" Then .Items.Add(Trim(Str1))
                        Str1 = "" : Str1 = IIf(RS!add3 & "" = "", "", RS!add3) : If Trim(Str1) <> "" Then .Items.Add(Trim(Str1))
                        Str1 = "" : Str1 = IIf(RS!area & "" = "", "", RS!area) : If Trim(Str1) <> "" Then .Items.Add(Trim(Str1))
                        ' City and pincode share one line, joined by three spaces. When both are
                        ' empty the line trims to nothing and is skipped.
                        Str1 = "" : Str1 = IIf(RS!city & "" = "", "", RS!city) & "   " & IIf(RS!pincode & "" = "", "", RS!pincode) : If Trim(Str1) <> "" Then .Items.Add(Trim(Str1))
                        Str1 = "" : Str1 = IIf(RS!phone & "" = "", "", RS!phone) : If Trim(Str1) <> "" Then .Items.Add(Trim(Str1))
                        Str1 = "" : Str1 = IIf(RS!cell & "" = "", "", RS!cell) : If Trim(Str1) <> "" Then .Items.Add(Trim(Str1))
                        R = R + 1
                    End While
                    ' No matching customer row means the parsed code matched no customer.
                    If R = 0 Then MsgBox("Party Name Invalid")
                    RS.Close()
                End With
            End If
            ViewState = True
            ' The balance is recomputed here from the current totals. This also covers the
            ' transaction listing, which never set TxtTotBal.
            TxtTotBal.Text = Format(Val(TxtTotCr.Text) - Val(TxtTotDr.Text), "0.00")
        End If
    End Sub

End Class
