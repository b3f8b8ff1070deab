' Handles keyboard navigation for the account master form and a year-to-year copy of account heads
' between databases. Enter usually moves focus to the next field; some handlers instead call the
' next field's KeyDown handler with the same event args, so that field's Enter logic runs at once.
' LstBranch loads active branches, and for some company codes only the configured ones.
' CmdCopy_Click fills LSTYEAR with source and target database names built from compcode and the
' years of FrDate and ToDate. LSTYEAR_KeyDown then copies AcHeadMaster rows from the chosen source
' database into the target.
Partial Public Class FrmAcMaster
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Enter needs at least one checked branch. F1 reloads the list with active branches, and Alt+1
    ''' or Alt+NumPad1 does the same without the company-code filter.
    ''' </summary>
    Private Sub LstBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstBranch.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                If LstBranch.CheckedItems.Count = 0 Then
                    MsgBox("Invalid Selection") : Exit Sub
                End If
                ' When CboProject has exactly two items, the second is checked for the user and
                ' Enter is passed to its handler, so no project choice is asked for.
                If CboProject.Items.Count = 2 Then
                    CboProject.Items(1).Checked = True : CboProject_KeyDown(CboProject, e)
                Else
                    CboProject.Focus()
                End If
            Case Keys.F1
                ' For the listed company codes, the list holds only the branch codes in the
                ' MULTYBRANCHCODE parameter text, or DefaultBranch when that text is blank. A
                ' branch whose Active value is NULL still counts as active because of
                ' isnull(...,'').
                If UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR99" Or UCase(Trim(compcode)) = "SRR13" Or UCase(Trim(compcode)) = "SRR14" Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR16" Or UCase(Trim(compcode)) = "SRR17" Or UCase(Trim(compcode)) = "SRR18" Or UCase(Trim(compcode)) = "SRR19" Or UCase(Trim(compcode)) = "SRR20" Or UCase(Trim(compcode)) = "SRR21" Or UCase(Trim(compcode)) = "SRR22" Or UCase(Trim(compcode)) = "SRR23" Or UCase(Trim(compcode)) = "SRR72" Then
                    LstBranch = FillListView(LstBranch, 550, "Select Branch Name,BranchCode Code from Branch where isnull(active,'')<>'N' and BranchCode in(" & IIf(Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) = "", Val(DefaultBranch), Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText"))) & ") ", MainCon, "ALL")
                ElseIf UCase(Trim(compcode)) = "SRR18" Then
                    LstBranch = FillListView(LstBranch, 550, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' and branchcode=(select BranchCode from Branch where compcode='" & Trim(compcode) & "')", MainCon, "ALL")
                Else
                    LstBranch = FillListView(LstBranch, 550, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' ", MainCon, "ALL")
                End If
            Case Else
                If (e.KeyCode = Keys.D1 And e.Modifiers = Keys.Alt) Or (e.KeyCode = Keys.NumPad1 And e.Modifiers = Keys.Alt) Then
                    ' Alt+1 always loads every active branch, whatever the company code.
                    LstBranch = FillListView(LstBranch, 550, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' ", MainCon, "ALL")
                End If
        End Select
    End Sub

    Private Sub LstBranch_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstBranch.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub LstBranch_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstBranch.SelectedIndexChanged

    End Sub

    Private Sub Label32_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label32.Click

    End Sub

    Private Sub TxtCreditAmtLimit_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCreditAmtLimit.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtCreditAmtLimit_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCreditAmtLimit.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtCreditDays.Focus()
        End If
    End Sub

    Private Sub TxtCreditAmtLimit_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCreditAmtLimit.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtLicenseNo1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtLicenseNo1.TextChanged

    End Sub

    Private Sub DtpLicDate1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpLicDate1.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtLicenseNo2.Focus()
        End If
    End Sub

    Private Sub DtpLicDate1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DtpLicDate1.ValueChanged

    End Sub

    Private Sub DtpLicDate2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpLicDate2.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtLicenseNo3.Focus()
        End If
    End Sub


    Private Sub DtpLicDate3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpLicDate3.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtLicenseNo4.Focus()
        End If
    End Sub


    Private Sub DtpLicDate4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpLicDate4.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtLicenseNo5.Focus()
        End If

    End Sub

    Private Sub DtpLicDate5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpLicDate5.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtLicenseNo6.Focus()
        End If
    End Sub

    Private Sub DtpLicDate6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpLicDate6.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboLocal.Focus()
        End If
    End Sub

    Private Sub CboSubLedger_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSubLedger.SelectedIndexChanged

    End Sub

    Private Sub TxtTamilName_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTamilName.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtTamilName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTamilName.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                If Trim(CboGroup.Text) = "EXPENSES" Or Trim(CboGroup.Text) = "TRADING" Or Trim(CboGroup.Text) = "INCOMES" Then
                    ' Account groups EXPENSES, TRADING and INCOMES have no purity, dealer seal or
                    ' credit terms, so these are set to defaults. Enter is then passed to
                    ' TxtCreditDays_KeyDown to skip the fields in between.
                    CboCategory.Text = "ACCOUNTS" : TxtPurity.Text = 0 : TxtDealerSeal.Text = "" : TxtCreditDays.Text = "" : TxtCreditDays_KeyDown(TxtCreditDays, e) : Exit Sub
                Else
                    TxtCo.Focus()
                End If
            ' Editing and cursor keys fall through to normal handling, and every other key except
            ' Enter is swallowed here.
            Case Keys.Back, Keys.Delete, Keys.Home, Keys.End, Keys.Right, Keys.Left
            Case Else
                e.Handled = True
        End Select
    End Sub

    Private Sub TxtTamilName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtTamilName.KeyPress
        ' Keys.Back equals the backspace character code 8, so backspace is allowed. Every other
        ' character outside '0' to '9' (codes 48 to 57) is rejected.
        If Asc(e.KeyChar) = Keys.Back Then
            'Do Nothing
        Else
            If Asc(e.KeyChar) < 48 Or Asc(e.KeyChar) > 57 Then
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub TxtTamilName_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTamilName.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtTamilName_TextChanged(sender As System.Object, e As System.EventArgs) Handles TxtTamilName.TextChanged

    End Sub

    Private Sub CmdTamil_Click(sender As System.Object, e As System.EventArgs) Handles CmdTamil.Click
        ' FrmTamil talks to this form through the shared Msg* variables. MsgReturn is cleared
        ' first, so if the dialog leaves it unset, the Tamil name field becomes empty.
        MsgReturn = "" : MsgMessage = "ENTER THE TAMIL NAME" : MsgTitle = "P.Raman"
        FrmTamil.TxtTamilColourName.Text = Trim(TxtTamilName.Text)
        MsgShow = "4"
        FrmTamil.ShowDialog()
        ' ShowDialog is modal, so MsgReturn is read only after FrmTamil closes.
        TxtTamilName.Text = MsgReturn : TxtTamilName.Focus()
    End Sub

    Private Sub TxtAreaOrder_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAreaOrder.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtAreaOrder_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtAreaOrder.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboBank.Focus()
        End If
    End Sub

    Private Sub TxtAreaOrder_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAreaOrder.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CmdCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCopy.Click
        ' The frame is resized and shown before the list is rebuilt, and Refresh paints it right
        ' away.
        With FrameYear
            FrameYear.Width = 583 : FrameYear.Height = 154
            FrameYear.Visible = True
            .Refresh()
        End With


        With LSTYEAR
            ' Clear removes both the columns and the items, so clicking again does not add the
            ' columns twice.
            .Clear()
            .Columns.Add("DETAILS", 300, HorizontalAlignment.Center)
            .Columns.Add("FROM DATABASE", 125, HorizontalAlignment.Center)
            .Columns.Add("TO DATABASE", 125, HorizontalAlignment.Center)
            .Items.Add("MOVE TO NEXT YEAR")
            ' A database name is the trimmed compcode followed by the two-digit years of FrDate
            ' and ToDate, taken from the last two characters of the dd/MMM/yyyy text. For example,
            ' FrDate 01/Apr/2023 and ToDate 31/Mar/2024 give compcode & "2324"; the next-year
            ' target is compcode & "2425".
            .Items(.Items.Count - 1).SubItems.Add(Trim(compcode) & Format(Val(Mid(Format(FrDate, "dd/MMM/yyyy"), Len(Format(FrDate, "dd/MMM/yyyy")) - 1)), "00") & Format(Val(Mid(Format(ToDate, "dd/MMM/yyyy"), Len(Format(ToDate, "dd/MMM/yyyy")) - 1)), "00"))
            .Items(.Items.Count - 1).SubItems.Add(Trim(compcode) & Format(Val(Mid(Format(FrDate, "dd/MMM/yyyy"), Len(Format(FrDate, "dd/MMM/yyyy")) - 1)) + 1, "00") & Format(Val(Mid(Format(ToDate, "dd/MMM/yyyy"), Len(Format(ToDate, "dd/MMM/yyyy")) - 1)) + 1, "00"))

            ' Moving to the previous year uses the current database as the source and subtracts
            ' one from each year for the target, for example 2324 to 2223.
            .Items.Add("MOVE TO PREVIOUS YEAR")
            .Items(.Items.Count - 1).SubItems.Add(Trim(compcode) & Format(Val(Mid(Format(FrDate, "dd/MMM/yyyy"), Len(Format(FrDate, "dd/MMM/yyyy")) - 1)), "00") & Format(Val(Mid(Format(ToDate, "dd/MMM/yyyy"), Len(Format(ToDate, "dd/MMM/yyyy")) - 1)), "00"))
            .Items(.Items.Count - 1).SubItems.Add(Trim(compcode) & Format(Val(Mid(Format(FrDate, "dd/MMM/yyyy"), Len(Format(FrDate, "dd/MMM/yyyy")) - 1)) - 1, "00") & Format(Val(Mid(Format(ToDate, "dd/MMM/yyyy"), Len(Format(ToDate, "dd/MMM/yyyy")) - 1)) - 1, "00"))

            ' Moving from the previous year swaps the roles: the previous-year database is the
            ' source and the current one is the target.
            .Items.Add("MOVE FROM PREVIOUS YEAR")
            .Items(.Items.Count - 1).SubItems.Add(Trim(compcode) & Format(Val(Mid(Format(FrDate, "dd/MMM/yyyy"), Len(Format(FrDate, "dd/MMM/yyyy")) - 1)) - 1, "00") & Format(Val(Mid(Format(ToDate, "dd/MMM/yyyy"), Len(Format(ToDate, "dd/MMM/yyyy")) - 1)) - 1, "00"))
            .Items(.Items.Count - 1).SubItems.Add(Trim(compcode) & Format(Val(Mid(Format(FrDate, "dd/MMM/yyyy"), Len(Format(FrDate, "dd/MMM/yyyy")) - 1)), "00") & Format(Val(Mid(Format(ToDate, "dd/MMM/yyyy"), Len(Format(ToDate, "dd/MMM/yyyy")) - 1)), "00"))

        End With
    End Sub

    ''' <summary>
    ''' F1 runs the copy for the selected row and Escape hides the frame. Column 1 of the row is the
    ''' source database and column 2 is the target.
    ''' </summary>
    Private Sub LSTYEAR_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LSTYEAR.KeyDown
        If e.KeyCode = Keys.F1 Then
            Dim Str As String = Nothing
            Dim FromDb As String
            Dim ColumnList As String
            Dim ToDb As String
            With LSTYEAR
                If .SelectedItems.Count = 0 Then MsgBox("Invalid Selection") : Exit Sub
                FromDb = Trim(.SelectedItems(0).SubItems(1).Text)
                ToDb = Trim(.SelectedItems(0).SubItems(2).Text)
                If Trim(FromDb) = "" Or Trim(ToDb) = "" Then MsgBox("Invalid Selection") : Exit Sub
                If MsgBox("Are You Confirm " & .SelectedItems(0).SubItems(0).Text & "  " & FromDb & " - " & ToDb, vbYesNo + vbQuestion, "P.Raman") = vbYes Then
                    ' The same column list is used for both the insert targets and the select, so
                    ' values land in matching columns.
                    ColumnList = FetchCol("AcHeadMaster", "", TranCon, 1)
                    ' The delete has to run before the insert. The insert skips any CusCode
                    ' already in the target, so without the delete, existing target rows would be
                    ' kept and not replaced by the source rows.
                    SKCREATE("Delete from " & ToDb & ".Dbo.AcHeadMaster where CusCode in(select Cuscode from " & FromDb & ".Dbo.AcHeadMaster) ", TranCon)
                    SKCREATE("insert into " & ToDb & ".Dbo.AcHeadMaster(" & ColumnList & ") select " & ColumnList & " from " & FromDb & ".Dbo.AcHeadMaster where cuscode not in(Select CusCode from " & ToDb & ".Dbo.AcHeadMaster) ", TranCon)
                    ' Every copied account, matched by CusCode, has its Transfered flag reset to
                    ' an empty string in the target.
                    SKCREATE("UpDate " & ToDb & ".Dbo.AcHeadMaster set Transfered='' where CusCode in(select Cuscode from " & FromDb & ".Dbo.AcHeadMaster) ", TranCon)
                    MsgBox("UpDate Over")
                End If
            End With
        ElseIf e.KeyCode = Keys.Escape Then
            FrameYear.Visible = False
        End If
    End Sub

    Private Sub TxtAdharNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAdharNo.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtAdharNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtAdharNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtGSTNo.Focus()
        End If
    End Sub

    Private Sub TxtAdharNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAdharNo.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtAdharNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtAdharNo.TextChanged

    End Sub

    Private Sub TxtGSTNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtGSTNo.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtGSTNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtGSTNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' For company SRR06, Enter is passed straight to cboAgent_KeyDown so the agent field's
            ' own Enter logic runs. Other companies only move focus there.
            If UCase(Trim(compcode)) = "SRR06" Then
                cboAgent_KeyDown(cboAgent, e)
            Else
                cboAgent.Focus()
            End If
        End If
    End Sub

    Private Sub TxtGSTNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtGSTNo.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtGSTNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtGSTNo.TextChanged

    End Sub

    Private Sub ChkITC_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkITC.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub ChkITC_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkITC.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtITCPercentage.Focus()
        End If
    End Sub

    Private Sub ChkITC_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkITC.Leave
        ' On leaving, the check box passes 2 to BackColorSk, while the text boxes pass 0.
        BackColorSk(sender, 2)
    End Sub

    Private Sub TxtITCPercentage_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtITCPercentage.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtITCPercentage_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtITCPercentage.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Each branch leads to a different field chain: income and expense-type groups go to
            ' the credit-days logic, SRR06 goes to the purity logic, and other cases just focus
            ' TxtPurity.
            If Trim(CboGroup.Text) = "EXPENSES" Or Trim(CboGroup.Text) = "TRADING" Or Trim(CboGroup.Text) = "INCOMES" Then
                TxtCreditDays_KeyDown(TxtCreditDays, e) : Exit Sub
            ElseIf UCase(Trim(compcode)) = "SRR06" Then
                TxtPurity_KeyDown(TxtPurity, e) : Exit Sub
            ElseIf StrProduct = "EC" Then
                ' When StrProduct is "EC", both the purity and dealer-seal Enter handlers run in
                ' that order with the same event args, and there is no Exit Sub between them.
                TxtPurity_KeyDown(TxtPurity, e)
                TxtDealerSeal_KeyDown(TxtDealerSeal, e)
            Else
                TxtPurity.Focus()
            End If
        End If
    End Sub

    Private Sub TxtITCPercentage_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtITCPercentage.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        ' The button only fills the bank details.
        FillBankDetails()
    End Sub

End Class
