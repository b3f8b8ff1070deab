''' <summary>
''' DESIGNATION MASTER: lists, adds, edits and softly deletes the rows of Designation.
''' The designations (Designation) of the staff.
''' </summary>
Public Class FrmDesignation
    Public Sub New()
        InitializeComponent()
        Me.MdiParent = MainForm
    End Sub

    Private Sub FrmDesignation_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        VFrmDesignation = True
        SkTimer.Enabled = True
        ShowRows()
    End Sub

    Private Sub FrmDesignation_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        MainForm.Picture1.Visible = True
        VFrmDesignation = False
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
        MasterList(DataProduct, "Select DesignationCode,Designation from Designation where isnull(Active,'')<>'N' order by DesignationCode")
    End Sub

    Private Sub DataProduct_CellClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles DataProduct.CellClick
        MasterPick(DataProduct, TxtCode, TxtName)
    End Sub

    Private Sub CmdAdd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdAdd.Click
        MasterClear(TxtCode, TxtName)
        TxtName.Focus()
    End Sub

    Private Sub CmdSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdSave.Click
        If Trim(TxtName.Text) = "" Then MsgBox("Designation Name Empty") : TxtName.Focus() : Exit Sub
        If MasterSave("Designation", "DesignationCode", TxtCode.Text, "Designation", UCase(Trim(TxtName.Text))) Then
            CmdAdd_Click(CmdAdd, SKClick)
            ShowRows()
        End If
    End Sub

    Private Sub CmdDelete_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdDelete.Click
        If MasterDelete("Designation", "DesignationCode", TxtCode.Text) Then
            CmdAdd_Click(CmdAdd, SKClick)
            ShowRows()
        End If
    End Sub

    Private Sub CmdExit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdExit.Click
        Me.Close()
    End Sub
End Class
