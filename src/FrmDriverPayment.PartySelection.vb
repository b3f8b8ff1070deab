' Loads the outstanding position of the party picked in CmbParty. It shows the party's ten latest
' issue entries in Msf1, then groups the party's unsettled bill entries into Msf by bill,
' against-code and project. The grouped rows are written to a scratch table named after Node_Id
' and read back with zero rows filtered out, so Msf is rebuilt a second time from that table. The
' handler then fills LstName with the customer's name and address lines. Along the way it shares
' StrAgainstCode, StrProjectCode, R and the three total text boxes with the rest of the form.
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Management
Imports System.IO.IsolatedStorage
Imports System.Security
Imports System.Security.Permissions
Imports C1.Win.C1FlexGrid

Partial Public Class FrmDriverPayment
    Inherits System.Windows.Forms.Form

    Private Sub CmbParty_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbParty.SelectedIndexChanged
        Dim RDate As Date
        ViewState = False
        ' The party code is the text after the first backtick, so "Ravi`125" gives 125. With no
        ' backtick InStr returns 0, Mid starts at 1 and a plain name gives 0, so the handler
        ' leaves early with the grids and totals unchanged.
        If Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) = 0 Then Exit Sub
        Dim Str_Val As String
        TxtTotCr.Text = ""
        TxtTotDr.Text = ""
        TxtTotBal.Text = ""
        ' Takes the ten most recent issue ('I') entries, newest first, and skips rows marked
        ' de='Y'.
        Str_Val = "Select top 10 convert(varchar, Rdate, 103) R_Date,Amount from Outstanding Where isnull(de,'')<>'Y' and CusCode=" & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) & " and RecIss='I' Order by RDate desc"
        Dim Conn As New SqlClient.SqlConnection
        Conn.ConnectionString = TranStr
        Conn.Open()
        Dim Sda As SqlDataAdapter = New SqlDataAdapter(Str_Val, Conn)
        Dim Sdf As New DataSet
        Sda.Fill(Sdf, "SKOutStandVi" & Node_Id)
        Conn.Dispose()
        With Msf1
            .Visible = True
            .DataSource = Nothing
            .DataSource = Sdf.Tables("SKOutStandVi" & Node_Id)
            .Refresh()
        End With

        ' Keeps every live entry of those bills that have at least one DRI-flagged row for this
        ' customer and whose receipts minus issues are not zero. The sort by BillNo,
        ' AgainstCusCode and RDate puts each group's entries next to one another for the loop
        ' below.
        Str_Val = "Select * from Outstanding Where isnull(de,'')<>'Y' and CusCode=" & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) & _
            " and Billno in(Select distinct Billno from outstanding where isnull(de,'')<>'Y'   and Billno in(select distinct BillNo from OutStanding where isnull(de,'')<>'Y'  and isnull(flag,'')='DRI' and CusCode=" & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) & ") and CusCode=" & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) & "" & _
            " group by billno having sum(case when reciss='R' then amount else -amount end)<>0) and isnull(Billno,'')<>'' Order by BillNo,Againstcuscode,RDate"
        Dim DT As SqlDataReader
        DT = SKDATA(Str_Val, TranCon)
        With Msf
            .Clear()
            .Rows.Count = 1
            ' Columns 7 to 9 hold the grouping keys and are hidden by zero widths further down.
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

            .Width = 750
            .Cols(1).Width = 100
            .Cols(2).Width = 50
            .Cols(7).Width = 0
            .Cols(8).Width = 0
            .Cols(9).Width = 0

            Dim PBillNo As String = ""
            ' The keys are reset so that the first record always opens a new row. Empty bill
            ' numbers are excluded by the query, so PBillNo "" never matches.
            StrAgainstCode = 0
            StrProjectCode = 0
            Do While DT.Read
                ' A new grid row starts whenever the bill number (compared case-insensitively),
                ' the against-code or the project code changes. For example, records (B1,5,0),
                ' (B1,5,0), (B1,7,0) make two rows.
                If UCase(Trim(PBillNo)) <> UCase(Trim(DT.Item("billno") & "")) Or Val(StrAgainstCode) <> Val(Trim(DT.Item("AgainstCusCode") & "")) Or Val(StrProjectCode) <> Val(DT.Item("ProjectCode") & "") Then
                    RDate = Format(DT.Item("Rdate"), "dd/MMM/yyyy")
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    ' RDate keeps the first date of the group, and Days is counted from that date.
                    RDate = Format(DT.Item("Rdate"), "dd/MMM/yyyy")
                    PBillNo = DT.Item("billno") & ""
                    .Item(.Row, 0) = Format(DT.Item("RDate"), "dd/MMM/yyyy")
                    .Item(.Row, 7) = DT.Item("BillNo") & ""
                    .Item(.Row, 8) = Val(DT.Item("AgainstCuscode") & "")
                    .Item(.Row, 9) = Val(DT.Item("Projectcode") & "")

                    ' Falls back to RecIssNo when the row has no invoice number.
                    .Item(.Row, 1) = IIf(Trim(DT.Item("InvoiceNo") & "") = "", Trim(DT.Item("RecIssNo") & ""), Trim(DT.Item("InvoiceNo") & ""))

                    StrAgainstCode = Val(Trim(DT.Item("againstcuscode") & ""))
                    StrProjectCode = Val(Trim(DT.Item("Projectcode") & ""))
                End If
                ' 'R' amounts are added to Receipt and TxtTotCr, and all others go to Payment and
                ' TxtTotDr. For example, R 500 and I 800 in one group give Receipt 500.00, Payment
                ' 800.00 and Balance -300.00.
                If UCase(Trim(DT.Item("RecIss") & "")) = "R" Then
                    .Item(.Row, 4) = Format(Val(.Item(.Row, 4)) + Val(DT.Item("Amount") & ""), "0.00")
                    TxtTotCr.Text = Format(Val(TxtTotCr.Text) + Val(DT.Item("Amount") & ""), "0.00")
                Else
                    .Item(.Row, 3) = Format(Val(.Item(.Row, 3)) + Val(DT.Item("Amount") & ""), "0.00")
                    TxtTotDr.Text = Format(Val(TxtTotDr.Text) + Val(DT.Item("Amount") & ""), "0.00")
                End If
                .Item(.Row, 5) = Format(Val(.Item(.Row, 4)) - Val(.Item(.Row, 3)), "0.00")
                ' The day count runs from the group's first date to DtpTranDate, and it is
                ' rewritten on every record of the group.
                .Item(.Row, 2) = DateDiff(DateInterval.Day, RDate, DtpTranDate.Value)
            Loop
        End With

        Call SKCLEAR("OutStandPay" & Trim(Node_Id), TranCon)
        ' The table name ends in Node_Id, which keeps the scratch rows of different nodes apart.
        Call SKCREATE("Create Table OutStandPay" & Trim(Node_Id) & "(Rno int identity(1,1),RDate smalldatetime,BillNo varchar(30),InvoiceNo varchar(30),CusName varchar(50),Cell Varchar(50),Address varchar(500),CusCode Decimal(20,5),Credit Decimal(15,2),Debit Decimal(15,2),Balance Decimal(15,2),Days int,AgainstCusCode decimal(20,5),ProjectCode int)", TranCon)

        With Msf
            ' Row 0 is the header and is skipped.
            For I As Long = 1 To .Rows.Count - 1
                .Row = I
                Dim Fld_Name As String = "RDate,"
                Str_Val = "'" & Trim(.Item(.Row, 0)) & "',"

                Fld_Name = Fld_Name & "BillNo,"
                ' Single quotes are doubled so that the bill number stays inside its SQL literal.
                Str_Val = Str_Val & "'" & Replace(Trim(.Item(.Row, 7)), "'", "''") & "',"

                Fld_Name = Fld_Name & "AgainstCusCode,"
                Str_Val = Str_Val & Val(.Item(.Row, 8)) & ","

                Fld_Name = Fld_Name & "ProjectCode,"
                Str_Val = Str_Val & Val(.Item(.Row, 9)) & ","

                Fld_Name = Fld_Name & "InvoiceNo,"
                Str_Val = Str_Val & "'" & Replace(Trim(.Item(.Row, 1)), "'", "''") & "',"

                Fld_Name = Fld_Name & "Credit,"
                ' Payment (col 3) is stored as Credit and Receipt (col 4) as Debit. The second
                ' pass reads them back the same way round.
                Str_Val = Str_Val & Format(Val(.Item(.Row, 3)), "0.00") & ","

                Fld_Name = Fld_Name & "Debit,"
                Str_Val = Str_Val & Format(Val(.Item(.Row, 4)), "0.00") & ","

                Fld_Name = Fld_Name & "Balance,"
                ' The balance is stored as Receipt minus Payment, the same as grid column 5.
                Str_Val = Str_Val & Format(Val(.Item(.Row, 4)) - Val(.Item(.Row, 3)), "0.00") & ","

                Fld_Name = Fld_Name & "Days"
                Str_Val = Str_Val & Val(Trim(.Item(.Row, 2))) & ""
                ' The first insert that fails stops the handler, leaving Msf and the totals from
                ' the first pass on screen.
                If SKCREATE("Insert into OutStandPay" & Trim(Node_Id) & "(" & Fld_Name & ") values (" & Str_Val & ")", TranCon) = False Then MsgBox("Error Occured Kindly Retry") : Exit Sub
            Next
        End With
        ' The totals are summed again by the second pass, so they are cleared here.
        TxtTotCr.Text = "" : TxtTotDr.Text = "" : TxtTotBal.Text = ""
        ' Drops groups whose figures net to zero, and now orders by date first.
        Str_Val = "Select * from OutstandPay" & Trim(Node_Id) & "  where (isnull(credit,0)-isnull(debit,0)<>0 or isnull(Balance,0)<>0)  Order by  RDate,BillNo,Againstcuscode"
        DT = SKDATA(Str_Val, TranCon)
        With Msf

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
            .Item(.Row, 8) = "AgainstCusCode"
            .Item(.Row, 9) = "ProjectCode"
            .Cols(7).Width = 0
            .Cols(8).Width = 0
            .Cols(9).Width = 0

            .Width = 750
            .Cols(1).Width = 100
            .Cols(2).Width = 50

            Dim PBillNo As String = ""
            StrAgainstCode = 0
            StrProjectCode = 0
            Do While DT.Read
                ' Each scratch row is already one group. Rows merge only when consecutive records
                ' share all three keys.
                If UCase(Trim(PBillNo)) <> UCase(Trim(DT.Item("billno") & "")) Or Val(StrAgainstCode) <> Val(Trim(DT.Item("AgainstCusCode") & "")) Or Val(StrProjectCode) <> Val(DT.Item("ProjectCode") & "") Then
                    RDate = Format(DT.Item("Rdate"), "dd/MMM/yyyy")
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    RDate = Format(DT.Item("Rdate"), "dd/MMM/yyyy")
                    PBillNo = DT.Item("billno") & ""

                    .Item(.Row, 0) = Format(DT.Item("RDate"), "dd/MMM/yyyy")
                    .Item(.Row, 7) = DT.Item("BillNo") & ""
                    .Item(.Row, 8) = Val(DT.Item("AgainstCuscode") & "")
                    .Item(.Row, 9) = Val(DT.Item("Projectcode") & "")
                    .Item(.Row, 1) = Trim(DT.Item("InvoiceNo") & "")
                    StrAgainstCode = Val(Trim(DT.Item("againstcuscode") & ""))
                    StrProjectCode = Val(Trim(DT.Item("Projectcode") & ""))
                End If
                .Item(.Row, 4) = Format(Val(.Item(.Row, 4)) + Val(DT.Item("Debit") & ""), "0.00")
                TxtTotCr.Text = Format(Val(TxtTotCr.Text) + Val(DT.Item("Debit") & ""), "0.00")
                .Item(.Row, 3) = Format(Val(.Item(.Row, 3)) + Val(DT.Item("Credit") & ""), "0.00")
                TxtTotDr.Text = Format(Val(TxtTotDr.Text) + Val(DT.Item("Credit") & ""), "0.00")
                .Item(.Row, 5) = Format(Val(.Item(.Row, 4)) - Val(.Item(.Row, 3)), "0.00")
                ' Zero figures are shown blank. Val("") is 0, so a later addition to the same row
                ' still works.
                If Val(.Item(.Row, 3)) = 0 Then .Item(.Row, 3) = ""
                If Val(.Item(.Row, 4)) = 0 Then .Item(.Row, 4) = ""
                If Val(.Item(.Row, 5)) = 0 Then .Item(.Row, 5) = ""

                ' Days comes from the stored value and is not recomputed against the transaction
                ' date.
                .Item(.Row, 2) = Val(DT.Item("Days") & "")
                ' Keeps the grid scrolled to its first data row.
                .TopRow = 1
            Loop
            ' Balance total = receipts (TxtTotCr) minus payments (TxtTotDr).
            TxtTotBal.Text = Format(Val(TxtTotCr.Text) - Val(TxtTotDr.Text), "0.00")
        End With
        Dim lv As ListView
        lv = LstName
        lv.Items.Clear()
        lv.Clear()
        ' Customer details come through MainCon, not TranCon.
        DT = SKDATA("select * from Customer where cuscode=" & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))), MainCon)
        R = 0
        Dim strData As String
        Do While DT.Read

            ' Clear removes both columns and items, and the only column header becomes the
            ' customer name.
            lv.Clear()
            lv.Columns.Add(IIf(DT.Item("cusname") & "" = "", "", DT.Item("cusname")), 500, HorizontalAlignment.Left)

            strData = ""
            ' Each non-blank field is added as its own list line, in the order name lines, door
            ' number, address, area, city, phones.
            strData = IIf(DT.Item("sof") & "" = "", "", DT.Item("sof"))
            If Trim(strData) <> "" Then lv.Items.Add(Trim(strData))

            strData = ""
            strData = IIf(DT.Item("cof") & "" = "", "", DT.Item("cof"))
            If Trim(strData) <> "" Then lv.Items.Add(Trim(strData))


            strData = ""
            strData = IIf(DT.Item("doorno") & "" = "", "", DT.Item("doorno"))
            If Trim(strData) <> "" Then lv.Items.Add(Trim(strData))


            strData = ""
            strData = IIf(DT.Item("add1") & "" = "", "", DT.Item("add1"))
            If Trim(strData) <> "" Then lv.Items.Add(Trim(strData))

            strData = ""
            strData = IIf(DT.Item("add2") & "" = "", "", DT.Item("add2"))
            If Trim(strData) <> "" Then lv.Items.Add(Trim(strData))

            strData = ""
            strData = IIf(DT.Item("add3") & "" = "", "", DT.Item("add3"))
            If Trim(strData) <> "" Then lv.Items.Add(Trim(strData))

            strData = ""
            strData = IIf(DT.Item("area") & "" = "", "", DT.Item("area"))
            If Trim(strData) <> "" Then lv.Items.Add(Trim(strData))

            strData = ""
            ' City and pincode share one line. Trim removes the spacer when either part is
            ' missing.
            strData = IIf(DT.Item("city") & "" = "", "", DT.Item("city")) & "   " & IIf(DT.Item("pincode") & "" = "", "", DT.Item("pincode"))
            If Trim(strData) <> "" Then lv.Items.Add(Trim(strData))

            strData = ""
            strData = IIf(DT.Item("phone") & "" = "", "", DT.Item("phone"))
            If Trim(strData) <> "" Then lv.Items.Add(Trim(strData))

            strData = ""
            strData = IIf(DT.Item("cell") & "" = "", "", DT.Item("cell"))
            If Trim(strData) <> "" Then lv.Items.Add(Trim(strData))

            ' R counts the customer rows found, and zero means the code matched no customer.
            R = R + 1
        Loop
        If R = 0 Then MsgBox("Party Name Invalid")
        DT.Close()
        lv = Nothing
        ' Recomputes the balance total from the second-pass sums.
        TxtTotBal.Text = Format(Val(TxtTotCr.Text) - Val(TxtTotDr.Text), "0.00")
    End Sub

End Class
