' Sets up a filter screen whose choices cover collection mode, payment or receipt, customer
' category, node, bank, project, branch and cash counter. On load each combo box is filled either
' from a fixed list or from a query on MainCon. The global compcode decides which query or default
' applies, so the same form serves several company setups. Lists tied to this terminal are limited
' by the global Node_Id, whose single quotes are doubled before it goes into SQL text. Keys on the
' cash counter box move the user to the next filter, and the exit button hands control back to the
' main form.
Partial Public Class FrmOutStandingMulty
    Inherits System.Windows.Forms.Form

    Dim LoadForms As Boolean
    Friend WithEvents SkTimer As System.Windows.Forms.Timer
    Friend WithEvents CboPBranch As System.Windows.Forms.ComboBox
    Friend WithEvents CboCategory As System.Windows.Forms.ComboBox
    Friend WithEvents cboPayRec As System.Windows.Forms.ComboBox
    Friend WithEvents CboColl As System.Windows.Forms.ComboBox
    Friend WithEvents CboCashCounter As System.Windows.Forms.ComboBox
    Friend WithEvents cboProject As System.Windows.Forms.ComboBox
    Friend WithEvents CboBranch As System.Windows.Forms.ComboBox

#Region "Form Activities"

    ''' <summary>
    ''' Fill order matters here: the cash counter check near the end can leave the sub early, so the
    ''' branch default after it is set only when this node has at least one active counter.
    ''' </summary>
    Private Sub FrmOutStandingMulty_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        KeyPreview = True
        SkTimer.Enabled = True
        LoadForms = False
        With CboColl
            .Items.Clear()
            .Items.Add("CASH")
            .Items.Add("CREDITCARD")
            .Items.Add("CHEQUE")
            .Items.Add("PETTYCASH")
            ' The list is fixed, so index 0 always exists and CASH becomes the starting choice.
            .Text = .Items(0)
        End With
        With cboPayRec
            .Items.Clear()
            .Items.Add("PAYMENT")
            .Items.Add("RECEIPT")
            .Text = .Items(0)
        End With
        ' For this group of company codes the category list holds only STAFF, with an empty extra
        ' argument instead of "ALL", and Panel2 is shown with RadioPB checked. The same code list
        ' is tested again for the project query and for the Enter key on the cash counter box.
        If UCase(Trim(compcode)) = "ANNAI" Or UCase(Trim(compcode)) = "ANNA0" Or UCase(Trim(compcode)) = "KOVIL" Or UCase(Trim(compcode)) = "HOANN" Or UCase(Trim(compcode)) = "SRR34" Or UCase(Trim(compcode)) = "SRRM0" Or UCase(Trim(compcode)) = "SRRD2" Or UCase(Trim(compcode)) = "SRR50" Or UCase(Trim(compcode)) = "SRRA2" Or UCase(Trim(compcode)) = "SRR76" Or UCase(Trim(compcode)) = "SRR55" Or UCase(Trim(compcode)) = "SRR74" Or UCase(Trim(compcode)) = "SRR54" Or UCase(Trim(compcode)) = "KPAYR" Then
            RadioPB.Checked = True
            Panel2.Visible = True
            CboCategory = FillComboBoxNormal(CboCategory, "Select distinct Category From Customer where Category='STAFF' Order By Category", MainCon, "")
        Else
            CboCategory = FillComboBoxNormal(CboCategory, "Select distinct Category From Customer Order By Category", MainCon, "ALL")
            Panel2.Visible = False
            RadioPB.Checked = False
        End If
        ' Items(0) on an empty list would throw, so the default is set only when the query
        ' returned rows.
        If CboCategory.Items.Count > 0 Then
            CboCategory.Text = CboCategory.Items(0)
        End If
        CboNode = FillComboBoxNormal(CboNode, "select distinct Node_ID from Cashcounter order by Node_Id", MainCon, "ALL")
        If CboNode.Items.Count > 0 Then
            CboNode.Text = CboNode.Items(0)
        End If
        ' Only active banks with a nonzero account code are listed; a null code is read as 0 and
        ' so is left out.
        CboBank = FillComboBox1(CboBank, "Select BankName Name,BankAcCode code from BankMaster where isnull(Active,'')<>'N' and isnull(BankAcCode,0)<>0 order by BankName", MainCon, "", 1)
        ' Only an ALL entry is offered here; nothing in this load adds more.
        CboPBranch.Items.Clear()
        CboPBranch.Items.Add("ALL")
        CboPBranch.Text = CboPBranch.Items(0)
        ' The first company group is fixed to project 20. The second group uses the global
        ' SeleProjectCode and skips the Active filter. Every other company gets all active
        ' projects.
        If UCase(Trim(compcode)) = "ANNAI" Or UCase(Trim(compcode)) = "ANNA0" Or UCase(Trim(compcode)) = "HOANN" Or UCase(Trim(compcode)) = "KOVIL" Or UCase(Trim(compcode)) = "SRR34" Or UCase(Trim(compcode)) = "SRRM0" Or UCase(Trim(compcode)) = "SRRD2" Or UCase(Trim(compcode)) = "SRR50" Or UCase(Trim(compcode)) = "SRRA2" Or UCase(Trim(compcode)) = "SRR76" Or UCase(Trim(compcode)) = "SRR55" Or UCase(Trim(compcode)) = "SRR74" Or UCase(Trim(compcode)) = "SRR54" Or UCase(Trim(compcode)) = "KPAYR" Then
            cboProject = FillComboBox(cboProject, "select ProjectName Name,ProjectCode Code from Project where isnull(Active,'')<>'N' and projectcode=" & "20" & " Order By ProjectCode", MainCon, "")
        ElseIf UCase(Trim(compcode)) = "YERCD" Or UCase(Trim(compcode)) = "GIRIS" Or UCase(Trim(compcode)) = "HEADS" Or UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR99" Or UCase(Trim(compcode)) = "SRR13" Or UCase(Trim(compcode)) = "SRR14" Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR16" Or UCase(Trim(compcode)) = "SRR17" Or UCase(Trim(compcode)) = "SRR18" Or UCase(Trim(compcode)) = "SRR19" Or UCase(Trim(compcode)) = "SRR20" Then
            cboProject = FillComboBox(cboProject, "select ProjectName Name,ProjectCode Code from Project where projectcode=" & SeleProjectCode & " Order By ProjectCode", MainCon, "")
        Else
            cboProject = FillComboBox(cboProject, "select ProjectName Name,ProjectCode Code from Project where isnull(Active,'')<>'N'  Order By ProjectCode", MainCon, "")
        End If
        ' An empty project list only warns and loading goes on, unlike the cash counter case
        ' below.
        If cboProject.Items.Count > 0 Then
            cboProject.Text = cboProject.Items(0)
        Else
            MsgBox("Project Name Empty")
        End If
        Dim toolTip1 As New ToolTip
        toolTip1.SetToolTip(CboCashCounter, "Cash Counter Name")
        If UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR99" Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR20" Or UCase(Trim(compcode)) = "SRR18" Then
            ' The parameter text MULTYBRANCHCODE is dropped into IN(...) as a comma list; for
            ' example "2,7" gives BranchCode in(2,7). When it is blank, Val(DefaultBranch) alone
            ' is used. IIf evaluates both arms, so SKPARAMCONTROL is called on each pass.
            CboBranch = FillComboBox1(CboBranch, "Select Branch Name,BranchCode Code from Branch where isnull(active,'')<>'N' and BranchCode in(" & IIf(Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) = "", Val(DefaultBranch), Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText"))) & ") ", MainCon, "", 1)
        ElseIf UCase(Trim(compcode)) = "SRR50" Or UCase(Trim(compcode)) = "SRRA2" Or UCase(Trim(compcode)) = "SRR76" Or UCase(Trim(compcode)) = "SRR55" Or UCase(Trim(compcode)) = "SRR74" Or UCase(Trim(compcode)) = "SRR54" Or UCase(Trim(compcode)) = "KPAYR" Then
            ' The subquery also requires Branchcode=1, so a terminal whose counter is in another
            ' branch gets an empty list.
            CboBranch = FillComboBox(CboBranch, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' and branchcode in(select branchcode from cashcounter where node_id='" & Replace(Trim(Node_Id), "'", "''") & "' and Branchcode=1 and isnull(active,'')<>'N')", MainCon, "")
        Else
            ' Both arms run the same query: active branches that own an active cash counter on
            ' this terminal's node.
            If UCase(Trim(compcode)) = "SRR34" Or UCase(Trim(compcode)) = "SRRM0" Or UCase(Trim(compcode)) = "SRRD2" Then
                CboBranch = FillComboBox(CboBranch, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' and branchcode in(select branchcode from cashcounter where node_id='" & Replace(Trim(Node_Id), "'", "''") & "' and isnull(active,'')<>'N')", MainCon, "")
            Else
                CboBranch = FillComboBox(CboBranch, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' and branchcode in(select branchcode from cashcounter where node_id='" & Replace(Trim(Node_Id), "'", "''") & "' and isnull(active,'')<>'N')", MainCon, "")

            End If
        End If
        ' At load only active counters on this node are offered; F1 in the box widens the list.
        CboCashCounter = FillComboBox(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' and node_id='" & Replace(Trim(Node_Id), "'", "''") & "'", MainCon, "")
        If CboCashCounter.Items.Count > 0 Then
            CboCashCounter.Text = CboCashCounter.Items(0)
        Else
            MsgBox("CashCounter Empty")
            CboCashCounter.Focus()
            ' Leaving here skips the branch default below.
            Exit Sub
        End If

        If CboBranch.Items.Count > 0 Then
            CboBranch.Text = CboBranch.Items(0)
        Else
            MsgBox("Branch Name Empty")
            CboBranch.Focus()
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Highlights the box on entry through the shared BackColorSk helper.
    ''' </summary>
    Private Sub CboCashCounter_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCashCounter.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboCashCounter_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboCashCounter.KeyDown
        Dim Str As String
        If e.KeyCode = Keys.Enter Then
            ' Enter moves the user on: the first company group goes to the category, and the
            ' others go to the branch.
            If UCase(Trim(compcode)) = "ANNAI" Or UCase(Trim(compcode)) = "ANNA0" Or UCase(Trim(compcode)) = "KOVIL" Or UCase(Trim(compcode)) = "HOANN" Or UCase(Trim(compcode)) = "SRR34" Or UCase(Trim(compcode)) = "SRRM0" Or UCase(Trim(compcode)) = "SRRD2" Or UCase(Trim(compcode)) = "SRR50" Or UCase(Trim(compcode)) = "SRRA2" Or UCase(Trim(compcode)) = "SRR76" Or UCase(Trim(compcode)) = "SRR55" Or UCase(Trim(compcode)) = "SRR74" Or UCase(Trim(compcode)) = "SRR54" Or UCase(Trim(compcode)) = "KPAYR" Then

                If CboCategory.Items.Count = 1 Then
                    CboCategory.Text = CboCategory.Items(0)
                    ' With a single category, the same Enter key event is passed on, so that
                    ' choice is accepted and handled as if the user had pressed Enter in the
                    ' category box.
                    CboCategory_KeyDown(CboCategory, e)
                Else
                    CboCategory.Focus()
                End If
            Else
                CboBranch.Focus()
            End If
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 rebuilds the list with this node's counters tagged Sno 0 and every other active
            ' counter tagged Sno 1. Ordering by Sno puts the local ones first, and a null node_id
            ' is read as empty, so it falls in the second group.
            Str = "select CashCounter Name,CashcounterCode Code,0 Sno from CashCounter where isnull(Active,'')<>'N' and node_id='" & Replace(Trim(Node_Id), "'", "''") & "'"

            Str = Str & " union select CashCounter Name,CashcounterCode Code,1 Sno from CashCounter where isnull(Active,'')<>'N' and isnull(node_id,'') <>'" & Replace(Trim(Node_Id), "'", "''") & "'  Order By Sno"

            CboCashCounter = FillComboBox(CboCashCounter, Str, MainCon, "")
            If CboCashCounter.Items.Count = 0 Then
                MsgBox("CASH COUNTER INVALID")
                Exit Sub
            End If

            ' Picks the first row, which is a local counter whenever this node has one.
            CboCashCounter.Text = CboCashCounter.Items(0)
        End If
    End Sub

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Minimizes rather than closes, so the form keeps its selections; the main form's picture is
    ''' shown again and ViewSet is called.
    ''' </summary>
    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        MainForm.Picture1.Visible = True
        Me.WindowState = FormWindowState.Minimized
        MainForm.ViewSet()
    End Sub
#Region "Functions"
    Private Sub OutStanding()
    End Sub
#End Region


End Class
