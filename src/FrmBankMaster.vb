''' <summary>
''' BANK MASTER: lists, adds, edits and softly deletes the rows of BankMaster.
''' The banks (BankMaster) that the payment forms list, each under the code of its account head.
''' </summary>
Public Class FrmBankMaster
    Public Sub New()
        InitializeComponent()
        Me.MdiParent = MainForm
    End Sub

    Private Sub FrmBankMaster_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        VFrmBankMaster = True
        SkTimer.Enabled = True
        ShowRows()
    End Sub

    Private Sub FrmBankMaster_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        MainForm.Picture1.Visible = True
        VFrmBankMaster = False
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
        MasterList(DataProduct, "Select BankAcCode,BankName from BankMaster where isnull(Active,'')<>'N' order by BankAcCode")
    End Sub

    Private Sub DataProduct_CellClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles DataProduct.CellClick
        MasterPick(DataProduct, TxtCode, TxtName)
    End Sub

    Private Sub CmdAdd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdAdd.Click
        MasterClear(TxtCode, TxtName)
        TxtCode.Focus()
    End Sub

    Private Sub CmdSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdSave.Click
        If Val(TxtCode.Text) = 0 Then MsgBox("Bank A/C Code Empty") : TxtCode.Focus() : Exit Sub
        If Trim(TxtName.Text) = "" Then MsgBox("Bank Name Empty") : TxtName.Focus() : Exit Sub
        If MasterSave("BankMaster", "BankAcCode", TxtCode.Text, "BankName", UCase(Trim(TxtName.Text))) Then
            CmdAdd_Click(CmdAdd, SKClick)
            ShowRows()
        End If
    End Sub

    Private Sub CmdDelete_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdDelete.Click
        If MasterDelete("BankMaster", "BankAcCode", TxtCode.Text) Then
            CmdAdd_Click(CmdAdd, SKClick)
            ShowRows()
        End If
    End Sub

    Private Sub CmdExit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdExit.Click
        Me.Close()
    End Sub
End Class
