' When Enter is pressed in the party combo box, builds an outstanding statement for the party
' whose numeric code follows the backtick in the combo text. Ledger rows from Outstanding are
' folded into one grid row for each run of matching bill number, against-customer code and project
' code. Those rows are written to a per-node OutStandRec table, then read back sorted by date, so
' the grid shows only rows that still carry an amount. The totals boxes are filled in both passes,
' and the second pass overwrites the first. Finally, the party's name and address lines are loaded
' into LstName from the Customer table.
Imports System.Data.SqlClient
Partial Public Class frmSalary
    Inherits System.Windows.Forms.Form
    Private Sub CmbParty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbParty.KeyDown
        ' Only the Enter key triggers the statement; other keys pass through with no effect.
        If e.KeyCode = Keys.Enter Then

            Msf.Clear()
            Dim RDatePrevious As Date
            ' The code is the text after the first backtick: "ABC Traders`12" has the backtick at
            ' 12, so Mid from 13 yields "12" and Val gives 12. With no backtick InStr returns 0,
            ' so Mid starts at 1, and a name beginning with letters gives Val 0 and is rejected.
            If Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) = 0 Then
                MsgBox("Party Name Invalid")
                Exit Sub
            End If
            TxtTotCr.Text = ""
            TxtTotDr.Text = ""
            TxtTotBal.Text = ""
            Dim rsResult As SqlDataReader
            Dim StrSql, StrSql1, CurrbillNo As String
            Dim StrTemp As String
            ' Only bills whose R amounts minus all other amounts net to nonzero are fetched: a
            ' bill with R 500 and a non-R 500 sums to 0 and is dropped, while R 500 and non-R 200
            ' stays. Rows flagged de='Y' and blank bill numbers are excluded, and the ordering
            ' keeps each bill's entries adjacent for the folding below.
            StrSql = "Select * from Outstanding Where isnull(de,'')<>'Y' and CusCode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & " and Billno in(Select distinct Billno from outstanding where isnull(de,'')<>'Y'  and CusCode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & " group by billno having sum(case when reciss='R' then amount else -amount end)<>0) and isnull(Billno,'')<>'' Order by BillNo,Againstcuscode,RDate"
            rsResult = SKDATA(StrSql, TranCon)
            With Msf
                .Height = 220
                .Clear()
                .Rows.Count = 1
                ' Columns 7 to 9 carry the grouping keys and are hidden by zero width. Column 6
                ' gets a header but no values in either pass.
                .Cols.Count = 10
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = "RDate"
                .Item(.Row, 1) = "InvNo"
                .Item(.Row, 3) = "Payment"
                .Item(.Row, 4) = "Receipt"
                .Item(.Row, 5) = "Balance"
                .Item(.Row, 2) = "Days"
                .Item(.Row, 6) = "Credit"
                .Item(.Row, 7) = "BillNo"
                .Item(.Row, 8) = "AgainstCusCode"
                .Item(.Row, 9) = "ProjectCode"
                .Cols(7).Width = 0
                .Cols(8).Width = 0
                .Cols(9).Width = 0
                CurrbillNo = ""
                ' Because the query excludes blank bill numbers, the first record always differs
                ' from these starting keys and opens a grid row.
                StrAgainstCode = 0
                StrProjectCode = 0
                Do While rsResult.Read
                    ' A new grid row starts whenever the bill number (compared
                    ' case-insensitively), the against-customer code or the project code differs
                    ' from the previous record's. Consecutive records that match on all three add
                    ' into the same row.
                    If UCase(Trim(CurrbillNo)) <> UCase(Trim(rsResult!billno & "")) Or Val(StrAgainstCode) <> Val(Trim(rsResult!AgainstCusCode & "")) Or Val(StrProjectCode) <> Val(rsResult!ProjectCode & "") Then
                        ' RDatePrevious keeps the group's first date, converted from the formatted
                        ' text back to a Date, and Days is measured from it.
                        RDatePrevious = Format(rsResult!Rdate, "dd/MMM/yyyy")
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        RDatePrevious = Format(rsResult!Rdate, "dd/MMM/yyyy")
                        CurrbillNo = rsResult!billno & ""
                        .Item(.Row, 0) = Format(rsResult!RDate, "dd/MMM/yyyy")
                        .Item(.Row, 7) = rsResult!BillNo & ""
                        .Item(.Row, 8) = Val(rsResult!AgainstCuscode & "")
                        .Item(.Row, 9) = Val(rsResult!Projectcode & "")
                        .Item(.Row, 1) = rsResult!RecIssNo & ""
                        StrProjectCode = Val(Trim(rsResult!Projectcode & ""))
                        StrAgainstCode = Val(Trim(rsResult!againstcuscode & ""))
                    End If
                    ' RecIss 'R' adds to Receipt (column 4) and the credit total, and any other
                    ' value adds to Payment (column 3) and the debit total. For example, R 500
                    ' then non-R 200 on one bill give Receipt 500.00, Payment 200.00 and Balance
                    ' 300.00.
                    If UCase(Trim(rsResult!RecIss & "")) = "R" Then
                        .Item(.Row, 4) = Format(Val(.Item(.Row, 4)) + Val(rsResult!Amount & ""), "0.00")
                        TxtTotCr.Text = Format(Val(TxtTotCr.Text) + Val(rsResult!Amount & ""), "0.00")
                    Else
                        .Item(.Row, 3) = Format(Val(.Item(.Row, 3)) + Val(rsResult!Amount & ""), "0.00")
                        TxtTotDr.Text = Format(Val(TxtTotDr.Text) + Val(rsResult!Amount & ""), "0.00")
                    End If
                    .Item(.Row, 5) = Format(Val(.Item(.Row, 4)) - Val(.Item(.Row, 3)), "0.00")
                    ' Days counts from the group's first date to DtpTranDate, so 01/Jan to 31/Jan
                    ' gives 30. It is recomputed on every record but depends only on the first.
                    .Item(.Row, 2) = DateDiff(DateInterval.Day, RDatePrevious, DtpTranDate.Value)
                Loop
                TxtTotBal.Text = Format(Val(TxtTotCr.Text) - Val(TxtTotDr.Text), "0.00")
            End With
            ' The work table's name carries Node_Id, and SKCLEAR is given that name before the
            ' table is created afresh on each Enter.
            SKCLEAR("OutStandRec" & Trim(Node_Id), TranCon)
            SKCREATE("Create Table OutStandRec" & Trim(Node_Id) & "(Rno int identity(1,1),RDate smalldatetime,BillNo varchar(30),InvoiceNo varchar(30),CusName varchar(50),Cell Varchar(50),Address varchar(500),CusCode Decimal(20,5),Credit Decimal(15,2),Debit Decimal(15,2),Balance Decimal(15,2),Days int,AgainstCusCode decimal(20,5),ProjectCode int)", TranCon)
            With Msf
                Dim Rno As Long
                Dim StrId, StrFld As String
                ' Row 0 is the header, so copying starts at 1. Payment (column 3) is stored as
                ' Credit and Receipt (column 4) as Debit, and the read-back maps them back the
                ' same way, so the grid columns survive the round trip.
                For Rno = 1 To .Rows.Count - 1
                    .Row = Rno
                    StrFld = "RDate,"
                    ' RDate is written as the dd/MMM/yyyy text from column 0, and SQL Server
                    ' converts that literal to smalldatetime.
                    StrId = "'" & Trim(.Item(.Row, 0)) & "',"
                    StrFld = StrFld & "BillNo,"
                    ' Single quotes are doubled so that a quote in a bill or invoice number stays
                    ' inside the SQL literal.
                    StrId = StrId & "'" & Replace(Trim(.Item(.Row, 7)), "'", "''") & "',"
                    StrFld = StrFld & "AgainstCusCode,"
                    StrId = StrId & Val(.Item(.Row, 8)) & ","
                    StrFld = StrFld & "ProjectCode,"
                    StrId = StrId & Val(.Item(.Row, 9)) & ","
                    StrFld = StrFld & "InvoiceNo,"
                    StrId = StrId & "'" & Replace(Trim(.Item(.Row, 1)), "'", "''") & "',"
                    StrFld = StrFld & "Credit,"
                    StrId = StrId & Format(Val(.Item(.Row, 3)), "0.00") & ","
                    StrFld = StrFld & "Debit,"
                    StrId = StrId & Format(Val(.Item(.Row, 4)), "0.00") & ","
                    StrFld = StrFld & "Balance,"
                    StrId = StrId & Format(Val(.Item(.Row, 4)) - Val(.Item(.Row, 3)), "0.00") & ","
                    StrFld = StrFld & "Days"
                    StrId = StrId & Val(Trim(.Item(.Row, 2))) & ""
                    ' When SKCREATE returns False the procedure stops, leaving the first-pass grid
                    ' and first-pass totals on screen.
                    If SKCREATE("Insert into OutStandRec" & Trim(Node_Id) & "(" & StrFld & ") values (" & StrId & ")", TranCon) = False Then
                        MsgBox("Error Occured Kindly Retry")
                        Exit Sub
                    End If

                Next Rno
            End With
            ' The totals are cleared so that the second pass recomputes them from the stored rows.
            TxtTotCr.Text = ""
            TxtTotDr.Text = ""
            TxtTotBal.Text = ""
            ' Balance was stored as Debit minus Credit, so both tests become zero together and a
            ' row is skipped only when its net is zero. Sorting by RDate first turns the display
            ' into a date-ordered list.
            StrSql = "Select * from OutstandRec" & Trim(Node_Id) & "  where (isnull(credit,0)-isnull(debit,0)<>0 or isnull(Balance,0)<>0)  Order by  RDate,Againstcuscode,BillNo"
            rsResult = SKDATA(StrSql, TranCon)
            With Msf
                .Height = 220
                .Clear()
                .Rows.Count = 1
                .Cols.Count = 10
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = "RDate"
                .Item(.Row, 1) = "InvNo"
                .Item(.Row, 3) = "Payment"
                .Item(.Row, 4) = "Receipt"
                .Item(.Row, 5) = "Balance"
                .Item(.Row, 2) = "Days"
                .Item(.Row, 6) = "Credit"
                .Item(.Row, 7) = "BillNo"
                .Item(.Row, 8) = "AgainstCusCode"
                .Item(.Row, 9) = "ProjectCode"
                .Cols(7).Width = 0
                .Cols(8).Width = 0
                .Cols(9).Width = 0
                CurrbillNo = ""
                StrAgainstCode = 0
                StrProjectCode = 0
                Do While rsResult.Read
                    ' The same folding rule applies here, but now it acts on stored rows that are
                    ' ordered by date, so only adjacent rows with identical keys merge.
                    If UCase(Trim(CurrbillNo)) <> UCase(Trim(rsResult!billno & "")) Or Val(StrAgainstCode) <> Val(Trim(rsResult!AgainstCusCode & "")) Or Val(StrProjectCode) <> Val(rsResult!ProjectCode & "") Then
                        RDatePrevious = Format(rsResult!Rdate, "dd/MMM/yyyy")
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        RDatePrevious = Format(rsResult!Rdate, "dd/MMM/yyyy")
                        CurrbillNo = rsResult!billno & ""
                        .Item(.Row, 0) = Format(rsResult!RDate, "dd/MMM/yyyy")
                        .Item(.Row, 7) = Trim(rsResult!BillNo & "")
                        .Item(.Row, 8) = Val(rsResult!AgainstCuscode & "")
                        .Item(.Row, 9) = Val(rsResult!Projectcode & "")
                        .Item(.Row, 1) = Trim(rsResult!InvoiceNo & "")
                        StrProjectCode = Val(Trim(rsResult!Projectcode & ""))
                        StrAgainstCode = Val(Trim(rsResult!AgainstCusCode & ""))
                    End If
                    ' Debit (the stored Receipt) goes back to column 4 and Credit (the stored
                    ' Payment) to column 3, matching the first pass.
                    .Item(.Row, 4) = Format(Val(.Item(.Row, 4)) + Val(rsResult!Debit & ""), "0.00")
                    TxtTotCr.Text = Format(Val(TxtTotCr.Text) + Val(rsResult!Debit & ""), "0.00")
                    .Item(.Row, 3) = Format(Val(.Item(.Row, 3)) + Val(rsResult!Credit & ""), "0.00")
                    TxtTotDr.Text = Format(Val(TxtTotDr.Text) + Val(rsResult!Credit & ""), "0.00")
                    .Item(.Row, 5) = Format(Val(.Item(.Row, 4)) - Val(.Item(.Row, 3)), "0.00")
                    ' Zeros are blanked only after Balance is computed. Val of a blank cell is 0,
                    ' so any later record merged into this row still sums correctly.
                    If Val(.Item(.Row, 3)) = 0 Then .Item(.Row, 3) = ""
                    If Val(.Item(.Row, 4)) = 0 Then .Item(.Row, 4) = ""
                    If Val(.Item(.Row, 5)) = 0 Then .Item(.Row, 5) = ""
                    ' Days comes from the stored value rather than being recomputed against
                    ' DtpTranDate.
                    .Item(.Row, 2) = Val(rsResult!Days & "")
                    .TopRow = 1
                Loop
                TxtTotBal.Text = Format(Val(TxtTotCr.Text) - Val(TxtTotDr.Text), "0.00")
            End With
            With LstName
                .Items.Clear()
                .Clear()
                ' Customer details are read over MainCon, while the ledger data above came from
                ' TranCon.
                rsResult = SKDATA("select * from Customer where cuscode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))), MainCon)
                R = 0
                Do While rsResult.Read
                    .Clear()
                    ' Each record clears the list view and sets its single column header to the
                    ' customer name, so if several rows match, only the last one's name and lines
                    ' remain.
                    .Columns.Add(IIf(rsResult!cusname & "" = "", "", rsResult!cusname), 500, HorizontalAlignment.Left)
                    StrTemp = ""
                    ' Each field is added as a separate line only when it is non-blank after
                    ' trimming, in the fixed order shown.
                    StrTemp = IIf(rsResult!sof & "" = "", "", rsResult!sof)
                    If Not Trim(StrTemp) = "" Then .Items.Add(Trim(StrTemp))
                    StrTemp = ""
                    StrTemp = IIf(rsResult!cof & "" = "", "", rsResult!cof)
                    If Not Trim(StrTemp) = "" Then .Items.Add(Trim(StrTemp))
                    StrTemp = ""
                    StrTemp = IIf(rsResult!doorno & "" = "", "", rsResult!doorno)
                    If Not Trim(StrTemp) = "" Then .Items.Add(Trim(StrTemp))
                    StrTemp = ""
                    StrTemp = IIf(rsResult!add1 & "" = "", "", rsResult!add1)
                    If Not Trim(StrTemp) = "" Then .Items.Add(Trim(StrTemp))
                    StrTemp = ""
                    StrTemp = IIf(rsResult!add2 & "" = "", "", rsResult!add2)
                    If Not Trim(StrTemp) = "" Then .Items.Add(Trim(StrTemp))
                    StrTemp = ""
                    StrTemp = IIf(rsResult!add3 & "" = "", "", rsResult!add3)
                    If Not Trim(StrTemp) = "" Then .Items.Add(Trim(StrTemp))
                    StrTemp = ""
                    StrTemp = IIf(rsResult!area & "" = "", "", rsResult!area)
                    If Not Trim(StrTemp) = "" Then .Items.Add(Trim(StrTemp))
                    StrTemp = ""
                    ' City and pincode share one line separated by spaces. The line is skipped
                    ' only when both are blank, because trimming removes the spacer.
                    StrTemp = IIf(rsResult!city & "" = "", "", rsResult!city) & "   " & IIf(rsResult!pincode & "" = "", "", rsResult!pincode)
                    If Not Trim(StrTemp) = "" Then .Items.Add(Trim(StrTemp))
                    StrTemp = ""
                    StrTemp = IIf(rsResult!phone & "" = "", "", rsResult!phone)
                    If Not Trim(StrTemp) = "" Then .Items.Add(Trim(StrTemp))
                    StrTemp = ""
                    StrTemp = IIf(rsResult!cell & "" = "", "", rsResult!cell)
                    If Not Trim(StrTemp) = "" Then .Items.Add(Trim(StrTemp))
                    R = R + 1
                Loop
                ' R counts the customer records read; when there are none the message appears, but
                ' the outstanding grid already built stays on screen.
                If R = 0 Then MsgBox("Party Name Invalid")

                rsResult.Close()
            End With
            ViewState = True
            ' The grid's current cell is set to row 1, column 6, the Credit column.
            Msf.Row = 1
            Msf.Col = 6
        End If
    End Sub
End Class
