''' <summary>
''' BRANCH MASTER: lists, adds, edits and softly deletes the rows of Branch.
''' The branches (Branch) that the other forms list and that DefaultBranchName is read from by company code.
''' </summary>
Public Class frmBranch
    Public Sub New()
        InitializeComponent()
        Me.MdiParent = MainForm
    End Sub

    Private Sub frmBranch_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        VfrmBranch = True
        SkTimer.Enabled = True
        ShowRows()
    End Sub

    Private Sub frmBranch_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        MainForm.Picture1.Visible = True
        VfrmBranch = False
        MainForm.ViewSet()
    End Sub

    Private Sub SkTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles SkTimer.Tick
        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then
            SkTimer.Enabled = False
            MsgBox("License Expired")
            End
        End If
    End Sub

    Private Sub ShowRows()
        MasterList(DataProduct, "Select BranchCode,Branch,CompCode from Branch where isnull(Active,'')<>'N' order by BranchCode")
    End Sub

    Private Sub DataProduct_CellClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles DataProduct.CellClick
        MasterPick(DataProduct, TxtCode, TxtName, TxtField2)
    End Sub

    Private Sub CmdAdd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdAdd.Click
        MasterClear(TxtCode, TxtName, TxtField2)
        TxtName.Focus()
    End Sub

    Private Sub CmdSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdSave.Click
        If Trim(TxtName.Text) = "" Then MsgBox("Branch Name Empty") : TxtName.Focus() : Exit Sub
        If MasterSave("Branch", "BranchCode", TxtCode.Text, "Branch,CompCode", UCase(Trim(TxtName.Text)), UCase(Trim(TxtField2.Text))) Then
            CmdAdd_Click(CmdAdd, SKClick)
            ShowRows()
        End If
    End Sub

    Private Sub CmdDelete_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdDelete.Click
        If MasterDelete("Branch", "BranchCode", TxtCode.Text) Then
            CmdAdd_Click(CmdAdd, SKClick)
            ShowRows()
        End If
    End Sub

    Private Sub CmdExit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdExit.Click
        Me.Close()
    End Sub
End Class
