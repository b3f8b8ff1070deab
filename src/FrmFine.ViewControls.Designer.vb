Partial Class FrmFine
    Inherits System.Windows.Forms.Form

    Friend WithEvents CboFind As System.Windows.Forms.ComboBox
    Friend WithEvents PanelFind As System.Windows.Forms.Panel
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents FrameView As System.Windows.Forms.Panel
    Friend WithEvents CboBranchV As System.Windows.Forms.ComboBox
    Friend WithEvents MsfReport As C1.Win.C1FlexGrid.C1FlexGrid
    Public WithEvents cmdSummary As System.Windows.Forms.Button
    Friend WithEvents CmbParty1 As System.Windows.Forms.ComboBox
    Friend WithEvents TxtSearchBillNoTo As System.Windows.Forms.TextBox
    Friend WithEvents DtpViewTo As System.Windows.Forms.DateTimePicker
    Friend WithEvents TxtToAmt As System.Windows.Forms.TextBox
    Friend WithEvents TxtFrAmt As System.Windows.Forms.TextBox
    Friend WithEvents TxtSearchBillNo As System.Windows.Forms.TextBox
    Friend WithEvents TxtProName As System.Windows.Forms.TextBox
    Friend WithEvents Label58 As System.Windows.Forms.Label
    Friend WithEvents FrameColl As System.Windows.Forms.Panel
    Friend WithEvents DataColl As System.Windows.Forms.DataGridView
    Friend WithEvents FrameCustomerE As System.Windows.Forms.GroupBox 'GroupBox
    Friend WithEvents CusflxE As System.Windows.Forms.ListView
    Public WithEvents TxtPanNoE As System.Windows.Forms.TextBox
    Public WithEvents TxtCusCodeE As System.Windows.Forms.TextBox
    Public WithEvents Label24 As System.Windows.Forms.Label
    Public WithEvents Label25 As System.Windows.Forms.Label
    Public WithEvents TxtPhoneE As System.Windows.Forms.TextBox
    Public WithEvents TxtAdd2E As System.Windows.Forms.TextBox
    Public WithEvents CboCityE As System.Windows.Forms.ComboBox
    Public WithEvents CboAreaE As System.Windows.Forms.ComboBox
    Public WithEvents TxtAdd1E As System.Windows.Forms.TextBox
    Public WithEvents TxtDoorNoE As System.Windows.Forms.TextBox
    Public WithEvents TxtCoE As System.Windows.Forms.TextBox
    Public WithEvents TxtNameE As System.Windows.Forms.TextBox
    Public WithEvents TxtPinCodeE As System.Windows.Forms.TextBox
    Public WithEvents TxtCellE As System.Windows.Forms.TextBox
    Public WithEvents Label41 As System.Windows.Forms.Label
    Public WithEvents Label42 As System.Windows.Forms.Label
    Public WithEvents Label43 As System.Windows.Forms.Label
    Public WithEvents Label44 As System.Windows.Forms.Label
    Public WithEvents Label45 As System.Windows.Forms.Label
    Public WithEvents Label47 As System.Windows.Forms.Label
    Public WithEvents Label48 As System.Windows.Forms.Label
    Public WithEvents Label50 As System.Windows.Forms.Label
    Public WithEvents Label51 As System.Windows.Forms.Label
    Public WithEvents Label54 As System.Windows.Forms.Label
    Public WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents C1FlexGrid1 As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents Label57 As System.Windows.Forms.Label
    Friend WithEvents Label60 As System.Windows.Forms.Label
    Friend WithEvents Label61 As System.Windows.Forms.Label
    Friend WithEvents cbouser As System.Windows.Forms.ComboBox
    Friend WithEvents Label62 As System.Windows.Forms.Label
    Friend WithEvents CboNode As System.Windows.Forms.ComboBox
    Friend WithEvents Label63 As System.Windows.Forms.Label
    Friend WithEvents DtpView As System.Windows.Forms.DateTimePicker
    Friend WithEvents DataView As System.Windows.Forms.DataGridView
    Friend WithEvents Label64 As System.Windows.Forms.Label
    Friend WithEvents Label59 As System.Windows.Forms.Label
    Friend WithEvents ChkSummary As System.Windows.Forms.CheckBox
    Friend WithEvents LblTrans As System.Windows.Forms.Label
    Friend WithEvents LblHelp As System.Windows.Forms.Label
    Private components As System.ComponentModel.IContainer
    Friend WithEvents GroupBox1, GroupBox2, GroupBox3, GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents CmdSave, CmdEdit, CmdDelete, cmdMain As System.Windows.Forms.Button
    Friend WithEvents Label1, Label2, Label3, Label4, Label5, Label7, Label9, Label11, Label12, Label13, Label14, Label17, Label26, Label27 As System.Windows.Forms.Label
    Friend WithEvents TxtAdd3E As System.Windows.Forms.TextBox
End Class
