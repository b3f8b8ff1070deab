' Runs an entry screen for outstanding amounts. On load it fills the collection-mode, bank,
' category, project, branch and cash-counter combo boxes from the database, then resets the screen
' through the add handler. The add handler clears the totals and grids, reloads this node's
' branches and rebuilds the nine-column list view whose amount column feeds the total. Pressing
' Enter in the amount box recalculates the total and checks it against the balance box before
' moving focus on. Deleting a list row renumbers the remaining rows and recalculates the total.
Partial Public Class FrmOutStandingReport
    Inherits System.Windows.Forms.Form

    Private R As Integer
    ''' <summary>
    ''' Result flag of SkCheck: reset to False when SkCheck starts and set True only when the value
    ''' is accepted, so callers must read it straight after the call.
    ''' </summary>
    Private SkChk As Boolean
    ''' <summary>
    ''' Entry mode, set to 1 by the add handler, which the load handler runs as its last step.
    ''' </summary>
    Private EntMode As Integer

    '***********************For Form Load Property***********************
    Private Sub FrmOutStandingReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = 1020 ' 1009
        Me.Height = 685 ' 682
        Me.KeyPreview = True
        SkTimer.Enabled = True

        With CboColl
            .Items.Clear()
            .Items.Add("CASH")
            .Items.Add("CREDITCARD")
            .Items.Add("CHEQUE")
            ' Defaults to CASH, the value TxtAmount_KeyDown checks to decide whether the cheque
            ' number field is skipped.
            .Text = .Items(0)
        End With

        ' Only active banks with a nonzero account code are listed, ordered by name, with the bank
        ' name shown and its account code as the value.
        CboBank = FillComboBox1(CboBank, "Select BankName Name,BankAcCode code from BankMaster where isnull(Active,'')<>'N' and isnull(BankAcCode,0)<>0 order by BankName", MainCon, "", 1)

        '***********************Party  ***********************'
        CboCategory = FillComboBoxNormal(CboCategory, "Select distinct Category From Customer where isnull(de,'')<>'Y' Order By Category", MainCon, "ALL")
        ' The party branch filter offers only ALL.
        With CboPBranch
            .Items.Clear()
            .Items.Add("ALL")
            .Text = .Items(0)
        End With
        ' The query is limited to project code 8; an empty result only warns, and loading carries
        ' on.
        cboProject = FillComboBox(cboProject, "select ProjectName Name,ProjectCode Code from Project where projectcode=8 Order By ProjectCode", MainCon, "")
        If cboProject.Items.Count > 0 Then
            cboProject.Text = cboProject.Items(0)
        Else
            MsgBox("Project Name Empty")
        End If


        '***********************CashCounter***********************'
        Dim fs As New ToolTip()
        fs.SetToolTip(CboCashCounter, "Cash Counter Name")

        ' Only the branches that own this node's active cash counters are listed.
        CboBranch = FillComboBox(CboBranch, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' and branchcode in(select branchcode from cashcounter where node_id='" & Trim(Node_Id) & "' and isnull(active,'')<>'N')", MainCon, "")
        ' Branches and cash counters are both restricted to the current node, and the branch list
        ' holds only branches that own one of its active counters.
        CboCashCounter = FillComboBox(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' and node_id='" & Trim(Node_Id) & "'", MainCon, "")
        ' An empty branch or cash counter list ends the load here, before CmdAdd_Click runs, so
        ' the list columns are never built.
        If CboBranch.Items.Count > 0 Then
            CboBranch.Text = CboBranch.Items(0)
        Else
            MsgBox("Branch Name Empty")
            CboBranch.Focus()
            Exit Sub
        End If
        If CboCashCounter.Items.Count > 0 Then
            CboCashCounter.Text = CboCashCounter.Items(0)
        Else
            MsgBox("CashCounter Empty")
            CboCashCounter.Focus()
            Exit Sub
        End If

        ' Puts the screen into a fresh entry state by running the add handler directly, passing
        ' SKClick as its event argument.
        Call CmdAdd_Click(CmdAdd, SKClick)
    End Sub
    '***********************For Form Constructor Property***********************
    Public Sub New()
        InitializeComponent()
        ' Makes the form an MDI child of MainForm and shows MainForm, so the form opens inside the
        ' main window.
        Me.MdiParent = MainForm
        MainForm.Show()
    End Sub

    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        MainForm.Picture1.Visible = True
        ' Exit minimises the form rather than closing it, so entered values stay in place; the
        ' main picture is shown again and ViewSet is called.
        Me.WindowState = FormWindowState.Minimized
        MainForm.ViewSet()
    End Sub

    Private Sub OutStanding()

    End Sub

    Private Sub CmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAdd.Click
        EntMode = 1
        TxtTotal.Text = ""
        CmbParty.Text = ""
        ' The date is formatted as day, month name and year text, then converted back to a date on
        ' assignment, which drops the time part.
        DtpTranDate.Value = Now.ToString("dd/MMM/yyyy")
        Call cls()
        Me.Width = 1020 ' 1009
        Me.Height = 685 ' 682
        Me.KeyPreview = True
        ' Unbinds all three grids so rows from an earlier query do not remain visible.
        DataBal.DataSource = Nothing
        DataBal.Refresh()
        DataProduct.DataSource = Nothing
        DataProduct.Refresh()
        DataAll.DataSource = Nothing
        DataAll.Refresh()
        '***********************CashCounter***********************'
        Static fs As New ToolTip()
        fs.SetToolTip(CboCashCounter, "Cash Counter Name")

        CboBranch = FillComboBox(CboBranch, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' and branchcode in(select branchcode from cashcounter where node_id='" & Trim(Node_Id) & "' and isnull(active,'')<>'N')", MainCon, "")
        Dim CashCounterStr As String = "select CashCounter Name,CashcounterCode Code,0 Sno from CashCounter where isnull(Active,'')<>'N' and node_id='" & Trim(Node_Id) & "'"

        ' The cash counter list is reloaded only when nothing is selected, so a counter chosen
        ' earlier survives a reset; the branch list is always reloaded and set to its first item.
        If CboCashCounter.Text = "" Then
            CboCashCounter = FillComboBox(CboCashCounter, CashCounterStr, MainCon, "")
            If CboCashCounter.Items.Count > 0 Then
                CboCashCounter.Text = CboCashCounter.Items(0)
            Else
                MsgBox("Cash Counter Name Empty")
                Exit Sub
            End If
        End If
        If CboBranch.Items.Count > 0 Then
            CboBranch.Text = CboBranch.Items(0)
        Else
            MsgBox("Branch Name Empty")
            Exit Sub
        End If

        ' The zero-width columns (party code, flag, R/I) store values without showing them; calc
        ' reads the amount from subitem index 2.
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

        DtpFrDate.Focus()
    End Sub


    ''' <summary>
    ''' Ctl is late bound, so any control with a BackColor property works. Pattern 1 highlights, 2
    ''' clears, anything else resets to white.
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


    ''' <summary>
    ''' Normalises a late-bound control's text by Pattern. 0 rejects empty text and upper-cases it;
    ''' 1 and 2 format to two or three decimals and ask before accepting zero; 3, 5, 6 and 7 format
    ''' to 0, 1, 2 or 3 decimals; 4 upper-cases. Any other Pattern leaves SkChk False.
    ''' </summary>
    Sub SkCheck(ByVal Str As Object, ByVal Pattern As Integer)
        SkChk = False
        If Pattern = 0 Then
            If Trim(Str.Text) = "" Then
                MsgBox("Don't Allow Empty", )
                Exit Sub
            End If
            Str.text = UCase(Trim(Str.text))
            SkChk = True
        ElseIf Pattern = 1 Then
            ' Val gives 0 for blank or non-numeric text, and comparing with Nothing compares with
            ' 0, so "abc" becomes 0.00 and triggers the question; No is the default button, which
            ' leaves SkChk False.
            If Val(Str.Text) = Nothing Then
                Str.text = Format(Val(Str.text), "0.00")
                If MsgBox("                 Allow Zero", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "J.Rowan") = vbYes Then
                    SkChk = True
                End If
            Else
                Str.text = Format(Val(Str.text), "0.00")
                SkChk = True
            End If
        ElseIf Pattern = 2 Then
            If Val(Str.Text) = Nothing Then
                Str.text = Format(Val(Str.text), "0.000")

                If MsgBox("                 Allow Zero", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "J.Rowan") = vbYes Then
                    SkChk = True
                End If
            Else
                Str.text = Format(Val(Str.text), "0.000")
                SkChk = True

            End If
        ElseIf Pattern = 3 Then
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
    End Sub
    ''' <summary>
    ''' Clears only the amount and cheque number, leaving the remarks and list untouched.
    ''' </summary>
    Public Sub cls()
        TxtAmount.Text = ""
        TxtChqNo.Text = ""
    End Sub


    Private Sub TxtAmount_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtAmount.KeyDown

        If e.KeyCode = Keys.Enter Then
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
            calc()

            ' Treats TxtTotBal as a negative balance, so the total plus the new amount plus the
            ' balance must not exceed zero; for example, a balance of -500, total 300 and amount
            ' 250 give 50, and the message quotes 500 as the limit.
            If Val(Val(TxtTotal.Text) + Val(TxtAmount.Text)) + Val(TxtTotBal.Text) > 0 Then
                MsgBox("Amount Not Exceed " & Val(TxtTotBal.Text) * -1)
                Exit Sub
            End If
            ' Cash has no cheque, so focus skips straight to remarks; every other mode goes to the
            ' cheque number first.
            If Trim(CboColl.Text) = "CASH" Then
                TxtRemarks.Focus()
            Else
                TxtChqNo.Focus()
            End If
        End If
    End Sub

    Private Sub TxtAmount_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAmount.Leave
        ' Pattern 0 falls through to the final branch, resetting the colour to white.
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtBalamount_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtBalamount_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        BackColorSk(sender, 0)
    End Sub

    Private Sub DtpTranDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpTranDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter in the date picker moves focus on to the cash counter, giving keyboard-only
            ' entry.
            CboCashCounter.Focus()
        End If
    End Sub

    Private Sub LstAdd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstAdd.KeyDown
        With LstAdd
            ' Removes the first selected row, then rewrites the Nos column as 1 to n so the
            ' numbers stay contiguous; deleting row 2 of 3 turns 1, 3 into 1, 2.
            If e.KeyCode = Keys.Delete And .Items.Count > 0 Then
                .SelectedItems(0).Remove()

                For n As Integer = 1 To .Items.Count
                    .Items(n - 1).Text = n
                Next
                calc()

            End If
        End With
    End Sub
    ''' <summary>
    ''' Sums the amount column of every row, using TxtTotal itself as the running accumulator, with
    ''' blank amounts counting as 0. A zero total leaves the box empty; otherwise it shows two
    ''' decimals, so 100 and 25.5 give 125.50.
    ''' </summary>
    Private Sub calc()
        TxtTotal.Text = ""
        With LstAdd
            For i As Integer = 0 To .Items.Count - 1
                TxtTotal.Text = Val(TxtTotal.Text) + Val(.Items(i).SubItems(2).Text)
            Next
        End With
        If Val(TxtTotal.Text) = Nothing Then
            TxtTotal.Text = ""
        Else
            TxtTotal.Text = Format(Val(TxtTotal.Text), "0.00")
        End If
    End Sub

    Private Sub CmdSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdSave.Click

    End Sub


End Class
