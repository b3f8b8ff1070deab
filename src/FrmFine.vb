' A Windows form that prepares entries against staff customers, with the current machine's node as
' the key. Load fills the category, node, project, branch and cash counter lists, and the branch
' query depends on the company code. CmdAdd_Click clears the totals and grids, rebuilds the party
' list and the entry ListView, and then hands focus on by company code. For some company codes it
' goes to the date; otherwise it goes through the project and category key handlers. Load must
' fill CboBranch and CboCashCounter before CmdAdd_Click runs, because Add stops with a message
' when either is empty. Exit only minimizes the form, and a real close clears the VFrmFine flag on
' the main form.
Partial Public Class FrmFine
    Inherits System.Windows.Forms.Form

    Friend WithEvents CboCategory As System.Windows.Forms.ComboBox
    Friend WithEvents CHKCUSTOMER As System.Windows.Forms.CheckBox
    Friend WithEvents TxtDiscount As System.Windows.Forms.TextBox
    Friend WithEvents TxtTotDr As System.Windows.Forms.TextBox
    Friend WithEvents TxtTotBal As System.Windows.Forms.TextBox
    Friend WithEvents TxtTotCr As System.Windows.Forms.TextBox
    Friend WithEvents TxtTotal As System.Windows.Forms.TextBox
    Friend WithEvents LstAdd As System.Windows.Forms.ListView
    Friend WithEvents CmbParty As System.Windows.Forms.ComboBox
    Friend WithEvents TxtRemarks As System.Windows.Forms.TextBox
    Friend WithEvents CboCashCounter As System.Windows.Forms.ComboBox
    Friend WithEvents TxtAmount As System.Windows.Forms.TextBox
    Friend WithEvents cboProject As System.Windows.Forms.ComboBox
    Friend WithEvents CboBranch As System.Windows.Forms.ComboBox
    Friend WithEvents DtpTranDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Msf As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents CboPBranch As System.Windows.Forms.ComboBox
    Friend WithEvents TxtBal As System.Windows.Forms.TextBox
    Friend WithEvents TxtDr As System.Windows.Forms.TextBox
    Friend WithEvents TxtCr As System.Windows.Forms.TextBox
    Friend WithEvents DataProduct As System.Windows.Forms.DataGridView
    Public WithEvents CmdExit As System.Windows.Forms.Button
    Friend WithEvents SkTimer As System.Windows.Forms.Timer
    Friend WithEvents DataBal As System.Windows.Forms.DataGridView
    Friend WithEvents DataAll As System.Windows.Forms.DataGridView
    Friend WithEvents ChkRetdStaff As System.Windows.Forms.CheckBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents CboDepartment As System.Windows.Forms.ComboBox

    Private R As Integer
    Private LoadForms As Boolean
    ''' <summary>
    ''' CmdAdd_Click resets this to False.
    ''' </summary>
    Private BulkUpdate As Boolean
    ''' <summary>
    ''' CmdAdd_Click sets this to 1 each time it starts an entry.
    ''' </summary>
    Private EntMode As Integer

    Private Sub FrmFine_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' KeyPreview lets the form's KeyDown see keys before the focused control does, which the
        ' Ctrl+M shortcut needs.
        Me.KeyPreview = True
    End Sub

    ''' <summary>
    ''' Shows the main form's picture again, clears the VFrmFine flag and refreshes the main view.
    ''' </summary>
    Private Sub FrmFine_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        MainForm.Picture1.Visible = True
        VFrmFine = False
        MainForm.ViewSet()
    End Sub

    Private Sub FrmFine_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        ' Modifiers must equal Control exactly, so Ctrl+Shift+M does not match. The shortcut
        ' minimizes through CmdExit_Click, so FormClosed does not run.
        If e.KeyCode = Keys.M And e.Modifiers = Keys.Control Then
            CmdExit_Click(CmdExit, SKClick)
        End If

    End Sub

    Private Sub FrmFine_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim I As Integer
        Me.KeyPreview = True


        SkTimer.Enabled = True
        LoadForms = False
        ' The query keeps only the STAFF category, so the list has at most one entry, and the
        ' first entry becomes the selection.
        CboCategory = FillComboBoxNormal(CboCategory, "Select distinct Category From Customer where Category='STAFF' Order By Category", MainCon, "")
        I = CboCategory.Items.Count
        If I > 0 Then CboCategory.Text = CboCategory.Items(0)

        CboNode = FillComboBoxNormal(CboNode, "select distinct Node_ID from Cashcounter order by Node_Id", MainCon, "ALL")
        I = CboNode.Items.Count
        If I > 0 Then CboNode.Text = CboNode.Items(0)
        ' The party branch list holds only the single entry "ALL".
        CboPBranch.Items.Clear()
        CboPBranch.Items.Add("ALL")
        CboPBranch.Text = CboPBranch.Items(0)


        ' Only project code 20 is loaded. When it is missing, a message warns but loading goes on.
        cboProject = FillComboBox(cboProject, "select ProjectName Name,ProjectCode Code from Project where isnull(Active,'')<>'N' and projectcode=20 Order By ProjectCode", MainCon, "")
        I = cboProject.Items.Count
        If I > 0 Then cboProject.Text = cboProject.Items(0) Else MsgBox("Project Name Empty")

        Dim ToolTip1 As New System.Windows.Forms.ToolTip()
        '' Set up the ToolTip text for the Object.
        ToolTip1.SetToolTip(CboCashCounter, "Cash Counter Name")

        ' Company codes are trimmed and upper-cased before they are compared. Here the branch list
        ' comes from the MULTYBRANCHCODE parameter text, used as an IN list, so ParamText "1,3"
        ' gives "BranchCode in(1,3)". When that text is blank, Val(DefaultBranch) fills the list
        ' instead.
        If UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR99" Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR20" Or UCase(Trim(compcode)) = "SRR18" Then
            CboBranch = FillComboBox1(CboBranch, "Select Branch Name,BranchCode Code from Branch where isnull(active,'')<>'N' and BranchCode in(" & IIf(Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) = "", Val(DefaultBranch), Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText"))) & ") ", MainCon, "", 1)
        Else
            If UCase(Trim(compcode)) = "SRR50" Or UCase(Trim(compcode)) = "SRRA2" Or UCase(Trim(compcode)) = "SRR76" Or UCase(Trim(compcode)) = "SRR55" Or UCase(Trim(compcode)) = "SRR74" Or UCase(Trim(compcode)) = "SRR54" Or UCase(Trim(compcode)) = "KPAYR" Then
                ' The subquery is matched with IN, so the node may have several active counters in
                ' branch 1.
                CboBranch = FillComboBox(CboBranch, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' and branchcode in(select branchcode from cashcounter where node_id='" & Replace(Trim(Node_Id), "'", "''") & "' and Branchcode=1 and isnull(active,'')<>'N')", MainCon, "")
            ElseIf UCase(Trim(compcode)) = "SRR34" Or UCase(Trim(compcode)) = "SRRM0" Or UCase(Trim(compcode)) = "SRRD2" Then
                ' Only active branches that have an active cash counter on this node are offered.
                CboBranch = FillComboBox(CboBranch, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' and branchcode in(select branchcode from cashcounter where node_id='" & Replace(Trim(Node_Id), "'", "''") & "' and isnull(active,'')<>'N')", MainCon, "")
            Else
                CboBranch = FillComboBox(CboBranch, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' and branchcode in(select branchcode from cashcounter where node_id='" & Replace(Trim(Node_Id), "'", "''") & "' and isnull(active,'')<>'N')", MainCon, "")
            End If
        End If

        ' Single quotes in Node_Id are doubled so the SQL literal stays well formed.
        CboCashCounter = FillComboBox(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' and node_id='" & Replace(Trim(Node_Id), "'", "''") & "'", MainCon, "")
        I = CboCashCounter.Items.Count

        If I > 0 Then
            CboCashCounter.Text = CboCashCounter.Items(0)
        Else
            ' With no counter on this node, Load stops here, so the branch list is never given a
            ' selected item.
            MsgBox("CashCounter Empty")
            CboCashCounter.Focus()
            Exit Sub
        End If

        I = CboBranch.Items.Count
        If I > 0 Then
            CboBranch.Text = CboBranch.Items(0)
        Else
            ' An empty branch list only warns at load. CmdAdd_Click refuses to start an entry
            ' until the list has items.
            MsgBox("Branch Name Empty")
            CboBranch.Focus()
        End If

    End Sub
    Private Sub CboCashCounter_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCashCounter.Enter
        ' Pattern 1 highlights the counter list in aqua while it has focus.
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboCashCounter_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboCashCounter.KeyDown
        Dim S As String
        If e.KeyCode = Keys.Enter Then
            If UCase(Trim(compcode)) = "ANNAI" Or UCase(Trim(compcode)) = "ANNA0" Or UCase(Trim(compcode)) = "KOVIL" Or UCase(Trim(compcode)) = "HOANN" Or UCase(Trim(compcode)) = "SRR34" Or UCase(Trim(compcode)) = "SRRM0" Or UCase(Trim(compcode)) = "SRRD2" Or UCase(Trim(compcode)) = "SRR50" Or UCase(Trim(compcode)) = "SRRA2" Or UCase(Trim(compcode)) = "SRR76" Or UCase(Trim(compcode)) = "SRR55" Or UCase(Trim(compcode)) = "SRR74" Or UCase(Trim(compcode)) = "SRR54" Or UCase(Trim(compcode)) = "KPAYR" Then

                ' A single category is selected automatically. The same key event is then passed
                ' to CboCategory_KeyDown, so the Enter flow goes on without stopping on that list.
                If CboCategory.Items.Count = 1 Then
                    CboCategory.Text = CboCategory.Items(0)
                    CboCategory_KeyDown(CboCategory, e)
                Else
                    CboCategory.Focus()
                End If
            Else
                CboBranch.Focus()
            End If
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 widens the list to every active counter. Counters on this node come first with
            ' Sno 0 and the others follow with Sno 1. UNION also drops duplicate rows.
            S = "select CashCounter Name,CashcounterCode Code,0 Sno from CashCounter where isnull(Active,'')<>'N' and node_id='" & Replace(Trim(Node_Id), "'", "''") & "'"
            S = S + " union select CashCounter Name,CashcounterCode Code,1 Sno from CashCounter where isnull(Active,'')<>'N' and isnull(node_id,'') <>'" & Replace(Trim(Node_Id), "'", "''") & "'  Order By Sno"
            CboCashCounter = FillComboBox(CboCashCounter, S, MainCon, "")
            If CboCashCounter.Items.Count = 0 Then
                MsgBox("CASH COUNTER INVALID")
                Exit Sub
            End If

            ' The first item is a counter from this node whenever one exists.
            CboCashCounter.Text = CboCashCounter.Items(0)

        End If
    End Sub

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        MainForm.Picture1.Visible = True
        ' The form is minimized rather than closed, so its state stays for the next time it is
        ' shown.
        Me.WindowState = FormWindowState.Minimized
        MainForm.ViewSet()
    End Sub


    Private Sub CmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAdd.Click
        BulkUpdate = False
        EntMode = 1
        TxtTotal.Text = ""
        TxtDiscount.Text = ""
        TxtToAmt.Text = ""
        TxtTotBal.Text = ""
        TxtTotCr.Text = ""
        TxtTotDr.Text = ""
        TxtAmount.Text = ""
        TxtBal.Text = ""
        TxtCr.Text = ""
        TxtDiscount.Text = ""
        TxtDr.Text = ""
        TxtRemarks.Text = ""
        CmbParty.Text = ""
        ' Starting an entry hides the view frame and the report grid.
        FrameView.Visible = False
        MsfReport.Visible = False
        ' The checkbox is hidden while focus moves to the date and then shown again. After that
        ' the Right key moves the picker's selection to its next field.
        DtpTranDate.ShowCheckBox = False
        DtpTranDate.Focus()
        DtpTranDate.ShowCheckBox = True
        SendKeys.Send("{Right}")
        If SeleProjectCode = 9 Then
            CHKCUSTOMER.Checked = True
        End If

        Dim WR As String
        ' Retired operators are left out unless ChkRetdStaff is ticked. WR is used only in the
        ' operator-based party query.
        WR = "" : If ChkRetdStaff.Checked = False Then WR = " and isnull(Retd,'')<>'Y' "

        If UCase(Trim(compcode)) = "ANNAI" Or UCase(Trim(compcode)) = "ANNA0" Or UCase(Trim(compcode)) = "HOANN" Or UCase(Trim(compcode)) = "KOVIL" Or UCase(Trim(compcode)) = "SRR34" Or UCase(Trim(compcode)) = "SRRM0" Or UCase(Trim(compcode)) = "SRRD2" Or UCase(Trim(compcode)) = "SRR50" Or UCase(Trim(compcode)) = "SRRA2" Or UCase(Trim(compcode)) = "SRR76" Or UCase(Trim(compcode)) = "SRR55" Or UCase(Trim(compcode)) = "SRR74" Or UCase(Trim(compcode)) = "SRR54" Or UCase(Trim(compcode)) = "KPAYR" Then
            CmbParty = FillComboBox1(CmbParty, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y' and CUSCODE IN(SELECT CUSCODE FROM OPERATOR WHERE ISNULL(DE,'')<>'Y' " & WR & ") Order by CusName", MainCon, "", 1)
        Else
            ' A blank or "ALL" category lists every customer not marked deleted; any other
            ' category filters on its quote-escaped text.
            If Trim(CboCategory.Text) = "" Or Trim(CboCategory.Text) = "ALL" Then
                CmbParty = FillComboBox1(CmbParty, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y'  Order by CusName", MainCon, "", 1)
            Else
                CmbParty = FillComboBox1(CmbParty, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y' and category='" & Replace(Trim(CboCategory.Text), "'", "''") & "' Order by CusName", MainCon, "", 1)
            End If
        End If
        ' Formatting Now as "dd/MMM/yyyy" and assigning the string back drops the time of day from
        ' the date.
        DtpTranDate.Value = Now.ToString("dd/MMM/yyyy")
        cls()
        Me.Width = 1020
        Me.Height = 685
        Me.KeyPreview = True


        DataBal.DataSource = Nothing
        DataBal.Refresh()
        DataProduct.DataSource = Nothing
        DataProduct.Refresh()
        DataAll.DataSource = Nothing
        DataAll.Refresh()
        ' Static means this ToolTip is created on the first Add and reused after that for this
        ' form.
        Static ToolTip1 As New System.Windows.Forms.ToolTip()
        '' Set up the ToolTip text for the Object.
        ToolTip1.SetToolTip(CboCashCounter, "Cash Counter Name")


        ' The counter list is refilled only when nothing is selected, so a counter picked earlier,
        ' including one chosen through F1, is kept.
        If CboCashCounter.Text = "" Then

            CboCashCounter = FillComboBox(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' and node_id='" & Replace(Trim(Node_Id), "'", "''") & "'", MainCon, "")
            If CboCashCounter.Items.Count > 0 Then
                CboCashCounter.Text = CboCashCounter.Items(0)
            Else
                MsgBox("Cash Counter Name Empty")
                Exit Sub
            End If

        End If

        ' With no branches the method stops before the ListView and grid are reset.
        If CboBranch.Items.Count > 0 Then

        Else
            MsgBox("Branch Name Empty")
            Exit Sub
        End If


        With LstAdd
            ' Clear removes both the columns and the items, so adding the columns again on every
            ' Add does not duplicate them. PartyCode, Flag and R/I have width 0: they are hidden
            ' but can still hold values for each row.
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

        Msf.Clear()
        ' For these company codes the entry starts at the date; for all others focus moves on to
        ' the project.
        If UCase(Trim(compcode)) = "ANNAI" Or UCase(Trim(compcode)) = "ANNA0" Or UCase(Trim(compcode)) = "KOVIL" Or UCase(Trim(compcode)) = "HOANN" Or UCase(Trim(compcode)) = "SRR34" Or UCase(Trim(compcode)) = "SRRM0" Or UCase(Trim(compcode)) = "SRRD2" Or UCase(Trim(compcode)) = "SRR50" Or UCase(Trim(compcode)) = "SRRA2" Or UCase(Trim(compcode)) = "SRR76" Or UCase(Trim(compcode)) = "SRR55" Or UCase(Trim(compcode)) = "SRR74" Or UCase(Trim(compcode)) = "SRR54" Or UCase(Trim(compcode)) = "KPAYR" Then
            DtpTranDate.Focus()
            Exit Sub
        End If

        ' A single project is selected and its KeyDown handler is called directly with E1, which
        ' moves the flow on as the category step does.
        If cboProject.Items.Count = 1 Then
            cboProject.Text = cboProject.Items(0)
            cboProject_KeyDown(cboProject, E1)
        Else
            cboProject.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Ctl is late-bound, so any object without a backcolor property fails at run time. Pattern 1
    ''' gives aqua, 2 transparent, and anything else white.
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

End Class
