Partial Class FrmStaffPermission
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    Friend WithEvents DtpFrDate As System.Windows.Forms.DateTimePicker
    Public WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblUserCode As System.Windows.Forms.Label
    Public WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents SKTimer As System.Windows.Forms.Timer
    Friend WithEvents LstAdd As System.Windows.Forms.ListView
    Friend WithEvents SKOpenFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents MsfBulk As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents SKPrintDialog As System.Windows.Forms.PrintDialog
    Friend WithEvents SKPrint As System.Drawing.Printing.PrintDocument
    Friend WithEvents PanelColMode As System.Windows.Forms.Panel
    Public WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents cmdBulkAttnd As System.Windows.Forms.Button
    Public WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents CboInOut As System.Windows.Forms.ComboBox
    Friend WithEvents CboType As System.Windows.Forms.ComboBox
    Friend WithEvents CboBranch1 As System.Windows.Forms.ComboBox
    Public WithEvents TxtRemarks As System.Windows.Forms.TextBox
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents DtpDate As System.Windows.Forms.DateTimePicker
    Public WithEvents cmdPwdClear As System.Windows.Forms.Button
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents cboStaff As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cboPost As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents CboDepart As System.Windows.Forms.ComboBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents LblProcess As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents dtpprintdate As System.Windows.Forms.DateTimePicker
    Friend WithEvents DtpOut As System.Windows.Forms.DateTimePicker
    Friend WithEvents DtpOutTime As System.Windows.Forms.DateTimePicker
    Friend WithEvents PhotoPicture As SKPictureBox
    Friend WithEvents DtpDate1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents DtpChkDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents DtpIn As System.Windows.Forms.DateTimePicker
    Friend WithEvents PhotoPicture1 As System.Windows.Forms.PictureBox
    Friend WithEvents CboStaff1 As System.Windows.Forms.ComboBox
    Friend WithEvents DtpInTime As System.Windows.Forms.DateTimePicker
    Public WithEvents cmdphotoclear As System.Windows.Forms.Button
    Friend WithEvents TxtOper_Pass As System.Windows.Forms.TextBox
    Public WithEvents cmdSnap As System.Windows.Forms.Button
    Friend WithEvents lblUserName As System.Windows.Forms.Label
    Public WithEvents cmdCamara As System.Windows.Forms.Button
    Public WithEvents cmdFile As System.Windows.Forms.Button
    Public WithEvents cmdlostfocus As System.Windows.Forms.Button
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
#End Region
End Class
