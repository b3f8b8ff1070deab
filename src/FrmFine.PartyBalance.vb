' Loads the outstanding fine bills of the party chosen in CmbParty into the Msf grid and fills the
' party's name and address into LstName. Transactions are read in bill order and folded into one
' grid row per bill, so the receipts, payments, balance and age of each bill can be shown. The
' per-bill amounts also feed the form-wide totals in TxtTotCr, TxtTotDr and TxtTotBal. The rest of
' the file wires focus events of the entry controls to BackColorSk, runs a timer that closes the
' program once the main form's dates cross, and sets help text for DataView.
Partial Public Class FrmFine
    Inherits System.Windows.Forms.Form

    Private Sub CmbParty_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.SelectedIndexChanged
        Dim BillDate As Date
        Dim rs As SqlClient.SqlDataReader, strsql As String, Opt As String, Str As String
        ' The party code is the number after the backtick in the combo text, so "Ramesh`125" gives
        ' 125. Text with no digits after the backtick gives 0, and the handler stops before any
        ' grid or total is touched.
        If Val(Trim(Mid$(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) = 0 Then MsgBox("Party Name Invalid") : CmbParty.Focus() : Exit Sub
        ''grid
        Me.TxtTotCr.Text = ""
        Me.TxtTotDr.Text = ""
        Me.TxtTotBal.Text = ""
        ' Only bills whose net amount is not zero are kept, with receipts counted as plus and
        ' every other kind counted as minus. Ordering by BillNo and then RDate keeps all rows of
        ' one bill together, and the merge loop below needs that.
        strsql = "Select * from FineTrans Where " & _
                    " EntryPoint='Fine Trans' and isnull(de,'')<>'Y' and CusCode=" & Val(Trim(Mid$(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & " and Billno in(Select distinct Billno from FineTrans where " & _
                    " EntryPoint='Fine Trans' and isnull(de,'')<>'Y'  " & _
                    "and CusCode=" & Val(Trim(Mid$(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & " group by billno" & _
                    " having sum(case when reciss='R' then amount else -amount end)<>0) and isnull(Billno,'')<>'' Order by  BillNo,RDate"
        rs = SKDATA(strsql, TranCon)
        With Msf
            ' Row 0 is the header row, and each bill gets one row below it. Column 7 holds the
            ' bill number and has a width of zero, so it stays out of sight.
            .Clear()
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
            Str = ""
            ' Str remembers the bill number of the row now being filled. When the next record has
            ' the same bill number (case and spaces ignored), no new row is added and the jump to
            ' Skip adds its amount to the current row. BillDate therefore keeps the earliest date
            ' of that bill.
            While rs.Read
                If UCase(Trim(Str)) = UCase(Trim(rs("billno") & "")) Then GoTo Skip
                BillDate = Format(rs("Rdate"), "dd/MMM/yyyy")
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                BillDate = Format(rs("Rdate"), "dd/MMM/yyyy")
                Str = rs("billno") & ""
                .Item(.Row, 0) = Format(rs("RDate"), "dd/MMM/yyyy")
                .Item(.Row, 7) = rs("BillNo") & ""
                .Item(.Row, 1) = rs("RecIssNo") & ""
Skip:           Opt = UCase(Trim(rs("RecIss") & ""))
                If Opt = "R" Then
                    .Item(.Row, 4) = Format(Val(.Item(.Row, 4)) + Val(rs("Amount") & ""), "0.00")
                    Me.TxtTotCr.Text = Format(Val(Me.TxtTotCr.Text) + Val(rs("Amount") & ""), "0.00")
                Else
                    .Item(.Row, 3) = Format(Val(.Item(.Row, 3)) + Val(rs("Amount") & ""), "0.00")
                    Me.TxtTotDr.Text = Format(Val(Me.TxtTotDr.Text) + Val(rs("Amount") & ""), "0.00")
                End If
                .Item(.Row, 5) = Format(Val(.Item(.Row, 4)) - Val(.Item(.Row, 3)), "0.00")
                ' Days counts from the first date of the bill to the date picked in DtpTranDate.
                ' It is worked out again for every record, but the result stays the same for the
                ' whole bill.
                .Item(.Row, 2) = DateDiff(DateInterval.Day, BillDate, Me.DtpTranDate.Value)
            End While
        End With
        rs.Close()

        LstName.Items.Clear()
        ' Clear on the list view removes its columns as well as its items, so the header added
        ' below will be the only column.
        LstName.Clear()

        ' The customer details come through MainCon, while the bills above came through TranCon,
        ' and both use the same party code.
        rs = SKDATA("select * from Customer where cuscode=" & Val(Trim$(Mid$(CmbParty.Text, InStr(Trim$(CmbParty.Text), "`") + 1))), MainCon)
        R = 0
        While rs.Read()
            LstName.Clear()
            ' The customer name becomes the column header, and each address or contact field that
            ' is not blank becomes one item below it.
            LstName.Columns.Add(IIf(rs("cusname") & "" = "", "", rs("cusname")), 500, HorizontalAlignment.Left)
            Str = ""
            Str = IIf(rs("sof") & "" = "", "", rs("sof"))
            If Trim(Str) <> "" Then LstName.Items.Add(Trim$(Str))
            Str = ""
            Str = IIf(rs("cof") & "" = "", "", rs("cof"))
            If Trim(Str) <> "" Then LstName.Items.Add(Trim$(Str))

            Str = ""
            Str = IIf(rs("doorno") & "" = "", "", rs("doorno"))
            If Trim(Str) <> "" Then LstName.Items.Add(Trim$(Str))
            Str = ""
            Str = IIf(rs("add1") & "" = "", "", rs("add1"))
            If Trim(Str) <> "" Then LstName.Items.Add(Trim$(Str))
            Str = ""
            Str = IIf(rs("add2") & "" = "", "", rs("add2"))
            If Trim(Str) <> "" Then LstName.Items.Add(Trim$(Str))
            Str = ""
            Str = IIf(rs("add3") & "" = "", "", rs("add3"))
            If Trim(Str) <> "" Then LstName.Items.Add(Trim$(Str))
            Str = ""
            Str = IIf(rs("area") & "" = "", "", rs("area"))
            If Trim(Str) <> "" Then LstName.Items.Add(Trim$(Str))
            Str = ""
            ' City and pincode share one line, three spaces apart. Trim drops the line when both
            ' are empty and leaves only the pincode when the city is missing.
            Str = IIf(rs("city") & "" = "", "", rs("city")) & "   " & IIf(rs("pincode") & "" = "", "", rs("pincode"))
            If Trim(Str) <> "" Then LstName.Items.Add(Trim$(Str))
            Str = ""
            Str = IIf(rs("phone") & "" = "", "", rs("phone"))
            If Trim(Str) <> "" Then LstName.Items.Add(Trim$(Str))
            Str = ""
            Str = IIf(rs("cell") & "" = "", "", rs("cell"))
            If Trim(Str) <> "" Then LstName.Items.Add(Trim$(Str))

            ' R counts the customer rows read, and a count of zero means the code matched no
            ' customer.
            R = R + 1
        End While
        If R = 0 Then MsgBox("Party Name Invalid") : GoTo EndSub
EndSub: rs.Close()
        ' The overall balance is total receipts minus total payments. It is set even when no
        ' customer was found, because the grid totals were already filled.
        Me.TxtTotBal.Text = Format$(Val(Me.TxtTotCr.Text) - Val(Me.TxtTotDr.Text), "0.00")
    End Sub


    Private Sub TxtRemarks_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRemarks.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboCashCounter_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCashCounter.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboBranch_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtBal_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBal.Enter
        ' The Enter handlers pass 1 and the Leave handlers pass 0 to BackColorSk, so one helper
        ' serves both changes of focus.
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtCr_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCr.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtDr_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDr.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtTotal_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotal.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtTotBal_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotBal.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtTotCr_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotCr.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtTotDr_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotDr.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtTotDr_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotDr.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtTotCr_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotCr.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtTotBal_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotBal.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtTotal_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotal.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtDr_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDr.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtCr_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCr.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtBal_Layout(ByVal sender As Object, ByVal e As System.Windows.Forms.LayoutEventArgs) Handles TxtBal.Layout
        ' TxtBal passes 0 on every layout pass, not only when focus leaves it.
        BackColorSk(sender, 0)
    End Sub

    Private Sub cboProject_Layout(ByVal sender As Object, ByVal e As System.Windows.Forms.LayoutEventArgs) Handles cboProject.Layout
    End Sub

    Private Sub cboProject_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboProject.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboPBranch_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboPBranch.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub SkTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        If My.Forms.MainForm.DtpFrDate.Value > My.Forms.MainForm.DtpToDate.Value Then
            ' The timer is switched off before the message box is shown, so further ticks cannot
            ' open more boxes while this one waits. End then stops the whole application.
            SkTimer.Enabled = False
            MsgBox("License Expired")
            End
        End If
    End Sub

    Private Sub DataView_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataView.Enter
        ' The key list is shown only while the data view has focus.
        LblHelp.Text = "[D]  DUBLICATE PRINT  [DELETE] DELETE THE RECORD  [ESC] HIDE"
    End Sub
End Class
