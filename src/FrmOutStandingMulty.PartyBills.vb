' Loads and shows one party's outstanding bills when Enter is pressed in CmbParty. It takes a
' numeric customer code from the combo text and fills CboTranNo with that party's open bill
' numbers. It then builds one grid row per open bill in Msf, keeping receipt, payment and
' running-balance totals, and lists the customer's name and address in LstName before moving focus
' to CboColl. Pressing F1 instead refills CmbParty with customers that have operator records,
' optionally filtered by retired status and category.
Imports BL
Imports System.Data.SqlClient
Partial Public Class FrmOutStandingMulty
    Inherits System.Windows.Forms.Form

    Private Sub CmbParty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbParty.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The code is whatever follows the first backtick; with no backtick InStr gives 0, so
            ' Mid takes the whole text. Val yields 0 for non-numeric text, so "Name`12" gives 12
            ' and plain "Name" is rejected.
            If Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) = 0 Then
                MsgBox("Party Name Invalid")
                CmbParty.Focus()
                Exit Sub
            End If

            ' A bill is open when its R amounts minus all other amounts is not zero. Blank bill
            ' numbers and rows flagged DRIV are excluded here, and the first bill is preselected.
            CboTranNo = FillComboBoxNormal(CboTranNo, "Select distinct Billno from outstanding where isnull(de,'')<>'Y'  and CusCode=" & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) & " and isnull(Flag,'') not in('DRIV') and isnull(billno,'')<>'' group by billno having sum(case when reciss='R' then amount else -amount end)<>0 Order by  BillNo", TranCon, "NONE")
            If CboTranNo.Items.Count > 0 Then CboTranNo.Text = CboTranNo.Items.Item(0)

            TxtTotCr.Text = ""
            TxtTotDr.Text = ""
            TxtTotBal.Text = ""

            Dim clbal As Double = 0

            ' The rows are ordered by bill date, bill number and RDate so each bill's rows arrive
            ' together. The loop below depends on this to merge them into one grid row.
            Dim RsBills As SqlDataReader = SKDATA("Select * from Outstanding Where isnull(de,'')<>'Y' and CusCode=" & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) & " and Billno in(Select distinct Billno from outstanding where isnull(de,'')<>'Y'  and CusCode=" & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) & " group by billno having sum(case when reciss='R' then amount else -amount end)<>0) and isnull(Billno,'')<>'' Order by  BillDate,BillNo,RDate", TranCon)

            With Msf
                .Clear()
                ' Row 0 is the header row. Hidden column 7 keeps the bill number for each data
                ' row.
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

                Dim BillNo As String = ""
                Dim billdate As Date
                While RsBills.Read
                    ' A new grid row starts only when the trimmed, case-insensitive bill number
                    ' changes. billdate therefore comes from the first, earliest-RDate row of each
                    ' bill.
                    If UCase(Trim(BillNo)) <> UCase(Trim(RsBills!billno & "")) Then
                        billdate = Format(RsBills!Rdate, "dd/MMM/yyyy")
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        billdate = Format(RsBills!Rdate, "dd/MMM/yyyy")
                        BillNo = RsBills!billno & ""
                        .Item(.Row, 0) = Format(RsBills!RDate, "dd/MMM/yyyy")
                        .Item(.Row, 7) = RsBills!BillNo & ""
                        .Item(.Row, 1) = RsBills!RecIssNo & ""
                    End If

                    ' R rows add to the Receipt column and TxtTotCr and subtract from clbal. All
                    ' other rows add to the Payment column and TxtTotDr and add to clbal. For
                    ' example, a payment of 1000 then a receipt of 400 gives a row Balance of
                    ' -600.00 and a Credit of 600.00, if no earlier bills exist.
                    If UCase(Trim(RsBills!RecIss & "")) = "R" Then
                        .Item(.Row, 4) = Format(Val(.Item(.Row, 4)) + Val(RsBills!Amount & ""), "0.00")
                        TxtTotCr.Text = Format(Val(TxtTotCr.Text) + Val(RsBills!Amount & ""), "0.00")
                        clbal = Val(clbal) - Val(RsBills!Amount & "")
                    Else
                        .Item(.Row, 3) = Format(Val(.Item(.Row, 3)) + Val(RsBills!Amount & ""), "0.00")
                        TxtTotDr.Text = Format(Val(TxtTotDr.Text) + Val(RsBills!Amount & ""), "0.00")
                        clbal = Val(clbal) + Val(RsBills!Amount & "")
                    End If
                    ' Balance is recomputed on every record of the bill as receipt minus payment.
                    ' Credit shows clbal, which runs across all bills, so it has the opposite
                    ' sign. Days counts from the bill's first date to DtpTranDate.
                    .Item(.Row, 5) = Format(Val(.Item(.Row, 4)) - Val(.Item(.Row, 3)), "0.00")
                    .Item(.Row, 2) = DateDiff(DateInterval.Day, billdate, DtpTranDate.Value)
                    .Item(.Row, 6) = Format(Val(clbal), "0.00")
                End While
                RsBills.Close()
                ' The total balance uses the same receipts-minus-payments sign as the per-row
                ' Balance column.
                TxtTotBal.Text = Format(Val(TxtTotCr.Text) - Val(TxtTotDr.Text), "0.00")
            End With

            Dim LsName As ListView = LstName
            LsName.Items.Clear() : LsName.Clear()
            Dim RsName As SqlDataReader
            RsName = SKDATA("select * from Customer where cuscode=" & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))), MainCon)
            R = 0
            While RsName.Read = True
                ' Each customer record clears the list again, so only the last matching record
                ' stays visible, with the name as the single column header.
                LsName.Clear()
                LsName.Columns.Add(CStr(IIf(RsName!cusname & "" = "", "", RsName!cusname)), 500, HorizontalAlignment.Left)
                Dim tem As String = ""
                tem = IIf(RsName!sof & "" = "", "", RsName!sof)
                If Trim(tem) <> "" Then
                    LsName.Items.Add(Trim(tem))
                End If
                tem = "" : tem = IIf(RsName!cof & "" = "", "", RsName!cof)
                If Trim(tem) <> "" Then LsName.Items.Add(Trim(tem))
                tem = "" : tem = IIf(RsName!doorno & "" = "", "", RsName!doorno)
                If Trim(tem) <> "" Then LsName.Items.Add(Trim(tem))
                tem = "" : tem = IIf(RsName!add1 & "" = "", "", RsName!add1)
                If Trim(tem) <> "" Then LsName.Items.Add(Trim(tem))
                tem = "" : tem = IIf(RsName!add2 & "" = "", "", RsName!add2)
                If Trim(tem) <> "" Then LsName.Items.Add(Trim(tem))
                tem = "" : tem = IIf(RsName!add3 & "" = "", "", RsName!add3)
                If Trim(tem) <> "" Then LsName.Items.Add(Trim(tem))
                tem = "" : tem = IIf(RsName!area & "" = "", "", RsName!area)
                If Trim(tem) <> "" Then LsName.Items.Add(Trim(tem))
                ' City and pincode are joined with three spaces. Trim makes the line empty when
                ' both are blank, so it is skipped.
                tem = "" : tem = IIf(RsName!city & "" = "", "", RsName!city) & "   " & IIf(RsName!pincode & "" = "", "", RsName!pincode)
                If Trim(tem) <> "" Then LsName.Items.Add(Trim(tem))
                tem = "" : tem = IIf(RsName!phone & "" = "", "", RsName!phone)
                If Trim(tem) <> "" Then LsName.Items.Add(Trim(tem))
                tem = "" : tem = IIf(RsName!cell & "" = "", "", RsName!cell)
                If Trim(tem) <> "" Then LsName.Items.Add(Trim(tem))

                R = R + 1
            End While
            ' R counts the customer records read. With none, a message is shown, but the method
            ' still goes on to CboColl.
            If R = 0 Then MsgBox("Party Name Invalid")
            RsName.Close()
            LsName = Nothing
            ' This needs CboColl to hold at least one item; otherwise indexing item 0 throws.
            CboColl.Text = CboColl.Items.Item(0)
            CboColl.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            Dim StrRetd As String = ""
            ' Retired operators are left out unless ChkRetdStaff is ticked.
            If ChkRetdStaff.Checked = False Then StrRetd = " and isnull(Retd,'')<>'Y' "
            ' For these company codes the category filter is ignored, and the query matches the
            ' ALL branch.
            If UCase(Trim(compcode)) = "ANNAI" Or UCase(Trim(compcode)) = "ANNA0" Or UCase(Trim(compcode)) = "HOANN" _
                Or UCase(Trim(compcode)) = "KOVIL" Then
                CmbParty = FillComboBox1(CmbParty, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y' and CUSCODE IN(SELECT CUSCODE FROM OPERATOR WHERE ISNULL(DE,'')<>'Y' " & StrRetd & " ) Order by CusName", MainCon, "", 1)
            ElseIf Trim(CboCategory.Text) = "" Or Trim(CboCategory.Text) = "ALL" Then
                CmbParty = FillComboBox1(CmbParty, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y'  and CUSCODE IN(SELECT CUSCODE FROM OPERATOR WHERE ISNULL(DE,'')<>'Y' " & StrRetd & ") Order by CusName", MainCon, "", 1)
            Else
                ' Apostrophes in the category are doubled so the SQL literal stays intact.
                CmbParty = FillComboBox1(CmbParty, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y'  and CUSCODE IN(SELECT CUSCODE FROM OPERATOR WHERE ISNULL(DE,'')<>'Y' " & StrRetd & ") and category='" & Replace(Trim(CboCategory.Text), "'", "''") & "' Order by CusName", MainCon, "", 1)
            End If
        End If
    End Sub

    Private Sub CmbParty_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Leave
        BackColorSk(sender, 0)
    End Sub
End Class
