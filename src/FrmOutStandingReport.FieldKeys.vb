Partial Public Class FrmOutStandingReport
    Inherits System.Windows.Forms.Form

    Private Sub CboCashCounter_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCashCounter.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboCashCounter_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCashCounter.SelectedIndexChanged

    End Sub

    Private Sub CboBank_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBank.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboBranch_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboColl_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboColl.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboPBranch_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboPBranch.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub cboProject_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboProject.Leave
        BackColorSk(sender, 0)
    End Sub

    ''' <summary>
    ''' Pattern 1 paints the box aqua while it has focus, and the matching Leave handler sets it
    ''' back to white.
    ''' </summary>
    Private Sub TxtBal_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBal.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtBal_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBal.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtChqNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtChqNo.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtCr_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCr.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtCr_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCr.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtDr_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDr.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtDr_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDr.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtRemarks_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRemarks.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtTotal_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotal.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtTotal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTotal.KeyDown
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Setting Handled in KeyDown does not stop the character from reaching the box. This KeyPress
    ''' handler is what blocks typed characters, and together the two handlers keep the total
    ''' read-only.
    ''' </summary>
    Private Sub TxtTotal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtTotal.KeyPress
        e.Handled = True
    End Sub

    Private Sub TxtTotal_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotal.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtTotBal_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotBal.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' TxtTotBal gets the same KeyDown and KeyPress pair as TxtTotal, so nothing can be typed into
    ''' it. TxtAmount_KeyDown reads its value as the negative limit for a new amount.
    ''' </summary>
    Private Sub TxtTotBal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTotBal.KeyDown
        e.Handled = True
    End Sub

    Private Sub TxtTotBal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtTotBal.KeyPress
        e.Handled = True
    End Sub

    Private Sub TxtTotBal_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotBal.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtTotCr_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotCr.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' The same two-handler pair keeps TxtTotCr, and TxtTotDr below it, from taking typed
    ''' characters.
    ''' </summary>
    Private Sub TxtTotCr_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTotCr.KeyDown
        e.Handled = True
    End Sub

    Private Sub TxtTotCr_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtTotCr.KeyPress
        e.Handled = True
    End Sub

    Private Sub TxtTotCr_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotCr.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtTotDr_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotDr.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtTotDr_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTotDr.KeyDown
        e.Handled = True
    End Sub

    Private Sub TxtTotDr_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtTotDr.KeyPress
        e.Handled = True
    End Sub

    Private Sub TxtTotDr_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotDr.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboBank_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBank.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboBank_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBank.KeyDown
        ' F1 runs the same query as form load, so the bank list is read again from BankMaster as
        ' it is now.
        If e.KeyCode = Keys.F1 Then
            ' F1 reloads the bank list. It shows only banks not marked N and with a nonzero
            ' account code, sorted by name.
            CboBank = FillComboBox1(CboBank, "Select BankName Name,BankAcCode code from BankMaster where isnull(Active,'')<>'N' and isnull(BankAcCode,0)<>0 order by BankName", MainCon, "", 1)
        ElseIf e.KeyCode = Keys.Enter Then
            ' Enter goes straight to TxtRemarks from the bank box.
            TxtRemarks.Focus()
        End If
    End Sub

    ''' <summary>
    ''' The three boxes whose names end in 1 get the same KeyDown and KeyPress pair. They have no
    ''' Enter or Leave handler here, so their colour does not change on focus.
    ''' </summary>
    Private Sub TxtTotCr1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTotCr1.KeyDown
        e.Handled = True
    End Sub

    Private Sub TxtTotCr1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtTotCr1.KeyPress
        e.Handled = True
    End Sub

    Private Sub TxtTotCr1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotCr1.TextChanged

    End Sub

    Private Sub TxtTotDr1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTotDr1.KeyDown
        e.Handled = True
    End Sub

    Private Sub TxtTotDr1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtTotDr1.KeyPress
        e.Handled = True
    End Sub

    Private Sub TxtTotBal1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTotBal1.KeyDown
        e.Handled = True
    End Sub

    Private Sub TxtTotBal1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtTotBal1.KeyPress
        e.Handled = True
    End Sub

    Private Sub RadioAll_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RadioAll.KeyDown
        ' Enter on any radio button is passed to the party box's handler, the same as Enter from
        ' ChkTransaction.
        If e.KeyCode = Keys.Enter Then CmbParty_KeyDown(CmbParty, e)
    End Sub

    Private Sub RadioCredit_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RadioCredit.KeyDown
        If e.KeyCode = Keys.Enter Then CmbParty_KeyDown(CmbParty, e)
    End Sub

    Private Sub RadioDebit_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RadioDebit.KeyDown
        If e.KeyCode = Keys.Enter Then CmbParty_KeyDown(CmbParty, e)
    End Sub

    Private Sub C1FlexGrid1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles C1FlexGrid1.KeyDown
        ' Escape hides the bill list and returns focus to Msf. S opens the bill on the focused
        ' row, looked up by bill number in column 7 and date in column 0.
        Dim RH As SqlClient.SqlDataReader
        ' GRD is a second reference to C1FlexGrid1. It is used to read the focused row's bill
        ' number and date.
        Dim GRD As C1.Win.C1FlexGrid.C1FlexGrid
        GRD = C1FlexGrid1
        If e.KeyCode = Keys.Escape Then
            C1FlexGrid1.Visible = False
            Msf.Focus()
        End If
        ' Lowercase s gives the same KeyCode as uppercase, since KeyCode names the key, not the
        ' character.
        If e.KeyCode = Keys.S Then
            ' The grids are swapped before the lookup, so they stay swapped even when neither
            ' table has the bill.
            C1FlexGrid2.Visible = True
            C1FlexGrid1.Visible = False
            ' Purchase bills are searched first; the sales table is tried only when no purchase
            ' row matches. A bill number found in both always opens as a purchase.
            RH = SKDATA("Select * from DPurchase where BillNo='" & Replace(Trim(GRD.Item(GRD.Row, 7)), "'", "''") & "' and Rdate='" & Replace(Trim(GRD.Item(GRD.Row, 0)), "'", "''") & "'", tranCON)
            ' Only the first matching row is read. Any other row with the same bill number and
            ' date is ignored.
            If RH.Read Then
                ' Each label is padded to 12 characters, so the colon sits in column 13. For
                ' example, "RefNo" plus 7 spaces and "YearControl" plus 1 space are both 12 long.
                FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
                ' Output mode empties the file first, so it holds only this bill's lines.
                ' Appending "" turns a null column into an empty string, and Val of that gives 0,
                ' so a null RefNo is written as 0.
                PrintLine(1, "RefNo" & Space(7) & ":" & Val(RH!RefNo & ""))
                PrintLine(1, "RecIssNo" & Space(4) & ":" & Val(RH!RecIssNo & ""))
                PrintLine(1, "BillType" & Space(4) & ":I")
                ' YearControl is written as text, so a null value leaves nothing after the colon.
                PrintLine(1, "YearControl" & Space(1) & ":" & Trim(RH!YearControl & ""))
                ' The date is written as a two-digit day, short month name and four-digit year,
                ' separated by slashes.
                PrintLine(1, "BillDate" & Space(4) & ":" & Format(RH!RDate, "dd/MMM/yyyy"))
                ' The file is written and closed, and the reader is closed, before ViewShow is
                ' called. The view therefore starts only after the data is written.
                FileClose(1)
                RH.Close()
                ViewShow()
                C1FlexGrid2.Focus()
                ' Exit Sub stops the Sales lookup from running once a purchase bill has been
                ' opened.
                Exit Sub
            Else
                ' The reader is closed here as well as in the found branch, so RH is free to take
                ' the Sales query.
                RH.Close()
            End If

            ' This is the same lookup and file layout as the purchase branch. Only the table and
            ' the view that is opened differ.
            RH = SKDATA("Select * from Sales where BillNo='" & Replace(Trim(GRD.Item(GRD.Row, 7)), "'", "''") & "' and Rdate='" & Replace(Trim(GRD.Item(GRD.Row, 0)), "'", "''") & "'", tranCON)

            If RH.Read Then
                FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
                PrintLine(1, "RefNo" & Space(7) & ":" & Val(RH!RefNo & ""))
                PrintLine(1, "RecIssNo" & Space(4) & ":" & Val(RH!RecIssNo & ""))
                PrintLine(1, "BillType" & Space(4) & ":I")
                PrintLine(1, "YearControl" & Space(1) & ":" & Trim(RH!YearControl & ""))
                PrintLine(1, "BillDate" & Space(4) & ":" & Format(RH!RDate, "dd/MMM/yyyy"))
                FileClose(1)
                RH.Close()
                ' A sales bill opens ViewShowS where a purchase bill opens ViewShow. Both branches
                ' write the same file name.
                ViewShowS()
                C1FlexGrid2.Focus()
                Exit Sub
            Else
                ' When neither table has the bill, no file is written and no view opens, but
                ' C1FlexGrid2 stays shown.
                RH.Close()
            End If
        End If
    End Sub

    Private Sub RadioAll_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioAll.CheckedChanged

    End Sub

    Private Sub ChkSummary_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkSummary.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter on the summary box goes to ChkTransaction, which builds the party list on its own
    ''' Enter.
    ''' </summary>
    Private Sub ChkSummary_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkSummary.KeyDown
        If e.KeyCode = Keys.Enter Then
            ChkTransaction.Focus()
        End If
    End Sub

    Private Sub DtpFrDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpFrDate.KeyDown
        ' Enter moves through the fields in order: from date, to date, category, summary,
        ' transaction, then party.
        If e.KeyCode = Keys.Enter Then
            DtpToDate.Focus()
        End If
    End Sub

    Private Sub DtpToDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpToDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboCategory.Focus()
        End If
    End Sub

    Private Sub CboCategory_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboCategory.KeyDown
        If e.KeyCode = Keys.Enter Then
            ChkSummary.Focus()

        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 reloads the categories from customers not flagged de = 'Y'. The ALL entry passed
            ' here is the value ChkTransaction_KeyDown treats as no filter.
            CboCategory = FillComboBoxNormal(CboCategory, "Select distinct Category From Customer where isnull(de,'')<>'Y' Order By Category", MainCon, "ALL")

        End If
    End Sub

    ''' <summary>
    ''' TxtTranNo is not part of the date-to-party chain, but Enter from it also lands on the party
    ''' box.
    ''' </summary>
    Private Sub TxtTranNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTranNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            CmbParty.Focus()
        End If
    End Sub

    Private Sub LblHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LblHelp.Click

    End Sub

    Private Sub CboCategory_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboCategory.SelectedIndexChanged

    End Sub

    Private Sub DtpFrDate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DtpFrDate.ValueChanged

    End Sub

    Private Sub ChkTransaction_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkTransaction.CheckedChanged

    End Sub

    Private Sub ChkTransaction_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkTransaction.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub ChkTransaction_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkTransaction.KeyDown
        ' The party list is rebuilt from the database on every Enter here, so it reflects the
        ' outstanding rows as they stand now. Customer names are read through MainCon, and the
        ' outstanding rows are read from the TRANDB database by a three-part name on that same
        ' connection.
        If e.KeyCode = Keys.Enter Then
            ' A blank category or the text ALL means no category filter.
            If Trim(CboCategory.Text) = "" Or Trim(CboCategory.Text) = "ALL" Then
                ' Only customers with at least one open bill are listed. Per bill and customer, R
                ' rows add and all other rows subtract. For example, R 1000 and I 400 leave 600,
                ' so the customer is kept. R 500 and I 500 net to 0, and the customer is dropped.
                CmbParty = FillComboBox1(CmbParty, "select CusName Name,CusCode Code from Customer where Cuscode in(Select distinct CusCode from " & TRANDB & ".Dbo.outstanding group by BillNo,CusCode having  sum(case when reciss='R' then Amount else -Amount End)<>0) Order by CusName", MainCon, "", 1)
            Else
                ' Customers with no category are compared as an empty string. They never match a
                ' typed category.
                CmbParty = FillComboBox1(CmbParty, "select CusName Name,CusCode Code from Customer where Cuscode in(Select distinct CusCode from " & TRANDB & ".Dbo.outstanding group by BillNo,CusCode having  sum(case when reciss='R' then Amount else -Amount End)<>0) and cuscode in(Select cuscode from customer where isnull(category,'')='" & Replace(Trim(CboCategory.Text), "'", "''") & "') Order by CusName", MainCon, "", 1)
            End If

            ' The same Enter event is passed on to the party box's own handler, and focus then
            ' moves there.
            CmbParty_KeyDown(CmbParty, e)
            CmbParty.Focus()
        End If
    End Sub

    Private Sub ChkSummary_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkSummary.CheckedChanged

    End Sub

    Private Sub ChkSummary_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkSummary.Leave
        ' The check boxes use state 2 on leaving, where the other fields use 0.
        BackColorSk(sender, 2)
    End Sub


    ''' <summary>
    ''' Pattern 2 sets Color.Transparent, so the check box shows its container's background again
    ''' instead of white.
    ''' </summary>
    Private Sub ChkTransaction_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkTransaction.Leave
        BackColorSk(sender, 2)
    End Sub

    Private Sub CboColl_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboColl.Enter
        ' CmbParty_Enter and Msf_Enter also set LblHelp, so the text shown is from whichever of
        ' these handlers ran last.
        BackColorSk(sender, 1)
        LblHelp.Text = "[F4]  EXPAN/SHRINK"
    End Sub

    Private Sub CboColl_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboColl.KeyDown
        ' Enter moves on to the amount once a type is chosen. Escape clears the discount and goes
        ' there.
        If e.KeyCode = Keys.Enter Then
            ' A blank collection type shows the message and leaves focus in the box.
            If Trim(CboColl.Text) = "" Then MsgBox("Invalid Selection") : Exit Sub
            ' With a type chosen, focus goes to TxtAmount. Its own Enter handler then picks the
            ' cheque number or the remarks according to this type.
            TxtAmount.Focus()
        ElseIf e.KeyCode = Keys.Escape Then
            TxtDiscount.Text = ""
            TxtDiscount.Focus()
        End If
    End Sub

    Private Sub CmbParty_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Enter
        BackColorSk(sender, 1)
        LblHelp.Text = "[F1]  REFRESH   [F4]  EXPAN/SHRINK"
        ' SendKeys posts F4 to the focused control. On a combo box F4 opens the drop-down, so the
        ' party list is already open when the box is entered.
        SendKeys.Send("{f4}")
    End Sub

    Private Sub CboTranNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboTranNo.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' F1 lists the bill numbers that Msf shows (column 7); Enter moves Msf to the chosen bill.
    ''' </summary>
    Private Sub CboTranNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboTranNo.KeyDown
        If e.KeyCode = Keys.F1 Then
            ' The list is cleared first, so pressing F1 again does not add each bill twice.
            CboTranNo.Items.Clear()
            ' Row 0 is skipped and rows 1 to the last are read. A bill number that appears on
            ' three rows is added once because of the Contains check, and blank numbers are left
            ' out.
            For i As Integer = 1 To Msf.Rows.Count - 1
                If Trim(Msf.Item(i, 7) & "") <> "" And Not CboTranNo.Items.Contains(Trim(Msf.Item(i, 7) & "")) Then CboTranNo.Items.Add(Trim(Msf.Item(i, 7) & ""))
            Next
            ' The first bill is preselected. With no bills, the text is left as it was.
            If CboTranNo.Items.Count > 0 Then CboTranNo.Text = CboTranNo.Items(0)
        ElseIf e.KeyCode = Keys.Enter Then
            ' Typing a number does not raise SelectedIndexChanged, so Enter calls that handler
            ' directly to move Msf to the typed bill.
            CboTranNo_SelectedIndexChanged(CboTranNo, e)
            Msf.Focus()
        End If
    End Sub

    Private Sub CboTranNo_Layout(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LayoutEventArgs) Handles CboTranNo.Layout
    End Sub

    Private Sub CboTranNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboTranNo.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboTranNo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboTranNo.SelectedIndexChanged
        For i As Integer = 1 To Msf.Rows.Count - 1
            ' The first row whose trimmed bill number equals the text wins. With no match, Msf.Row
            ' stays where it was.
            If Trim(Msf.Item(i, 7) & "") = Trim(CboTranNo.Text) Then Msf.Row = i : Exit For
        Next
    End Sub

    Private Sub LstAdd_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LstAdd.SelectedIndexChanged
    End Sub

    Private Sub CboBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        If e.KeyCode = Keys.Enter Then CboPBranch.Focus()
    End Sub

    Private Sub CboCashCounter_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCashCounter.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter moves from cash counter to branch, PBranch, project and then party, the same way the
    ''' DtpFrDate chain ends at the party box.
    ''' </summary>
    Private Sub CboCashCounter_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboCashCounter.KeyDown
        If e.KeyCode = Keys.Enter Then CboBranch.Focus()
    End Sub

    Private Sub CboPBranch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboPBranch.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboPBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboPBranch.KeyDown
        If e.KeyCode = Keys.Enter Then cboProject.Focus()
    End Sub

    Private Sub cboProject_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboProject.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub cboProject_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboProject.GotFocus
        ' Each time the box gets focus its text is reset to the first item, so a value typed
        ' before leaving is replaced.
        If cboProject.Items.Count > 0 Then cboProject.Text = cboProject.Items(0)
    End Sub

    Private Sub cboProject_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboProject.KeyDown
        If e.KeyCode = Keys.Enter Then CmbParty.Focus()
    End Sub

    ''' <summary>
    ''' View shows the bill-wise outstanding of the chosen party, as Enter in the party box does.
    ''' </summary>
    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        CmbParty_KeyDown(CmbParty, New KeyEventArgs(Keys.Enter))
    End Sub

    Private Sub DataGrid_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataGrid.KeyDown
        ' Escape hides DataGrid and puts EntMode back to 1, the value CmdAdd_Click also sets.
        If e.KeyCode = Keys.Escape Then EntMode = 1 : DataGrid.Visible = False
    End Sub

    Private Sub LblAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LblAdd.Click
        ' Each label click here runs its button's handler, so clicking a label acts the same as
        ' clicking the button.
        CmdAdd_Click(CmdAdd, e)
    End Sub

    Private Sub LblDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LblDelete.Click
    End Sub

    Private Sub LblEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LblEdit.Click
    End Sub

    Private Sub LblExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LblExit.Click
        CmdExit_Click(CmdExit, e)
    End Sub

    Private Sub LblSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LblSave.Click
        CmdSave_Click(CmdSave, e)
    End Sub

    Private Sub LblView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LblView.Click
        CmdView_Click(CmdView, e)
    End Sub

    Private Sub LinkLblClear_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LinkLblClear.Click
        ' The Add reset runs first and moves focus to DtpFrDate, and the two grids are emptied
        ' after it.
        CmdAdd_Click(CmdAdd, SKClick)
        Msf.Clear()
        C1FlexGrid1.Clear()
    End Sub

    Private Sub Msf_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.Enter
        ' These keys are handled by Msf_KeyDown. On C1FlexGrid1 the same Esc and S keys do
        ' different things.
        LblHelp.Text = "[Esc] Hide Details [S] Show Details [P] Print"
    End Sub

    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        ' Unlike C1FlexGrid1's handler, S here only shows C1FlexGrid2 and looks nothing up, and P
        ' hands printing to SumPrint.
        If e.KeyCode = Keys.Escape Then
            C1FlexGrid2.Visible = False
        ElseIf e.KeyCode = Keys.S Then
            C1FlexGrid2.Visible = True
        ElseIf e.KeyCode = Keys.P Then
            SumPrint()
        End If
    End Sub

    Private Sub SkTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        ' The timer is turned off before the message box because the box keeps processing
        ' messages. Otherwise the timer would tick again and stack more boxes. End then stops the
        ' whole program.
        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then
            SkTimer.Enabled = False
            MsgBox("License Expired")
            End
        End If
    End Sub

    Private Sub TxtDiscount_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDiscount.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter adds the discount to the listed payments' total and moves on to Save.
    ''' </summary>
    Private Sub TxtDiscount_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtDiscount.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' calc first resets TxtTotal to the sum of the listed amounts, so pressing Enter twice
            ' does not add the discount twice. For example, amounts 300 and 200 with discount 50
            ' give 500.00 from calc and then 550.00. With an empty list calc leaves TxtTotal
            ' blank, Val of that is 0, and the total equals the discount, 50.00.
            calc()
            TxtTotal.Text = Format(Val(TxtDiscount.Text) + Val(TxtTotal.Text), "0.00")
            ' Focus moves to CmdSave, so the next Enter presses the Save button.
            CmdSave.Focus()
        End If
    End Sub

    Private Sub TxtDiscount_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDiscount.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtDiscount_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtDiscount.TextChanged
    End Sub
End Class
