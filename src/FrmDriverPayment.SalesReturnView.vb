' Rebuilds the C1FlexGrid2 grid as an on-screen sales-return slip, using keys read from
' SupSalPrint.txt in SKCurDir. ViewShowSR first reads the reference number, receipt/issue number,
' remark, year control and bill date from that file. Those values then filter three queries in
' turn: the SalesReturn item lines, the collection payment summary and the customer record. Rows
' are only ever appended below what was added before, and the grid is cleared at the start, so
' each call replaces the previous slip. The file must hold the keys before the call, or the
' queries match nothing.
Option Strict Off
Option Explicit On
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid
Partial Public Class FrmDriverPayment
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the grid in a fixed order: date banner, title, header, one row per item, totals, an
    ''' optional Sales/Return split, payment lines, counter and operator lines, then the customer
    ''' address. SumTotalAmt and SumReturnAmt from the item loop are reused by the totals and
    ''' tendered rows further down.
    ''' </summary>
    Private Sub ViewShowSR()
        Dim k As Integer
        Dim oStk As SqlDataReader
        Dim Strsql As String
        Dim free As String
        Dim MrpTotal, TotQty As Double
        Dim Amt, sFreeQty As String
        Dim j As Integer
        Dim PrintName(5) As String
        Dim PRate, PAmt, LinePcs As Double
        Dim PCUSCode, PCUSName As String
        Dim issueamt, PrevBillAmt As Double
        Dim refno, recissno As Double
        Dim PYearcontrol As String
        Dim TotalPcs, Dummy As Double
        Dim cmdstk As SqlCommand
        Dim puYesNo As String
        Dim PRecisNo As Double
        Dim PRefno, ItemCount, SumTotalAmt, SumReturnAmt As Double
        Dim T1Amt, T2Amt, [Rem] As String
        Dim PRDate As Date
        Dim PBillDate As Date
        Dim PCrAMT, PDiffAmt, Cashrec As Double

        PRefno = 0
        PRecisNo = 0
        MrpTotal = 0
        TotalPcs = 0
        ItemCount = 0
        SumTotalAmt = 0 : SumReturnAmt = 0

        k = 0
        ' FileOpen raises an error if the file is absent. Only the first five lines are used; any
        ' later lines are read and ignored.
        FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Input, OpenAccess.Read, , Len(1))
        k = 0
        PYearcontrol = ""

        While EOF(1) = False
            k = k + 1
            ap = LineInput(1)

            If k = 1 Then
                ' Each value is the text after the first colon. When a line has no colon, InStr
                ' returns 0 and Mid starts at 1, so the whole line is taken. Val keeps only the
                ' leading number, so "Ref:1234" gives 1234 and text that is not a number gives 0.
                PRefno = Val(Mid(ap, InStr(1, ap, ":") + 1))
            ElseIf k = 2 Then
                PRecisNo = Val(Mid(ap, InStr(1, ap, ":") + 1))
            ElseIf k = 3 Then
                [Rem] = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf k = 4 Then
                PYearcontrol = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf k = 5 Then
                ' If the file has fewer than five lines, PBillDate and PRDate keep the default
                ' Date value.
                PBillDate = CDate(Mid(ap, InStr(1, ap, ":") + 1))
                ' Formatting the date as dd/MMM/yyyy and parsing it back drops the time of day. A
                ' bill stamped 14:35 becomes midnight of the same day, which suits the text rdate
                ' comparisons in the queries below.
                PRDate = CDate(PBillDate.ToString("dd/MMM/yyyy"))
            End If

        End While
        FileClose(1)
        ' Setting Cols.Count to 0 and then to 6 discards any old column settings. Column 0 has
        ' zero width and is hidden, so every visible value goes in columns 1 to 5.
        With C1FlexGrid2
            .Clear()
            .Rows.Count = 0
            .Cols.Count = 0
            .Cols.Count = 6
            .Width = 575

            .Cols(0).Width = 0
            .Cols(1).Width = 250
            .Cols(2).Width = 50
            .Cols(3).Width = 75
            .Cols(4).Width = 75
            .Cols(5).Width = 100
            Dim csSales As CellStyle : Dim Cs1 As CellStyle : Dim cs2 As CellStyle


            ' Each new row is added by growing Rows.Count and then writing to index Rows.Count -
            ' 1.
            .Rows.Count += 1
            .Item(.Rows.Count - 1, 1) = Format(PRDate, "dd/MMM/yyyy")
            cs2 = Nothing
            cs2 = .Styles.Add("Yellow")
            cs2.BackColor = Color.Yellow
            .SetCellStyle(.Rows.Count - 1, 1, cs2)
            .SetCellStyle(.Rows.Count - 1, 2, cs2)
            .SetCellStyle(.Rows.Count - 1, 3, cs2)
            .SetCellStyle(.Rows.Count - 1, 4, cs2)
            .SetCellStyle(.Rows.Count - 1, 5, cs2)


            Strsql = "SALES RETURN"
            .Rows.Count += 1
            .Item(.Rows.Count - 1, 1) = Strsql
            csSales = Nothing
            csSales = .Styles.Add("blue")
            csSales.BackColor = Color.Blue
            csSales.ForeColor = Color.White
            .SetCellStyle(.Rows.Count - 1, 1, csSales)

            PrintName(0) = "Product Name"
            PrintName(1) = "Pcs"
            PrintName(2) = "MRP"
            PrintName(3) = "Rate"
            PrintName(4) = "Amount"
            .Rows.Count += 1
            .Item(.Rows.Count - 1, 1) = PrintName(0)
            .Item(.Rows.Count - 1, 2) = PrintName(1)
            .Item(.Rows.Count - 1, 3) = PrintName(2)
            .Item(.Rows.Count - 1, 4) = PrintName(3)
            .Item(.Rows.Count - 1, 5) = PrintName(4)
            cs2 = Nothing
            cs2 = .Styles.Add("Yellow")
            cs2.BackColor = Color.Yellow
            .SetCellStyle(.Rows.Count - 1, 1, cs2)
            .SetCellStyle(.Rows.Count - 1, 2, cs2)
            .SetCellStyle(.Rows.Count - 1, 3, cs2)
            .SetCellStyle(.Rows.Count - 1, 4, cs2)
            .SetCellStyle(.Rows.Count - 1, 5, cs2)
            ' Item query. The product name comes from the first SubProduct row with the same
            ' subcode in the MAINDB database. Rows whose de is 'Y' are left out, and rdate is
            ' matched against the dd/MMM/yyyy text of PRDate.
            Strsql = "select (Select Top 1 SubProname from " & MAINDB & ".Dbo.SubProduct where subcode=S.SubCode) PName,* from SalesReturn S where refno=" & Val(PRefno) & " and RecIssNo=" & Val(PRecisNo) & " and yearcontrol=@yearcontrol" & _
              " and isnull(de,'')<>'Y' and rdate='" & PRDate.ToString("dd/MMM/yyyy") & "' "
            cmdstk = New SqlCommand(Strsql, TranCon)
            cmdstk.Parameters.AddWithValue("@yearcontrol", Trim(PYearcontrol))
            ' The connection is closed first if it is not already closed, because calling Open on
            ' an open SqlConnection throws.
            If cmdstk.Connection.State <> ConnectionState.Closed Then cmdstk.Connection.Close()
            cmdstk.Connection.Open()
            cmdstk.ExecuteNonQuery()
            oStk = cmdstk.ExecuteReader
            k = 9
            While oStk.Read
                ' ItemCount counts item lines and is printed as Tot.Items.
                ItemCount += 1
                k = k + 1
                ' Appending "" turns a DBNull field into an empty string, so the blank test also
                ' covers nulls.
                Strsql = IIf(oStk.Item("PName") & "" = "", "", oStk.Item("PName"))
                PrintName(0) = Strsql
                Strsql = IIf(oStk.Item("Pieces") & "" = "", "", oStk.Item("Pieces"))
                LinePcs = 0
                ' Blank or zero pieces leave the cell empty and add nothing to TotalPcs. Otherwise
                ' pieces are rounded to a whole number before being counted. For example, 2.6
                ' shows as "3" and adds 3.
                If Val(Strsql) = 0 Then
                    Strsql = ""
                Else
                    Strsql = Format(Val(Strsql), "0")
                    LinePcs = Val(Strsql)
                    TotalPcs = Val(TotalPcs) + Val(Strsql)
                End If
                PrintName(1) = Strsql
                Strsql = IIf(oStk.Item("FREE") & "" = "", "", oStk.Item("FREE"))
                ' When the FREE flag is "Y" (trimmed, any case), the MRP column shows "FREE" and
                ' the line adds nothing to MrpTotal.
                If UCase(Trim(Strsql)) = "Y" Then
                    Strsql = "FREE"
                Else
                    Strsql = IIf(oStk.Item("MRP") & "" = "", "", oStk.Item("MRP"))
                    If Val(Strsql) = 0 Then
                        Strsql = ""
                    Else
                        Strsql = Format(Val(Strsql), "0.00")
                        ' MrpTotal grows only for lines with pieces. For example, 3 pieces at MRP
                        ' 25.50 adds 76.50.
                        If Val(LinePcs) > 0 Then
                            MrpTotal = Val(MrpTotal) + Val(LinePcs) * Val(Strsql)
                        End If
                    End If
                End If
                PrintName(2) = Strsql
                Strsql = IIf(oStk.Item("Rate") & "" = "", "", oStk.Item("Rate"))
                ' A rate of zero or blank leaves the Rate cell empty. Other rates are shown with
                ' two decimals.
                If Val(Strsql) = 0 Then
                    Strsql = ""
                Else
                    Strsql = Format(Val(Strsql), "0.00")
                End If
                PrintName(3) = Strsql
                Strsql = IIf(oStk.Item("Total") & "" = "", "", oStk.Item("Total"))
                If Val(Strsql) = 0 Then
                    Strsql = ""
                Else
                    Strsql = Format(Val(Strsql), "0.00")
                    ' Positive line totals go to SumTotalAmt. Negative ones go to SumReturnAmt as
                    ' positive values. For example, lines of 150.00 and -40.00 give Sales 150,
                    ' Return 40 and Total 110.00.
                    If Val(Strsql) > 0 Then SumTotalAmt = Val(SumTotalAmt) + Val(Strsql) Else SumReturnAmt = Val(SumReturnAmt) + Val(Val(Strsql) * -1)
                End If
                PrintName(4) = Strsql
                .Rows.Count += 1
                .Item(.Rows.Count - 1, 1) = PrintName(0)
                .Item(.Rows.Count - 1, 2) = PrintName(1)
                .Item(.Rows.Count - 1, 3) = PrintName(2)
                .Item(.Rows.Count - 1, 4) = PrintName(3)
                .Item(.Rows.Count - 1, 5) = PrintName(4)
            End While
            k = k + 1
            ' The totals row holds "Tot.Items: n" in column 1, total pieces in column 2 and the
            ' net total (sales minus returns) in column 5.
            PrintName(0) = "Tot.Items: "
            PrintName(1) = ItemCount
            PrintName(2) = "       Tot.Pcs. "
            PrintName(3) = Val(TotalPcs)
            PrintName(4) = " Total:"
            PrintName(5) = Format(SumTotalAmt - SumReturnAmt, "0.00")
            .Rows.Count += 1
            .Item(.Rows.Count - 1, 1) = PrintName(0) & PrintName(1)
            .Item(.Rows.Count - 1, 2) = PrintName(3)
            .Item(.Rows.Count - 1, 5) = PrintName(5)
            cs2 = Nothing
            cs2 = .Styles.Add("Yellow")
            cs2.BackColor = Color.Yellow
            .SetCellStyle(.Rows.Count - 1, 1, cs2)
            .SetCellStyle(.Rows.Count - 1, 2, cs2)
            .SetCellStyle(.Rows.Count - 1, 3, cs2)
            .SetCellStyle(.Rows.Count - 1, 4, cs2)
            .SetCellStyle(.Rows.Count - 1, 5, cs2)
            ' The Sales and Return rows appear only when at least one item line had a negative
            ' total. The example 150/-40 gives a Sales row of 150 and a Return row of 40.
            If Val(SumReturnAmt) > 0 Then
                .Rows.Count += 1
                .Item(.Rows.Count - 1, 1) = "Sales"
                .Item(.Rows.Count - 1, 5) = SumTotalAmt
                .Rows.Count += 1
                .Item(.Rows.Count - 1, 1) = "Return"
                .Item(.Rows.Count - 1, 5) = SumReturnAmt

            End If
            ' Payment summary query. Within each group, 'I' rows add and 'R' rows subtract. Credit
            ' sums rows flagged CR, Total sums rows not flagged C, and Cash sums rows flagged C.
            ' CreditBal and Scheme are customer balances from OutStanding and customerpoints,
            ' where 'R' adds and anything else subtracts. Diff is the returncash of the first
            ' SalesReturn row for the same keys that is not deleted. Only the first group returned
            ' is read.
            Strsql = "select sum(case when reciss='I' and isnull(flag,'')='CR' then amount when reciss='R' and isnull(flag,'')='CR' then -amount end) Credit,(select sum(case when RecIss='R' then amount else -Amount end) from OutStanding where isnull(de,'')<>'Y' and cuscode=c.tcuscode)CreditBal,(select sum(case when RecIss='R' then amount else -Amount end) from customerpoints where isnull(de,'')<>'Y' and cuscode=c.tcuscode)Scheme,cashcountercode,(select top 1 OperName from " & MAINDB & ".Dbo.operator where oper_code=c.upstaff) OperName,(select top 1 returncash from SalesReturn where refno=c.refno " & _
               " and recissno=c.recissno and yearcontrol=c.yearcontrol and branch=c.branch)," & _
              "(select top 1 UPTime from SalesReturn where refno=c.refno  and recissno=c.recissno and yearcontrol=c.yearcontrol and branch=c.branch) UpTime" & _
              ",sum(case when reciss='I' and isnull(flag,'')<>'C' then amount when reciss='R' and isnull(flag,'')<>'C' then -amount end) Total,sum(case when reciss='I' and isnull(flag,'')='C' then amount when reciss='R' and isnull(flag,'')='C' then -amount end) Cash,(select top 1 returncash from SalesReturn where refno=c.refno " & _
                " and recissno=c.recissno and yearcontrol=c.yearcontrol and branch=c.branch and isnull(de,'')<>'Y') Diff from collection c where refno=" & Val(PRefno) & " and RecIssNo=" & Val(PRecisNo) & " and yearcontrol=@yearcontrol and isnull(de,'')<>'Y' and rdate='" & PRDate.ToString("dd/MMM/yyyy") & "' group by c.tcuscode,cashcountercode,refno,yearcontrol,branch,upstaff,C.Recissno "

            cmdstk = New SqlCommand(Strsql, TranCon)
            cmdstk.Parameters.AddWithValue("@yearcontrol", Trim(PYearcontrol))
            If cmdstk.Connection.State <> ConnectionState.Closed Then cmdstk.Connection.Close()
            cmdstk.Connection.Open()
            cmdstk.ExecuteNonQuery()
            oStk = cmdstk.ExecuteReader
            If oStk.Read Then
                Strsql = ""
                ' The scheme text is kept in PrintName(0). It is shown only when the AMT TENDERED
                ' row below is written.
                If Not oStk.Item("scheme") Is DBNull.Value Then Strsql = Format(Val(oStk.Item("scheme")), "0.00")
                If Val(Strsql) <> 0 Then
                    PrintName(0) = "Scheme : " & Strsql
                Else
                    PrintName(0) = ""
                End If
                Strsql = ""
                If Not oStk.Item("Cash") Is DBNull.Value Then Strsql = Format(Val(oStk.Item("cash")), "0.00")
                Cashrec = Val(Strsql)
                Strsql = ""
                If Not oStk.Item("DIFF") Is DBNull.Value Then Strsql = Format(Val(oStk.Item("DIFF")), "0.00")
                ' Cash received is the cash collected minus Diff. For example, Cash 500.00 and
                ' Diff 120.00 give 380.00. RSet pads the text to 14 characters so it sits
                ' right-aligned in column 5.
                Cashrec = Val(Val(Strsql) * -1) + Val(Cashrec)
                If Val(Cashrec) <> 0 Then
                    .Rows.Count += 1
                    .Item(.Rows.Count - 1, 1) = "CASH RECEIVED: "
                    .Item(.Rows.Count - 1, 5) = RSet(Format(Cashrec, "0.00"), 14)
                End If
                Strsql = ""
                If Not oStk.Item("Total") Is DBNull.Value Then Strsql = Format(Val(Strsql) + Val(oStk.Item("Total")), "0.00")
                ' The tendered amount comes from SumTotalAmt. It is rounded to a whole number and
                ' then shown with two decimals and no sign, so 150.40 becomes "150" and then
                ' "150.00". A value that rounds to 0 writes neither this row nor the scheme row.
                Strsql = Format(Val(SumTotalAmt), "0")
                If Val(Strsql) <> 0 Then
                    If Val(Strsql) < 0 Then Strsql = Format(Val(Strsql) * -1, "0.00") Else Strsql = Format(Val(Strsql), "0.00")
                    Strsql = RSet(Strsql, 14)
                    If Trim(PrintName(0)) <> "" Then
                        .Rows.Count += 1
                        .Item(.Rows.Count - 1, 1) = PrintName(0)
                    End If
                    .Rows.Count += 1
                    .Item(.Rows.Count - 1, 1) = "AMT TENDERED : "
                    .Item(.Rows.Count - 1, 5) = Strsql
                End If
                Strsql = ""
                ' The credit balance text is shown only together with the TENDERED BAL row. That
                ' row appears only when Diff is not zero, and it keeps Diff's sign.
                If Not oStk.Item("CreditBal") Is DBNull.Value Then Strsql = Format(Val(oStk.Item("CreditBal")), "0.00")
                If Val(Strsql) <> 0 Then
                    PrintName(0) = "Credit : " & Strsql
                Else
                    PrintName(0) = ""
                End If
                Strsql = ""
                If Not oStk.Item("DIFF") Is DBNull.Value Then Strsql = Format(Val(oStk.Item("DIFF")), "0.00")
                If Val(Strsql) <> 0 Then
                    Strsql = RSet(Strsql, 14)
                    If Trim(PrintName(0)) <> "" Then
                        .Rows.Count += 1
                        .Item(.Rows.Count - 1, 1) = PrintName(0)
                    End If
                    .Rows.Count += 1
                    .Item(.Rows.Count - 1, 1) = "TENDERED BAL : "
                    .Item(.Rows.Count - 1, 5) = Strsql
                End If
                Strsql = ""
                ' The cash counter code, the update time as HH:mm and the operator name each get
                ' their own row. A null field still adds a row, which is left empty.
                If Not oStk.Item("CashCountercode") Is DBNull.Value Then Strsql = oStk.Item("CashCountercode")
                PrintName(0) = Strsql
                Strsql = ""
                If Not oStk.Item("UPTIME") Is DBNull.Value Then Strsql = Format(oStk.Item("UPTIME"), "HH:mm")
                PrintName(1) = Strsql
                Strsql = ""
                If Not oStk.Item("OperName") Is DBNull.Value Then Strsql = oStk.Item("OperName")
                .Rows.Count += 1
                .Item(.Rows.Count - 1, 1) = PrintName(0)
                .Rows.Count += 1
                .Item(.Rows.Count - 1, 1) = PrintName(1)
                .Rows.Count += 1
                .Item(.Rows.Count - 1, 1) = Strsql
                Strsql = ""
            End If
            oStk.Close()
            ' Adds a blank spacer row between the payment lines and the customer block.
            .Rows.Count += 1

            ' The customer code is taken from the first non-deleted SalesReturn row in the TRANDB
            ' database, and the customer is looked up on MainCon. The year control is placed in
            ' the text with each single quote doubled, so a quote in the value cannot end the SQL
            ' literal early.
            Strsql = "Select * from customer where CusCode=(Select top 1 TcusCode from " & TRANDB & ".Dbo.SalesReturn S where refno=" & Val(PRefno) & " and RecIssNo=" & Val(PRecisNo) & " and yearcontrol='" & _
       Replace(Trim(PYearcontrol), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & PRDate.ToString("dd/MMM/yyyy") & "') "

            oStk = SKDATA(Strsql, MainCon)
            If oStk.Read Then
                ' Each field has "" appended so nulls become empty text, and a row is added only
                ' when the trimmed text is not blank. The customer code is indented by one space.
                Strsql = oStk.Item("cuscode") & ""
                If Trim(Strsql) <> "" Then
                    .Rows.Count += 1
                    .Item(.Rows.Count - 1, 1) = " " & Strsql

                End If
                Strsql = oStk.Item("cusname") & ""
                If Trim(Strsql) <> "" Then
                    .Rows.Count += 1
                    .Item(.Rows.Count - 1, 1) = Strsql
                    Cs1 = Nothing
                    ' The customer name row gets a green background with yellow text.
                    Cs1 = .Styles.Add("Green")
                    Cs1.BackColor = Color.Green
                    Cs1.ForeColor = Color.Yellow
                    .SetCellStyle(.Rows.Count - 1, 1, Cs1)
                End If
                Strsql = oStk.Item("doorno") & " " & oStk.Item("add1") & ""
                If Trim(Strsql) <> "" Then
                    .Rows.Count += 1
                    .Item(.Rows.Count - 1, 1) = Strsql
                End If
                Strsql = oStk.Item("add2") & ""
                If Trim(Strsql) <> "" Then
                    .Rows.Count += 1
                    .Item(.Rows.Count - 1, 1) = Strsql
                End If
                Strsql = oStk.Item("add3") & ""
                If Trim(Strsql) <> "" Then
                    .Rows.Count += 1
                    .Item(.Rows.Count - 1, 1) = Strsql
                End If
                Strsql = oStk.Item("area") & ""
                If Trim(Strsql) <> "" Then
                    .Rows.Count += 1
                    .Item(.Rows.Count - 1, 1) = Strsql
                End If
                ' City and pincode are joined with no separator, and so are phone and cell below.
                ' "Chennai" and "600001" therefore show as "Chennai600001".
                Strsql = oStk.Item("city") & "" & oStk.Item("pincode") & ""
                If Trim(Strsql) <> "" Then
                    .Rows.Count += 1
                    .Item(.Rows.Count - 1, 1) = Strsql
                End If
                Strsql = oStk.Item("phone") & "" & oStk.Item("cell") & ""
                If Trim(Strsql) <> "" Then
                    .Rows.Count += 1
                    .Item(.Rows.Count - 1, 1) = Strsql
                End If
            End If
            ' Only the first customer row is read, since the match is on one code from a Top 1
            ' subquery. The reader is closed whether or not a customer was found.
            oStk.Close()
        End With
    End Sub
End Class
