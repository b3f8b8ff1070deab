' Handles the party combo box on the add-transaction form. Pressing Enter reads the party code
' from the combo text, fills the grid with that party's open bills, totals them, and lists the
' party's name and address lines. For some company codes it also pre-fills a daily amount from
' salary data. Otherwise it moves focus to the amount box. Pressing F1 reloads the party list,
' filtered by company code or category.
Imports System.Data.SqlClient
Imports System.Management
Partial Public Class FrmAdd
    Inherits System.Windows.Forms.Form

    Private Sub CmbParty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbParty.KeyDown
        Dim CurDate As Date
        Dim drd As SqlDataReader
        Dim vBillNo As String
        Dim Strsql, St As String
        If e.KeyCode = Keys.Enter Then
            ' The party code is the text after the backtick, so "Ravi`12" gives 12. With no
            ' backtick, InStr returns 0 and the whole text goes to Val, which normally yields 0
            ' and is rejected here.
            If Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) = 0 Then
                MsgBox("Party Name Invalid") : CmbParty.Focus() : Exit Sub
            End If
            TxtTotCr.Text = "" : TxtTotDr.Text = "" : TxtTotBal.Text = ""
            ' Only bills whose signed total is non-zero are kept: R rows count plus and all others
            ' minus. Sorting by BillNo, then RDate, keeps each bill's rows together, which the
            ' grouping loop below depends on.
            Strsql = "Select * from FineTrans Where EntryPoint='Add Trans' and  isnull(de,'')<>'Y' and CusCode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & " and Billno in(Select distinct Billno from FineTrans where  EntryPoint='Add Trans' and isnull(de,'')<>'Y'  and CusCode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & " group by billno having sum(case when reciss='R' then amount else -amount end)<>0) and isnull(Billno,'')<>'' Order by  BillNo,RDate"
            drd = SKDATA(Strsql, TranCon)

            With Msf
                .Clear() : .Rows.Count = 1
                .Cols.Count = 8 : .Row = .Rows.Count - 1
                .Item(.Row, 0) = "RDate"
                .Item(.Row, 1) = "InvNo"
                .Item(.Row, 3) = "Payment"
                .Item(.Row, 4) = "Receipt"
                .Item(.Row, 5) = "Balance"
                .Item(.Row, 2) = "Days"
                .Item(.Row, 6) = "Credit"
                .Item(.Row, 7) = "BillNo"
                ' Zero width hides the BillNo column while the cell still holds the value.
                .Cols(7).Width = 0
                vBillNo = ""
                While drd.Read
                    ' A new grid row starts only when the bill number changes, so later rows of
                    ' the same bill add into the current row. Since rows come sorted by RDate, the
                    ' date shown is the bill's earliest date.
                    If UCase(Trim(vBillNo)) = UCase(Trim(drd("billno") & "")) Then
                    Else
                        CurDate = Format(drd("Rdate"), "dd/MMM/yyyy")
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        CurDate = Format(drd("Rdate"), "dd/MMM/yyyy")
                        vBillNo = drd("billno") & ""
                        .Item(.Row, 0) = Format(drd("RDate"), "dd/MMM/yyyy")
                        .Item(.Row, 7) = drd("BillNo") & ""
                        .Item(.Row, 1) = drd("RecIssNo") & ""

                    End If
                    ' R rows add to Receipt and the credit total; any other RecIss value adds to
                    ' Payment and the debit total.
                    If UCase(Trim(drd("RecIss") & "")) = "R" Then
                        .Item(.Row, 4) = Format(Val(.Item(.Row, 4)) + Val(drd("Amount") & ""), "0.00")
                        TxtTotCr.Text = Format(Val(TxtTotCr.Text) + Val(drd("Amount") & ""), "0.00")
                    Else
                        .Item(.Row, 3) = Format(Val(.Item(.Row, 3)) + Val(drd("Amount") & ""), "0.00")
                        TxtTotDr.Text = Format(Val(TxtTotDr.Text) + Val(drd("Amount") & ""), "0.00")
                    End If
                    ' Balance is Receipt minus Payment and is recomputed after each row of the
                    ' bill. For example, R 500 and then 200 of another kind give Receipt 500.00,
                    ' Payment 200.00 and Balance 300.00.
                    .Item(.Row, 5) = Format(Val(.Item(.Row, 4)) - Val(.Item(.Row, 3)), "0.00")
                    ' Days counts from the bill's first date to the transaction date picker. It is
                    ' negative if the picker is earlier.
                    .Item(.Row, 2) = DateDiff(DateInterval.Day, CurDate, DtpTranDate.Value)
                End While
                drd.Close()
                ' The overall balance is credit total minus debit total, the same sign rule as
                ' each row.
                TxtTotBal.Text = Format(Val(TxtTotCr.Text) - Val(TxtTotDr.Text), "0.00")
            End With
            With LstName
                .Items.Clear()
                .Clear()
                ' The customer is looked up in MainCon, while the bills above came from TranCon.
                drd = SKDATA("select * from Customer where cuscode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))), MainCon)
                R = 0
                While drd.Read
                    .Clear()
                    ' Clear inside the loop means only the last matching customer stays in the
                    ' list. Its name becomes the single column header.
                    .Columns.Add(CStr(IIf((drd("cusname") & "") = "", "", drd("cusname"))), 500, HorizontalAlignment.Left)
                    St = ""
                    St = CStr(IIf((drd("sof") & "") = "", "", drd("sof")))
                    ' Each address field is added as its own line only when it is non-blank after
                    ' trimming, so empty fields leave no gaps.
                    If Trim(St) <> "" Then .Items.Add(Trim(St))
                    St = ""
                    St = CStr(IIf((drd("cof") & "") = "", "", drd("cof")))
                    If Trim(St) <> "" Then .Items.Add(Trim(St))
                    St = ""
                    St = CStr(IIf((drd("doorno") & "") = "", "", drd("doorno")))
                    If Trim(St) <> "" Then .Items.Add(Trim(St))
                    St = ""
                    St = CStr(IIf((drd("add1") & "") = "", "", drd("add1")))
                    If Trim(St) <> "" Then .Items.Add(Trim(St))
                    St = ""
                    St = CStr(IIf((drd("add2") & "") = "", "", drd("add2")))
                    If Trim(St) <> "" Then .Items.Add(Trim(St))
                    St = ""
                    St = CStr(IIf((drd("add3") & "") = "", "", drd("add3")))
                    If Trim(St) <> "" Then .Items.Add(Trim(St))
                    St = ""
                    St = CStr(IIf((drd("area") & "") = "", "", drd("area")))
                    If Trim(St) <> "" Then .Items.Add(Trim(St))
                    St = ""
                    ' City and pincode share one line. If both are empty, the line is only spaces,
                    ' and Trim drops it.
                    St = CStr(IIf((drd("city") & "") = "", "", drd("city")) & "   " & IIf((drd("pincode") & "") = "", "", drd("pincode")))
                    If Trim(St) <> "" Then .Items.Add(Trim(St))
                    St = ""
                    St = CStr(IIf((drd("phone") & "") = "", "", drd("phone")))
                    If Trim(St) <> "" Then .Items.Add(Trim(St))
                    St = ""
                    St = CStr(IIf((drd("cell") & "") = "", "", drd("cell")))
                    If Trim(St) <> "" Then .Items.Add(Trim(St))
                    R = R + 1
                End While
                ' R counts the customer rows read. Zero shows the warning, but the method carries
                ' on with the amount step.
                If R = 0 Then MsgBox("Party Name Invalid")
                drd.Close()
            End With

            ' For these company codes, the amount comes from the latest non-deleted SalaryMaster
            ' row (highest Rno) for the operator linked to this customer.
            If UCase(Trim(compcode)) = "ANNAI" Or UCase(Trim(compcode)) = "ANNA0" Or UCase(Trim(compcode)) = "KOVIL" Or UCase(Trim(compcode)) = "HOANN" Then
                TxtAmount.Text = ""
                St = "select top 1 Basic from SalaryMaster where Oper_Code=(select top 1 Oper_Code from Operator where CusCode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & ") and isnull(De,'')<>'Y' order by Rno desc "
                drd = SKDATA(St, MainCon)
                If drd.Read = True Then TxtAmount.Text = Val(drd("Basic") & "")
                drd.Close()
                ' The basic pay is divided by 30 and rounded to a whole number, so a basic of
                ' 15000 gives 500. A missing or zero basic leaves 0.
                If Val(TxtAmount.Text) <> 0 Then TxtAmount.Text = Format(Val(TxtAmount.Text) / 30, "0")
                ' The amount box's Enter handling is run directly instead of giving it focus.
                TxtAmount_KeyDown(TxtAmount, E1)
            Else
                TxtAmount.Focus()
            End If
        ElseIf e.KeyCode = Keys.F1 Then
            ' For this list of company codes, F1 offers only customers that also have a
            ' non-deleted Operator row.
            If UCase(Trim(compcode)) = "ANNAI" Or UCase(Trim(compcode)) = "ANNA0" Or UCase(Trim(compcode)) = "HOANN" Or UCase(Trim(compcode)) = "KOVIL" Or UCase(Trim(compcode)) = "SRR34" Or UCase(Trim(compcode)) = "SRRM0" Or UCase(Trim(compcode)) = "SRRD2" Or UCase(Trim(compcode)) = "SRR50" Or UCase(Trim(compcode)) = "SRRA2" Or UCase(Trim(compcode)) = "SRR76" Or UCase(Trim(compcode)) = "SRR55" Or UCase(Trim(compcode)) = "SRR74" Or UCase(Trim(compcode)) = "SRR54" Or UCase(Trim(compcode)) = "KPAYR" Then
                CmbParty = FillComboBox1(CmbParty, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y' and CUSCODE IN(SELECT CUSCODE FROM OPERATOR WHERE ISNULL(DE,'')<>'Y') Order by CusName", MainCon, "", 1)
            ElseIf Trim(CboCategory.Text) = "" Or Trim(CboCategory.Text) = "ALL" Then
                CmbParty = FillComboBox1(CmbParty, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y'  Order by CusName", MainCon, "", 1)
            Else
                ' Single quotes in the category are doubled so the SQL string literal stays
                ' intact.
                CmbParty = FillComboBox1(CmbParty, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y' and category='" & Replace(Trim(CboCategory.Text), "'", "''") & "' Order by CusName", MainCon, "", 1)
            End If
        End If
    End Sub

    Private Sub CmbParty_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Leave
        BackColorSk(sender, 0)
    End Sub

End Class
