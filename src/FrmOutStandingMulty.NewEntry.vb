' Drives an entry screen for party amounts with cheque details. The Add button clears the inputs
' and reloads the party list from Customer rows linked to active OPERATOR rows. It also fills the
' cash counter list when blank, rebuilds the LstAdd columns and moves focus to the first field.
' Enter-key handlers then walk through the fields: DtpTranDate rejects dates after the server
' date, and TxtAmount rejects zero before resetting LstAdd and recalculating. calc totals the
' Amount column of LstAdd into TxtTotal. SkCheck normalises a field's text and reports acceptance
' only through the SkChk field.
Partial Public Class FrmOutStandingMulty
    Inherits System.Windows.Forms.Form
    Dim R As Integer
    ''' <summary>
    ''' Result of the last SkCheck call: reset to False on entry and set True only when the text is
    ''' accepted.
    ''' </summary>
    Dim SkChk As Boolean
    ''' <summary>
    ''' Set to 1 when the Add button starts a new entry.
    ''' </summary>
    Dim EntMode As Integer

    Friend WithEvents ChkOpening As System.Windows.Forms.CheckBox
    Friend WithEvents CHKCUSTOMER As System.Windows.Forms.CheckBox
    Friend WithEvents TxtTotDr As System.Windows.Forms.TextBox
    Friend WithEvents TxtTotBal As System.Windows.Forms.TextBox
    Friend WithEvents TxtTotCr As System.Windows.Forms.TextBox
    Friend WithEvents TxtTotal As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Entry grid whose columns are rebuilt by CmdAdd_Click and TxtAmount_KeyDown; PartyCode, Flag
    ''' and R/I have zero width, so they hold values without showing them.
    ''' </summary>
    Friend WithEvents LstAdd As System.Windows.Forms.ListView
    Friend WithEvents CmbParty As System.Windows.Forms.ComboBox
    Friend WithEvents TxtRemarks As System.Windows.Forms.TextBox
    Friend WithEvents DtpChqdate As System.Windows.Forms.DateTimePicker
    Friend WithEvents TxtAmount As System.Windows.Forms.TextBox

#Region "Skchqeck"

    ''' <summary>
    ''' Resets the screen for a new entry and loads its lookup lists. Any early Exit Sub below
    ''' leaves later steps undone, such as the LstAdd rebuild or the project focus.
    ''' </summary>
    Private Sub CmdAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdAdd.Click
        EntMode = 1
        TxtTotal.Text = ""
        TxtDiscount.Text = ""
        TxtToAmt.Text = ""
        TxtTotBal.Text = ""
        TxtTotCr.Text = ""
        TxtTotDr.Text = ""
        TxtAmount.Text = ""
        TxtBal.Text = ""
        TxtChqNo.Text = ""
        CboBank.Text = ""
        TxtCr.Text = ""
        TxtDiscount.Text = ""
        TxtDr.Text = ""
        TxtRemarks.Text = ""
        ChkOpening.Checked = False
        CmbParty.Text = ""
        FrameView.Visible = False
        MsfReport.Visible = False
        ' Turning ShowCheckBox off and back on around the Focus call is kept as one sequence.
        ' SendKeys only queues the Right arrow, so it reaches whichever control holds focus once
        ' this handler returns.
        DtpTranDate.ShowCheckBox = False
        Me.DtpTranDate.Focus()
        Me.DtpTranDate.ShowCheckBox = True
        SendKeys.Send("{Right}")

        ' Nothing here clears CHKCUSTOMER, so once checked it stays checked across later Add
        ' clicks.
        If SeleProjectCode = 9 Then CHKCUSTOMER.Checked = True
        Dim ReCri As String = ""
        ' The retired filter is spliced inside the OPERATOR subquery, so it removes parties whose
        ' operator rows are all marked retired; NULL Retd counts as not retired.
        If ChkRetdStaff.Checked = False Then ReCri = " and isnull(Retd,'')<>'Y' "
        ' The same company codes are tested again further down, so both lists must be changed
        ' together. These codes never get the category filter.
        If UCase(Trim(compcode)) = "ANNAI" Or UCase(Trim(compcode)) = "ANNA0" Or UCase(Trim(compcode)) = "HOANN" Or UCase(Trim(compcode)) = "KOVIL" Or UCase(Trim(compcode)) = "SRR34" Or UCase(Trim(compcode)) = "SRRM0" Or UCase(Trim(compcode)) = "SRRD2" Or UCase(Trim(compcode)) = "SRR50" Or UCase(Trim(compcode)) = "SRRA2" Or UCase(Trim(compcode)) = "SRR76" Or UCase(Trim(compcode)) = "SRR55" Or UCase(Trim(compcode)) = "SRR74" Or UCase(Trim(compcode)) = "SRR54" Or UCase(Trim(compcode)) = "KPAYR" Then
            CmbParty = FillComboBox1(CmbParty, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y' and CUSCODE IN(SELECT CUSCODE FROM OPERATOR WHERE ISNULL(DE,'')<>'Y' " & ReCri & ") Order by CusName", MainCon, "", 1)
        Else
            ' A blank category or ALL loads every active party; any other category is matched
            ' exactly.
            If Trim(CboCategory.Text) = "" Or Trim(CboCategory.Text) = "ALL" Then
                CmbParty = FillComboBox1(CmbParty, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y'  and CUSCODE IN(SELECT CUSCODE FROM OPERATOR WHERE ISNULL(DE,'')<>'Y' " & ReCri & ")  Order by CusName", MainCon, "", 1)
            Else
                ' Doubling single quotes keeps a category such as O'Neil from ending the SQL
                ' string early.
                CmbParty = FillComboBox1(CmbParty, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y'  and CUSCODE IN(SELECT CUSCODE FROM OPERATOR WHERE ISNULL(DE,'')<>'Y' " & ReCri & ") and category='" & Replace(Trim(CboCategory.Text), "'", "''") & "' Order by CusName", MainCon, "", 1)
            End If
        End If
        ' Formatting Now to a day-only string and assigning it back drops the time, so each picker
        ' starts at midnight today.
        DtpTranDate.Value = Now.ToString("dd/MMM/yyyy")
        DtpChqdate.Value = Now.ToString("dd/MMM/yyyy")
        DtpDueDate.Value = Now.ToString("dd/MMM/yyyy")
        cls()
        Me.Width = 1020 : Me.Height = 685
        KeyPreview = True
        DataBal.DataSource = Nothing
        DataBal.Refresh()
        DataProduct.DataSource = Nothing
        DataProduct.Refresh()
        DataAll.DataSource = Nothing
        DataAll.Refresh()
        ' Static makes this ToolTip live for the form instance, so repeated Add clicks reuse one
        ' object instead of creating another each time.
        Static CounterTip As New ToolTip()
        CounterTip.SetToolTip(CboCashCounter, "Cash Counter Name")
        ' Only a blank counter is refilled, so a counter already chosen survives later Add clicks;
        ' with no active counters for this node the entry cannot start.
        If CboCashCounter.Text = "" Then
            CboCashCounter = FillComboBox(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' and node_id='" & Replace(Trim(Node_Id), "'", "''") & "'", MainCon, "")
            If CboCashCounter.Items.Count > 0 Then
                CboCashCounter.Text = CboCashCounter.Items(0)
            Else
                MsgBox("Cash Counter Name Empty") : Exit Sub
            End If
        End If
        ' An empty branch list aborts the entry before LstAdd and Msf are reset.
        With CboBranch
            If .Items.Count > 0 Then

            Else
                MsgBox("Branch Name Empty") : Exit Sub
            End If
        End With
        ' calc reads the amount from SubItems(2), so Amount must stay the third column here.
        With LstAdd
            .Clear()
            .Columns.Add("Nos", 35, HorizontalAlignment.Right)
            .Columns.Add("PartyCode", 0, HorizontalAlignment.Right)
            .Columns.Add("Amount", 105, HorizontalAlignment.Right)
            .Columns.Add("Flag", 0, HorizontalAlignment.Right)
            .Columns.Add("R/I", 0, HorizontalAlignment.Right)
            .Columns.Add("Name", 100, HorizontalAlignment.Left)
            .Columns.Add("Remarks", 300, HorizontalAlignment.Left)
            .Columns.Add("ChequeNo", 100, HorizontalAlignment.Left)
            .Columns.Add("ChequeDate", 100, HorizontalAlignment.Left)
        End With
        With Msf
            .Clear()
        End With
        ' For these companies entry starts at the transaction date and project selection is
        ' skipped.
        If UCase(Trim(compcode)) = "ANNAI" Or UCase(Trim(compcode)) = "ANNA0" Or UCase(Trim(compcode)) = "KOVIL" Or UCase(Trim(compcode)) = "HOANN" Or UCase(Trim(compcode)) = "SRR34" Or UCase(Trim(compcode)) = "SRRM0" Or UCase(Trim(compcode)) = "SRRD2" Or UCase(Trim(compcode)) = "SRR50" Or UCase(Trim(compcode)) = "SRRA2" Or UCase(Trim(compcode)) = "SRR76" Or UCase(Trim(compcode)) = "SRR55" Or UCase(Trim(compcode)) = "SRR74" Or UCase(Trim(compcode)) = "SRR54" Or UCase(Trim(compcode)) = "KPAYR" Then DtpTranDate.Focus() : Exit Sub
        ' With exactly one project it is selected and cboProject_KeyDown is called directly, so
        ' focus never rests on cboProject.
        If cboProject.Items.Count = 1 Then
            cboProject.Text = cboProject.Items(0)
            cboProject_KeyDown(cboProject, E1) : Exit Sub
        End If
        cboProject.Focus()
    End Sub
    ''' <summary>
    ''' Pattern 1 marks the focused field, 2 makes it transparent, and any other value restores
    ''' white. Ctl is late-bound and must expose BackColor.
    ''' </summary>
    Public Sub BackColorSk(ByVal Ctl As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Ctl.backcolor = Color.Aqua
        ElseIf Pattern = 2 Then
            Ctl.backcolor = Color.Transparent
        Else
            Ctl.backcolor = Color.White
        End If
    End Sub
    ''' <summary>
    ''' Str is late-bound and must expose Text. Pattern 1 or 2 asks before accepting zero, with No
    ''' as the default button. Any pattern outside 0 to 7 leaves SkChk False and the text unchanged.
    ''' </summary>
    Public Sub SkCheck(ByVal Str As Object, ByVal Pattern As Integer)
        SkChk = False
        ' Pattern : 0-String , 1- Numeric
        If Pattern = 0 Then
            If Trim(Str.Text) = "" Then
                MsgBox("Don't Allow Empty")
            Else
                Str.text = UCase(Trim(Str.text))
                SkChk = True
            End If
        ElseIf Pattern = 1 Then
            If Val(Str.Text) = 0 Then 'check zero
                Str.text = Format(Val(Str.text), "0.00")
                If MsgBox("                 Allow Zero", MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, "Confirmation") = vbYes Then SkChk = True
            Else
                Str.text = Format(Val(Str.text), "0.00")
                SkChk = True
            End If
        ElseIf Pattern = 2 Then
            If Val(Str.Text) = 0 Then             'check zero
                Str.text = Format(Val(Str.text), "0.000")
                If MsgBox("                 Allow Zero", MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, "Confirmation") = vbYes Then SkChk = True
            Else
                Str.text = Format(Val(Str.text), "0.000")
                SkChk = True
            End If
        ElseIf Pattern = 3 Then
            ' Rounds to a whole number, e.g. "2.4" becomes "2". Val reads only the leading number,
            ' so "12abc" becomes "12".
            Str.text = Format(Val(Str.text), "0")
            SkChk = True
        ElseIf Pattern = 4 Then
            Str.text = UCase(Trim(Str.text))
            SkChk = True
        ElseIf Pattern = 5 Then
            Str.text = Format(Val(Str.text), "0.0")
            SkChk = True
        ElseIf Pattern = 6 Then
            Str.text = Format(Val(Str.text), "0.00")
            SkChk = True
        ElseIf Pattern = 7 Then
            Str.text = Format(Val(Str.text), "0.000")
            SkChk = True
        End If
    End Sub
    Private Sub TxtAmount_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAmount.Enter
        BackColorSk(sender, 1)
        LblHelp.Text = "ENTER THE AMOUNT"
    End Sub
    Sub cls()
        TxtAmount.Text = ""
        TxtChqNo.Text = ""
    End Sub
    ''' <summary>
    ''' Enter with a non-zero amount empties LstAdd by rebuilding its columns, so calc then finds no
    ''' rows and blanks TxtTotal. A zero amount keeps focus here.
    ''' </summary>
    Private Sub TxtAmount_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtAmount.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Val(TxtAmount.Text) = 0 Then
                MsgBox("Invalid Amount")
                Exit Sub
            Else
                With LstAdd
                    .Clear()
                    .Columns.Add("Nos", 35, HorizontalAlignment.Right)
                    .Columns.Add("PartyCode", 0, HorizontalAlignment.Right)
                    .Columns.Add("Amount", 105, HorizontalAlignment.Right)
                    .Columns.Add("Flag", 0, HorizontalAlignment.Right)
                    .Columns.Add("R/I", 0, HorizontalAlignment.Right)
                    .Columns.Add("Name", 100, HorizontalAlignment.Left)
                    .Columns.Add("Remarks", 300, HorizontalAlignment.Left)
                    .Columns.Add("ChqNo", 100, HorizontalAlignment.Left)
                    .Columns.Add("ChqDate", 100, HorizontalAlignment.Left)
                End With
                Call calc()
                cboPayRec.Focus()
            End If
        End If
    End Sub
    Private Sub TxtAmount_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAmount.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtBalamount_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtBalamount_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        BackColorSk(sender, 0)
    End Sub
    Private Sub DtpTranDate_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtpTranDate.Enter

    End Sub
    Private Sub DtpTranDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpTranDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Compares full date-time values, so a date later than the server's current value is
            ' refused and focus stays on the picker.
            If DtpTranDate.Value > MainForm.DtpServerDate.Value Then
                MsgBox("Not Accept Future Date ") : Exit Sub
            End If
            ' Passes the same key event on, so the cash counter handler runs as if Enter were
            ' pressed there.
            CboCashCounter_KeyDown(CboCashCounter, e)
        End If
    End Sub
    ''' <summary>
    ''' Delete removes the first selected row of LstName and renumbers the rest from 1. For example,
    ''' removing row 2 of 3 leaves rows numbered 1 and 2. calc then retotals LstAdd.
    ''' </summary>
    Private Sub LstAdd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        With LstName
            If e.KeyCode = Keys.Delete And .Items.Count > 0 Then
                .SelectedItems(0).Remove()
                Dim I As Integer
                For I = 1 To .Items.Count
                    .Items(I - 1).Text = I
                Next
                calc()
            End If
        End With
    End Sub
    ''' <summary>
    ''' Sums column 2 of every LstAdd row, using TxtTotal's text as the running total; rows 100 and
    ''' 25.5 give 125.50.
    ''' </summary>
    Private Sub calc()
        Dim I As Integer
        TxtTotal.Text = ""
        With LstAdd
            For I = 0 To .Items.Count - 1
                TxtTotal.Text = Val(TxtTotal.Text) + Val(.Items(I).SubItems(2).Text)
            Next
        End With
        ' A zero total, including an empty list, shows blank rather than 0.00.
        If Val(TxtTotal.Text) = 0 Then TxtTotal.Text = "" Else TxtTotal.Text = Format(Val(TxtTotal.Text), "0.00")
    End Sub
#End Region
End Class
