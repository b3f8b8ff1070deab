''' <summary>
''' CASH COUNTER MASTER: lists, adds, edits and softly deletes the rows of CashCounter.
''' The cash counters (CashCounter) of each node, which the payment forms list and number their receipts from.
''' </summary>
Public Class frmCashCounter
    Public Sub New()
        InitializeComponent()
        Me.MdiParent = MainForm
    End Sub

    Private Sub frmCashCounter_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        VfrmCashCounter = True
        SkTimer.Enabled = True
        ShowRows()
    End Sub

    Private Sub frmCashCounter_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        MainForm.Picture1.Visible = True
        VfrmCashCounter = False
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
        MasterList(DataProduct, "Select CashCounterCode,CashCounter,Node_Id,BranchCode from CashCounter where isnull(Active,'')<>'N' order by CashCounterCode")
    End Sub

    Private Sub DataProduct_CellClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles DataProduct.CellClick
        MasterPick(DataProduct, TxtCode, TxtName, TxtField2, TxtField3)
    End Sub

    Private Sub CmdAdd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdAdd.Click
        MasterClear(TxtCode, TxtName, TxtField2, TxtField3)
        TxtName.Focus()
    End Sub

    Private Sub CmdSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdSave.Click
        If Trim(TxtName.Text) = "" Then MsgBox("Cash Counter Name Empty") : TxtName.Focus() : Exit Sub
        If MasterSave("CashCounter", "CashCounterCode", TxtCode.Text, "CashCounter,Node_Id,BranchCode", UCase(Trim(TxtName.Text)), Trim(TxtField2.Text), Val(TxtField3.Text)) Then
            CmdAdd_Click(CmdAdd, SKClick)
            ShowRows()
        End If
    End Sub

    Private Sub CmdDelete_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdDelete.Click
        If MasterDelete("CashCounter", "CashCounterCode", TxtCode.Text) Then
            CmdAdd_Click(CmdAdd, SKClick)
            ShowRows()
        End If
    End Sub

    Private Sub CmdExit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdExit.Click
        Me.Close()
    End Sub
End Class
