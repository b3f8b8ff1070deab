' A data-entry window that loads its pick lists from the database and resets itself for a new
' entry. On load it fills the category, node, branch, project and cash counter combo boxes, using
' queries that depend on the current company code and node. CmdAdd_Click clears the totals and
' text boxes, rebuilds the party list and entry list columns, and then moves focus to the first
' field, which also depends on the company code. Ctrl+M and the Exit button minimise the form and
' hand control back to MainForm. BackColorSk is the shared focus-colour helper.
Partial Public Class FrmAdd
    Inherits System.Windows.Forms.Form

    Private R As Integer
    Private LoadForms As Boolean
    Private EntMode As Integer

    ''' <summary>
    ''' Started when the form loads. The Tick handler that uses it is not in this file.
    ''' </summary>
    Friend WithEvents SkTimer As System.Windows.Forms.Timer

    Private Sub FrmAdd_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' This works only because Load sets KeyPreview, so the form sees Ctrl+M before the focused
        ' control does. Exit is run through its own Click handler, so both ways of leaving behave
        ' the same.
        If e.KeyCode = Keys.M And e.Modifiers = Keys.Control Then CmdExit_Click(CmdExit, SKClick)
    End Sub

    Private Sub FrmAdd_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.KeyPreview = True
        SkTimer.Enabled = True
        LoadForms = False

        ' For these four company codes the amount box is read-only. Every other code can type an
        ' amount.
        If UCase(Trim(compcode)) = "ANNAI" Or UCase(Trim(compcode)) = "ANNA0" Or UCase(Trim(compcode)) = "KOVIL" Or UCase(Trim(compcode)) = "HOANN" Then TxtAmount.Enabled = False Else TxtAmount.Enabled = True
        ' The query filters on Category='STAFF', so this list holds at most that one value. When
        ' it exists, it becomes the default.
        CboCategory = FillComboBoxNormal(CboCategory, "Select distinct Category From Customer where Category='STAFF' Order By Category", MainCon, "")
        If CboCategory.Items.Count > 0 Then
            CboCategory.Text = CboCategory.Items(0)
        End If
        ' This list gets "ALL" as its extra argument, while the other fills pass an empty string.
        CboNode = FillComboBoxNormal(CboNode, "select distinct Node_ID from Cashcounter order by Node_Id", MainCon, "ALL")
        If CboNode.Items.Count > 0 Then
            CboNode.Text = CboNode.Items(0)
        End If
        ' The branch filter offers only "ALL" and is not filled from the database.
        CboPBranch.Items.Clear()
        CboPBranch.Items.Add("ALL")
        CboPBranch.Text = CboPBranch.Items(0)
        ' Only active rows with ProjectCode 20 are loaded. If none exist, the user sees a message
        ' but loading goes on.
        cboProject = FillComboBox(cboProject, "select ProjectName Name,ProjectCode Code from Project where isnull(Active,'')<>'N' and projectcode=20 Order By ProjectCode", MainCon, "")
        If cboProject.Items.Count > 0 Then
            cboProject.Text = cboProject.Items(0)
        Else
            MsgBox("Project Name Empty")
        End If
        Dim ML As New ToolTip
        ML.SetToolTip(CboCashCounter, "Cash Counter Name")
        If UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR99" Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR20" Or UCase(Trim(compcode)) = "SRR18" Then
            ' If the MULTYBRANCHCODE parameter is blank, the IN list becomes the single number
            ' Val(DefaultBranch). Otherwise the parameter text is inserted as written, so "1,3"
            ' gives "in(1,3)".
            CboBranch = FillComboBox1(CboBranch, "Select Branch Name,BranchCode Code from Branch where isnull(active,'')<>'N' and BranchCode in(" & IIf(Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) = "", Val(DefaultBranch), Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText"))) & ") ", MainCon, "", 1)
        Else
            If UCase(Trim(compcode)) = "SRR50" Or UCase(Trim(compcode)) = "SRRA2" Or UCase(Trim(compcode)) = "SRR76" Or UCase(Trim(compcode)) = "SRR55" Or UCase(Trim(compcode)) = "SRR74" Or UCase(Trim(compcode)) = "SRR54" Or UCase(Trim(compcode)) = "KPAYR" Then
                ' Shows only branch 1, and only if it has an active cash counter on this node.
                CboBranch = FillComboBox(CboBranch, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' and branchcode in(select branchcode from cashcounter where node_id='" & Replace(Trim(Node_Id), "'", "''") & "' and Branchcode=1 and isnull(active,'')<>'N')", MainCon, "")
            Else
                If UCase(Trim(compcode)) = "SRR34" Or UCase(Trim(compcode)) = "SRRM0" Or UCase(Trim(compcode)) = "SRRD2" Then
                    ' Shows the active branches that have an active cash counter on this node.
                    CboBranch = FillComboBox(CboBranch, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' and branchcode in(select branchcode from cashcounter where node_id='" & Replace(Trim(Node_Id), "'", "''") & "' and isnull(active,'')<>'N')", MainCon, "")
                Else
                    CboBranch = FillComboBox(CboBranch, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' and branchcode in(select branchcode from cashcounter where node_id='" & Replace(Trim(Node_Id), "'", "''") & "' and isnull(active,'')<>'N')", MainCon, "")
                End If
            End If
        End If
        ' Replace doubles any single quote in Node_Id, so a value such as O'B stays inside the SQL
        ' string literal.
        CboCashCounter = FillComboBox(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' and node_id='" & Replace(Trim(Node_Id), "'", "''") & "'", MainCon, "")
        ' The counter is checked before the branch. If no counter exists, the sub exits and the
        ' branch default is never set.
        If CboCashCounter.Items.Count > 0 Then
            CboCashCounter.Text = CboCashCounter.Items(0)
        Else
            MsgBox("CashCounter Empty")
            CboCashCounter.Focus()
            Exit Sub
        End If
        If CboBranch.Items.Count > 0 Then
            CboBranch.Text = CboBranch.Items(0)
        Else
            MsgBox("Branch Name Empty")
            CboBranch.Focus()
            Exit Sub
        End If

    End Sub
    Private Sub CboCashCounter_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCashCounter.Enter
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' Enter moves on to the next field, which depends on the company code. F1 reloads the list to
    ''' show counters from every node.
    ''' </summary>
    Private Sub CboCashCounter_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboCashCounter.KeyDown
        Dim Sql As String
        If e.KeyCode = Keys.Enter Then
            If UCase(Trim(compcode)) = "ANNAI" Or UCase(Trim(compcode)) = "ANNA0" Or UCase(Trim(compcode)) = "KOVIL" Or UCase(Trim(compcode)) = "HOANN" Or UCase(Trim(compcode)) = "SRR34" Or UCase(Trim(compcode)) = "SRRM0" Or UCase(Trim(compcode)) = "SRRD2" Or UCase(Trim(compcode)) = "SRR50" Or UCase(Trim(compcode)) = "SRRA2" Or UCase(Trim(compcode)) = "SRR76" Or UCase(Trim(compcode)) = "SRR55" Or UCase(Trim(compcode)) = "SRR74" Or UCase(Trim(compcode)) = "SRR54" Or UCase(Trim(compcode)) = "KPAYR" Then
                ' If the category list has exactly one entry, it is selected and its Enter handler
                ' runs with the same key arguments, so that field is skipped.
                If CboCategory.Items.Count = 1 Then
                    CboCategory.Text = CboCategory.Items(0)
                    CboCategory_KeyDown(CboCategory, e)
                Else
                    CboCategory.Focus()
                End If
            Else
                CboBranch.Focus()
            End If
        Else
            If e.KeyCode = Keys.F1 Then
                ' The Sno column ranks this node's counters 0 and other nodes' counters 1.
                ' Ordering by Sno therefore lists local counters first, and the first item becomes
                ' the default.
                Sql = "select CashCounter Name,CashcounterCode Code,0 Sno from CashCounter where isnull(Active,'')<>'N' and node_id='" & Replace(Trim(Node_Id), "'", "''") & "'"
                Sql = Sql & " union select CashCounter Name,CashcounterCode Code,1 Sno from CashCounter where isnull(Active,'')<>'N' and isnull(node_id,'') <>'" & Replace(Trim(Node_Id), "'", "''") & "'  Order By Sno"
                CboCashCounter = FillComboBox(CboCashCounter, Sql, MainCon, "")
                If CboCashCounter.Items.Count = 0 Then
                    MsgBox("CASH COUNTER INVALID")
                Else
                    CboCashCounter.Text = CboCashCounter.Items(0)
                End If
            End If
        End If
    End Sub

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub
    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        ' The form is minimised rather than closed, so its fields keep their state for the next
        ' time it is shown.
        MainForm.Picture1.Visible = True
        Me.WindowState = FormWindowState.Minimized
        MainForm.ViewSet()
    End Sub

    Private Sub CmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAdd.Click
        ' 1 marks the form as being in add mode.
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
        FrameView.Visible = False
        MsfReport.Visible = False
        ' Focus goes to the date picker with its check box hidden, and then the check box is shown
        ' again. SendKeys then posts a Right arrow to the focused picker.
        DtpTranDate.ShowCheckBox = False
        DtpTranDate.Focus()
        DtpTranDate.ShowCheckBox = True
        SendKeys.Send("{Right}")
        If SeleProjectCode = 9 Then CHKCUSTOMER.Checked = True
        If UCase(Trim(compcode)) = "ANNAI" Or UCase(Trim(compcode)) = "ANNA0" Or UCase(Trim(compcode)) = "HOANN" Or UCase(Trim(compcode)) = "KOVIL" Or UCase(Trim(compcode)) = "SRR34" Or UCase(Trim(compcode)) = "SRRM0" Or UCase(Trim(compcode)) = "SRRD2" Or UCase(Trim(compcode)) = "SRR50" Or UCase(Trim(compcode)) = "SRRA2" Or UCase(Trim(compcode)) = "SRR76" Or UCase(Trim(compcode)) = "SRR55" Or UCase(Trim(compcode)) = "SRR74" Or UCase(Trim(compcode)) = "SRR54" Or UCase(Trim(compcode)) = "KPAYR" Then
            ' For these company codes the party list holds only customers who also appear in
            ' OPERATOR without the DE flag.
            CmbParty = FillComboBox1(CmbParty, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y' and CUSCODE IN(SELECT CUSCODE FROM OPERATOR WHERE ISNULL(DE,'')<>'Y') Order by CusName", MainCon, "", 1)
        Else
            ' A blank category or "ALL" means no category filter. Any other value is quoted into
            ' the WHERE clause.
            If Trim(CboCategory.Text) = "" Or Trim(CboCategory.Text) = "ALL" Then
                CmbParty = FillComboBox1(CmbParty, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y'  Order by CusName", MainCon, "", 1)
            Else
                CmbParty = FillComboBox1(CmbParty, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y' and category='" & Replace(Trim(CboCategory.Text), "'", "''") & "' Order by CusName", MainCon, "", 1)
            End If
        End If

        ' The current time is formatted as text and converted back to a Date, so the time of day
        ' is dropped. For example, 14:30 becomes midnight of the same day.
        DtpTranDate.Value = Now.ToString("dd/MMM/yyyy")
        cls()
        Me.Width = 1020
        Me.Height = 685
        KeyPreview = True
        DataBal.DataSource = Nothing
        DataBal.Refresh()
        DataProduct.DataSource = Nothing
        DataProduct.Refresh()
        DataAll.DataSource = Nothing
        DataAll.Refresh()
        ' Static keeps one ToolTip per form instance, so repeated Add clicks reuse it instead of
        ' creating another.
        Static ML As New ToolTip
        ML.SetToolTip(CboCashCounter, "Cash Counter Name")
        ' The counter list is reloaded only when nothing is selected. An existing choice is kept
        ' across entries.
        If CboCashCounter.Text = "" Then
            CboCashCounter = FillComboBox(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' and node_id='" & Replace(Trim(Node_Id), "'", "''") & "'", MainCon, "")
            If CboCashCounter.Items.Count > 0 Then
                CboCashCounter.Text = CboCashCounter.Items(0)
            Else
                MsgBox("Cash Counter Name Empty")
                Exit Sub
            End If
        End If
        ' Only an empty branch list is checked here. The current branch text is left as it is.
        If CboBranch.Items.Count > 0 Then
        Else
            MsgBox("Branch Name Empty")
            Exit Sub
        End If
        Dim Lst As ListView
        Lst = LstAdd
        With Lst
            ' Clear removes both the columns and the items. The column order sets each subitem's
            ' index. The zero-width columns PartyCode, Flag and R/I hold values without showing
            ' them.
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
        ' This only clears the local reference. LstAdd keeps the columns just added.
        Lst = Nothing
        Msf.Clear()
        ' These company codes start at the date. Other codes auto-select the project when there is
        ' only one and run its Enter handler, so focus moves past it.
        If UCase(Trim(compcode)) = "ANNAI" Or UCase(Trim(compcode)) = "ANNA0" Or UCase(Trim(compcode)) = "KOVIL" Or UCase(Trim(compcode)) = "HOANN" Or UCase(Trim(compcode)) = "SRR34" Or UCase(Trim(compcode)) = "SRRM0" Or UCase(Trim(compcode)) = "SRRD2" Or UCase(Trim(compcode)) = "SRR50" Or UCase(Trim(compcode)) = "SRRA2" Or UCase(Trim(compcode)) = "SRR76" Or UCase(Trim(compcode)) = "SRR55" Or UCase(Trim(compcode)) = "SRR74" Or UCase(Trim(compcode)) = "SRR54" Or UCase(Trim(compcode)) = "KPAYR" Then
            DtpTranDate.Focus()
        Else
            If cboProject.Items.Count = 1 Then
                cboProject.Text = cboProject.Items(0)
                cboProject_KeyDown(cboProject, E1)
            Else
                cboProject.Focus()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Ctl is late-bound, so an object without a BackColor property fails only at run time. Pattern
    ''' 1 is the highlight used on Enter, 2 gives Transparent, and any other value gives White.
    ''' </summary>
    Public Sub BackColorSk(ByVal Ctl As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Ctl.backcolor = System.Drawing.Color.Aqua
        ElseIf Pattern = 2 Then
            Ctl.backcolor = System.Drawing.Color.Transparent
        Else
            Ctl.backcolor = System.Drawing.Color.White
        End If
    End Sub
End Class
