' Partial form class that declares a set of grids, list views, combo boxes, text boxes, labels and
' date pickers as WithEvents fields, and handles two form-level events. On every activation it
' resets the window size, turns on key preview and sets the transaction date to today. A
' form-level key handler then routes Ctrl+M to the exit button's click handler.
Partial Public Class FrmOutStandingReport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' WithEvents lets methods in this class attach to these controls' events through Handles
    ''' clauses instead of AddHandler.
    ''' </summary>
    Friend WithEvents DataGrid As System.Windows.Forms.DataGridView
    Friend WithEvents C1FlexGrid1 As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents TxtBal As System.Windows.Forms.TextBox
    Friend WithEvents DataBal As System.Windows.Forms.DataGridView
    Friend WithEvents TxtDr As System.Windows.Forms.TextBox
    Friend WithEvents TxtCr As System.Windows.Forms.TextBox
    Friend WithEvents LblTrans As System.Windows.Forms.Label
    Friend WithEvents LblHelp As System.Windows.Forms.Label
    Friend WithEvents Msf As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents CboTranNo As System.Windows.Forms.ComboBox
    Friend WithEvents CboPBranch As System.Windows.Forms.ComboBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents CHKCUSTOMER As System.Windows.Forms.CheckBox
    Friend WithEvents CboBank As System.Windows.Forms.ComboBox
    Friend WithEvents TxtRemarks As System.Windows.Forms.TextBox
    Friend WithEvents TxtDiscount As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TxtTotal As System.Windows.Forms.TextBox
    Friend WithEvents LstAdd As System.Windows.Forms.ListView
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents CboCashCounter As System.Windows.Forms.ComboBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents CboColl As System.Windows.Forms.ComboBox
    Friend WithEvents cboProject As System.Windows.Forms.ComboBox
    Friend WithEvents TxtChqNo As System.Windows.Forms.TextBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents DtpChqdate As System.Windows.Forms.DateTimePicker
    Friend WithEvents CboBranch As System.Windows.Forms.ComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents DtpTranDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents TxtAmount As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents LstName As System.Windows.Forms.ListView
    Friend WithEvents DataProduct As System.Windows.Forms.DataGridView
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label22 As System.Windows.Forms.Label

    Private Sub FrmOutStandingReport_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' The size is applied on every activation, not just at load, so a user's resize is undone
        ' each time the form regains focus.
        Me.Width = 1020
        Me.Height = 685
        ' KeyPreview makes the form's KeyDown see keystrokes before the focused control does;
        ' without it the Ctrl+M shortcut below would fire only when no child control had focus.
        Me.KeyPreview = True
        ' Formatting Now as "dd/MMM/yyyy" and parsing it back with CDate (same culture both ways)
        ' drops the time part, leaving today at midnight. Because this runs on each activation, it
        ' also replaces any date picked earlier.
        DtpTranDate.Value = CDate(Now.ToString("dd/MMM/yyyy"))
    End Sub


    Private Sub FrmOutStandingReport_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Modifiers must equal exactly Keys.Control, so Ctrl+M matches but Ctrl+Shift+M does not.
        If e.KeyCode = Keys.M And e.Modifiers = Keys.Control Then Call CmdExit_Click(CmdExit, conset.SKClick)
    End Sub
    Private Sub FrmOutStandingReport_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
    End Sub

End Class
