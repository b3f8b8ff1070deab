''' <summary>
''' SECURITY MASTER: the menu rights of an operator. Lists the operator's SecurityMast rows (one
''' per menu item, made at login) and saves the Visible and Access flags (Y or N) typed in the grid.
''' </summary>
Public Class FrmSecurity
    Public Sub New()
        InitializeComponent()
        ' The form always opens inside MainForm as an MDI child.
        Me.MdiParent = MainForm
    End Sub

    Private Sub FrmSecurity_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        ' VFrmSecurity is true only while this form is open, because FormClosed clears it.
        VFrmSecurity = True
        SkTimer.Enabled = True
        CboOperator = FillComboBox1(CboOperator, "select OperName Name,Oper_Code Code from Operator where isnull(active,'')<>'N' order by OperName", MainCon, "", 1)
        ' Setting SelectedIndex raises SelectedIndexChanged, so the first operator's rights load
        ' into the grid at once.
        If CboOperator.Items.Count > 0 Then CboOperator.SelectedIndex = 0
    End Sub

    Private Sub FrmSecurity_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        MainForm.Picture1.Visible = True
        VFrmSecurity = False
        MainForm.ViewSet()
    End Sub

    Private Sub SkTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles SkTimer.Tick
        ' The licence counts as ended when the main form's from-date is later than its to-date.
        ' The timer is stopped before the message box so that further ticks cannot stack more
        ' boxes.
        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then
            SkTimer.Enabled = False
            MsgBox("License Expired")
            End
        End If
    End Sub

    ''' <summary>
    ''' The operator code after the ` of the chosen name, 0 when none is chosen.
    ''' </summary>
    Private Function OperCode() As Double
        ' For example, "RAVI`14" gives 14. Text with no backtick, or with no leading digits after
        ' it, gives 0.
        If InStr(CboOperator.Text, "`") = 0 Then Return 0
        Return Val(Mid(CboOperator.Text, InStr(CboOperator.Text, "`") + 1))
    End Function

    Private Sub CboOperator_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CboOperator.SelectedIndexChanged
        CmdView_Click(CmdView, SKClick)
    End Sub

    Private Sub CmdView_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdView.Click
        If OperCode() = 0 Then MsgBox("Operator Name Invalid") : CboOperator.Focus() : Exit Sub
        ' Rows marked De='Y' are left out.
        MasterList(DataProduct, "Select ControlCode,MainMenuName,SubMenuName,MenuName,Visible,Access from SecurityMast where Oper_Code=@P0 and isnull(De,'')<>'Y' order by MainMenuName,SubMenuName,MenuName,ControlCode", OperCode())
        For i As Integer = 0 To DataProduct.ColumnCount - 1
            ' The first four selected columns are locked, so only Visible and Access can be
            ' edited.
            DataProduct.Columns(i).ReadOnly = (i < 4)
        Next
    End Sub

    Private Sub CmdSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdSave.Click
        If OperCode() = 0 Or DataProduct.Rows.Count = 0 Then MsgBox("Nothing to Save") : Exit Sub
        ' EndEdit commits the cell still being typed in, so its value is included in the save.
        DataProduct.EndEdit()
        Try
            For Each Row As DataGridViewRow In DataProduct.Rows
                ' Any value other than Y, in any case, is saved as N. For example, " y " saves Y
                ' and "yes" saves N. Each row is updated in its own call, so an error partway
                ' leaves the earlier rows saved.
                MasterRun("Update SecurityMast set Visible=@P0,Access=@P1,Edi='Y',UpStaff=@P2,UpDated=@P3 where Oper_Code=@P4 and ControlCode=@P5", _
                          IIf(UCase(Trim(Row.Cells("Visible").Value & "")) = "Y", "Y", "N"), IIf(UCase(Trim(Row.Cells("Access").Value & "")) = "Y", "Y", "N"), _
                          Val(UserCode), Now.ToString("dd/MMM/yyyy"), OperCode(), Trim(Row.Cells("ControlCode").Value & ""))
            Next
            MsgBox("Saved")
            ' The reload shows the stored Y/N values in place of what was typed.
            CmdView_Click(CmdView, SKClick)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Public Sub CmdExit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdExit.Click
        Me.Close()
    End Sub
End Class
