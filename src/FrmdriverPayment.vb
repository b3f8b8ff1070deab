' A driver payment entry form that fills its combo boxes from SQL Server tables through a shared
' connection and shared command and reader fields on MainForm. Load fills the payment mode, node,
' bank, project, branch, cash counter and operator lists in that order, and an empty branch or
' counter list stops it before the operator list. The Add button starts a new entry: it clears the
' fields and grids, limits the party list to operators with an outstanding balance, and lays out
' the LstAdd columns. A timer keeps the help text set and can end the program. Ctrl+M and the Exit
' button minimise the form and hand the view back to MainForm.
Partial Public Class FrmDriverPayment
    Inherits System.Windows.Forms.Form

    Public WithEvents Label51 As System.Windows.Forms.Label
    Public WithEvents Label54 As System.Windows.Forms.Label
    Public WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents C1FlexGrid1 As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents Label57 As System.Windows.Forms.Label
    Friend WithEvents Label60 As System.Windows.Forms.Label
    Friend WithEvents Label61 As System.Windows.Forms.Label
    Friend WithEvents cbouser As System.Windows.Forms.ComboBox
    Friend WithEvents Label62 As System.Windows.Forms.Label
    Friend WithEvents CboNode As System.Windows.Forms.ComboBox
    Friend WithEvents Label63 As System.Windows.Forms.Label
    Friend WithEvents DtpView As System.Windows.Forms.DateTimePicker
    Friend WithEvents DataView As System.Windows.Forms.DataGridView
    Friend WithEvents Label64 As System.Windows.Forms.Label
    Friend WithEvents Label59 As System.Windows.Forms.Label
    Friend WithEvents SkTimer As System.Windows.Forms.Timer
    Friend WithEvents LblHelp As System.Windows.Forms.Label
    Friend WithEvents C1FlexGrid2 As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents DataSearch As System.Windows.Forms.DataGridView

    ''' <summary>
    ''' Counts the operator rows read in Load, blank names included, so the first item is selected
    ''' only when at least one row came back.
    ''' </summary>
    Dim R As Integer
    ''' <summary>
    ''' Set to 1 when the Add button starts a new entry.
    ''' </summary>
    Dim EntMode As Integer
    Dim StrAgainstCode As Double
    Dim StrProjectCode As Integer

    ''' <summary>
    ''' Runs on every activation, so any size set elsewhere, such as the smaller size set by
    ''' CmdAdd_Click, goes back to 1024x768 whenever the form regains focus. KeyPreview lets the
    ''' form's KeyDown see keys before the focused control does.
    ''' </summary>
    Private Sub FrmDriverPayment_Activated(sender As Object, e As System.EventArgs) Handles Me.Activated
        Me.Width = 1024
        Me.Height = 768
        Me.KeyPreview = True
    End Sub

    ''' <summary>
    ''' Shows MainForm's picture again, clears VFrmDriverPayment and calls MainForm.ViewSet, so the
    ''' main form treats this form as no longer open.
    ''' </summary>
    Private Sub FrmDriverPayment_FormClosed(sender As System.Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        MainForm.Picture1.Visible = True
        VFrmDriverPayment = False
        MainForm.ViewSet()
    End Sub

    Private Sub FrmDriverPayment_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Dim Kcnt As Integer
        ' Modifiers must equal Control exactly, so Ctrl+Shift+M or Ctrl+Alt+M do not match.
        If e.KeyCode = Keys.M AndAlso e.Modifiers = Keys.Control Then
            Kcnt = 1
        Else
            Kcnt = 0
        End If
        If Kcnt <> 0 Then
            ' Goes through the Exit handler, so the form is minimised rather than closed and
            ' FormClosed does not run.
            CmdExit_Click(CmdExit, SKClick)
        End If
    End Sub

    Private Sub FrmDriverPayment_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Dim cmb As ComboBox
        Dim tip As ToolTip
        Me.Width = 1024
        Me.Height = 768
        Me.KeyPreview = True
        SkTimer.Enabled = True
        cmb = CboColl
        cmb.Items.Clear()
        cmb.Items.Add("CASH")
        cmb.Items.Add("CHEQUE")
        cmb.Text = cmb.Items.Item(0)
        cmb = Nothing
        CboNode = FillComboBoxNormal(CboNode, "select distinct Node_ID from Cashcounter order by Node_Id", MainCon, "ALL")
        If CboNode.Items.Count > 0 Then
            CboNode.Text = CboNode.Items.Item(0)
        End If
        ' Only active banks with a non-zero account code are listed.
        CboBank = FillComboBox1(CboBank, "Select BankName Name,BankAcCode code from BankMaster where isnull(Active,'')<>'N' and isnull(BankAcCode,0)<>0 order by BankName", MainCon, "", 1)
        CboPBranch.Items.Clear()
        CboPBranch.Items.Add("ALL")
        CboPBranch.Text = CboPBranch.Items.Item(0)
        ' The query selects only project code 9, so this list holds at most the rows for that one
        ' code.
        cboProject = FillComboBox(cboProject, "select ProjectName Name,ProjectCode Code from Project where projectcode=9 Order By ProjectCode", MainCon, "")
        If cboProject.Items.Count > 0 Then
            cboProject.Text = cboProject.Items.Item(0)
        Else
            MsgBox("Project Name Empty")
        End If

        tip = New ToolTip
        tip.SetToolTip(CboCashCounter, "Cash Counter Name")
        tip.SetToolTip(Msf, "[Esc] Goto Type [*] Save [Enter] Selection  [+] Amount Fill [R] Remove All")
        ' Node_Id has its quotes doubled to keep the SQL literal intact.
        CboBranch = FillComboBox(CboBranch, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' and branchcode in(select branchcode from cashcounter where node_id='" & Replace(Trim(Node_Id), "'", "''") & "' and isnull(active,'')<>'N')", MainCon, "")
        CboCashCounter = FillComboBox(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' and node_id='" & Replace(Trim(Node_Id), "'", "''") & "'", MainCon, "")
        ' An empty branch or cash counter list exits Load here, so the operator list below stays
        ' unfilled and FrameView keeps its designer visibility.
        If CboBranch.Items.Count > 0 Then
            CboBranch.Text = CboBranch.Items.Item(0)
        Else
            MsgBox("Branch Name Empty")
            CboBranch.Focus()
            Exit Sub
        End If
        If CboCashCounter.Items.Count > 0 Then
            CboCashCounter.Text = CboCashCounter.Items.Item(0)
        Else
            MsgBox("CashCounter Empty")
            CboCashCounter.Focus()
            Exit Sub
        End If
        With CmbParty1
            .Items.Clear()
            MainForm.StrSql = New SqlClient.SqlCommand("select OperName cusName,CusCode cuscode from Operator where isnull(de,'')<>'Y' Order By cusName", MainCon)
            ' Closes the shared connection if it was left open, so Open on the next line does not
            ' fail on an already open connection.
            If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
            MainForm.StrSql.Connection.Open()
            MainForm.StrSql.ExecuteNonQuery()
            MainForm.RSS = MainForm.StrSql.ExecuteReader
            R = 0
            While MainForm.RSS.Read
                ' Each item is "Name`Code", with the name trimmed. A name "ABC " with code 12
                ' gives "ABC`12". A blank name gives an empty item, which R still counts.
                .Items.Add(IIf(Trim(MainForm.RSS.Item("CusName") & "") = "", "", Trim(MainForm.RSS.Item("CusName") & "") & "`" & IIf(MainForm.RSS.Item("CusCode") & "" = "", "", MainForm.RSS.Item("CusCode") & "")))
                R = R + 1
            End While
            If R > 0 Then
                .Text = .Items.Item(0)
                .Focus()
            Else
                MsgBox("Party Name Empty")
            End If
            FrameView.Visible = False
        End With
    End Sub

    Private Sub CboCashCounter_Enter(sender As System.Object, e As System.EventArgs) Handles CboCashCounter.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter moves to the branch list. F1 widens the list from this node's counters to all active
    ''' counters.
    ''' </summary>
    Private Sub CboCashCounter_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles CboCashCounter.KeyDown
        Dim Str As String
        If e.KeyCode = Keys.Enter Then
            CboBranch.Focus()
            Exit Sub
        ElseIf e.KeyCode = Keys.F1 Then
            Str = "select CashCounter Name,CashcounterCode Code,0 Sno from CashCounter where isnull(Active,'')<>'N' and node_id='" & Replace(Trim(Node_Id), "'", "''") & "'"
            ' Sno is 0 for this node's counters and 1 for the rest, so after the sort the local
            ' counters come first and item 0 is a local one when any exists.
            Str = Str & " union select CashCounter Name,CashcounterCode Code,1 Sno from CashCounter where isnull(Active,'')<>'N' and isnull(node_id,'') <>'" & Replace(Trim(Node_Id), "'", "''") & "'  Order By Sno"
            CboCashCounter = FillComboBox(CboCashCounter, Str, MainCon, "")
            If CboCashCounter.Items.Count = 0 Then
                MsgBox("CASH COUNTER INVALID")
                Exit Sub
            End If
            CboCashCounter.Text = CboCashCounter.Items.Item(0)
        End If
    End Sub

    Private Sub SkTimer_Tick(sender As System.Object, e As System.EventArgs) Handles SkTimer.Tick
        ' Resets the help text on every tick.
        LblHelp.Text = "[*] Goto Type [Enter] Selection  [S] Show Details [R] Remove All"
        ' When MainForm's from-date is later than its to-date, the timer is disabled before the
        ' modal message so ticks do not stack more boxes. End then stops the whole application.
        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then
            SkTimer.Enabled = False
            MsgBox("License Expired")
            End
        End If
    End Sub

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub CmdExit_Click(sender As System.Object, e As System.EventArgs) Handles CmdExit.Click
        MainForm.Picture1.Visible = True
        ' Minimises instead of closing, so VFrmDriverPayment stays set.
        Me.WindowState = FormWindowState.Minimized
        MainForm.ViewSet()
    End Sub

    Private Sub OutStanding()

    End Sub

    Private Sub CmdAdd_Click(sender As System.Object, e As System.EventArgs) Handles CmdAdd.Click
        Dim Lst As ListView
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
        CmbParty.Text = ""
        ' Lists only operators with a DRI bill whose receipts minus issues are positive, grouped
        ' by bill in the TRANDB database. Receipts of 500 and issues of 200 on one bill net to
        ' 300, so that operator is listed. A bill netting to 0 does not qualify.
        CmbParty = FillComboBox1(CmbParty, "select OperName Name,CusCode Code from Operator where cuscode in(Select distinct CusCode from " & TRANDB & ".Dbo.outstanding  where isnull(de,'')<>'Y' and isnull(flag,'')='DRI' group by BillNo,CusCode having  sum(case when reciss='R' then Amount else -Amount End)>0) Order by Name", MainCon, "", 1)
            ' Passing through a date-only string drops the time, so both pickers start at today's
            ' date.
            DtpTranDate.Value = Now.ToString("dd/MMM/yyyy")
            DtpChqdate.Value = Now.ToString("dd/MMM/yyyy")
            Call cls()
            ' The form shrinks to 1020x685 for entry. Activated restores 1024x768 the next time
            ' the form is activated.
            Me.Width = 1020
            Me.Height = 685
            Me.KeyPreview = True

            DataBal.DataSource = Nothing
            DataBal.Refresh()

            DataProduct.DataSource = Nothing
            DataProduct.Refresh()

            DataAll.DataSource = Nothing
            DataAll.Refresh()

            ' Static, so the tooltip is created on the first Add and reused on later calls for
            ' this form.
            Static tip As ToolTip = New ToolTip
            tip.SetToolTip(CboCashCounter, "Cash Counter Name")
            CboBranch = FillComboBox(CboBranch, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' and branchcode in(select branchcode from cashcounter where node_id='" & Replace(Trim(Node_Id), "'", "''") & "' and isnull(active,'')<>'N')", MainCon, "")
            ' The cash counter list is refilled only when no counter is shown, so a counter picked
            ' earlier, including one found with F1, is kept.
            If CboCashCounter.Text = "" Then
                CboCashCounter = FillComboBox(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' and node_id='" & Replace(Trim(Node_Id), "'", "''") & "'", MainCon, "")
                If CboCashCounter.Items.Count > 0 Then
                    CboCashCounter.Text = CboCashCounter.Items.Item(0)
                Else
                    MsgBox("Cash Counter Name Empty")
                    Exit Sub
                End If
            End If
            ' The branch list is always refilled above. If it comes back empty, the method exits
            ' before the grid and LstAdd are reset.
            If CboBranch.Items.Count > 0 Then
                CboBranch.Text = CboBranch.Items.Item(0)
            Else
                MsgBox("Branch Name Empty")
                Exit Sub
            End If
        Msf.Clear()
        Lst = LstAdd
        With Lst
            .Clear()
            .Columns.Add("Nos", 35, HorizontalAlignment.Right)
            ' Zero-width columns such as PartyCode, Flag and R/I are hidden from the user but
            ' still hold values for each row.
            .Columns.Add("PartyCode", 0, HorizontalAlignment.Right)
            .Columns.Add("Amount", 105, HorizontalAlignment.Right)
            .Columns.Add("Flag", 0, HorizontalAlignment.Right)
            .Columns.Add("R/I", 0, HorizontalAlignment.Right)
            .Columns.Add("Name", 100, HorizontalAlignment.Left)
            .Columns.Add("Remarks", 300, HorizontalAlignment.Left)
            .Columns.Add("ChequeNo", 100, HorizontalAlignment.Left)
            .Columns.Add("ChequeDate", 100, HorizontalAlignment.Left)
        End With
            CmbParty.Focus()
    End Sub

    Public Sub BackColorSk(ByVal Ctl As Object, ByVal Pattern As Int32)
        ' A Pattern of 1 gives aqua and any other value gives white. Ctl is late-bound, so any
        ' object with a BackColor property works, and other objects fail at run time.
        If Pattern = 1 Then
            Ctl.backcolor = System.Drawing.Color.Aqua
        Else
            Ctl.backcolor = System.Drawing.Color.White
        End If
    End Sub


End Class
