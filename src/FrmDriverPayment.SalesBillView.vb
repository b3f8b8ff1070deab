' Builds an on-screen bill preview in C1FlexGrid2 from a bill reference saved in the text file
' SupSalPrint.txt. ViewShowS reads the reference number, bill number, year code and bill date from
' the first five lines of the file. It then uses them as filters, in this order, on the
' Collection, sales, collection-summary and customer queries. Each result is appended as grid rows
' below the previous ones: header and payment type, item lines, totals, payment figures, counter
' and operator details, then the customer name and address. It relies on the shared variable ap,
' the folder SKCurDir, the connections TranCon and MainCon, the database names MAINDB and TRANDB
' and the SKDATA reader helper.
Partial Public Class FrmDriverPayment
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds the whole grid on each call. Every block after the file read filters by the same
    ''' refno, RecIssNo, yearcontrol, non-deleted flag and rdate, so all five header values must be
    ''' read first. The running totals declared here are all set to zero before use.
    ''' </summary>
    Private Sub ViewShowS()
        Dim Da As SqlClient.SqlDataReader, Printctr As Integer, SqlCmd As SqlClient.SqlCommand, rRefNo As Double
        Dim tch As String, billdate As Date, rBillNo As Double, itotcharges As Double, ftot As Double, ituval As String
        Dim HdLine(5) As String, rqty As Double, SalesAmt As Double, ReturnAmt As Double, itotQty As Double

        itotcharges = 0
        ftot = 0
        itotQty = 0
        SalesAmt = 0
        ReturnAmt = 0
        ' The file is read with the shared file number 1, so the Finally block below must release
        ' it or a later FileOpen on number 1 would fail.
        FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Input, OpenAccess.Read, , Len(1))
        Printctr = 0
        Dim YearControl As String = ""
        Try
        Do Until EOF(1)
            Printctr = Printctr + 1
            ap = LineInput(1)
            Select Case Printctr
                Case 1 'refno
                    ' Val reads the leading number, so a line such as "RefNo: 12" gives 12, and
                    ' non-numeric text gives 0.
                    rRefNo = Val(Mid(ap, InStr(1, ap, ":") + 1))

                Case 2 'billno
                    rBillNo = Val(Mid(ap, InStr(1, ap, ":") + 1))
                Case 3 'sbillno
                    ituval = Mid(ap, InStr(1, ap, ":") + 1)

                Case 4 'YearControl
                    YearControl = Mid(ap, InStr(1, ap, ":") + 1)

                Case 5 'bill date
                    ' The text must convert to a Date or this throws, and the Finally block still
                    ' closes the file.
                    Dim BDT As Date = Mid(ap, InStr(1, ap, ":") + 1)
                    ' Formatting to a date-only string and assigning it back to a Date drops any
                    ' time part, leaving midnight, so the rdate comparisons below match on the day
                    ' alone.
                    billdate = BDT.ToString("dd/MMM/yyyy")

            End Select
        Loop

        Finally
        FileClose(1)
        End Try
        With C1FlexGrid2
            ' Clearing and setting both counts to zero removes the rows from the previous call
            ' before the grid is rebuilt.
            .Clear()
            .Rows.Count = 0
            .Cols.Count = 0
            .Cols.Count = 6
            .Width = 575
            ' Column 0 has zero width and is never filled, so every value goes into columns 1 to
            ' 5.
            .Cols(0).Width = 0
            .Cols(1).Width = 250
            .Cols(2).Width = 50
            .Cols(3).Width = 75
            .Cols(4).Width = 75
            .Cols(5).Width = 100
            .Rows.Count = .Rows.Count + 1
            .Item(.Rows.Count - 1, 1) = Format(billdate, "dd/MMM/yyyy")
            Dim s5 As C1.Win.C1FlexGrid.CellStyle = Nothing
            s5 = .Styles.Add("Yellow")
            s5.BackColor = Color.Yellow
            .SetCellStyle(.Rows.Count - 1, 1, s5)
            .SetCellStyle(.Rows.Count - 1, 2, s5)
            .SetCellStyle(.Rows.Count - 1, 3, s5)
            .SetCellStyle(.Rows.Count - 1, 4, s5)
            .SetCellStyle(.Rows.Count - 1, 5, s5)
            ' The year code has its single quotes doubled so it stays inside the SQL string
            ' literal. The date uses the same dd/MMM/yyyy text as every later query.
            Da = SKDATA("Select * from Collection S where refno=" & Val(rRefNo) & " and RecIssNo=" & Val(rBillNo) & " and yearcontrol='" & Replace(Trim(YearControl), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & billdate.ToString("dd/MMM/yyyy") & "' and isnull(Flag,'')='CR'", TranCon)
            ' The flags are tried in a fixed order: CR, then R, then Q. A bill with rows under
            ' more than one flag shows the first match, so a bill with both CR and Q rows is
            ' labelled a credit bill.
            If Da.Read = True Then
                tch = "CREDIT BILL"
            Else
                Da.Close()
                Da = SKDATA("Select * from Collection S where refno=" & Val(rRefNo) & " and RecIssNo=" & Val(rBillNo) & " and yearcontrol='" & Replace(Trim(YearControl), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & billdate.ToString("dd/MMM/yyyy") & "' and isnull(Flag,'')='R'", TranCon)
                If Da.Read = True Then
                    tch = "CARD BILL"
                Else
                    Da.Close()
                    Da = SKDATA("Select * from Collection S where refno=" & Val(rRefNo) & " and RecIssNo=" & Val(rBillNo) & " and yearcontrol='" & Replace(Trim(YearControl), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & billdate.ToString("dd/MMM/yyyy") & "' and isnull(Flag,'')='Q'", TranCon)
                    If Da.Read = True Then
                        tch = "CHEQUE BILL"
                    Else
                        Da.Close()
                        ' Reached when no non-deleted collection row has any of the three flags,
                        ' including when the bill has no collection rows at all.
                        tch = "CASH BILL"
                    End If
                End If
            End If
            .Rows.Count = .Rows.Count + 1
            .Item(.Rows.Count - 1, 1) = tch
            Dim s1 As C1.Win.C1FlexGrid.CellStyle = Nothing
            s1 = .Styles.Add("blue")
            s1.BackColor = Color.Blue
            s1.ForeColor = Color.White
            .SetCellStyle(.Rows.Count - 1, 1, s1)
            HdLine(0) = "Product Name"
            HdLine(1) = "Pcs"
            HdLine(2) = "MRP"
            HdLine(3) = "Rate"
            HdLine(4) = "Amount"
            .Rows.Count = .Rows.Count + 1
            .Item(.Rows.Count - 1, 1) = HdLine(0)
            .Item(.Rows.Count - 1, 2) = HdLine(1)

            .Item(.Rows.Count - 1, 3) = HdLine(2)

            .Item(.Rows.Count - 1, 4) = HdLine(3)

            .Item(.Rows.Count - 1, 5) = HdLine(4)
            s5 = Nothing
            s5 = .Styles.Add("Yellow")
            s5.BackColor = Color.Yellow
            .SetCellStyle(.Rows.Count - 1, 1, s5)
            .SetCellStyle(.Rows.Count - 1, 2, s5)
            .SetCellStyle(.Rows.Count - 1, 3, s5)
            .SetCellStyle(.Rows.Count - 1, 4, s5)
            .SetCellStyle(.Rows.Count - 1, 5, s5)
            ' The product name comes from SubProduct in the MAINDB database by subcode, taking one
            ' row if there are several.
            tch = "select (Select Top 1 SubProname from " & MAINDB & ".Dbo.SubProduct where subcode=S.SubCode) PName,* from sales S where refno=" & Val(rRefNo) & " and RecIssNo=" & Val(rBillNo) & " and yearcontrol='" & Replace(Trim(YearControl), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & billdate.ToString("dd/MMM/yyyy") & "' "
            SqlCmd = New SqlClient.SqlCommand(tch, TranCon)
            ' Closing TranCon before opening it again also ends any reader left open on it by the
            ' payment-type check. That reader stays open whenever a flag matched.
            If SqlCmd.Connection.State <> ConnectionState.Closed Then SqlCmd.Connection.Close()
            SqlCmd.Connection.Open()
            SqlCmd.ExecuteNonQuery()
            Da = SqlCmd.ExecuteReader()
            Printctr = 9
            Do While Da.Read = True
                ' Counts item lines, not pieces; pieces are summed into ftot.
                itotQty = itotQty + 1
                Printctr = Printctr + 1
                tch = IIf((Da.Item("PName") & "") = "", "", Da.Item("PName"))
                HdLine(0) = tch
                tch = IIf((Da.Item("Pieces") & "") = "", "", Da.Item("Pieces"))
                rqty = 0
                ' A zero or missing piece count shows blank. Otherwise it is rounded to a whole
                ' number before use, so 2.6 becomes 3 and adds 3 to ftot.
                If Val(tch) = 0 Then
                    tch = ""
                Else
                    tch = Format(Val(tch), "0")
                    rqty = Val(tch)
                    ftot = Val(ftot) + Val(tch)
                End If
                HdLine(1) = tch
                tch = IIf((Da.Item("FREE") & "") = "", "", Da.Item("FREE"))
                ' A free line shows "FREE" in the MRP column and adds nothing to the MRP-based
                ' total.
                If UCase(Trim(tch)) = "Y" Then
                    tch = "FREE"
                Else
                    tch = IIf((Da.Item("MRP") & "") = "", "", Da.Item("MRP"))
                    If Val(tch) = 0 Then
                        tch = ""
                    Else
                        tch = Format(Val(tch), "0.00")
                        ' Only lines with a positive piece count add to itotcharges. For example,
                        ' 2 pieces at MRP 110.00 add 220.00.
                        If Val(rqty) > 0 Then itotcharges = Val(itotcharges) + (Val(rqty) * Val(tch))
                    End If
                End If
                HdLine(2) = tch
                tch = IIf((Da.Item("Rate") & "") = "", "", Da.Item("Rate"))
                If Val(tch) = 0 Then
                    tch = ""
                Else
                    tch = Format(Val(tch), "0.00")
                End If
                HdLine(3) = tch
                tch = IIf((Da.Item("Total") & "") = "", "", Da.Item("Total"))
                If Val(tch) = 0 Then
                    tch = ""
                Else
                    tch = Format(Val(tch), "0.00")
                    ' Positive line totals add to SalesAmt, and negative ones add to ReturnAmt as
                    ' positive values. For example, line totals of 200 and -50 give SalesAmt 200,
                    ' ReturnAmt 50 and a net Total of 150.00.
                    If Val(tch) > 0 Then
                        SalesAmt = Val(SalesAmt) + Val(tch)
                    Else
                        ReturnAmt = Val(ReturnAmt) + Val(Val(tch) * -1)
                    End If

                End If
                HdLine(4) = tch
                .Rows.Count = .Rows.Count + 1
                .Item(.Rows.Count - 1, 1) = HdLine(0)
                .Item(.Rows.Count - 1, 2) = HdLine(1)
                .Item(.Rows.Count - 1, 3) = HdLine(2)
                .Item(.Rows.Count - 1, 4) = HdLine(3)
                .Item(.Rows.Count - 1, 5) = HdLine(4)
            Loop
            Printctr = Printctr + 1
            HdLine(0) = "Tot.Items: "
            HdLine(1) = itotQty
            HdLine(2) = "       Tot.Pcs. "
            HdLine(3) = Val(ftot)
            HdLine(4) = " Total:"
            ' The total row shows the net of sales less returns, with the item count and piece
            ' total on the same row.
            HdLine(5) = Format(SalesAmt - ReturnAmt, "0.00")
            .Rows.Count = .Rows.Count + 1
            .Item(.Rows.Count - 1, 1) = HdLine(0) & HdLine(1)
            .Item(.Rows.Count - 1, 2) = HdLine(3)
            .Item(.Rows.Count - 1, 5) = HdLine(5)
            s5 = Nothing
            s5 = .Styles.Add("Yellow")
            s5.BackColor = Color.Yellow
            .SetCellStyle(.Rows.Count - 1, 1, s5)
            .SetCellStyle(.Rows.Count - 1, 2, s5)
            .SetCellStyle(.Rows.Count - 1, 3, s5)
            .SetCellStyle(.Rows.Count - 1, 4, s5)
            .SetCellStyle(.Rows.Count - 1, 5, s5)
            ' The saving row appears whenever the sales amount differs from the MRP-based total
            ' and shows MRP total minus sales. For example, 220.00 against 200.00 shows 20.00, and
            ' the figure is negative if sales exceed MRP.
            If Val(SalesAmt) - Val(itotcharges) <> 0 Then
                .Rows.Count = .Rows.Count + 1
                .Item(.Rows.Count - 1, 1) = "Your's Saving Rs." & Format(Val(itotcharges) - Val(SalesAmt), "0.00")
            End If
            ' The separate sales and return rows are shown only when at least one line had a
            ' negative total.
            If Val(ReturnAmt) > 0 Then
                .Rows.Count = .Rows.Count + 1
                .Item(.Rows.Count - 1, 1) = "Sales"
                .Item(.Rows.Count - 1, 5) = SalesAmt
                .Rows.Count = .Rows.Count + 1
                .Item(.Rows.Count - 1, 1) = "Return"
                .Item(.Rows.Count - 1, 5) = ReturnAmt
            End If

            ' One row per customer, counter, staff and bill group. CreditBal and Scheme are
            ' running balances for the customer, with receipts counted positive and anything else
            ' negative. Cash sums flag 'C' amounts, with issues positive and receipts negative.
            ' Diff is the returncash of a non-deleted sales row of the bill.
            tch = "select sum(case when reciss='I' and isnull(flag,'')='CR' then amount when reciss='R' and isnull(flag,'')='CR' then -amount end) Credit,(select sum(case when RecIss='R' then amount else -Amount end) from OutStanding where isnull(de,'')<>'Y' and cuscode=c.tcuscode)CreditBal,(select sum(case when RecIss='R' then amount else -Amount end) from customerpoints where isnull(de,'')<>'Y' and cuscode=c.tcuscode)Scheme,cashcountercode,(select top 1 OperName from " & MAINDB & ".Dbo.operator where oper_code=c.upstaff) OperName,(select top 1 returncash from sales where refno=c.refno  and recissno=c.recissno and yearcontrol=c.yearcontrol and branch=c.branch),(select top 1 UPTime from sales where refno=c.refno  and recissno=c.recissno and yearcontrol=c.yearcontrol and branch=c.branch) UpTime,sum(case when reciss='I' and isnull(flag,'')<>'C' then amount when reciss='R' and isnull(flag,'')<>'C' then -amount end) Total,sum(case when reciss='I' and isnull(flag,'')='C' then amount when reciss='R' and isnull(flag,'')='C' then -amount end) Cash,(select top 1 returncash from sales where refno=c.refno  and recissno=c.recissno and yearcontrol=c.yearcontrol and branch=c.branch and isnull(de,'')<>'Y') Diff from collection c where refno=" & Val(rRefNo) & " and RecIssNo=" & Val(rBillNo) & " and yearcontrol='" & Replace(Trim(YearControl), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & billdate.ToString("dd/MMM/yyyy") & "' group by c.tcuscode,cashcountercode,refno,yearcontrol,branch,upstaff,C.Recissno "

            SqlCmd = New SqlClient.SqlCommand(tch, TranCon)
            ' This close also ends the item reader above, which was left open after its loop.
            If SqlCmd.Connection.State <> ConnectionState.Closed Then SqlCmd.Connection.Close()
            SqlCmd.Connection.Open()
            SqlCmd.ExecuteNonQuery()
            Da = SqlCmd.ExecuteReader()
            ' Only the first grouped row is used. With no collection rows, none of the payment,
            ' counter or operator rows are added.
            If Da.Read = True Then
                tch = ""
                If Da.Item("scheme") Is DBNull.Value = False Then tch = Format(Val(Da.Item("scheme")), "0.00")
                If Val(tch) <> 0 Then
                    HdLine(0) = "Scheme : " & tch
                Else
                    HdLine(0) = ""
                End If
                tch = ""
                If Da.Item("Cash") Is DBNull.Value = False Then tch = Format(Val(Da.Item("cash")), "0.00")
                Dim _cash As Double = Val(tch)
                tch = ""
                If Da.Item("DIFF") Is DBNull.Value = False Then tch = Format(Val(Da.Item("DIFF")), "0.00")
                ' Cash received is Cash less Diff. For example, Cash 500.00 and Diff 50.00 give
                ' 450.00.
                _cash = Val(Val(tch) * -1) + Val(_cash)
                If Val(_cash) <> 0 Then
                    .Rows.Count = .Rows.Count + 1
                    .Item(.Rows.Count - 1, 1) = "CASH RECEIVED: "
                    ' RSet pads the amount on the left to 14 characters so amounts line up on the
                    ' right.
                    .Item(.Rows.Count - 1, 5) = RSet(Format(_cash, "0.00"), 14)
                End If
                tch = ""
                If Da.Item("Total") Is DBNull.Value = False Then tch = Format(Val(tch) + Val(Da.Item("Total")), "0.00")
                ' The tendered figure is SalesAmt rounded to whole units, then shown with two
                ' decimals. For example, 149.60 shows as 150.00. A negative value is shown without
                ' its sign.
                tch = Format(Val(SalesAmt), "0")
                If Val(tch) <> 0 Then
                    If Val(tch) < 0 Then tch = Format(Val(tch) * -1, "0.00") Else tch = Format(Val(tch), "0.00")
                    tch = RSet(tch, 14)
                    ' The scheme balance row appears only when it is non-zero and the tendered row
                    ' is also shown.
                    If HdLine(0) <> "" Then
                        .Rows.Count = .Rows.Count + 1
                        .Item(.Rows.Count - 1, 1) = HdLine(0)
                    End If
                    .Rows.Count = .Rows.Count + 1
                    .Item(.Rows.Count - 1, 1) = "AMT TENDERED : "
                    .Item(.Rows.Count - 1, 5) = tch
                End If

                tch = ""
                If Da.Item("CreditBal") Is DBNull.Value = False Then tch = Format(Val(Da.Item("CreditBal")), "0.00")
                If Val(tch) <> 0 Then
                    HdLine(0) = "Credit : " & tch
                Else
                    HdLine(0) = ""
                End If
                tch = ""
                ' The same Diff used above is shown as the tendered balance. The customer credit
                ' balance row is added above it only when both are non-zero.
                If Da.Item("DIFF") Is DBNull.Value = False Then tch = Format(Val(Da.Item("DIFF")), "0.00")
                If Val(tch) <> 0 Then
                    tch = RSet(tch, 14)
                    If HdLine(0) <> "" Then
                        .Rows.Count = .Rows.Count + 1
                        .Item(.Rows.Count - 1, 1) = HdLine(0)
                    End If
                    .Rows.Count = .Rows.Count + 1
                    .Item(.Rows.Count - 1, 1) = "TENDERED BAL : "
                    .Item(.Rows.Count - 1, 5) = tch
                End If
                tch = ""
                If Da.Item("CashCountercode") Is DBNull.Value = False Then tch = Da.Item("CashCountercode")
                HdLine(0) = tch
                tch = ""
                If Da.Item("UPTIME") Is DBNull.Value = False Then tch = Format(Da.Item("UPTIME"), "HH:mm")
                HdLine(1) = tch
                tch = ""
                If Da.Item("OperName") Is DBNull.Value = False Then tch = Da.Item("OperName")
                ' These three rows are always added, blank if the counter code, upload time
                ' (24-hour HH:mm) or operator name is null.
                .Rows.Count = .Rows.Count + 1
                .Item(.Rows.Count - 1, 1) = HdLine(0)
                .Rows.Count = .Rows.Count + 1
                .Item(.Rows.Count - 1, 1) = HdLine(1)
                .Rows.Count = .Rows.Count + 1
                .Item(.Rows.Count - 1, 1) = tch
                tch = ""
            End If
            ' An empty row separates the bill details from the customer block.
            .Rows.Count = .Rows.Count + 1
            ' The query runs on MainCon, so the sales table is qualified with TRANDB. The customer
            ' code is taken from one matching sales row.
            tch = "Select * from customer where CusCode=(Select top 1 TcusCode from " & TRANDB & ".Dbo.sales S where refno=" & Val(rRefNo) & " and RecIssNo=" & Val(rBillNo) & " and yearcontrol='" & Replace(Trim(YearControl), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & billdate.ToString("dd/MMM/yyyy") & "') "
            Da = SKDATA(tch, MainCon)
            ' If the bill has no customer code or no matching customer, the customer block is
            ' skipped.
            If Da.Read = True Then
                tch = Da.Item("cuscode") & ""
                If Trim(tch) <> "" Then
                    .Rows.Count = .Rows.Count + 1
                    .Item(.Rows.Count - 1, 1) = " " & tch
                End If
                tch = Da.Item("cusname") & ""
                If Trim(tch) <> "" Then
                    .Rows.Count = .Rows.Count + 1
                    .Item(.Rows.Count - 1, 1) = tch
                    Dim s4 As C1.Win.C1FlexGrid.CellStyle = Nothing
                    s4 = .Styles.Add("Green")
                    s4.BackColor = Color.Green
                    s4.ForeColor = Color.Yellow
                    .SetCellStyle(.Rows.Count - 1, 1, s4)
                End If
                ' The check uses Trim, so the single space between an empty door number and an
                ' empty address does not add a row.
                tch = Da.Item("doorno") & " " & Da.Item("add1") & ""
                If Trim(tch) <> "" Then
                    .Rows.Count = .Rows.Count + 1
                    .Item(.Rows.Count - 1, 1) = tch
                End If
                tch = Da.Item("add2") & ""
                If Trim(tch) <> "" Then
                    .Rows.Count = .Rows.Count + 1
                    .Item(.Rows.Count - 1, 1) = tch
                End If
                tch = Da.Item("add3") & ""
                If Trim(tch) <> "" Then
                    .Rows.Count = .Rows.Count + 1
                    .Item(.Rows.Count - 1, 1) = tch
                End If
                tch = Da.Item("area") & ""
                If Trim(tch) <> "" Then
                    .Rows.Count = .Rows.Count + 1
                    .Item(.Rows.Count - 1, 1) = tch
                End If
                ' Each address part gets its own row only when non-blank. City and pincode share
                ' one row, as do phone and cell.
                tch = Da.Item("city") & "" & Da.Item("pincode") & ""
                If Trim(tch) <> "" Then
                    .Rows.Count = .Rows.Count + 1
                    .Item(.Rows.Count - 1, 1) = tch
                End If
                tch = Da.Item("phone") & "" & Da.Item("cell") & ""
                If Trim(tch) <> "" Then
                    .Rows.Count = .Rows.Count + 1
                    .Item(.Rows.Count - 1, 1) = tch
                End If

            End If

            ' Closes the customer reader opened on MainCon.
            Da.Close()
        End With

    End Sub

End Class
