' Holds the form's controls and handles its keyboard and lifecycle events. KeyPreview is switched
' on whenever the form activates, so the form-level Ctrl+M shortcut reaches the exit button's
' click handler from any focused control. In the bank combo, F1 reloads the bank list from MainCon
' and Enter moves focus to the cheque-number box. Closing the form makes MainForm's picture
' visible again, clears the VFrmOutStandingMulty flag and calls MainForm.ViewSet.
Partial Public Class FrmOutStandingMulty
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The F1 handler replaces this combo. Because it is WithEvents, the Enter and KeyDown handlers
    ''' stay attached to whichever combo is assigned.
    ''' </summary>
    Friend WithEvents CboBank As System.Windows.Forms.ComboBox
    Friend WithEvents TxtChqNo As System.Windows.Forms.TextBox
    Friend WithEvents DtpTranDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents CmdSave As System.Windows.Forms.Button
    Public WithEvents CmdView As System.Windows.Forms.Button
    Friend WithEvents DataBal As System.Windows.Forms.DataGridView
    Public WithEvents CmdAdd As System.Windows.Forms.Button
    Friend WithEvents DataAll As System.Windows.Forms.DataGridView
    Friend WithEvents LstName As System.Windows.Forms.ListView
    Friend WithEvents DataGrid As System.Windows.Forms.DataGridView
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Public WithEvents CmdEdit As System.Windows.Forms.Button
    Public WithEvents CmdDelete As System.Windows.Forms.Button
    Public WithEvents CmdExit As System.Windows.Forms.Button
    Public WithEvents cmdMain As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents DtpDueDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents RadioJewel As System.Windows.Forms.RadioButton
    Friend WithEvents RadioPB As System.Windows.Forms.RadioButton
    Public WithEvents cmdSummary As System.Windows.Forms.Button
    Friend WithEvents MsfReport As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents LblHelp As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents CboBranchV As System.Windows.Forms.ComboBox
    Friend WithEvents ChkSummary As System.Windows.Forms.CheckBox
    Friend WithEvents PanelFind As System.Windows.Forms.Panel
    Friend WithEvents CboFind As System.Windows.Forms.ComboBox
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents RadioJewelView As System.Windows.Forms.RadioButton
    Friend WithEvents RadioPBView As System.Windows.Forms.RadioButton
    Friend WithEvents RadioAllView As System.Windows.Forms.RadioButton
    Friend WithEvents ChkSalary As System.Windows.Forms.CheckBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents ChkRetdStaff As System.Windows.Forms.CheckBox

    Private Sub FrmOutStandingMulty_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated

        ' Without KeyPreview the form's KeyDown handler would not see keys typed into child
        ' controls, so Ctrl+M would only work when the form itself has focus.
        KeyPreview = True

    End Sub

    Private Sub CboBank_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBank.Enter

        BackColorSk(sender, 1)
        ' Shown each time the bank combo gains focus, so the help line matches the keys this
        ' control uses.
        LblHelp.Text = "[F1]  REFRESH   [F4]  EXPAN/SHRINK"

    End Sub
    Private Sub CboBank_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBank.KeyDown

        If e.KeyCode = Keys.F1 Then
            ' Only banks whose Active flag is not 'N' and whose BankAcCode is nonzero are loaded,
            ' sorted by BankName. A null Active counts as active, while a null code counts as zero
            ' and is excluded.
            CboBank = FillComboBox1(CboBank, "Select BankName Name,BankAcCode code from BankMaster where isnull(Active,'')<>'N' and isnull(BankAcCode,0)<>0 order by BankName", MainCon, "", 1)
        ElseIf e.KeyCode = Keys.Enter Then
            TxtChqNo.Focus()
        End If

    End Sub

    Private Sub FrmOutStandingMulty_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        MainForm.Picture1.Visible = True
        VFrmOutStandingMulty = False
        MainForm.ViewSet()

    End Sub

    Private Sub FrmOutStandingMulty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        ' Modifiers must equal Control exactly, so Ctrl+Shift+M does not trigger the exit click.
        If e.KeyCode = Keys.M And e.Modifiers = Keys.Control Then CmdExit_Click(CmdExit, SKClick)

    End Sub

End Class
