' Handles keys pressed in the party combo box of a fine-transaction form. Enter takes the customer
' code after the backtick in the combo text and lists that party's open FineTrans bills in the Msf
' grid, one row per bill, with running credit, debit and balance totals, then shows the customer's
' name and address lines in LstName. F3 refills the party list and, for each party in turn, calls
' this same handler again and then SAVE with the bulk amount while BulkUpdate is True. F1 only
' refills the party list, choosing the customer filter from compcode or the category box.
Partial Public Class FrmFine
    Inherits System.Windows.Forms.Form

    Private Sub CmbParty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbParty.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The code is the text after the first backtick, so "Kumar`15" gives 15; with no
            ' backtick InStr returns 0, Mid returns the whole text, and Val of a name is 0, which
            ' is rejected here.
            If Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) = 0 Then
                MsgBox("Party Name Invalid")
                CmbParty.Focus()
                Exit Sub
            End If
            TxtTotCr.Text = ""
            TxtTotDr.Text = ""
            TxtTotBal.Text = ""
            Dim BilStamp As Date
            Dim Str As String
            Dim MyRdr As SqlClient.SqlDataReader
            Dim PrevBillNo As String
            ' The subquery keeps only bills whose receipts (RecIss 'R') minus all other amounts
            ' are not zero, so settled bills are left out. Ordering by BillNo then RDate puts each
            ' bill's rows next to each other, which the grouping loop below depends on.
            Str = "Select * from FineTrans Where " & _
                  " EntryPoint='Fine Trans' and isnull(de,'')<>'Y' and CusCode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & " and Billno in(Select distinct Billno from FineTrans where " & _
                  " EntryPoint='Fine Trans' and isnull(de,'')<>'Y'  and CusCode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & " group by billno having sum(case when reciss='R' then amount else -amount end)<>0) and isnull(Billno,'')<>'' Order by  BillNo,RDate"
            MyRdr = SKDATA(Str, TranCon)
            With Msf
                .Clear()
                ' Row 0 becomes the header row, and each open bill appends one row below it.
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
                ' BillNo is kept in a zero-width column so the bill number travels with its row
                ' without being shown.
                .Cols(7).Width = 0
            End With
            PrevBillNo = ""
            While MyRdr.Read = True
                ' A row whose bill number matches the previous row's adds to the current grid row,
                ' and a new bill number opens a new row. Date and InvNo come from the bill's
                ' earliest row, because rows are sorted by RDate within a bill.
                If UCase(Trim(PrevBillNo)) = UCase(Trim(MyRdr.Item("billno") & "")) Then
                Else
                    BilStamp = Format(MyRdr.Item("Rdate"), "dd/MMM/yyyy")
                    Msf.Rows.Count = Msf.Rows.Count + 1
                    Msf.Row = Msf.Rows.Count - 1
                    BilStamp = Format(MyRdr.Item("Rdate"), "dd/MMM/yyyy")
                    PrevBillNo = MyRdr.Item("billno") & ""
                    Msf.Item(Msf.Row, 0) = Format(MyRdr.Item("RDate"), "dd/MMM/yyyy")
                    Msf.Item(Msf.Row, 7) = MyRdr.Item("BillNo") & ""
                    Msf.Item(Msf.Row, 1) = MyRdr.Item("RecIssNo") & ""
                End If
                ' Receipts add to column 4 and TxtTotCr, and every other RecIss value adds to
                ' column 3 and TxtTotDr. For example, a bill with an R row of 500 and another row
                ' of 200 shows Receipt 500.00, Payment 200.00 and Balance 300.00.
                If UCase(Trim(MyRdr.Item("RecIss") & "")) = "R" Then
                    Msf.Item(Msf.Row, 4) = Format((Val(Msf.Item(Msf.Row, 4)) + Val(MyRdr.Item("Amount") & "")), "0.00")
                    TxtTotCr.Text = Format((Val(TxtTotCr.Text) + Val(MyRdr.Item("Amount") & "")), "0.00")
                Else
                    Msf.Item(Msf.Row, 3) = Format((Val(Msf.Item(Msf.Row, 3)) + Val(MyRdr.Item("Amount") & "")), "0.00")
                    TxtTotDr.Text = Format((Val(TxtTotDr.Text) + Val(MyRdr.Item("Amount") & "")), "0.00")
                End If
                Msf.Item(Msf.Row, 5) = Format((Val(Msf.Item(Msf.Row, 4)) - Val(Msf.Item(Msf.Row, 3))), "0.00")
                ' Days counts from the bill's first date to the transaction date picker, so it is
                ' recomputed on every row of the bill but always gives the same value.
                Msf.Item(Msf.Row, 2) = DateDiff(DateInterval.Day, BilStamp, DtpTranDate.Value)
            End While
            MyRdr.Close()
            ' The overall balance is total receipts minus total payments, the same sign rule as
            ' each row's Balance.
            TxtTotBal.Text = Format(Val(TxtTotCr.Text) - Val(TxtTotDr.Text), "0.00")
            With LstName
                .Items.Clear()
                .Clear()
                Dim TStr As String
                MyRdr = SKDATA("select * from Customer where cuscode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))), MainCon)
                R = 0
                While MyRdr.Read = True
                    ' The list is cleared on each customer row, so if the code matched several
                    ' rows only the last one is shown. The customer name becomes the single column
                    ' header.
                    .Clear()
                    .Columns.Add(IIf(MyRdr.Item("cusname") & "" = "", "", MyRdr.Item("cusname")), 500, HorizontalAlignment.Left)
                    TStr = ""
                    TStr = IIf(MyRdr.Item("sof") & "" = "", "", MyRdr.Item("sof"))
                    If Not Trim(TStr) = "" Then
                        .Items.Add(Trim(TStr))
                    End If
                    TStr = ""
                    TStr = IIf(MyRdr.Item("cof") & "" = "", "", MyRdr.Item("cof"))
                    If Not Trim(TStr) = "" Then
                        .Items.Add(Trim(TStr))
                    End If
                    TStr = ""
                    TStr = IIf(MyRdr.Item("doorno") & "" = "", "", MyRdr.Item("doorno"))
                    If Not Trim(TStr) = "" Then
                        .Items.Add(Trim(TStr))
                    End If
                    TStr = ""
                    TStr = IIf(MyRdr.Item("add1") & "" = "", "", MyRdr.Item("add1"))
                    If Not Trim(TStr) = "" Then
                        .Items.Add(Trim(TStr))
                    End If
                    TStr = ""
                    TStr = IIf(MyRdr.Item("add2") & "" = "", "", MyRdr.Item("add2"))
                    If Not Trim(TStr) = "" Then
                        .Items.Add(Trim(TStr))
                    End If
                    TStr = ""
                    TStr = IIf(MyRdr.Item("add3") & "" = "", "", MyRdr.Item("add3"))
                    If Not Trim(TStr) = "" Then
                        .Items.Add(Trim(TStr))
                    End If
                    TStr = ""
                    TStr = IIf(MyRdr.Item("area") & "" = "", "", MyRdr.Item("area"))
                    If Not Trim(TStr) = "" Then
                        .Items.Add(Trim(TStr))
                    End If
                    TStr = ""
                    ' City and pincode share one line with three spaces between them. After
                    ' trimming, the line is skipped only when both are blank.
                    TStr = IIf(MyRdr.Item("city") & "" = "", "", MyRdr.Item("city")) & "   " & IIf(MyRdr.Item("pincode") & "" = "", "", MyRdr.Item("pincode"))
                    If Not Trim(TStr) = "" Then
                        .Items.Add(Trim(TStr))
                    End If
                    TStr = ""
                    TStr = IIf(MyRdr.Item("phone") & "" = "", "", MyRdr.Item("phone"))
                    If Not Trim(TStr) = "" Then
                        .Items.Add(Trim(TStr))
                    End If
                    TStr = ""
                    TStr = IIf(MyRdr.Item("cell") & "" = "", "", MyRdr.Item("cell"))
                    If Not Trim(TStr) = "" Then
                        .Items.Add(Trim(TStr))
                    End If
                    R = R + 1
                End While
                ' No customer row was read for the code, so the party is reported invalid even
                ' though the bill grid may already be filled.
                If R = 0 Then
                    MsgBox("Party Name Invalid")
                End If
                MyRdr.Close()
            End With
            TxtAmount.Focus()
        ElseIf e.KeyCode = Keys.F3 Then
            If MsgBox("Are You Confirm UpDate Incentive Bulk", MsgBoxStyle.Critical + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "T.Ravi") = vbYes Then
                Dim BulkAmount As Double
                BulkAmount = 0
                ' A cancelled or non-numeric input gives 0, which stops the bulk run before
                ' anything is saved.
                BulkAmount = Val(InputBox("Enter then Amount"))
                If Val(BulkAmount) = 0 Then
                    MsgBox("Invalid Amount")
                    Exit Sub
                End If
                TxtRemarks.Text = Trim(InputBox("Enter the Remarks"))
                If Trim(TxtRemarks.Text) = "" Then
                    MsgBox("Invalid Remarks")
                    Exit Sub
                End If
                Dim TStr As String
                TStr = ""
                ' Retired operators are left out unless the retired-staff box is checked, and a
                ' department code after the backtick in CboDepartment narrows the list further.
                If Not ChkRetdStaff.Checked Then
                    TStr = " and isnull(Retd,'')<>'Y' "
                End If
                If Val(Trim(Mid(CboDepartment.Text, InStr(Trim(CboDepartment.Text), "`") + 1))) > 0 Then
                    TStr = TStr & " and DepartmentCode=" & Val(Mid(Trim(CboDepartment.Text), InStr(Trim(CboDepartment.Text), "`") + 1)) & " "
                End If
                ' The party list is replaced by customers linked to a non-deleted OPERATOR row
                ' matching the filters, and the loop below walks this new list.
                CmbParty = FillComboBox1(CmbParty, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y' and CUSCODE IN(SELECT CUSCODE FROM OPERATOR WHERE ISNULL(DE,'')<>'Y' " & TStr & ") Order by CusName", MainCon, "", 1)
                With CmbParty
                    Dim I As Integer
                    ' For each entry, the combo text is set and this handler is called again, then
                    ' TxtAmount gets the bulk amount and SAVE runs with BulkUpdate set, so every
                    ' listed party is saved with the same amount and remarks.
                    For I = 0 To .Items.Count - 1
                        CmbParty.Text = CmbParty.Items(I)
                        CmbParty_KeyDown(CmbParty, E1)
                        TxtAmount.Text = BulkAmount
                        BulkUpdate = True
                        SAVE()
                    Next I
                End With
                ' BulkUpdate is cleared only after the whole loop has finished, so it stays True
                ' across every SAVE in the run.
                BulkUpdate = False
            End If
        ElseIf e.KeyCode = Keys.F1 Then
            Dim TStr As String
            If Not ChkRetdStaff.Checked Then
                TStr = " and isnull(Retd,'')<>'Y' "
            End If
            ' For the listed compcode values, the party list is limited to operator-linked
            ' customers with the retired filter, and the category box is ignored.
            If UCase(Trim(compcode)) = "ANNAI" Or UCase(Trim(compcode)) = "ANNA0" Or UCase(Trim(compcode)) = "HOANN" Or UCase(Trim(compcode)) = "KOVIL" Or UCase(Trim(compcode)) = "SRR34" Or UCase(Trim(compcode)) = "SRRM0" Or UCase(Trim(compcode)) = "SRRD2" Or UCase(Trim(compcode)) = "SRR50" Or UCase(Trim(compcode)) = "SRRA2" Or UCase(Trim(compcode)) = "SRR76" Or UCase(Trim(compcode)) = "SRR55" Or UCase(Trim(compcode)) = "SRR74" Or UCase(Trim(compcode)) = "SRR54" Or UCase(Trim(compcode)) = "KPAYR" Then
                CmbParty = FillComboBox1(CmbParty, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y' and CUSCODE IN(SELECT CUSCODE FROM OPERATOR WHERE ISNULL(DE,'')<>'Y' " & TStr & ") Order by CusName", MainCon, "", 1)
            ElseIf Trim(CboCategory.Text) = "" Or Trim(CboCategory.Text) = "ALL" Then
                CmbParty = FillComboBox1(CmbParty, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y'  Order by CusName", MainCon, "", 1)
            Else
                CmbParty = FillComboBox1(CmbParty, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y' and category='" & Replace(Trim(CboCategory.Text), "'", "''") & "' Order by CusName", MainCon, "", 1)
            End If
        End If
    End Sub
    Private Sub CmbParty_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Leave
        BackColorSk(sender, 0)
    End Sub
End Class
