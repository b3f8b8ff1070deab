' Loads a chosen party's open bills into the grid Msf and the party's address lines into LstName,
' then lets grid keys allocate, save and print amounts. Selecting a party fills one grid row per
' bill with payments, receipts, balance, age in days and a running figure, and sets the credit,
' debit and balance totals. The field RecTotal is shared by calc1 and Msf_KeyDown: calc1 must run
' before RecTotal is read, or it holds a stale sum. The remaining handlers shade controls on focus
' changes, save from the discount box and reset the form's combos.
Imports System.Data.SqlClient
Partial Public Class FrmOutStandingMulty
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sum of column 6 over all data rows. Only calc1 refreshes it.
    ''' </summary>
    Dim RecTotal As Double

    Private Sub CmbParty_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbParty.SelectedIndexChanged
        ' The party code is the number after the first backtick in the combo text, so "RAVI `125"
        ' gives 125. With no backtick, InStr returns 0 and the whole text is read, which for a
        ' name gives 0 and is rejected.
        If (Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) = 0) Then MsgBox("Party Name Invalid") : CmbParty.Focus() : Exit Sub

        Dim Rdate As Date

        Dim cmd As SqlDataReader

        Dim Str As String
        Dim vTempBill As String
        Dim vTotal As Double

        Dim flx As C1.Win.C1FlexGrid.C1FlexGrid
        Dim lst As ListView
        Dim Strr As String

        ' Totals are cleared because the loop below adds to their current Val.
        TxtTotCr.Text = ""
        TxtTotDr.Text = ""
        TxtTotBal.Text = ""
        vTotal = 0.0

        ' Keeps only bills whose net (R amounts positive, all others negative) is not zero, skips
        ' rows flagged de='Y' and rows with a blank bill number. Ordering by bill date and bill
        ' number keeps each bill's rows together, which the grouping loop depends on.
        Str = "Select * from Outstanding Where isnull(de,'')<>'Y' and CusCode=" & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) & " and Billno in(Select distinct Billno from outstanding where isnull(de,'')<>'Y'  and CusCode=" & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) & " group by billno having sum(case when reciss='R' then amount else -amount end)<>0) and isnull(Billno,'')<>'' Order by  BillDate,BillNo,RDate"

        cmd = SKDATA(Str, TranCon)

        flx = Msf
        flx.Clear()
        ' One header row and 8 columns. Column 7 is hidden below but keeps the bill number for
        ' each row.
        flx.Rows.Count = 1
        flx.Cols.Count = 8

        flx.Row = flx.Rows.Count - 1
        flx(flx.Row, 0) = "RDate"
        flx(flx.Row, 1) = "InvNo"
        flx(flx.Row, 3) = "Payment"
        flx(flx.Row, 4) = "Receipt"
        flx(flx.Row, 5) = "Balance"
        flx(flx.Row, 2) = "Days"
        flx(flx.Row, 6) = "Running"
        flx(flx.Row, 7) = "BillNo"
        flx.Cols(7).Width = 0

        vTempBill = ""

        Do While cmd.Read
            ' A new grid row starts only when the bill number changes (trimmed, case-insensitive),
            ' so every record of one bill accumulates into the same row. Date and number come from
            ' that bill's first record.
            If UCase(Trim(vTempBill)) <> UCase(Trim(cmd("billno") & "")) Then
                Rdate = CDate(Format(cmd("Rdate"), "dd/MMM/yyyy"))

                flx.Rows.Count = flx.Rows.Count + 1
                flx.Row = flx.Rows.Count - 1
                Rdate = CDate(Format(cmd("Rdate"), "dd/MMM/yyyy"))
                vTempBill = cmd("billno") & ""
                flx(flx.Row, 0) = Format(cmd("RDate"), "dd/MMM/yyyy")
                flx(flx.Row, 7) = cmd("BillNo") & ""
                flx(flx.Row, 1) = cmd("RecIssNo") & ""

            End If

            ' R records add to Receipt and TxtTotCr and lower vTotal. Any other code adds to
            ' Payment and TxtTotDr and raises it. A bill with payment 1000 and receipt 400 ends
            ' with Balance -600.00, and the running figure rises by 600.
            If UCase(Trim(cmd("RecIss") & "")) = "R" Then
                flx(flx.Row, 4) = Format(Val(flx(flx.Row, 4)) + Val(cmd("Amount") & ""), "0.00")
                TxtTotCr.Text = Format(Val(TxtTotCr.Text) + Val(cmd("Amount") & ""), "0.00")
                vTotal = Val(vTotal) - Val(cmd("Amount") & "")
            Else
                flx(flx.Row, 3) = Format(Val(flx(flx.Row, 3)) + Val(cmd("Amount") & ""), "0.00")
                TxtTotDr.Text = Format(Val(TxtTotDr.Text) + Val(cmd("Amount") & ""), "0.00")
                vTotal = Val(vTotal) + Val(cmd("Amount") & "")
            End If

            ' These three columns are rewritten after each record, so the bill's last record
            ' leaves the final values. Days counts from the bill's first RDate to DtpTranDate.
            flx(flx.Row, 5) = Format(Val(flx(flx.Row, 4)) - Val(flx(flx.Row, 3)), "0.00")
            flx(flx.Row, 2) = DateDiff(DateInterval.Day, Rdate, DtpTranDate.Value)
            ' Running is cumulative across bills and has the opposite sign to Balance.
            flx(flx.Row, 6) = Format(Val(vTotal), "0.00")
        Loop
        cmd.Close()
        flx = Nothing

        lst = LstName
        lst.Items.Clear()
        ' Clear also removes columns, so the header column is rebuilt for each customer row.
        lst.Clear()

        Str = "select * from Customer where cuscode=" & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1)))

        cmd = SKDATA(Str, MainCon)
        ' R counts matching customer rows. Zero means the code is not in Customer.
        R = 0
        Do While cmd.Read
            lst.Clear()
            ' The customer name becomes the only column header. Each non-blank address field below
            ' is added as its own item, in a fixed order.
            lst.Columns.Add(IIf((cmd("cusname") & "") = "", "", cmd("cusname")), 500, HorizontalAlignment.Left)
            Strr = ""
            Strr = IIf((cmd("sof") & "") = "", "", cmd("sof"))
            If Trim(Strr) <> "" Then
                lst.Items.Add(Trim(Strr))
            End If
            Strr = ""
            Strr = IIf((cmd("cof") & "") = "", "", cmd("cof"))
            If Trim(Strr) <> "" Then
                lst.Items.Add(Trim(Strr))
            End If
            Strr = ""
            Strr = IIf((cmd("doorno") & "") = "", "", cmd("doorno"))
            If Trim(Strr) <> "" Then
                lst.Items.Add(Trim(Strr))
            End If
            Strr = ""
            Strr = IIf((cmd("add1") & "") = "", "", cmd("add1"))
            If Trim(Strr) <> "" Then
                lst.Items.Add(Trim(Strr))
            End If
            Strr = ""
            Strr = IIf((cmd("add2") & "") = "", "", cmd("add2"))
            If Trim(Strr) <> "" Then
                lst.Items.Add(Trim(Strr))
            End If
            Strr = ""
            Strr = IIf((cmd("add3") & "") = "", "", cmd("add3"))
            If Trim(Strr) <> "" Then
                lst.Items.Add(Trim(Strr))
            End If
            Strr = ""
            Strr = IIf((cmd("area") & "") = "", "", cmd("area"))
            If Trim(Strr) <> "" Then
                lst.Items.Add(Trim(Strr))
            End If
            Strr = ""
            ' City and pincode share one line. Trim drops the padding when one of them is blank,
            ' and a line with both blank is skipped.
            Strr = IIf((cmd("city") & "") = "", "", cmd("city")) & "   " & IIf((cmd("pincode") & "") = "", "", cmd("pincode"))
            If Trim(Strr) <> "" Then
                lst.Items.Add(Trim(Strr))
            End If
            Strr = ""
            Strr = IIf((cmd("phone") & "") = "", "", cmd("phone"))
            If Trim(Strr) <> "" Then
                lst.Items.Add(Trim(Strr))
            End If
            Strr = ""
            Strr = IIf((cmd("cell") & "") = "", "", cmd("cell"))
            If Trim(Strr) <> "" Then
                lst.Items.Add(Trim(Strr))
            End If
            R = R + 1
        Loop
        If R = 0 Then MsgBox("Party Name Invalid")

        cmd.Close()
        lst = Nothing

        ' Balance is total receipts minus total payments.
        TxtTotBal.Text = Format(Val(TxtTotCr.Text) - Val(TxtTotDr.Text), "0.00")
    End Sub
    Private Sub Msf_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        Dim Msf As C1.Win.C1FlexGrid.C1FlexGrid

        Msf = Me.Msf

        If e.KeyCode = Keys.Enter Then
            ' Enter toggles the row's column 6. A non-zero value is cleared and RecTotal is
            ' recomputed. Otherwise RecTotal is computed first, so the cap below sees the current
            ' allocation.
            If Val(Msf(Msf.Row, 6)) <> 0 Then
                Msf(Msf.Row, 6) = ""
                calc1()
            Else
                calc1()
                ' The fill is the negated Balance, capped at what remains of TxtTotal. With total
                ' 1000, 700 already allocated and Balance -500, the row gets 300.00.
                If Val(Val(RecTotal) + (Val(Msf(Msf.Row, 5)) * -1)) > Val(TxtTotal.Text) Then
                    Msf(Msf.Row, 6) = Format(Val(TxtTotal.Text) - Val(RecTotal), "0.00")
                Else
                    Msf(Msf.Row, 6) = Format(Val(Msf(Msf.Row, 5)) * -1, "0.00")
                End If
            End If

        ElseIf e.KeyCode = Keys.Multiply Then
            ' The Multiply key recomputes RecTotal before the tally check.
            calc1()
            ' Saving requires the column 6 amounts to add up to TxtTotal, to the cent.
            If Math.Round(Val(TxtTotal.Text), 2) <> Math.Round(Val(RecTotal), 2) Then MsgBox("Amount Not Tally") : Exit Sub
            Call SAVE()
        ElseIf e.KeyCode = Keys.P Then
            ' The P key prints.
            Call OutPrint()
        End If
        Msf = Nothing
    End Sub
    ''' <summary>
    ''' Sums column 6 from row 1, skipping the header. Blank cells count as 0 through Val.
    ''' </summary>
    Private Sub calc1()
        Dim i As Integer
        Dim Msf As C1.Win.C1FlexGrid.C1FlexGrid
        RecTotal = 0

        Msf = Me.Msf
        ' With only the header row the loop does not run, and RecTotal stays 0.
        For i = 1 To Msf.Rows.Count - 1
            RecTotal = RecTotal + Val(Msf(i, 6))
        Next
        Msf = Nothing

    End Sub
    Private Sub Msf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Msf.Click
    End Sub
    Private Sub CboColl_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboColl.Leave
        ' Leave handlers pass 0 and Enter handlers pass 1 to BackColorSk.
        BackColorSk(sender, 0)
    End Sub
    Private Sub CboColl_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboColl.SelectedIndexChanged
    End Sub
    Private Sub TxtDiscount_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDiscount.Enter
        BackColorSk(sender, 1)

    End Sub
    Private Sub TxtDiscount_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtDiscount.KeyDown
        ' On Enter, calc runs and the discount is added to TxtTotal. Saving happens only when the
        ' total is non-zero and LstAdd has at least one item.
        If e.KeyCode = Keys.Enter Then
            Call calc()
            TxtTotal.Text = Format(Val(TxtDiscount.Text) + Val(TxtTotal.Text), "0.00")
            If Val(TxtTotal.Text) = 0 Then Exit Sub
            If LstAdd.Items.Count < 1 Then Exit Sub
            Call SAVE()
        End If
    End Sub
    Private Sub TxtAmount_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtAmount.TextChanged

    End Sub
    Private Sub TxtRemarks_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRemarks.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtRemarks_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtRemarks.TextChanged

    End Sub
    Private Sub TxtDiscount_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDiscount.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtDiscount_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtDiscount.TextChanged

    End Sub
    Private Sub cboPayRec_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboPayRec.Enter
        BackColorSk(sender, 1)
        LblHelp.Text = "[F1]  REFRESH   [F4]  EXPAN/SHRINK"
    End Sub
    Private Sub cboPayRec_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboPayRec.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Choosing Receipt ticks ChkSalary. Focus moves to ChkSalary either way.
            If UCase(Trim(cboPayRec.Text)) = "RECEIPT" Then ChkSalary.Checked = True
            ChkSalary.Focus()
        End If
    End Sub
    Private Sub DtpTranDate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DtpTranDate.ValueChanged

    End Sub
    Private Sub CboCashCounter_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCashCounter.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CboCashCounter_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboCashCounter.SelectedIndexChanged

    End Sub
    Private Sub CboBranch_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CboBranch_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboBranch.SelectedIndexChanged

    End Sub
    Private Sub LinkLblClear_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Resets the form through CmdAdd_Click, empties the grid and sets the branch filter back
        ' to a single "ALL" entry.
        CmdAdd_Click(CmdAdd, SKClick)
        Msf.Clear()
        CboPBranch.Items.Clear()
        CboPBranch.Items.Add("ALL")
        CboPBranch.Text = CboPBranch.Items(0)

        ' For these four company codes, the project list is limited to project code 20.
        If UCase(Trim(compcode)) = "ANNAI" Or UCase(Trim(compcode)) = "ANNA0" Or UCase(Trim(compcode)) = "HOANN" Or UCase(Trim(compcode)) = "KOVIL" Then
            cboProject = FillComboBox(cboProject, "select ProjectName Name,ProjectCode Code from Project where isnull(Active,'')<>'N' and projectcode=20 Order By ProjectCode", MainCon, "")
        Else
            cboProject = FillComboBox(cboProject, "select ProjectName Name,ProjectCode Code from Project where isnull(Active,'')<>'N'  Order By ProjectCode", MainCon, "")
        End If

        If cboProject.Items.Count > 0 Then cboProject.Text = cboProject.Items(0) Else MsgBox("Project Name Empty")
        Dim T As New ToolTip
        T.SetToolTip(CboCashCounter, "Cash Counter Name")
        ' Apostrophes in the node id are doubled so they cannot end the SQL string literal early.
        CboCashCounter = FillComboBox(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' and node_id='" & Replace(Trim(Node_Id), "'", "''") & "'", MainCon, "")
        ' With no branches, focus goes to the branch combo and the rest of the reset is skipped.
        If CboBranch.Items.Count > 0 Then

        Else
            CboBranch.Focus()
            Exit Sub
        End If
        DtpTranDate.Checked = True
        If CboCashCounter.Items.Count > 0 Then CboCashCounter.Text = CboCashCounter.Items(0) Else MsgBox("CashCounter Empty") : CboCashCounter.Focus() : Exit Sub

        ' A single project is selected and its KeyDown handler runs with E1. Otherwise focus moves
        ' to cboProject and then to CmdAdd, so CmdAdd ends up focused.
        If cboProject.Items.Count = 1 Then
            cboProject.Text = cboProject.Items(0)
            Call cboProject_KeyDown(cboProject, E1)
        Else
            cboProject.Focus()
            CmdAdd.Focus()
        End If
    End Sub
End Class
