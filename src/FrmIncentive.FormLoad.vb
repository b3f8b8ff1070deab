' Partial form class that prepares incentive selection lists and handles keyboard navigation and
' exit. On load it fills the category, node, branch, project and cash counter combo boxes with
' database queries built from the node identifier and the company code, and picks each list's
' first entry. The company code also decides which branches are offered and where Enter in the
' cash counter box sends focus. Exit minimizes the form rather than closing it, while a real close
' restores the main form and clears the open flag in conset.
Partial Public Class FrmIncentive
    Inherits System.Windows.Forms.Form

    Friend WithEvents CboCategory As System.Windows.Forms.ComboBox
    Friend WithEvents CboCashCounter As System.Windows.Forms.ComboBox
    Friend WithEvents cboProject As System.Windows.Forms.ComboBox
    Friend WithEvents CboBranch As System.Windows.Forms.ComboBox
    Friend WithEvents DtpTranDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents CboPBranch As System.Windows.Forms.ComboBox
    Public WithEvents CmdExit As System.Windows.Forms.Button
    Friend WithEvents SkTimer As System.Windows.Forms.Timer
    Friend WithEvents LblHelp As System.Windows.Forms.Label
    Friend WithEvents ChkRetdStaff As System.Windows.Forms.CheckBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents CboDepartmentV As System.Windows.Forms.ComboBox
    Friend WithEvents cboPost As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents CboDepartment As System.Windows.Forms.ComboBox
    Public WithEvents CmdIncentive As System.Windows.Forms.Button
    Friend WithEvents FrameIncentive As System.Windows.Forms.Panel
    Public WithEvents CmdGenerate As System.Windows.Forms.Button
    Public WithEvents CmdExitI As System.Windows.Forms.Button
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents CboBranchI As System.Windows.Forms.ComboBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents DtpToDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents DtpFrDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents MsfIncentive As C1.Win.C1FlexGrid.C1FlexGrid
    Public WithEvents cmdViewI As System.Windows.Forms.Button
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents TxtDetails As System.Windows.Forms.TextBox

    Dim LoadForms As Boolean

    ''' <summary>
    ''' KeyPreview lets the form's KeyDown handler see Ctrl+M before the focused control does; it is
    ''' set again on each activation as well as at load.
    ''' </summary>
    Private Sub FrmIncentive_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        Me.KeyPreview = True
    End Sub

    ''' <summary>
    ''' A real close shows the main picture again, clears conset.VFrmIncentive and refreshes the
    ''' main view through ViewSet.
    ''' </summary>
    Private Sub FrmIncentive_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        MainForm.Picture1.Visible = True
        conset.VFrmIncentive = False
        MainForm.ViewSet()
    End Sub

    Private Sub FrmIncentive_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Select Case True
            ' With Select Case True, the first Case whose condition is True runs, so Ctrl+M is the
            ' only combination handled here; it reuses the Exit button's handler, passing SKClick
            ' as the event arguments.
            Case e.KeyCode = Keys.M And e.Modifiers = Keys.Control    'ctrl+m 
                CmdExit_Click(CmdExit, SKClick)
        End Select
    End Sub

    Private Sub FrmIncentive_Load(sender As Object, e As EventArgs) Handles Me.Load

        Me.KeyPreview = True
        Me.SkTimer.Enabled = True
        LoadForms = False

        Me.DtpTranDate.Value = Now.ToString("dd/MMM/yyyy")  'Today.Date 

        ' The WHERE clause allows only 'STAFF', and DISTINCT folds repeats, so this list holds at
        ' most one entry.
        CboCategory = FillComboBoxNormal(CboCategory, "Select distinct Category From Customer where Category='STAFF' Order By Category", MainCon, "")
        If CboCategory.Items.Count > 0 Then CboCategory.Text = CboCategory.Items(0)

        ' Whatever the list holds after filling, its first item becomes the node selection.
        CboNode = FillComboBoxNormal(CboNode, "select distinct Node_ID from Cashcounter order by Node_Id", MainCon, "ALL")
        If CboNode.Items.Count > 0 Then CboNode.Text = CboNode.Items(0)

        CboPBranch.Items.Clear()
        CboPBranch.Items.Add("ALL")
        CboPBranch.Text = CboPBranch.Items(0)

        ' Only project code 20 is loaded; an empty result shows a message but the load carries on.
        cboProject = FillComboBox(cboProject, "select ProjectName Name,ProjectCode Code from Project where isnull(Active,'')<>'N' and projectcode=20 Order By ProjectCode", MainCon, "")
        If cboProject.Items.Count > 0 Then cboProject.Text = cboProject.Items(0) Else MsgBox("Project Name Empty")

        Dim tooltip1 As New ToolTip()
        tooltip1.SetToolTip(Me.CboCashCounter, "Cash Counter Name")

        ' The company code picks one of four branch queries, compared after trimming and
        ' upper-casing, so " srr09" matches "SRR09".
        If UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR99" Or UCase(Trim(compcode)) = "SRR15" _
            Or UCase(Trim(compcode)) = "SRR20" Or UCase(Trim(compcode)) = "SRR18" Then
            ' The branch codes come from the MULTYBRANCHCODE parameter text spliced into the IN
            ' list; when that text is blank, the numeric DefaultBranch is used instead. For
            ' example, a parameter of "1,3" gives IN(1,3), and a blank parameter with
            ' DefaultBranch "2" gives IN(2).
            CboBranch = FillComboBox1(CboBranch, "Select Branch Name,BranchCode Code from Branch where isnull(active,'')<>'N' and BranchCode in(" & IIf(Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) = "", Val(DefaultBranch), Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText"))) & ") ", MainCon, "", 1)
        ElseIf UCase(Trim(compcode)) = "SRR50" Or UCase(Trim(compcode)) = "SRRA2" Or UCase(Trim(compcode)) = "SRR76" Or UCase(Trim(compcode)) = "SRR55" _
            Or UCase(Trim(compcode)) = "SRR74" Or UCase(Trim(compcode)) = "SRR54" Or UCase(Trim(compcode)) = "KPAYR" Then
            ' Only branch 1 is offered, and only if this node's active cash counter belongs to it.
            ' The subquery is matched with IN, so it may return more than one
            ' row.
            CboBranch = FillComboBox(CboBranch, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' and branchcode in (select branchcode from cashcounter where node_id='" & Replace(Trim(Node_Id), "'", "''") & "' and Branchcode=1 and isnull(active,'')<>'N')", MainCon, "")
        ElseIf UCase(Trim(compcode)) = "SRR34" Or UCase(Trim(compcode)) = "SRRM0" Or UCase(Trim(compcode)) = "SRRD2" Then
            ' Offers every active branch that has an active cash counter on this node; it is the
            ' same query as the default case.
            CboBranch = FillComboBox(CboBranch, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' and branchcode in (select branchcode from cashcounter where node_id='" & Replace(Trim(Node_Id), "'", "''") & "' and isnull(active,'')<>'N')", MainCon, "")
        Else
            CboBranch = FillComboBox(CboBranch, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' and branchcode in (select branchcode from cashcounter where node_id='" & Replace(Trim(Node_Id), "'", "''") & "' and isnull(active,'')<>'N')", MainCon, "")
        End If

        ' Apostrophes in Node_Id are doubled so the value stays inside the SQL string literal;
        ' only this node's active counters are listed.
        CboCashCounter = FillComboBox(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' and node_id='" & Replace(Trim(Node_Id), "'", "''") & "'", MainCon, "")
        ' Every statement after Else belongs to the Else branch, so an empty counter list shows a
        ' message, focuses the box and leaves Load early, and the branch selection below is never
        ' set.
        If CboCashCounter.Items.Count > 0 Then CboCashCounter.Text = CboCashCounter.Items(0) Else MsgBox("CashCounter Empty") : CboCashCounter.Focus() : Exit Sub

        ' As the last step, an empty branch list only needs the message and focus, with no early
        ' exit.
        If CboBranch.Items.Count > 0 Then CboBranch.Text = CboBranch.Items(0) Else MsgBox("Branch Name Empty") : CboBranch.Focus()

    End Sub

    ''' <summary>
    ''' Highlights the box while it has focus, using BackColorSk with mode 1.
    ''' </summary>
    Private Sub CboCashCounter_Enter(sender As Object, e As EventArgs) Handles CboCashCounter.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboCashCounter_KeyDown(sender As Object, e As KeyEventArgs) Handles CboCashCounter.KeyDown
        ' Enter moves focus forward; the route depends on the company code.
        If e.KeyCode = Keys.Enter Then
            If UCase(Trim(compcode)) = "ANNAI" Or UCase(Trim(compcode)) = "ANNA0" Or UCase(Trim(compcode)) = "KOVIL" Or UCase(Trim(compcode)) = "HOANN" Or UCase(Trim(compcode)) = "SRR34" _
            Or UCase(Trim(compcode)) = "SRRM0" Or UCase(Trim(compcode)) = "SRRD2" Or UCase(Trim(compcode)) = "SRR50" Or UCase(Trim(compcode)) = "SRRA2" Or UCase(Trim(compcode)) = "SRR76" Or UCase(Trim(compcode)) = "SRR55" _
             Or UCase(Trim(compcode)) = "SRR74" Or UCase(Trim(compcode)) = "SRR54" Or UCase(Trim(compcode)) = "KPAYR" Then
                ' For the listed companies the branch box is skipped. When there is exactly one
                ' category, it is selected and the same Enter arguments are passed on to
                ' CboCategory_KeyDown, so focus moves past it at once; otherwise the category box
                ' gets focus.
                If CboCategory.Items.Count = 1 Then CboCategory.Text = CboCategory.Items(0) : CboCategory_KeyDown(CboCategory, e) Else CboCategory.Focus()
            Else
                CboBranch.Focus()
            End If
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 reloads with every active counter: this node's counters first
            ' (Sno 0), then the rest (Sno 1). UNION also drops duplicate rows. Only Sno is
            ' ordered, so the order within each group is not fixed.
            Dim mainqry As String
            mainqry = "select CashCounter Name,CashcounterCode Code,0 Sno from CashCounter where isnull(Active,'')<>'N' and node_id='" & Replace(Trim(Node_Id), "'", "''") & "'"
            mainqry = mainqry & " union select CashCounter Name,CashcounterCode Code,1 Sno from CashCounter where isnull(Active,'')<>'N' and isnull(node_id,'') <>'" & Replace(Trim(Node_Id), "'", "''") & "'  Order By Sno"
            CboCashCounter = FillComboBox(CboCashCounter, mainqry, MainCon, "")
            ' When no active counter exists anywhere, the list stays empty and only a message is
            ' shown.
            If CboCashCounter.Items.Count = 0 Then
                MsgBox("CASH COUNTER INVALID")
            Else
                CboCashCounter.Text = CboCashCounter.Items(0)
            End If
        End If
    End Sub

    ''' <summary>
    ''' InitializeComponent must run first, because it creates the controls declared above that Load
    ''' and the handlers use.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Minimizing instead of closing keeps the form and its selections alive. Because no FormClosed
    ''' event is raised, conset.VFrmIncentive stays set, and only the main form's picture and view
    ''' are restored.
    ''' </summary>
    Private Sub CmdExit_Click(sender As Object, e As EventArgs) Handles CmdExit.Click
        MainForm.Picture1.Visible = True
        Me.WindowState = FormWindowState.Minimized
        MainForm.ViewSet()
    End Sub

End Class
