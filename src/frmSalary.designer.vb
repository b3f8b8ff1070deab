<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSalary
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents SKSaveFileDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents cboProject As System.Windows.Forms.ComboBox
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents LblAcName As System.Windows.Forms.Label
    Friend WithEvents TxtConveyDay As System.Windows.Forms.TextBox
    Friend WithEvents TxtSalaryDay As System.Windows.Forms.TextBox
    Friend WithEvents TxtLeaveBonusMonth As System.Windows.Forms.TextBox
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents TxtLeaveSalaryMonth As System.Windows.Forms.TextBox
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents TxtLeaveBonus As System.Windows.Forms.TextBox
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents TxtTotBal As System.Windows.Forms.TextBox
    Friend WithEvents TxtTotDr As System.Windows.Forms.TextBox
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents TxtSalary As System.Windows.Forms.TextBox
    Friend WithEvents DataView As System.Windows.Forms.DataGridView
    Friend WithEvents TxtLeaveMonth As System.Windows.Forms.TextBox
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents TxtTotCr As System.Windows.Forms.TextBox
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents TxtCredit As System.Windows.Forms.TextBox
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents CmbParty1 As System.Windows.Forms.ComboBox
    Friend WithEvents TxtSearchBillNoTo As System.Windows.Forms.TextBox
    Friend WithEvents DtpViewTo As System.Windows.Forms.DateTimePicker
    Friend WithEvents TxtToAmt As System.Windows.Forms.TextBox
    Friend WithEvents TxtFrAmt As System.Windows.Forms.TextBox
    Friend WithEvents TxtSearchBillNo As System.Windows.Forms.TextBox
    Friend WithEvents Label58 As System.Windows.Forms.Label
    Friend WithEvents Label57 As System.Windows.Forms.Label
    Friend WithEvents Label60 As System.Windows.Forms.Label
    Friend WithEvents Label61 As System.Windows.Forms.Label
    Friend WithEvents cbouser As System.Windows.Forms.ComboBox
    Friend WithEvents TxtReasonAdd As System.Windows.Forms.TextBox
    Friend WithEvents Label62 As System.Windows.Forms.Label
    Friend WithEvents CboNode As System.Windows.Forms.ComboBox
    Friend WithEvents Label63 As System.Windows.Forms.Label
    Friend WithEvents DtpView As System.Windows.Forms.DateTimePicker
    Friend WithEvents FrameView As System.Windows.Forms.Panel
    Friend WithEvents Label59 As System.Windows.Forms.Label
    Friend WithEvents SKPrintDialog As System.Windows.Forms.PrintDialog
    Friend WithEvents DtpTranDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents CmdName As System.Windows.Forms.Button
    Friend WithEvents LstName As System.Windows.Forms.ListView
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TxtEmployerPF As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents PhotoPictureEmp As SKPictureBox
    Friend WithEvents DtpSalaryFrDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TxtBSL As System.Windows.Forms.TextBox
    Friend WithEvents TxtLSL As System.Windows.Forms.TextBox
    Friend WithEvents TxtBCL As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TxtEmployerESI As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents PhotoPicture1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents CmdBack As System.Windows.Forms.Button
    Friend WithEvents cboStaff As System.Windows.Forms.ComboBox
    Friend WithEvents CmbParty As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents PhotoPicture As SKPictureBox
    Friend WithEvents TxtReasonDeduct As System.Windows.Forms.TextBox
    Friend WithEvents dtpprintdate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents DtpSalaryToDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents PanelColMode As System.Windows.Forms.Panel
    Friend WithEvents TxtBEL As System.Windows.Forms.TextBox
    Friend WithEvents TxtTotal As System.Windows.Forms.TextBox
    Friend WithEvents TxtBalance As System.Windows.Forms.TextBox
    Friend WithEvents TxtBML As System.Windows.Forms.TextBox
    Friend WithEvents TxtOthDeductions As System.Windows.Forms.TextBox
    Friend WithEvents TxtESI As System.Windows.Forms.TextBox
    Friend WithEvents TxtLCL As System.Windows.Forms.TextBox
    Friend WithEvents TxtLEL As System.Windows.Forms.TextBox
    Friend WithEvents TxtLML As System.Windows.Forms.TextBox
    Friend WithEvents TxtPF As System.Windows.Forms.TextBox
    Friend WithEvents TxtOthers As System.Windows.Forms.TextBox
    Friend WithEvents TxtLeaveSalary As System.Windows.Forms.TextBox
    Friend WithEvents TxtConveyance As System.Windows.Forms.TextBox
    Friend WithEvents TxtHRA As System.Windows.Forms.TextBox
    Friend WithEvents TxtDA As System.Windows.Forms.TextBox
    Friend WithEvents TxtBasic As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents CboCashCounter As System.Windows.Forms.ComboBox
    Friend WithEvents CboBranch As System.Windows.Forms.ComboBox
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents cboPost As System.Windows.Forms.ComboBox
    Friend WithEvents TxtOper_Pass As System.Windows.Forms.TextBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents SKTimer As System.Windows.Forms.Timer
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Msf As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents CboTranNo As System.Windows.Forms.ComboBox
    Friend WithEvents CboPBranch As System.Windows.Forms.ComboBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents SKOpenFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents lblUserName As System.Windows.Forms.Label
    Friend WithEvents PanelSavMast As System.Windows.Forms.Panel
    Friend WithEvents lblUserCode As System.Windows.Forms.Label
    Friend WithEvents SKPrint As System.Drawing.Printing.PrintDocument
    Friend WithEvents TxtPictPath As System.Windows.Forms.TextBox
    Friend WithEvents CboCashAc As System.Windows.Forms.ComboBox
End Class
