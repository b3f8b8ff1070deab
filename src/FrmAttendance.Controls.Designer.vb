Partial Class FrmAttendance
    Inherits System.Windows.Forms.Form

    Friend WithEvents ChkInOut As System.Windows.Forms.CheckBox
    Friend WithEvents chkRetdEmp As System.Windows.Forms.CheckBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents RadioDate As System.Windows.Forms.RadioButton
    Friend WithEvents RadioCode As System.Windows.Forms.RadioButton
    Friend WithEvents RadioName As System.Windows.Forms.RadioButton
    Public WithEvents cmdMattdImport As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents C1FlexGrid1 As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents DtpTmpDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents cboStaff As System.Windows.Forms.ListView
    Friend WithEvents SKPrintDialog As System.Windows.Forms.PrintDialog
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TxtAmount As System.Windows.Forms.TextBox
    Friend WithEvents SKPrint As System.Drawing.Printing.PrintDocument
    Friend WithEvents RadioLate As System.Windows.Forms.RadioButton
    Friend WithEvents RadioAbsent As System.Windows.Forms.RadioButton
    Friend WithEvents RadioWork As System.Windows.Forms.RadioButton
    Public WithEvents CmdOk As System.Windows.Forms.Button
    Public WithEvents cmdAttndImport As System.Windows.Forms.Button
    Friend WithEvents RadioPresentofweekoff As System.Windows.Forms.RadioButton
    Public WithEvents CmdExit As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents DtpToDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents DtpFrDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents SkTimer As System.Windows.Forms.Timer
    Public WithEvents CmdNew As System.Windows.Forms.Button
    Friend WithEvents ChkNewFormat As System.Windows.Forms.CheckBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents CboBranch As System.Windows.Forms.ComboBox
    Friend WithEvents MsfAttnd As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents ChkFemaleTime As System.Windows.Forms.CheckBox
End Class
