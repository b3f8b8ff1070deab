' Handles data entry for one account record on this form: it checks and adds family-member rows to
' the ChildBirth list, fills the group and sub-group pickers from AcHeadMaster, and checks that a
' dealer seal is not used by another record. Most fields share one pattern: Enter paints the field
' aqua through BackColorSk, Leave paints it white, and pressing Enter in the KeyDown handler moves
' focus to the next field in a fixed chain. F1 on a combo box loads its list from the database
' through conset and then sends F4 to open the drop-down. Several branches depend on the
' form-level flag ad equalling 1, and the dealer seal check also uses Ecuscode.
Imports System.Data.SqlClient
Imports System.Drawing.Image
Partial Public Class FrmAcMaster
    Inherits Form

    ''' <summary>
    ''' Checks the member entry fields and appends one row to the ChildBirth list. Row layout: Text
    ''' holds the serial number, and the sub-items hold the name, birth date, member, blood group,
    ''' occupation and wedding date, in that order.
    ''' </summary>
    Private Sub FILLDET()
        ' The checks run in order, and each failure shows a message, focuses the field that is
        ' missing and leaves without adding anything.
        If Trim(cbomember.Text) = "" Then
            MsgBox("Please fill Member")
            cbomember.Focus()
            Exit Sub
        End If
        If Trim(TxtChildName.Text) = "" Then
            MsgBox("Please fill Member Name")
            TxtChildName.Focus()
            Exit Sub

        End If
        ' "-  -" is what a blank date mask trims to. A row is rejected only when all four further
        ' details are blank, so one filled detail is enough, for example only a blood group.
        If Trim(DtpChildDob.Text) = "-  -" And Trim(DtpWeddingDate.Text) = "-  -" And Trim(CboBloodGroup.Text) = "" And Trim(CboOccupation.Text) = "" Then
            MsgBox("Please fill Further Details")
            DtpChildDob.Focus()
            Exit Sub
        End If
        With ChildBirth
            ' The serial is the count before adding plus one, so with 2 rows the new row gets 3.
            .Items.Add(.Items.Count + 1)
            ' The number passed to SubItems.Add only creates the sub-item. The Text assignment on
            ' the same line replaces it at once, so the argument never shows.
            .Items(.Items.Count - 1).SubItems.Add(0).Text = UCase(Trim(TxtChildName.Text))
            If Trim(DtpChildDob.Text) <> "-  -" Then
                ' A date that fails SKDate is stored as an empty cell instead of stopping the add.
                ' On success the formatted value is read from conset.chkdate straight after the
                ' call.
                If conset.SKDate(DtpChildDob.Text) = True Then
                    .Items(.Items.Count - 1).SubItems.Add(1).Text = conset.chkdate.ToString("dd/MMM/yyyy")
                Else
                    .Items(.Items.Count - 1).SubItems.Add(1).Text = ""
                End If
            Else
                .Items(.Items.Count - 1).SubItems.Add(1).Text = ""
            End If
            .Items(.Items.Count - 1).SubItems.Add(2).Text = UCase(Trim(cbomember.Text))
            .Items(.Items.Count - 1).SubItems.Add(3).Text = UCase(Trim(CboBloodGroup.Text))
            .Items(.Items.Count - 1).SubItems.Add(4).Text = UCase(Trim(CboOccupation.Text))
            If Trim(DtpWeddingDate.Text) <> "-  -" Then
                If conset.SKDate(DtpWeddingDate.Text) = True Then
                    .Items(.Items.Count - 1).SubItems.Add(5).Text = conset.chkdate.ToString("dd/MMM/yyyy")
                Else
                    .Items(.Items.Count - 1).SubItems.Add(5).Text = ""
                End If
            Else
                .Items(.Items.Count - 1).SubItems.Add(5).Text = ""
            End If

        End With
        ' Only the dates and the name are cleared. Member, blood group and occupation keep their
        ' values, so the next row for the same member needs less typing.
        DtpChildDob.Text = "__-__-____"
        DtpWeddingDate.Text = "__-__-____"
        TxtChildName.Text = ""
        cbomember.Focus()
    End Sub


    ''' <summary>
    ''' The command buttons turn gold while they have focus and transparent when they lose it.
    ''' </summary>
    Private Sub CmdAdd_Enter(sender As Object, e As EventArgs) Handles CmdAdd.Enter
        CmdAdd.BackColor = Color.Gold
    End Sub
    Private Sub CmdDelete_Enter(sender As Object, e As EventArgs) Handles CmdDelete.Enter
        CmdDelete.BackColor = Color.Gold
    End Sub
    Private Sub CmdEdit_Enter(sender As Object, e As EventArgs) Handles CmdEdit.Enter
        CmdEdit.BackColor = Color.Gold
    End Sub
    Private Sub CmdExit_Enter(sender As Object, e As EventArgs) Handles CmdExit.Enter
        CmdExit.BackColor = Color.Gold
    End Sub
    Private Sub CmdSave_Enter(sender As Object, e As EventArgs) Handles CmdSave.Enter
        CmdSave.BackColor = Color.Gold
        ' Moving focus onto Save also hides the GBPersonal group box.
        GBPersonal.Visible = False
    End Sub
    Private Sub CmdView_Enter(sender As Object, e As EventArgs) Handles CmdView.Enter
        CmdView.BackColor = Color.Gold
    End Sub
    Private Sub CmdView_Leave(sender As Object, e As EventArgs) Handles CmdView.Leave
        CmdView.BackColor = Color.Transparent
    End Sub
    Private Sub CmdAdd_Leave(sender As Object, e As EventArgs) Handles CmdAdd.Leave
        CmdAdd.BackColor = Color.Transparent
    End Sub
    Private Sub CmdDelete_Leave(sender As Object, e As EventArgs) Handles CmdDelete.Leave
        CmdDelete.BackColor = Color.Transparent
    End Sub
    Private Sub CmdEdit_Leave(sender As Object, e As EventArgs) Handles CmdEdit.Leave
        CmdEdit.BackColor = Color.Transparent
    End Sub
    Private Sub CmdExit_Leave(sender As Object, e As EventArgs) Handles CmdExit.Leave
        CmdExit.BackColor = Color.Transparent
    End Sub
    Private Sub CmdSave_Leave(sender As Object, e As EventArgs) Handles CmdSave.Leave
        CmdSave.BackColor = Color.Transparent
    End Sub
    Private Sub cmdMain_Click(sender As Object, e As EventArgs) Handles cmdMain.Click

    End Sub
    ''' <summary>
    ''' Highlights the group box on entry and sends F4 so its drop-down opens at once.
    ''' </summary>
    Private Sub CboGroup_Enter(sender As Object, e As EventArgs) Handles CboGroup.Enter
        Call BackColorSk(sender, 1)
        SendKeys.Send("{f4}")
    End Sub
    ''' <summary>
    ''' On Enter, reloads the sub-group list (only when ad is 1) and then sets defaults for the
    ''' chosen group. On F1, refills the group list with its five fixed values.
    ''' </summary>
    Private Sub CboGroup_KeyDown(sender As Object, e As KeyEventArgs) Handles CboGroup.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(CboGroup.Text) = "" Then
                MsgBox("Invalid Selection")
                Exit Sub
            End If
            Dim QrySubGroup As String
            If ad = 1 Then
                ' The sub-group text is cleared before the list is rebuilt, so a value left over
                ' from another group does not remain.
                CboSubGroup.Text = ""
                ' Sub-groups already used in live AcHeadMaster rows for this group are unioned
                ' with a fixed list for each known group. UNION also drops any name that appears
                ' in both. Quotes are doubled, so a group typed as O'K becomes 'O''K' in the SQL.
                QrySubGroup = "select distinct AcSubgroup Name from AcHeadMaster where isnull(de,'')<>'Y' and AcGroup='" & Replace(Trim(CboGroup.Text), "'", "''") & "' "
                If Trim(CboGroup.Text) = "ASSETS" Then
                    QrySubGroup = QrySubGroup + " Union Select 'BANK ACCOUNTS' AcSubgroup"
                    QrySubGroup = QrySubGroup + " Union Select 'CASH-IN-HAND'"
                    QrySubGroup = QrySubGroup + " Union Select 'CURRENT ASSETS'"
                    QrySubGroup = QrySubGroup + " Union Select 'DEPOSITS-ASSET'"
                    QrySubGroup = QrySubGroup + " Union Select 'FIXED ASSETS'"
                    QrySubGroup = QrySubGroup + " Union Select 'INVESTMENTS'"
                    QrySubGroup = QrySubGroup + " Union Select 'LOAND AND ADVANCES-ASSET'"
                    QrySubGroup = QrySubGroup + " Union Select 'STOCK-IN-HAND'"
                    QrySubGroup = QrySubGroup + " Union Select 'SUNDRY DEBTORS'"
                ElseIf Trim(CboGroup.Text) = "LIABILITIES" Then
                    QrySubGroup = QrySubGroup + " Union Select 'BANK OCC A/C'"
                    QrySubGroup = QrySubGroup + " Union Select 'BANK OD A/C'"
                    QrySubGroup = QrySubGroup + " Union Select 'CAPITAL ACCOUNT'"
                    QrySubGroup = QrySubGroup + " Union Select 'CURRENT LIABILITIES'"
                    QrySubGroup = QrySubGroup + " Union Select 'DUTIES AND TAXES'"
                    QrySubGroup = QrySubGroup + " Union Select 'LOANS-LIABILITY'"
                    QrySubGroup = QrySubGroup + " Union Select 'PROVISIONS'"
                    QrySubGroup = QrySubGroup + " Union Select 'RESERVES AND SURPLUS'"
                    QrySubGroup = QrySubGroup + " Union Select 'SECURED LOANS'"
                    QrySubGroup = QrySubGroup + " Union Select 'SUNDRY CREDITORS'"
                    QrySubGroup = QrySubGroup + " Union Select 'UN SECURED LOANS'"
                ElseIf Trim(CboGroup.Text) = "INCOMES" Then
                    QrySubGroup = QrySubGroup + " Union Select 'INCOMES-DIRECT'"
                    QrySubGroup = QrySubGroup + " Union Select 'INCOMES-INDIRECT'"
                ElseIf Trim(CboGroup.Text) = "EXPENSES" Then
                    QrySubGroup = QrySubGroup + " Union Select 'EXPENSES-DIRECT'"
                    QrySubGroup = QrySubGroup + " Union Select 'EXPENSES-INDIRECT'"
                    QrySubGroup = QrySubGroup + " Union Select 'MISC.EXPENSES-ASSET'"
                ElseIf Trim(CboGroup.Text) = "TRADING" Then
                    QrySubGroup = QrySubGroup + " Union Select 'PURCHASE ACCOUNTS'"
                    QrySubGroup = QrySubGroup + " Union Select 'RETAINED EARNINGS'"
                    QrySubGroup = QrySubGroup + " Union Select 'SALES ACCOUNTS'"
                    QrySubGroup = QrySubGroup + " Union Select 'STOCK TRANSFER INWARD'"
                    QrySubGroup = QrySubGroup + " Union Select 'STOCK TRANSFER OUTWARD'"
                    QrySubGroup = QrySubGroup + " Union Select 'SUSPENSE A/C'"
                End If
                QrySubGroup = QrySubGroup + " ORDER BY AcSubGroup"
                CboSubGroup = conset.FillComboBoxNormal(CboSubGroup, QrySubGroup, conset.TranCon, "")
            End If
            ' These defaults apply whether or not ad is 1. ASSETS and LIABILITIES pass the same
            ' Enter key event on to CboSubGroup_KeyDown, so that handler runs as if Enter had been
            ' pressed there. Any other group only moves focus.
            If Trim(CboGroup.Text) = "ASSETS" Then
                CboSubGroup.Text = "SUNDRY DEBTORS"
                CboCategory.Text = "CUSTOMER"
                Call CboSubGroup_KeyDown(CboSubGroup, e)
            ElseIf Trim(CboGroup.Text) = "LIABILITIES" Then
                CboSubGroup.Text = "SUNDRY CREDITORS"
                CboCategory.Text = "VENDOR"
                Call CboSubGroup_KeyDown(CboSubGroup, e)
            Else
                CboCategory.Text = "ACCOUNTS"
                CboSubGroup.Focus()
            End If

        ElseIf e.KeyCode = Keys.F1 Then
            With CboGroup
                .Items.Clear()
                .Items.Add("ASSETS")
                .Items.Add("LIABILITIES")
                .Items.Add("INCOMES")
                .Items.Add("EXPENSES")
                .Items.Add("TRADING")
            End With
            ' Opens the drop-down after the items are replaced.
            SendKeys.Send("{f4}")
        End If
    End Sub
    Private Sub CboGroup_Leave(sender As Object, e As EventArgs) Handles CboGroup.Leave
        Call BackColorSk(sender, 0)
    End Sub
    ''' <summary>
    ''' On Enter, rejects a non-blank dealer seal that already exists on an AcHeadMaster row not
    ''' marked deleted, then moves on to Save. A blank seal skips the check.
    ''' </summary>
    Private Sub TxtDealerSeal_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtDealerSeal.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(TxtDealerSeal.Text) <> "" Then
                Dim Pre As SqlDataReader
                ' When ad is 1 every live row is searched. Otherwise the row whose CusCode equals
                ' Ecuscode is left out, so a record does not clash with its own seal.
                If ad = 1 Then
                    Pre = conset.SKDATA("Select * from AcHeadMaster where isnull(DealerSeal,'')='" & Replace(Trim(TxtDealerSeal.Text), "'", "''") & "' and isnull(de,'')<>'Y'", conset.TranCon)
                Else
                    Pre = conset.SKDATA("Select * from AcHeadMaster where isnull(DealerSeal,'')='" & Replace(Trim(TxtDealerSeal.Text), "'", "''") & "' and isnull(de,'')<>'Y' and CusCode<>" & Ecuscode, conset.TranCon)
                End If
                ' One matching row is enough to block. The reader is closed on both paths before
                ' leaving.
                If Pre.Read Then
                    MsgBox("This Dealer Seal Already Exist")
                    Pre.Close()
                    Exit Sub
                End If
                Pre.Close()
            End If
            CmdSave.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Ctl is late-bound, so any control with a BackColor property works. Pattern 1 sets aqua, 2
    ''' sets transparent, and any other value (the handlers pass 0) sets white.
    ''' </summary>
    Sub BackColorSk(ByVal Ctl As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Ctl.backcolor = Color.Aqua
        ElseIf Pattern = 2 Then
            Ctl.backcolor = Color.Transparent
        Else
            Ctl.backcolor = Color.White
        End If
    End Sub

    Private Sub TxtEmail_TextChanged(sender As Object, e As EventArgs) Handles TxtEmail.TextChanged

    End Sub

    Private Sub TxtPurity_Enter(sender As Object, e As EventArgs) Handles TxtPurity.Enter
        Call BackColorSk(sender, 1)

    End Sub

    Private Sub TxtPurity_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtPurity.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtCreditAmtLimit.Focus()
        End If
    End Sub

    ''' <summary>
    ''' The Delete key removes the first selected row and renumbers the rows. With rows 1, 2 and 3,
    ''' deleting row 2 leaves rows numbered 1 and 2. Nothing happens when no row is selected.
    ''' </summary>
    Private Sub ChildBirth_KeyDown(sender As Object, e As KeyEventArgs) Handles ChildBirth.KeyDown
        With ChildBirth
            If e.KeyCode = Keys.Delete And .Items.Count > 0 And .SelectedItems.Count > 0 Then
                .SelectedItems.Item(0).Remove()
                ' The serials are rewritten from the current order, so the numbers stay
                ' consecutive whichever row was removed.
                For n = 1 To .Items.Count
                    .Items(n - 1).Text = n
                Next
            End If
        End With
    End Sub

    Private Sub TxtPanNo_Enter(sender As Object, e As EventArgs) Handles TxtPanNo.Enter
        Call BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' Enter moves through the tax fields in turn: PAN, then TIN, then service tax, then CST, then
    ''' the Aadhaar field.
    ''' </summary>
    Private Sub TxtPanNo_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtPanNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtTinNo.Focus()
            Exit Sub
        End If
    End Sub
    Private Sub TxtPurity_Leave(sender As Object, e As EventArgs) Handles TxtPurity.Leave
        Call BackColorSk(sender, 0)
    End Sub


    Private Sub TxtPanNo_Leave(sender As Object, e As EventArgs) Handles TxtPanNo.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub cboAgent_Enter(sender As Object, e As EventArgs) Handles cboAgent.Enter
        Call BackColorSk(sender, 1)

    End Sub

    ''' <summary>
    ''' F1 loads agents from the Customer table (Category 'AGENT', not deleted) on the main
    ''' connection as name/code pairs, then opens the list. Enter moves to the area field.
    ''' </summary>
    Private Sub cboAgent_KeyDown(sender As Object, e As KeyEventArgs) Handles cboAgent.KeyDown
        If e.KeyCode = Keys.F1 Then
            cboAgent = conset.FillComboBox1(cboAgent, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y' and Category='AGENT' order by Name", conset.MainCon, "", 1)
            cboAgent.Focus()
            SendKeys.Send("{f4}")
        ElseIf e.KeyCode = Keys.Enter Then
            CboAreaMaster.Focus()
        End If
    End Sub

    Private Sub TxtPanNo_TextChanged(sender As Object, e As EventArgs) Handles TxtPanNo.TextChanged

    End Sub

    Private Sub TxtCreditDays_Enter(sender As Object, e As EventArgs) Handles TxtCreditDays.Enter
        Call BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' On Enter, company code SRR06 jumps straight to the opening field. Otherwise, a branch list
    ''' with exactly two entries has its second entry checked and LstBranch_KeyDown is run with the
    ''' same Enter event, so the user skips that step.
    ''' </summary>
    Private Sub TxtCreditDays_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtCreditDays.KeyDown
        If e.KeyCode = Keys.Enter Then
            If UCase(Trim(conset.compcode)) = "SRR06" Then
                TxtOpening.Focus()
            Else
                If LstBranch.Items.Count = 2 Then
                    LstBranch.Items(1).Checked = True
                    Call LstBranch_KeyDown(LstBranch, e)
                Else
                    LstBranch.Focus()
                End If
            End If
        End If
    End Sub

    Private Sub CboGroup_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CboGroup.SelectedIndexChanged

    End Sub

    Private Sub TxtTinNo_Enter(sender As Object, e As EventArgs) Handles TxtTinNo.Enter
        Call BackColorSk(sender, 1)
    End Sub


    Private Sub TxtTinNo_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtTinNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtServiceTaxNo.Focus()
        End If
    End Sub

    Private Sub TxtTinNo_Leave(sender As Object, e As EventArgs) Handles TxtTinNo.Leave
        Call BackColorSk(sender, 0)
    End Sub

    ''' <summary>
    ''' Each tick compares the main form's from and to dates. When the from date is later, it stops
    ''' the timer, shows a message and ends the whole application with End.
    ''' </summary>
    Private Sub SkTimer_Tick(sender As Object, e As EventArgs) Handles SkTimer.Tick
        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then
            SkTimer.Enabled = False
            MsgBox("License Expired")
            End
        End If
    End Sub

    Private Sub TxtTinNo_TextChanged(sender As Object, e As EventArgs) Handles TxtTinNo.TextChanged

    End Sub

    Private Sub TxtServiceTaxNo_Enter(sender As Object, e As EventArgs) Handles TxtServiceTaxNo.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub TxtServiceTaxNo_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtServiceTaxNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtCSTNo.Focus()
        End If
    End Sub

    Private Sub TxtCSTNo_Enter(sender As Object, e As EventArgs) Handles TxtCSTNo.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub TxtCSTNo_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtCSTNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtAdharNo.Focus()
        End If
    End Sub

    Private Sub TxtCSTNo_Leave(sender As Object, e As EventArgs) Handles TxtCSTNo.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtServiceTaxNo_Leave(sender As Object, e As EventArgs) Handles TxtServiceTaxNo.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub cboAgent_Leave(sender As Object, e As EventArgs) Handles cboAgent.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub cboAgent_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboAgent.SelectedIndexChanged

    End Sub

    Private Sub CboCategory_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CboCategory.SelectedIndexChanged

    End Sub

    Private Sub CboBank_Enter(sender As Object, e As EventArgs) Handles CboBank.Enter
        Call BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter refuses a bank name longer than 30 characters after trimming, and keeps focus there.
    ''' For example, 31 characters are rejected and 30 are accepted.
    ''' </summary>
    Private Sub CboBank_KeyDown(sender As Object, e As KeyEventArgs) Handles CboBank.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Len(Trim(CboBank.Text)) > 30 Then
                MsgBox("Allow 30 Characters Only")
                Exit Sub
            End If
            TxtBankAcNo.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 offers the distinct non-blank bank names already on live Customer rows, taken
            ' from the main connection and not the transaction one.
            CboBank = conset.FillComboBoxNormal(CboBank, "select distinct BankName Name from Customer where isnull(de,'')<>'Y' and isnull(BankName,'')<>'' order by BankName", conset.MainCon, "")
            SendKeys.Send("{f4}")
        End If
    End Sub

    Private Sub CboBank_Leave(sender As Object, e As EventArgs) Handles CboBank.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub CboBank_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CboBank.SelectedIndexChanged

    End Sub

    Private Sub TxtBankAcNo_Enter(sender As Object, e As EventArgs) Handles TxtBankAcNo.Enter
        Call BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter moves through the bank details in turn: account number, then IFSC code, then the
    ''' category box.
    ''' </summary>
    Private Sub TxtBankAcNo_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtBankAcNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtIFSCCode.Focus()
        End If
    End Sub

    Private Sub TxtBankAcNo_Leave(sender As Object, e As EventArgs) Handles TxtBankAcNo.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtBankAcNo_TextChanged(sender As Object, e As EventArgs) Handles TxtBankAcNo.TextChanged

    End Sub

    Private Sub TxtIFSCCode_Enter(sender As Object, e As EventArgs) Handles TxtIFSCCode.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub TxtIFSCCode_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtIFSCCode.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboCategory.Focus()
        End If
    End Sub

    Private Sub TxtCreditDays_Leave(sender As Object, e As EventArgs) Handles TxtCreditDays.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtCreditDays_TextChanged(sender As Object, e As EventArgs) Handles TxtCreditDays.TextChanged

    End Sub

    Private Sub TxtContactPerson_Enter(sender As Object, e As EventArgs) Handles TxtContactPerson.Enter
        Call BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Contact person leads to contact number, which leads into the PAN and tax field chain.
    ''' </summary>
    Private Sub TxtContactPerson_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtContactPerson.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtContactNo.Focus()
        End If
    End Sub

    Private Sub TxtContactNo_Enter(sender As Object, e As EventArgs) Handles TxtContactNo.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub TxtContactNo_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtContactNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtPanNo.Focus()
        End If
    End Sub

    Private Sub TxtContactNo_Leave(sender As Object, e As EventArgs) Handles TxtContactNo.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtContactPerson_Leave(sender As Object, e As EventArgs) Handles TxtContactPerson.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub CboSubGroup_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CboSubGroup.SelectedIndexChanged

    End Sub

    Private Sub CboSalutation_Leave(sender As Object, e As EventArgs) Handles CboSalutation.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub CboSalutation_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CboSalutation.SelectedIndexChanged

    End Sub

    Private Sub TxtCo_TextChanged(sender As Object, e As EventArgs) Handles TxtCo.TextChanged

    End Sub

    Private Sub TxtDoorNo_TextChanged(sender As Object, e As EventArgs) Handles TxtDoorNo.TextChanged

    End Sub

    Private Sub TxtAddress1_TextChanged(sender As Object, e As EventArgs) Handles TxtAddress1.TextChanged

    End Sub

    Private Sub TxtAddress2_TextChanged(sender As Object, e As EventArgs) Handles TxtAddress2.TextChanged

    End Sub

    Private Sub TxtAddress3_TextChanged(sender As Object, e As EventArgs) Handles TxtAddress3.TextChanged

    End Sub

    Private Sub CboArea_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CboArea.SelectedIndexChanged

    End Sub

    Private Sub CboCity_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CboCity.SelectedIndexChanged

    End Sub

    Private Sub TxtPincode_TextChanged(sender As Object, e As EventArgs) Handles TxtPincode.TextChanged

    End Sub

    Private Sub TxtPhone_TextChanged(sender As Object, e As EventArgs) Handles TxtPhone.TextChanged

    End Sub

    Private Sub TxtCellNo_TextChanged(sender As Object, e As EventArgs) Handles TxtCellNo.TextChanged

    End Sub

    Private Sub TxtContactPerson_TextChanged(sender As Object, e As EventArgs) Handles TxtContactPerson.TextChanged

    End Sub

    Private Sub TxtContactNo_TextChanged(sender As Object, e As EventArgs) Handles TxtContactNo.TextChanged

    End Sub

    Private Sub TxtServiceTaxNo_TextChanged(sender As Object, e As EventArgs) Handles TxtServiceTaxNo.TextChanged

    End Sub

    Private Sub TxtCSTNo_TextChanged(sender As Object, e As EventArgs) Handles TxtCSTNo.TextChanged

    End Sub

    Private Sub TxtIFSCCode_Leave(sender As Object, e As EventArgs) Handles TxtIFSCCode.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtIFSCCode_TextChanged(sender As Object, e As EventArgs) Handles TxtIFSCCode.TextChanged

    End Sub

    Private Sub TxtPurity_TextChanged(sender As Object, e As EventArgs) Handles TxtPurity.TextChanged

    End Sub

    Private Sub TxtDealerSeal_TextChanged(sender As Object, e As EventArgs) Handles TxtDealerSeal.TextChanged

    End Sub

    Dim ProjectC As Integer = 0
    ''' <summary>
    ''' Makes the form an MDI child of MainForm and shows MainForm after the designer controls are
    ''' built.
    ''' </summary>
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.

        Me.MdiParent = MainForm
        MainForm.Show()
    End Sub

    Private Sub CboProject_Leave(sender As Object, e As EventArgs) Handles CboProject.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub CboAreaMaster_EnabledChanged(sender As Object, e As EventArgs) Handles CboAreaMaster.EnabledChanged

    End Sub

    Private Sub CboAreaMaster_Enter(sender As Object, e As EventArgs) Handles CboAreaMaster.Enter
        Call BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter moves to the area order field. F1 loads active areas (those whose active flag is not
    ''' 'N') as name/code pairs from the main connection, with a final argument of 0 where the agent
    ''' list passes 1.
    ''' </summary>
    Private Sub CboAreaMaster_KeyDown(sender As Object, e As KeyEventArgs) Handles CboAreaMaster.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtAreaOrder.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            CboAreaMaster = conset.FillComboBox1(CboAreaMaster, "Select AreaName Name,AreaCode code from AreaMaster where isnull(active,'')<>'N'", conset.MainCon, "", 0)
            SendKeys.Send("{f4}")
        End If
    End Sub

    Private Sub CboAreaMaster_Leave(sender As Object, e As EventArgs) Handles CboAreaMaster.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub Label31_Click(sender As Object, e As EventArgs) Handles Label31.Click

    End Sub

    Private Sub CboProject_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CboProject.SelectedIndexChanged

    End Sub

    Private Sub TxtTnGstNo_Enter(sender As Object, e As EventArgs) Handles TxtTnGstNo.Enter
        Call BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter moves from the TN GST number to the first license name and then to the second.
    ''' </summary>
    Private Sub TxtTnGstNo_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtTnGstNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtLicenseName1.Focus()
        End If
    End Sub

    Private Sub TxtTnGstNo_Leave(sender As Object, e As EventArgs) Handles TxtTnGstNo.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtLicenseName1_Enter(sender As Object, e As EventArgs) Handles TxtLicenseName1.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub TxtLicenseName1_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtLicenseName1.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtLicenseName2.Focus()
        End If
    End Sub

    Private Sub TxtLicenseName1_Leave(sender As Object, e As EventArgs) Handles TxtLicenseName1.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtLicenseName2_Enter(sender As Object, e As EventArgs) Handles TxtLicenseName2.Enter
        Call BackColorSk(sender, 1)
    End Sub
End Class
