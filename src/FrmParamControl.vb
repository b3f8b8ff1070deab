''' <summary>
''' PARAM CONTROL: lists, adds, edits and softly deletes the rows of ParamControl.
''' The settings (ParamControl) that SKPARAMCONTROL reads by ParamCode as ParamText or ParamLong.
''' </summary>
Public Class FrmParamControl
    Public Sub New()
        InitializeComponent()
        Me.MdiParent = MainForm
    End Sub

    Private Sub FrmParamControl_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        VFrmParamControl = True
        SkTimer.Enabled = True
        ShowRows()
    End Sub

    Private Sub FrmParamControl_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        MainForm.Picture1.Visible = True
        VFrmParamControl = False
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
        MasterList(DataProduct, "Select ParamCode,ParamText,ParamLong from ParamControl where isnull(Active,'')<>'N' order by ParamCode")
    End Sub

    Private Sub DataProduct_CellClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles DataProduct.CellClick
        MasterPick(DataProduct, TxtCode, TxtName, TxtField2)
    End Sub

    Private Sub CmdAdd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdAdd.Click
        MasterClear(TxtCode, TxtName, TxtField2)
        TxtCode.Focus()
    End Sub

    Private Sub CmdSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdSave.Click
        If Trim(TxtCode.Text) = "" Then MsgBox("Param Code Empty") : TxtCode.Focus() : Exit Sub
        If MasterSave("ParamControl", "ParamCode", TxtCode.Text, "ParamText,ParamLong", Trim(TxtName.Text), Val(TxtField2.Text)) Then
            CmdAdd_Click(CmdAdd, SKClick)
            ShowRows()
        End If
    End Sub

    Private Sub CmdDelete_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdDelete.Click
        If MasterDelete("ParamControl", "ParamCode", TxtCode.Text) Then
            CmdAdd_Click(CmdAdd, SKClick)
            ShowRows()
        End If
    End Sub

    Private Sub CmdExit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdExit.Click
        Me.Close()
    End Sub
End Class
