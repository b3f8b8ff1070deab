' Handles a click on a party row in Msf: it totals that party's open bills, lists the party's name
' and address in LstName, then either builds a per-bill summary in C1FlexGrid1 (ChkSummary
' checked) or opens the clicked bill. The summary path groups outstanding rows per bill in the
' grid, copies each grid row into the scratch table OutStand plus Node_Id, reads it back ordered
' by date and bill number, and rebuilds the grid from it. The detail path matches the row's bill
' number and date in DPurchase, then in Sales, writes SupSalPrint.txt, and hands off to ViewShow
' or ViewShowS. ViewState gates every click, and DtpTranDate is the reference date for the day
' counts.
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.FileIO
Imports System.Drawing.Printing
Partial Public Class FrmOutStandingReport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' While this is False, clicks on Msf do nothing beyond clearing C1FlexGrid2.
    ''' </summary>
    Dim ViewState As Boolean

    Private Sub Msf_Click(sender As System.Object, e As System.EventArgs) Handles Msf.Click
        Dim sSql As String, colArray As String, i As Long, RdSal As SqlClient.SqlDataReader
        Dim sSql1 As String, sBillDate As Date
        ' This runs before the guard below, so a click on the header row, or while ViewState is
        ' False, still empties C1FlexGrid2.
        C1FlexGrid2.Clear()

        With Msf
            ' Row 0 of Msf is the header row, so only data rows go on.
            If .Row <= 0 Or ViewState = False Then Exit Sub
            TxtTotCr1.Text = "" : TxtTotDr1.Text = "" : TxtTotBal1.Text = ""
            ' Msf column 1 holds the customer code. Val gives 0 for blank or non-numeric text, so
            ' such rows skip the totals and the address list.
            If Val(Trim(.Item(.Row, 1))) > 0 Then
                ' Keeps the customer's rows not flagged de='Y' whose bill still nets to nonzero,
                ' with 'R' rows counted positive and all others negative. For example, a bill with
                ' R 500 and I 300 nets 200 and is kept, while R 500 with I 500 nets 0 and is
                ' dropped. Rows with a null or empty Billno are excluded.
                sSql = "Select *,C.CusName,C.DoorNo,C.Add1,C.Add2,C.Add3,C.Area,C.City,C.Pincode,C.Phone,C.Cell" & _
                       " from Outstanding o left join " & _
                       "" & MAINDB & ".Dbo.Customer C on C.Cuscode=O.Cuscode " & _
                       "Where isnull(o.de,'')<>'Y' and isnull(c.de,'')<>'Y' and o.CusCode=" & Val(Trim(.Item(.Row, 1))) & " and Billno in(Select distinct Billno from outstanding where isnull(de,'')<>'Y'  and CusCode=" & Val(Trim(.Item(.Row, 1))) & "" & _
                       " group by billno having sum(case when reciss='R' then amount else -amount end)<>0) and isnull(Billno,'')<>'' Order by  BillNo,RDate"
                RdSal = SKDATA(sSql, TranCon)
                While RdSal.Read
                    ' The running sums live in the text boxes and are re-parsed with Val on each
                    ' record. 'R' amounts add to credit and every other RecIss adds to debit.
                    If UCase(Trim(RdSal("RecIss") & "")) = "R" Then
                        TxtTotCr1.Text = Format(Val(TxtTotCr1.Text) + Val(RdSal("Amount") & ""), "0.00")
                    Else
                        TxtTotDr1.Text = Format(Val(TxtTotDr1.Text) + Val(RdSal("Amount") & ""), "0.00")
                    End If
                End While
                LstName.Items.Clear()
                ' Clear also removes the column set in the loop, which Items.Clear alone would
                ' leave.
                LstName.Clear()
                RdSal = SKDATA("select * from Customer where cuscode=" & Val(Trim(.Item(.Row, 1))), MainCon)
                R = 0
                While RdSal.Read
                    ' The list is reset for each customer record, so if several records match,
                    ' only the last one stays shown.
                    LstName.Clear()
                    ' The customer name becomes the single 500-wide column header, and each later
                    ' field is a row under it.
                    LstName.Columns.Add(IIf((RdSal("cusname") & "") = "", "", RdSal("cusname")), 500, HorizontalAlignment.Left)
                    sSql1 = ""
                    ' Each field is added only when it is non-blank after trimming, so missing
                    ' parts of the address leave no empty lines.
                    sSql1 = IIf((RdSal("sof") & "") = "", "", RdSal("sof"))
                    If Trim(sSql1) <> "" Then LstName.Items.Add(Trim(sSql1))
                    sSql1 = ""
                    sSql1 = IIf((RdSal("cof") & "") = "", "", RdSal("cof"))
                    If Trim(sSql1) <> "" Then LstName.Items.Add(Trim(sSql1))
                    sSql1 = ""
                    sSql1 = IIf((RdSal("doorno") & "") = "", "", RdSal("doorno"))
                    If Trim(sSql1) <> "" Then LstName.Items.Add(Trim(sSql1))
                    sSql1 = ""
                    sSql1 = IIf((RdSal("add1") & "") = "", "", RdSal("add1"))
                    If Trim(sSql1) <> "" Then LstName.Items.Add(Trim(sSql1))
                    sSql1 = ""
                    sSql1 = IIf((RdSal("add2") & "") = "", "", RdSal("add2"))
                    If Trim(sSql1) <> "" Then LstName.Items.Add(Trim(sSql1))
                    sSql1 = ""
                    sSql1 = IIf((RdSal("add3") & "") = "", "", RdSal("add3"))
                    If Trim(sSql1) <> "" Then LstName.Items.Add(Trim(sSql1))
                    sSql1 = ""
                    sSql1 = IIf((RdSal("area") & "") = "", "", RdSal("area"))
                    If Trim(sSql1) <> "" Then LstName.Items.Add(Trim(sSql1))
                    sSql1 = ""
                    ' City and pincode share one line with three spaces between them. If both are
                    ' blank, the trim reduces the line to nothing, so it is skipped.
                    sSql1 = IIf((RdSal("city") & "") = "", "", RdSal("city")) & "   " & IIf((RdSal("pincode") & "") = "", "", RdSal("pincode"))
                    If Trim(sSql1) <> "" Then LstName.Items.Add(Trim(sSql1))
                    sSql1 = ""
                    sSql1 = IIf((RdSal("phone") & "") = "", "", RdSal("phone"))
                    If Trim(sSql1) <> "" Then LstName.Items.Add(Trim(sSql1))
                    sSql1 = ""
                    sSql1 = IIf((RdSal("cell") & "") = "", "", RdSal("cell"))
                    If Trim(sSql1) <> "" Then LstName.Items.Add(Trim(sSql1))
                    R = R + 1
                End While
                RdSal.Close()
                ' Balance is credit minus debit. For example, 1200.00 − 450.00 gives 750.00.
                TxtTotBal1.Text = Format(Val(TxtTotCr1.Text) - Val(TxtTotDr1.Text), "0.00")
            End If
            If ChkSummary.Checked = True Then
                ' The summary needs a customer code; with none, the handler exits and the grid is
                ' left as it was.
                If Val(Trim(Msf.Item(Msf.Row, 1))) = 0 Then Exit Sub
                ' Uses the same open-bill filter as the totals query, but returns only the
                ' Outstanding columns plus the customer fields.
                sSql = "Select O.*,C.CusName,C.DoorNo,C.Add1,C.Add2,C.Add3,C.Area,C.City,C.Pincode,C.Phone,C.Cell" & _
                "" & " from Outstanding o left join " & _
                       "" & MAINDB & ".Dbo.Customer C on C.Cuscode=O.Cuscode " & _
                       "Where isnull(o.de,'')<>'Y' and isnull(c.de,'')<>'Y' and o.CusCode=" & Val(Trim(Msf.Item(Msf.Row, 1))) & " and Billno in(Select distinct Billno from outstanding where isnull(de,'')<>'Y'  and CusCode=" & Val(Trim(Msf.Item(Msf.Row, 1))) & "" & _
                       " group by billno having sum(case when reciss='R' then amount else -amount end)<>0) and isnull(Billno,'')<>'' Order by  BillNo,RDate"
                RdSal = SKDATA(sSql, TranCon)
                With C1FlexGrid1
                    .Width = 575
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
                    ' Zero width hides CusCode, Name, Cell and Address on screen while keeping
                    ' their values for the insert loop below.
                    .Cols(1).Width = 0
                    .Cols(2).Width = 0
                    .Cols(3).Width = 95
                    .Cols(4).Width = 95
                    .Cols(5).Width = 95
                    .Cols(6).Width = 50
                    .Cols(7).Width = 100
                    .Cols(8).Width = 75
                    .Cols(9).Width = 0
                    .Cols(10).Width = 0
                    Dim sBillNo As String = ""
                    While RdSal.Read
                        ' A new grid row starts whenever the trimmed, case-insensitive bill number
                        ' changes. This depends on ORDER BY BillNo to keep each bill's rows
                        ' together. The bill's first, earliest-dated record supplies the date and
                        ' the descriptive fields.
                        If UCase(Trim(sBillNo)) <> UCase(Trim(RdSal("billno") & "")) Then
                            sBillDate = Format(RdSal("Rdate"), "dd/MMM/yyyy")
                            .Rows.Count = .Rows.Count + 1
                            .Row = .Rows.Count - 1
                            sBillDate = Format(RdSal("Rdate"), "dd/MMM/yyyy")
                            sBillNo = (RdSal("billno") & "")
                            .Item(.Row, 0) = Format(RdSal("RDate"), "dd/MMM/yyyy")
                            ' The cut-offs at 30, 49 and 499 characters fit the varchar(30),
                            ' varchar(50) and varchar(500) columns of the scratch table.
                            .Item(.Row, 7) = Mid(RdSal("BillNo") & "", 1, 30)
                            ' When InvoiceNo is blank, recissno fills the InvNo column instead.
                            .Item(.Row, 8) = Mid(IIf(Trim(RdSal("InvoiceNo") & "") = "", Trim(RdSal("recissno") & ""), Trim(RdSal("InvoiceNo") & "")), 1, 30)
                            .Item(.Row, 2) = Mid(RdSal("CusName") & "", 1, 49)
                            .Item(.Row, 9) = Mid(Trim(RdSal("Cell") & " ") + Trim(RdSal("Phone") & " "), 1, 49)
                            .Item(.Row, 10) = Mid(Trim(RdSal("DoorNo") & " ") + Trim(RdSal("Add1") & " ") + Trim(RdSal("Add2") & " ") + Trim(RdSal("Add3") & " ") + Trim(RdSal("Area") & " ") + Trim(RdSal("City") & " ") + Trim(RdSal("Pincode") & " "), 1, 499)
                            .Item(.Row, 1) = RdSal("CusCode") & ""
                        End If
                        If UCase(Trim(RdSal("RecIss") & "")) = "R" Then
                            ' 'R' amounts add to column 4 (Receipt) and all others to column 3
                            ' (Payment). The balance in column 5 is recomputed after every record.
                            .Item(.Row, 4) = Format(Val(.Item(.Row, 4)) + Val(RdSal("Amount") & ""), "0.00")
                        Else
                            .Item(.Row, 3) = Format(Val(.Item(.Row, 3)) + Val(RdSal("Amount") & ""), "0.00")
                        End If
                        .Item(.Row, 5) = Format(Val(.Item(.Row, 4)) - Val(.Item(.Row, 3)), "0.00")
                        ' Days counts from the bill's first date to DtpTranDate. For example, a
                        ' bill dated 01/Mar/2024 with a transaction date of 31/Mar/2024 gives 30.
                        .Item(.Row, 6) = DateDiff(DateInterval.Day, sBillDate, DtpTranDate.Value)
                    End While
                End With
                ' The table name carries Node_Id, so each node works in its own scratch table,
                ' which is cleared and recreated on every click.
                SKCLEAR("OutStand" & Trim(Node_Id), TranCon)
                SKCREATE("Create Table OutStand" & Trim(Node_Id) & "(Rno int identity(1,1),RDate smalldatetime,BillNo varchar(30),InvoiceNo varchar(30),CusName varchar(50),Cell Varchar(50),Address varchar(500),CusCode Decimal(20,5),Credit Decimal(15,2),Debit Decimal(15,2),Balance Decimal(15,2),Days int)", TranCon)
                With C1FlexGrid1
                    ' The loop starts at 1 to skip the header row.
                    For i = 1 To .Rows.Count - 1
                        .Row = i
                        ' colArray and the value list are built in step, so their order must
                        ' match. Single quotes are doubled so that text stays inside its SQL
                        ' literal.
                        colArray = "RDate," : sSql = "'" & Replace(Trim(.Item(.Row, 0)), "'", "''") & "',"
                        colArray = colArray & "BillNo," : sSql = sSql & "'" & Replace(Trim(.Item(.Row, 7)), "'", "''") & "',"
                        colArray = colArray & "InvoiceNo," : sSql = sSql & "'" & Replace(Trim(.Item(.Row, 8)), "'", "''") & "',"
                        colArray = colArray & "CusName," : sSql = sSql & "'" & Replace(Trim(.Item(.Row, 2)), "'", "''") & "',"
                        colArray = colArray & "Cell," : sSql = sSql & "'" & Replace(Trim(.Item(.Row, 9)), "'", "''") & "',"
                        colArray = colArray & "Address," : sSql = sSql & "'" & Replace(Trim(.Item(.Row, 10)), "'", "''") & "',"
                        colArray = colArray & "CusCode," : sSql = sSql & Val(Trim(.Item(.Row, 1))) & ","
                        ' Credit takes column 3 (Payment) and Debit takes column 4 (Receipt). The
                        ' read-back below puts Debit into column 4 and Credit into column 3, so
                        ' the round trip keeps the columns in place.
                        colArray = colArray & "Credit," : sSql = sSql & Format(Val(.Item(.Row, 3)), "0.00") & ","
                        colArray = colArray & "Debit," : sSql = sSql & Format(Val(.Item(.Row, 4)), "0.00") & ","
                        colArray = colArray & "Balance," : sSql = sSql & Format(Val(.Item(.Row, 4)) - Val(.Item(.Row, 3)), "0.00") & ","
                        colArray = colArray & "Days" : sSql = sSql & Val(Trim(.Item(.Row, 6))) & ""
                        sSql = "Insert into OutStand" & Trim(Node_Id) & "(" & colArray & ") values (" & sSql & ")"
                        ' On failure the handler stops, leaving the scratch table partly filled
                        ' and the grid in bill-number order.
                        If SKCREATE(sSql, TranCon) = False Then
                            MsgBox("Error Occured Kindly Retry") : Exit Sub
                        End If
                    Next i
                End With
                ' Reading back by RDate, then BillNo, turns the bill-number order of the first
                ' pass into date order.
                sSql = "Select * from Outstand" & Trim(Node_Id) & "  Order by  RDate,BillNo"
                RdSal = SKDATA(sSql, TranCon)
                With C1FlexGrid1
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
                    .Cols(1).Width = 0
                    .Cols(2).Width = 0
                    .Cols(3).Width = 95
                    .Cols(4).Width = 95
                    .Cols(5).Width = 95
                    .Cols(6).Width = 50
                    .Cols(7).Width = 100
                    .Cols(8).Width = 75
                    .Cols(9).Width = 0
                    .Cols(10).Width = 0
                    Dim sBillNo As String = ""
                    While RdSal.Read
                        ' Each scratch row already holds one whole bill, so this normally starts a
                        ' new grid row for every record.
                        If UCase(Trim(sBillNo)) <> UCase(Trim(RdSal("billno") & "")) Then
                            sBillDate = Format(RdSal("Rdate"), "dd/MMM/yyyy")
                            .Rows.Count = .Rows.Count + 1
                            .Row = .Rows.Count - 1
                            sBillDate = Format(RdSal("Rdate"), "dd/MMM/yyyy")
                            sBillNo = (RdSal("billno") & "")
                            .Item(.Row, 0) = Format(RdSal("RDate"), "dd/MMM/yyyy")
                            .Item(.Row, 7) = Trim(RdSal("BillNo") & "")
                            .Item(.Row, 8) = Trim(RdSal("InvoiceNo") & "")
                            .Item(.Row, 2) = Trim(RdSal("CusName") & "")
                            .Item(.Row, 9) = Trim(RdSal("Cell") & " ")
                            .Item(.Row, 10) = Trim(RdSal("Address") & " ")
                            .Item(.Row, 1) = Val(RdSal("CusCode") & "")
                        End If
                        .Item(.Row, 4) = Format(Val(.Item(.Row, 4)) + Val(RdSal("Debit") & ""), "0.00")
                        .Item(.Row, 3) = Format(Val(.Item(.Row, 3)) + Val(RdSal("Credit") & ""), "0.00")
                        .Item(.Row, 5) = Format(Val(.Item(.Row, 4)) - Val(.Item(.Row, 3)), "0.00")
                        ' Blanking happens only after column 5 has been computed from the numbers,
                        ' so showing zeros as empty cells does not change the balance.
                        If Val(.Item(.Row, 5)) = 0 Then .Item(.Row, 5) = ""
                        If Val(.Item(.Row, 4)) = 0 Then .Item(.Row, 4) = ""
                        If Val(.Item(.Row, 3)) = 0 Then .Item(.Row, 3) = ""
                        .Item(.Row, 6) = Val(RdSal("Days") & "")
                    End While
                End With
                ' The summary path ends here and never reaches the bill lookup below.
                C1FlexGrid2.Visible = False
                Exit Sub
            End If

            ' Msf columns 7 and 0 hold the bill number and the bill date used to find the bill,
            ' first in DPurchase.
            sSql = "Select * from DPurchase where BillNo='" & Replace(Trim(.Item(.Row, 7)), "'", "''") & "' and Rdate='" & Replace(Trim(.Item(.Row, 0)), "'", "''") & "'"
            RdSal = SKDATA(sSql, TranCon)
            If RdSal.Read = True Then
                ' File number 1 is opened for output, so each click replaces the previous
                ' contents. Labels are padded so each colon falls after 12 characters: "RefNo"
                ' plus 7 spaces, "RecIssNo" plus 4, "YearControl" plus 1.
                FileOpen(1, SKCurDir + "\SupSalPrint.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
                PrintLine(1, "RefNo" & Space(7) & ":" & Val(RdSal("RefNo") & ""))
                PrintLine(1, "RecIssNo" & Space(4) & ":" & Val(RdSal("RecIssNo") & ""))
                PrintLine(1, "BillType" & Space(4) & ":I")
                PrintLine(1, "YearControl" & Space(1) & ":" & Trim(RdSal("YearControl") & ""))
                PrintLine(1, "BillDate" & Space(4) & ":" & Format(RdSal("RDate"), "dd/MMM/yyyy"))
                FileClose(1)
                RdSal.Close()
                ' The file and the reader are both closed before ViewShow is called.
                ViewShow()
            Else
                ' When there is no DPurchase match, Sales is tried with the same keys and the same
                ' file layout, then ViewShowS is called. With no match in either table, nothing
                ' further happens.
                RdSal.Close()
                sSql = "Select * from Sales where BillNo='" & Replace(Trim(.Item(.Row, 7)), "'", "''") & "' and Rdate='" & Replace(Trim(.Item(.Row, 0)), "'", "''") & "'"
                RdSal = SKDATA(sSql, TranCon)
                If RdSal.Read = True Then
                    FileOpen(1, SKCurDir + "\SupSalPrint.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
                    PrintLine(1, "RefNo" & Space(7) & ":" & Val(RdSal("RefNo") & ""))
                    PrintLine(1, "RecIssNo" & Space(4) & ":" & Val(RdSal("RecIssNo") & ""))
                    PrintLine(1, "BillType" & Space(4) & ":I")
                    PrintLine(1, "YearControl" & Space(1) & ":" & Trim(RdSal("YearControl") & ""))
                    PrintLine(1, "BillDate" & Space(4) & ":" & Format(RdSal("RDate"), "dd/MMM/yyyy"))
                    FileClose(1)
                    RdSal.Close()
                    ViewShowS()
                End If
            End If
        End With
    End Sub

End Class
