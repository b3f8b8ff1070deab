' Builds the outstanding report for the party chosen in CmbParty and fills a popup list with that
' party's name and address. Every query uses a customer code parsed from the text after the
' backtick in the combo text. With ChkTransaction ticked, the grid shows an opening-balance row
' and then each transaction in the date range, one per row. Otherwise it shows only bills with a
' nonzero net balance, one row per bill, and passes them through a scratch table named OutStand
' plus Node_Id so they can be re-sorted by date. TxtTotCr and TxtTotDr are added to as rows are
' read, and TxtTotBal is set from them last.
Imports System.Data.SqlClient
Imports System.Math
Imports C1.Win.C1FlexGrid

Partial Public Class FrmOutStandingReport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds the grid Msf and the list LstName from scratch each time the selection changes.
    ''' </summary>
    Private Sub CmbParty_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbParty.SelectedIndexChanged
        Dim BilDate As Date
        Dim DR As SqlDataReader
        Dim BN As String
        Dim Str1, Str2 As String
        Dim I As Long
        ' ViewState is reset before validation, so it is False even when the party is rejected
        ' below.
        ViewState = False
        ' The code is everything after the first backtick, e.g. "ABC`125" gives 125. Without a
        ' backtick InStr returns 0, so the whole text is parsed, and text that starts with a
        ' non-digit gives 0, which is rejected here.
        If Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) = 0 Then
            MsgBox("Party Name Invalid")
            CmbParty.Focus()
            Exit Sub
        End If
        ' Both modes add into these boxes with Val(), which reads "" as 0, so the boxes must start
        ' empty.
        TxtTotCr.Text = ""
        TxtTotDr.Text = ""
        TxtTotBal.Text = ""
        If ChkTransaction.Checked = True Then
            Str2 = "Select 0 Sno,0 RecIssNo,o.cuscode,'' BillNo,'' invoiceno,'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' rdate,(case when sum(case when o.reciss='R' then o.amount else -o.amount end)>0 then 'R' else 'I' end) reciss,(case when sum(case when o.reciss='R' then o.amount else -o.amount end)>0 then sum(case when o.reciss='R' then o.amount else -o.amount end) else sum(case when o.reciss='R' then o.amount else -o.amount end)*-1 end) Amount,'Opening' CusName" & _
            ",C.DoorNo,C.Add1,C.Add2,C.Add3,C.Area,C.City,C.Pincode,C.Phone,C.Cell from Outstanding o left join " & MAINDB & ".Dbo.Customer C on C.Cuscode=O.Cuscode Where rdate <'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and isnull(o.de,'')<>'Y' and isnull(c.de,'')<>'Y' and o.CusCode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & " and isnull(Billno,'')<>'' group by C.CusName,C.DoorNo,C.Add1,C.Add2,C.Add3,C.Area,C.City,C.Pincode,C.Phone,C.Cell,o.cuscode "
            ' Order by RDate puts the opening row among the from-date entries, and ties on that
            ' date are broken by BillNo, where its empty BillNo sorts first.
            Str1 = Str2 & " union all Select 1 Sno,o.RecIssNo,o.cuscode,o.BillNo,o.invoiceno,o.rdate,o.reciss,o.amount,C.CusName" & _
            ",C.DoorNo,C.Add1,C.Add2,C.Add3,C.Area,C.City,C.Pincode,C.Phone,C.Cell from Outstanding o left join " & MAINDB & ".Dbo.Customer C on C.Cuscode=O.Cuscode Where rdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(o.de,'')<>'Y' and isnull(c.de,'')<>'Y' and o.CusCode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & " and isnull(Billno,'')<>'' Order by  RDate,BillNo"
        Else
            ' Only entries of bills whose signed total is not zero are fetched, and no date range
            ' applies. Ordering by BillNo keeps each bill's entries adjacent, which the grouping
            ' loop below depends on.
            Str1 = "Select O.*,C.CusName" & _
            ",C.DoorNo,C.Add1,C.Add2,C.Add3,C.Area,C.City,C.Pincode,C.Phone,C.Cell from Outstanding o left join " & MAINDB & ".Dbo.Customer C on C.Cuscode=O.Cuscode Where isnull(o.de,'')<>'Y' and isnull(c.de,'')<>'Y' and o.CusCode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & " and Billno in(Select distinct Billno from outstanding where isnull(de,'')<>'Y'  and CusCode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & " group by billno having sum(case when reciss='R' then amount else -amount end)<>0) and isnull(Billno,'')<>'' Order by  BillNo,RDate"
        End If
        ' The reader is closed after each pass, before TranCon is used for the next command.
        DR = SKDATA(Str1, TranCon)
        With Msf
            .Clear()
            ' Row 0 is the header and data starts at row 1. Columns 7, 9 and 10 get zero width, so
            ' they are hidden but still read back when the scratch table is written.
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
            BN = ""
            If ChkTransaction.Checked = True Then
                While DR.Read = True
                    ' The formatted string converts back to a Date with no time part, so Days
                    ' counts whole calendar days.
                    BilDate = Format(DR("Rdate"), "dd/MMM/yyyy")
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    BilDate = Format(DR("Rdate"), "dd/MMM/yyyy")
                    BN = DR("billno") & ""
                    .Item(.Row, 0) = Format(DR("RDate"), "dd/MMM/yyyy")
                    .Item(.Row, 7) = Mid(DR("BillNo") & "", 1, 30)
                    ' InvNo falls back to RecIssNo when the invoice number is blank.
                    .Item(.Row, 8) = Mid(IIf(Trim(DR("InvoiceNo") & "") = "", Trim(DR("recissno") & ""), Trim(DR("InvoiceNo") & "")), 1, 30)
                    .Item(.Row, 2) = Mid(DR("CusName") & "", 1, 49)
                    .Item(.Row, 9) = Mid(Trim(DR("Cell") & " ") & Trim(DR("Phone") & " "), 1, 49)
                    .Item(.Row, 10) = Mid(Trim(DR("DoorNo") & " ") & Trim(DR("Add1") & " ") & Trim(DR("Add2") & " ") & Trim(DR("Add3") & " ") & Trim(DR("Area") & " ") & Trim(DR("City") & " ") & Trim(DR("Pincode") & " "), 1, 499)
                    .Item(.Row, 1) = DR("CusCode") & ""
                    ' R entries go to Receipt (column 4) and TxtTotCr, and any other code goes to
                    ' Payment (column 3) and TxtTotDr.
                    If UCase(Trim(DR("RecIss") & "")) = "R" Then
                        .Item(.Row, 4) = Format(Val(.Item(.Row, 4)) + Val(DR("Amount") & ""), "0.00")
                        TxtTotCr.Text = Format((Val(TxtTotCr.Text) + Val(DR("Amount") & "")), "0.00")
                    Else
                        .Item(.Row, 3) = Format(Val(.Item(.Row, 3)) + Val(DR("Amount") & ""), "0.00")
                        TxtTotDr.Text = Format((Val(TxtTotDr.Text) + Val(DR("Amount") & "")), "0.00")
                    End If
                    ' Each row holds one entry here, so Balance is its own receipt minus payment,
                    ' e.g. a payment of 300 gives -300.00.
                    .Item(.Row, 5) = Format((Val(.Item(.Row, 4)) - Val(.Item(.Row, 3))), "0.00")
                    ' Days runs from the entry date to DtpTranDate, e.g. 01/Mar to 31/Mar gives
                    ' 30. An entry dated after DtpTranDate gives a negative count.
                    .Item(.Row, 6) = DateDiff(DateInterval.Day, BilDate, DtpTranDate.Value)
                End While
                ' TxtTotBal for this mode is set only at the very end of the method.
                DR.Close()
            Else
                While DR.Read = True
                    ' A new grid row starts only when the bill number changes, compared trimmed
                    ' and case-insensitively. Later entries of the same bill add into the current
                    ' row, which keeps the date, details and Days of the bill's earliest entry.
                    If UCase(Trim(BN)) <> UCase(Trim(DR("billno") & "")) Then
                        BilDate = Format(DR("Rdate"), "dd/MMM/yyyy")
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        BilDate = Format(DR("Rdate"), "dd/MMM/yyyy")
                        BN = DR("billno") & ""
                        .Item(.Row, 0) = Format(DR("RDate"), "dd/MMM/yyyy")
                        ' These text lengths (30, 49 and 499) keep the values within the varchar
                        ' sizes of the scratch table created below.
                        .Item(.Row, 7) = Mid(DR("BillNo") & "", 1, 30)
                        .Item(.Row, 8) = Mid(IIf(Trim(DR("InvoiceNo") & "") = "", Trim(DR("recissno") & ""), Trim(DR("InvoiceNo") & "")), 1, 30)
                        .Item(.Row, 2) = Mid(DR("CusName") & "", 1, 49)
                        .Item(.Row, 9) = Mid(Trim(DR("Cell") & " ") & Trim(DR("Phone") & " "), 1, 49)
                        .Item(.Row, 10) = Mid(Trim(DR("DoorNo") & " ") & Trim(DR("Add1") & " ") & Trim(DR("Add2") & " ") & Trim(DR("Add3") & " ") & Trim(DR("Area") & " ") & Trim(DR("City") & " ") & Trim(DR("Pincode") & " "), 1, 499)
                        .Item(.Row, 1) = DR("CusCode") & ""
                    End If
                    If UCase(Trim(DR("RecIss") & "")) = "R" Then
                        .Item(.Row, 4) = Format(Val(.Item(.Row, 4)) + Val(DR("Amount") & ""), "0.00")
                        TxtTotCr.Text = Format((Val(TxtTotCr.Text) + Val(DR("Amount") & "")), "0.00")
                    Else
                        .Item(.Row, 3) = Format(Val(.Item(.Row, 3)) + Val(DR("Amount") & ""), "0.00")
                        TxtTotDr.Text = Format((Val(TxtTotDr.Text) + Val(DR("Amount") & "")), "0.00")
                    End If
                    ' Balance is recomputed after every entry, so it ends as the bill's net. E.g.
                    ' I 1000 then R 400 leaves Payment 1000.00, Receipt 400.00 and Balance
                    ' -600.00.
                    .Item(.Row, 5) = Format((Val(.Item(.Row, 4)) - Val(.Item(.Row, 3))), "0.00")
                    .Item(.Row, 6) = DateDiff(DateInterval.Day, BilDate, DtpTranDate.Value)
                End While
                DR.Close()
                ' Appending Node_Id gives each node its own scratch table, which is cleared and
                ' recreated on every reload.
                SKCLEAR("OutStand" & Trim(Node_Id), TranCon)
                SKCREATE("Create Table OutStand" & Trim(Node_Id) & "(Rno int identity(1,1),RDate smalldatetime,BillNo varchar(30),InvoiceNo varchar(30),CusName varchar(50),Cell Varchar(50),Address varchar(500),CusCode Decimal(20,5),Credit Decimal(15,2),Debit Decimal(15,2),Balance Decimal(15,2),Days int)", TranCon)
                With Msf
                    ' Each data row becomes one insert. Text values have single quotes doubled so
                    ' they stay inside their SQL literals.
                    For I = 1 To .Rows.Count - 1
                        .Row = I
                        Str1 = "RDate,"
                        Str2 = "'" & Trim(.Item(.Row, 0)) & "',"
                        Str1 = Str1 & "BillNo,"
                        Str2 = Str2 & "'" & Replace(Trim(.Item(.Row, 7)), "'", "''") & "',"
                        Str1 = Str1 & "InvoiceNo,"
                        Str2 = Str2 & "'" & Replace(Trim(.Item(.Row, 8)), "'", "''") & "',"
                        Str1 = Str1 & "CusName,"
                        Str2 = Str2 & "'" & Replace(Trim(.Item(.Row, 2)), "'", "''") & "',"
                        Str1 = Str1 & "Cell,"
                        Str2 = Str2 & "'" & Replace(Trim(.Item(.Row, 9)), "'", "''") & "',"
                        Str1 = Str1 & "Address,"
                        Str2 = Str2 & "'" & Replace(Trim(.Item(.Row, 10)), "'", "''") & "',"
                        Str1 = Str1 & "CusCode,"
                        Str2 = Str2 & Val(Trim(.Item(.Row, 1))) & ","
                        Str1 = Str1 & "Credit,"
                        ' Credit stores the Payment column and Debit stores the Receipt column.
                        ' The reload below reads them back into those same grid columns.
                        Str2 = Str2 & Format(Val(.Item(.Row, 3)), "0.00") & ","
                        Str1 = Str1 & "Debit,"
                        Str2 = Str2 & Format(Val(.Item(.Row, 4)), "0.00") & ","
                        Str1 = Str1 & "Balance,"
                        Str2 = Str2 & Format(Val(.Item(.Row, 4)) - Val(.Item(.Row, 3)), "0.00") & ","
                        Str1 = Str1 & "Days"
                        Str2 = Str2 & Val(Trim(.Item(.Row, 6))) & ""
                        ' A failed insert ends the method here. The grid keeps the per-bill rows
                        ' in bill order, and the popup list is not refreshed.
                        If SKCREATE("Insert into OutStand" & Trim(Node_Id) & "(" & Str1 & ") values (" & Str2 & ")", TranCon) = False Then
                            MsgBox("Error Occured Kindly Retry")
                            Exit Sub
                        End If
                    Next
                End With
                ' The totals are cleared and rebuilt from the scratch table, so the first pass's
                ' sums are discarded.
                TxtTotCr.Text = ""
                TxtTotDr.Text = ""
                TxtTotBal.Text = ""
                ' Re-reading the scratch table puts the per-bill rows in date order instead of
                ' bill-number order.
                Str1 = "Select * from Outstand" & Trim(Node_Id) & "  Order by  RDate,BillNo"
                DR = SKDATA(Str1, TranCon)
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
                    BN = ""
                    While DR.Read = True
                        ' Bill numbers are already unique in the scratch table, so each row
                        ' normally starts its own grid row.
                        If UCase(Trim(BN)) <> UCase(Trim(DR("billno") & "")) Then
                            BilDate = Format(DR("Rdate"), "dd/MMM/yyyy")
                            .Rows.Count = .Rows.Count + 1
                            .Row = .Rows.Count - 1
                            BilDate = Format(DR("Rdate"), "dd/MMM/yyyy")
                            BN = DR("billno") & ""
                            .Item(.Row, 0) = Format(DR("RDate"), "dd/MMM/yyyy")
                            .Item(.Row, 7) = Trim(DR("BillNo") & "")
                            .Item(.Row, 8) = Trim(DR("InvoiceNo") & "")
                            .Item(.Row, 2) = Trim(DR("CusName") & "")
                            .Item(.Row, 9) = Trim(DR("Cell") & " ")
                            .Item(.Row, 10) = Trim(DR("Address") & " ")
                            .Item(.Row, 1) = Val(DR("CusCode") & "")
                        End If
                        .Item(.Row, 4) = Format(Val(.Item(.Row, 4)) + Val(DR("Debit") & ""), "0.00")
                        TxtTotCr.Text = Format((Val(TxtTotCr.Text) + Val(DR("Debit") & "")), "0.00")
                        .Item(.Row, 3) = Format(Val(.Item(.Row, 3)) + Val(DR("Credit") & ""), "0.00")
                        TxtTotDr.Text = Format((Val(TxtTotDr.Text) + Val(DR("Credit") & "")), "0.00")
                        .Item(.Row, 5) = Format((Val(.Item(.Row, 4)) - Val(.Item(.Row, 3))), "0.00")
                        ' Zero amounts are blanked only after the balance has been computed from
                        ' them. Later Val() calls read the blanks back as 0.
                        If Val(.Item(.Row, 5)) = 0 Then .Item(.Row, 5) = ""
                        If Val(.Item(.Row, 4)) = 0 Then .Item(.Row, 4) = ""
                        If Val(.Item(.Row, 3)) = 0 Then .Item(.Row, 3) = ""
                        ' Days is copied from the stored value, not recomputed against
                        ' DtpTranDate.
                        .Item(.Row, 6) = Val(DR("Days") & "")
                    End While
                    DR.Close()
                End With
                ' TxtTotCr holds the receipts and TxtTotDr the payments, so a positive balance
                ' means receipts exceed payments, e.g. 1500.00 - 900.00 gives 600.00.
                TxtTotBal.Text = Format(Val(TxtTotCr.Text) - Val(TxtTotDr.Text), "0.00")
            End If
        End With
        '----------------------------Popup Address-----------------------------------------------------
        With LstName
            ' Both the items and the columns are removed before the popup is rebuilt for the new
            ' party.
            .Items.Clear()
            .Clear()
            ' The customer row comes from MainCon. DealerSeal is taken from the first matching
            ' AcHeadMaster row in TRANDB.
            DR = SKDATA("select *,(select Top 1 DealerSeal from " & TRANDB & ".Dbo.AcHeadMaster where CusCode=D.CusCode) DealerSeal from Customer D where cuscode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & "", MainCon)
            ' R counts the customer rows found, and zero triggers the invalid-party message after
            ' the loop.
            R = 0
            While DR.Read = True
                ' Because Clear runs inside the loop, only the last customer row's lines remain if
                ' several rows match.
                .Clear()
                ' The customer name becomes the single column header, 500 wide.
                .Columns.Add(IIf((DR("cusname") & "") = "", "", DR("cusname")), 500, HorizontalAlignment.Left)
                Str1 = ""
                Str1 = IIf((DR("DealerSeal") & "") = "", "", DR("DealerSeal"))
                ' Each non-blank field becomes one line, in this order: DealerSeal, sof, cof, door
                ' number, three address lines, area, city with pincode, phone, cell.
                If Trim(Str1) <> "" Then .Items.Add(Trim(Str1))
                Str1 = ""
                Str1 = IIf((DR("sof") & "") = "", "", DR("sof"))
                If Trim(Str1) <> "" Then .Items.Add(Trim(Str1))
                Str1 = ""
                Str1 = IIf((DR("cof") & "") = "", "", DR("cof"))
                If Trim(Str1) <> "" Then .Items.Add(Trim(Str1))
                Str1 = ""
                Str1 = IIf((DR("doorno") & "") = "", "", DR("doorno"))
                If Trim(Str1) <> "" Then .Items.Add(Trim(Str1))
                Str1 = ""
                Str1 = IIf((DR("add1") & "") = "", "", DR("add1"))
                If Trim(Str1) <> "" Then .Items.Add(Trim(Str1))
                Str1 = ""
                Str1 = IIf((DR("add2") & "") = "", "", DR("add2"))
                If Trim(Str1) <> "" Then .Items.Add(Trim(Str1))
                Str1 = ""
                Str1 = IIf((DR("add3") & "") = "", "", DR("add3"))
                If Trim(Str1) <> "" Then .Items.Add(Trim(Str1))
                Str1 = ""
                Str1 = IIf((DR("area") & "") = "", "", DR("area"))
                If Trim(Str1) <> "" Then .Items.Add(Trim(Str1))
                Str1 = ""
                ' City and pincode share one line, separated by three spaces. When both are blank,
                ' Trim leaves "" and the line is skipped.
                Str1 = IIf((DR("city") & "") = "", "", DR("city")) & "   " & IIf((DR("pincode") & "") = "", "", DR("pincode"))
                If Trim(Str1) <> "" Then .Items.Add(Trim(Str1))
                Str1 = ""
                Str1 = IIf((DR("phone") & "") = "", "", DR("phone"))
                If Trim(Str1) <> "" Then .Items.Add(Trim(Str1))
                Str1 = ""
                Str1 = IIf((DR("cell") & "") = "", "", DR("cell"))
                If Trim(Str1) <> "" Then .Items.Add(Trim(Str1))
                R = R + 1
            End While
            ' This check runs after the grid has already been filled, so an unknown code still
            ' shows the grid before the message.
            If R = 0 Then MsgBox("Party Name Invalid")
            DR.Close()
        End With
        '----------------------------Popup Address-----------------------------------------------------
        TxtTotBal.Text = Format(Val(TxtTotCr.Text) - Val(TxtTotDr.Text), "0.00")
    End Sub

End Class
