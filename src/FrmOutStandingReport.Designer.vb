Partial Class FrmOutStandingReport
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.C1FlexGrid2 = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.LblTrans = New System.Windows.Forms.Label()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.CmdAdd = New System.Windows.Forms.Button()
        Me.CmdSave = New System.Windows.Forms.Button()
        Me.CmdView = New System.Windows.Forms.Button()
        Me.CmdExit = New System.Windows.Forms.Button()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.LblAdd = New System.Windows.Forms.Label()
        Me.LblSave = New System.Windows.Forms.Label()
        Me.LblEdit = New System.Windows.Forms.Label()
        Me.LblDelete = New System.Windows.Forms.Label()
        Me.LblView = New System.Windows.Forms.Label()
        Me.LblExit = New System.Windows.Forms.Label()
        Me.LinkLblClear = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.DtpFrDate = New System.Windows.Forms.DateTimePicker()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.DtpToDate = New System.Windows.Forms.DateTimePicker()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.CboCategory = New System.Windows.Forms.ComboBox()
        Me.ChkSummary = New System.Windows.Forms.CheckBox()
        Me.ChkTransaction = New System.Windows.Forms.CheckBox()
        Me.RadioAll = New System.Windows.Forms.RadioButton()
        Me.RadioCredit = New System.Windows.Forms.RadioButton()
        Me.RadioDebit = New System.Windows.Forms.RadioButton()
        Me.RadioStaff = New System.Windows.Forms.RadioButton()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.TxtTranNo = New System.Windows.Forms.TextBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.DtpTranDate = New System.Windows.Forms.DateTimePicker()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.CboCashCounter = New System.Windows.Forms.ComboBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.CboBranch = New System.Windows.Forms.ComboBox()
        Me.CboPBranch = New System.Windows.Forms.ComboBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.cboProject = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.CmbParty = New System.Windows.Forms.ComboBox()
        Me.CboTranNo = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.CboColl = New System.Windows.Forms.ComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.TxtChqNo = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.DtpChqdate = New System.Windows.Forms.DateTimePicker()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.TxtAmount = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.CboBank = New System.Windows.Forms.ComboBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.TxtDiscount = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.TxtRemarks = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TxtTotCr = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TxtTotDr = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TxtTotBal = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.TxtTotCr1 = New System.Windows.Forms.TextBox()
        Me.TxtTotDr1 = New System.Windows.Forms.TextBox()
        Me.TxtTotBal1 = New System.Windows.Forms.TextBox()
        Me.LstAdd = New System.Windows.Forms.ListView()
        Me.TxtTotal = New System.Windows.Forms.TextBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.LstName = New System.Windows.Forms.ListView()
        Me.DataAll = New System.Windows.Forms.DataGridView()
        Me.DataBal = New System.Windows.Forms.DataGridView()
        Me.DataProduct = New System.Windows.Forms.DataGridView()
        Me.TxtBal = New System.Windows.Forms.TextBox()
        Me.TxtDr = New System.Windows.Forms.TextBox()
        Me.TxtCr = New System.Windows.Forms.TextBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Msf = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.C1FlexGrid1 = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.DataGrid = New System.Windows.Forms.DataGridView()
        Me.LblHelp = New System.Windows.Forms.Label()
        Me.SkTimer = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        Me.C1FlexGrid2.Location = New System.Drawing.Point(429, 60)
        Me.C1FlexGrid2.Name = "C1FlexGrid2"
        Me.C1FlexGrid2.Size = New System.Drawing.Size(575, 318)
        Me.C1FlexGrid2.TabIndex = 0
        Me.C1FlexGrid2.Visible = False
        Me.LblTrans.Location = New System.Drawing.Point(0, 0)
        Me.LblTrans.Name = "LblTrans"
        Me.LblTrans.Size = New System.Drawing.Size(1004, 24)
        Me.LblTrans.Text = "OUTSTANDING REPORT"
        Me.LblTrans.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.GroupBox4.Controls.Add(Me.CmdAdd)
        Me.GroupBox4.Controls.Add(Me.CmdSave)
        Me.GroupBox4.Controls.Add(Me.CmdView)
        Me.GroupBox4.Controls.Add(Me.CmdExit)
        Me.GroupBox4.Location = New System.Drawing.Point(5, 24)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(575, 36)
        Me.CmdAdd.Location = New System.Drawing.Point(4, 8)
        Me.CmdAdd.Name = "CmdAdd"
        Me.CmdAdd.Size = New System.Drawing.Size(80, 25)
        Me.CmdAdd.TabIndex = 0
        Me.CmdAdd.Text = "&Add"
        Me.CmdSave.Location = New System.Drawing.Point(88, 8)
        Me.CmdSave.Name = "CmdSave"
        Me.CmdSave.Size = New System.Drawing.Size(80, 25)
        Me.CmdSave.TabIndex = 1
        Me.CmdSave.Text = "&Save"
        Me.CmdView.Location = New System.Drawing.Point(172, 8)
        Me.CmdView.Name = "CmdView"
        Me.CmdView.Size = New System.Drawing.Size(80, 25)
        Me.CmdView.TabIndex = 2
        Me.CmdView.Text = "&View"
        Me.CmdExit.Location = New System.Drawing.Point(256, 8)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.Size = New System.Drawing.Size(80, 25)
        Me.CmdExit.TabIndex = 3
        Me.CmdExit.Text = "&Minimize"
        Me.Panel2.Controls.Add(Me.LblAdd)
        Me.Panel2.Controls.Add(Me.LblSave)
        Me.Panel2.Controls.Add(Me.LblEdit)
        Me.Panel2.Controls.Add(Me.LblDelete)
        Me.Panel2.Controls.Add(Me.LblView)
        Me.Panel2.Controls.Add(Me.LblExit)
        Me.Panel2.Controls.Add(Me.LinkLblClear)
        Me.Panel2.Location = New System.Drawing.Point(585, 24)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(419, 36)
        Me.LblAdd.Location = New System.Drawing.Point(5, 10)
        Me.LblAdd.Name = "LblAdd"
        Me.LblAdd.Size = New System.Drawing.Size(50, 16)
        Me.LblAdd.Text = "Add"
        Me.LblSave.Location = New System.Drawing.Point(60, 10)
        Me.LblSave.Name = "LblSave"
        Me.LblSave.Size = New System.Drawing.Size(50, 16)
        Me.LblSave.Text = "Save"
        Me.LblEdit.Location = New System.Drawing.Point(115, 10)
        Me.LblEdit.Name = "LblEdit"
        Me.LblEdit.Size = New System.Drawing.Size(50, 16)
        Me.LblEdit.Text = "Edit"
        Me.LblDelete.Location = New System.Drawing.Point(170, 10)
        Me.LblDelete.Name = "LblDelete"
        Me.LblDelete.Size = New System.Drawing.Size(55, 16)
        Me.LblDelete.Text = "Delete"
        Me.LblView.Location = New System.Drawing.Point(230, 10)
        Me.LblView.Name = "LblView"
        Me.LblView.Size = New System.Drawing.Size(50, 16)
        Me.LblView.Text = "View"
        Me.LblExit.Location = New System.Drawing.Point(285, 10)
        Me.LblExit.Name = "LblExit"
        Me.LblExit.Size = New System.Drawing.Size(50, 16)
        Me.LblExit.Text = "Exit"
        Me.LinkLblClear.Location = New System.Drawing.Point(340, 10)
        Me.LinkLblClear.Name = "LinkLblClear"
        Me.LinkLblClear.Size = New System.Drawing.Size(70, 16)
        Me.LinkLblClear.Text = "Clear"
        Me.GroupBox3.Controls.Add(Me.Label16)
        Me.GroupBox3.Controls.Add(Me.DtpFrDate)
        Me.GroupBox3.Controls.Add(Me.Label17)
        Me.GroupBox3.Controls.Add(Me.DtpToDate)
        Me.GroupBox3.Controls.Add(Me.Label21)
        Me.GroupBox3.Controls.Add(Me.CboCategory)
        Me.GroupBox3.Controls.Add(Me.ChkSummary)
        Me.GroupBox3.Controls.Add(Me.ChkTransaction)
        Me.GroupBox3.Controls.Add(Me.RadioAll)
        Me.GroupBox3.Controls.Add(Me.RadioCredit)
        Me.GroupBox3.Controls.Add(Me.RadioDebit)
        Me.GroupBox3.Controls.Add(Me.RadioStaff)
        Me.GroupBox3.Controls.Add(Me.Label22)
        Me.GroupBox3.Controls.Add(Me.TxtTranNo)
        Me.GroupBox3.Location = New System.Drawing.Point(5, 60)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(575, 72)
        Me.Label16.Location = New System.Drawing.Point(6, 18)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(40, 13)
        Me.Label16.Text = "From"
        Me.DtpFrDate.Location = New System.Drawing.Point(50, 14)
        Me.DtpFrDate.Name = "DtpFrDate"
        Me.DtpFrDate.Size = New System.Drawing.Size(105, 20)
        Me.DtpFrDate.TabIndex = 0
        Me.DtpFrDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpFrDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.Label17.Location = New System.Drawing.Point(162, 18)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(25, 13)
        Me.Label17.Text = "To"
        Me.DtpToDate.Location = New System.Drawing.Point(190, 14)
        Me.DtpToDate.Name = "DtpToDate"
        Me.DtpToDate.Size = New System.Drawing.Size(105, 20)
        Me.DtpToDate.TabIndex = 1
        Me.DtpToDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpToDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.Label21.Location = New System.Drawing.Point(302, 18)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(55, 13)
        Me.Label21.Text = "Category"
        Me.CboCategory.Location = New System.Drawing.Point(360, 14)
        Me.CboCategory.Name = "CboCategory"
        Me.CboCategory.Size = New System.Drawing.Size(205, 21)
        Me.CboCategory.TabIndex = 2
        Me.ChkSummary.Location = New System.Drawing.Point(8, 44)
        Me.ChkSummary.Name = "ChkSummary"
        Me.ChkSummary.Size = New System.Drawing.Size(80, 17)
        Me.ChkSummary.TabIndex = 3
        Me.ChkSummary.Text = "Summary"
        Me.ChkTransaction.Location = New System.Drawing.Point(92, 44)
        Me.ChkTransaction.Name = "ChkTransaction"
        Me.ChkTransaction.Size = New System.Drawing.Size(95, 17)
        Me.ChkTransaction.TabIndex = 4
        Me.ChkTransaction.Text = "Transaction"
        Me.RadioAll.Location = New System.Drawing.Point(190, 44)
        Me.RadioAll.Name = "RadioAll"
        Me.RadioAll.Size = New System.Drawing.Size(45, 17)
        Me.RadioAll.TabIndex = 5
        Me.RadioAll.Text = "All"
        Me.RadioAll.Checked = True
        Me.RadioCredit.Location = New System.Drawing.Point(238, 44)
        Me.RadioCredit.Name = "RadioCredit"
        Me.RadioCredit.Size = New System.Drawing.Size(60, 17)
        Me.RadioCredit.TabIndex = 6
        Me.RadioCredit.Text = "Credit"
        Me.RadioDebit.Location = New System.Drawing.Point(300, 44)
        Me.RadioDebit.Name = "RadioDebit"
        Me.RadioDebit.Size = New System.Drawing.Size(55, 17)
        Me.RadioDebit.TabIndex = 7
        Me.RadioDebit.Text = "Debit"
        Me.RadioStaff.Location = New System.Drawing.Point(358, 44)
        Me.RadioStaff.Name = "RadioStaff"
        Me.RadioStaff.Size = New System.Drawing.Size(55, 17)
        Me.RadioStaff.TabIndex = 8
        Me.RadioStaff.Text = "Staff"
        Me.Label22.Location = New System.Drawing.Point(418, 46)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(25, 13)
        Me.Label22.Text = "Bill"
        Me.TxtTranNo.Location = New System.Drawing.Point(446, 42)
        Me.TxtTranNo.Name = "TxtTranNo"
        Me.TxtTranNo.Size = New System.Drawing.Size(119, 20)
        Me.TxtTranNo.TabIndex = 9
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.DtpTranDate)
        Me.GroupBox2.Controls.Add(Me.Label12)
        Me.GroupBox2.Controls.Add(Me.CboCashCounter)
        Me.GroupBox2.Controls.Add(Me.Label26)
        Me.GroupBox2.Controls.Add(Me.CboBranch)
        Me.GroupBox2.Controls.Add(Me.CboPBranch)
        Me.GroupBox2.Controls.Add(Me.Label13)
        Me.GroupBox2.Controls.Add(Me.cboProject)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.CmbParty)
        Me.GroupBox2.Controls.Add(Me.CboTranNo)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.CboColl)
        Me.GroupBox2.Controls.Add(Me.Label10)
        Me.GroupBox2.Controls.Add(Me.TxtChqNo)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.DtpChqdate)
        Me.GroupBox2.Controls.Add(Me.Label14)
        Me.GroupBox2.Controls.Add(Me.TxtAmount)
        Me.GroupBox2.Controls.Add(Me.Label20)
        Me.GroupBox2.Controls.Add(Me.CboBank)
        Me.GroupBox2.Controls.Add(Me.Label15)
        Me.GroupBox2.Controls.Add(Me.TxtDiscount)
        Me.GroupBox2.Controls.Add(Me.Label11)
        Me.GroupBox2.Controls.Add(Me.TxtRemarks)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.TxtTotCr)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.TxtTotDr)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.TxtTotBal)
        Me.GroupBox2.Controls.Add(Me.Label19)
        Me.GroupBox2.Controls.Add(Me.TxtTotCr1)
        Me.GroupBox2.Controls.Add(Me.TxtTotDr1)
        Me.GroupBox2.Controls.Add(Me.TxtTotBal1)
        Me.GroupBox2.Controls.Add(Me.LstAdd)
        Me.GroupBox2.Controls.Add(Me.TxtTotal)
        Me.GroupBox2.Location = New System.Drawing.Point(5, 132)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(575, 246)
        Me.Label3.Location = New System.Drawing.Point(6, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(50, 13)
        Me.Label3.Text = "Date"
        Me.DtpTranDate.Location = New System.Drawing.Point(58, 12)
        Me.DtpTranDate.Name = "DtpTranDate"
        Me.DtpTranDate.Size = New System.Drawing.Size(198, 20)
        Me.DtpTranDate.TabIndex = 0
        Me.DtpTranDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpTranDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.Label12.Location = New System.Drawing.Point(264, 16)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(50, 13)
        Me.Label12.Text = "Cash"
        Me.CboCashCounter.Location = New System.Drawing.Point(322, 12)
        Me.CboCashCounter.Name = "CboCashCounter"
        Me.CboCashCounter.Size = New System.Drawing.Size(245, 21)
        Me.CboCashCounter.TabIndex = 1
        Me.Label26.Location = New System.Drawing.Point(6, 43)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(50, 13)
        Me.Label26.Text = "Branch"
        Me.CboBranch.Location = New System.Drawing.Point(58, 39)
        Me.CboBranch.Name = "CboBranch"
        Me.CboBranch.Size = New System.Drawing.Size(120, 21)
        Me.CboBranch.TabIndex = 2
        Me.CboPBranch.Location = New System.Drawing.Point(182, 39)
        Me.CboPBranch.Name = "CboPBranch"
        Me.CboPBranch.Size = New System.Drawing.Size(74, 21)
        Me.CboPBranch.TabIndex = 3
        Me.Label13.Location = New System.Drawing.Point(264, 43)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(50, 13)
        Me.Label13.Text = "Project"
        Me.cboProject.Location = New System.Drawing.Point(322, 39)
        Me.cboProject.Name = "cboProject"
        Me.cboProject.Size = New System.Drawing.Size(245, 21)
        Me.cboProject.TabIndex = 4
        Me.Label9.Location = New System.Drawing.Point(6, 70)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(50, 13)
        Me.Label9.Text = "Party"
        Me.CmbParty.Location = New System.Drawing.Point(58, 66)
        Me.CmbParty.Name = "CmbParty"
        Me.CmbParty.Size = New System.Drawing.Size(360, 21)
        Me.CmbParty.TabIndex = 5
        Me.CboTranNo.Location = New System.Drawing.Point(424, 66)
        Me.CboTranNo.Name = "CboTranNo"
        Me.CboTranNo.Size = New System.Drawing.Size(143, 21)
        Me.CboTranNo.TabIndex = 6
        Me.Label6.Location = New System.Drawing.Point(6, 97)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(50, 13)
        Me.Label6.Text = "Type"
        Me.CboColl.Location = New System.Drawing.Point(58, 93)
        Me.CboColl.Name = "CboColl"
        Me.CboColl.Size = New System.Drawing.Size(125, 21)
        Me.CboColl.TabIndex = 7
        Me.Label10.Location = New System.Drawing.Point(191, 97)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(60, 13)
        Me.Label10.Text = "ChqNo"
        Me.TxtChqNo.Location = New System.Drawing.Point(253, 93)
        Me.TxtChqNo.Name = "TxtChqNo"
        Me.TxtChqNo.Size = New System.Drawing.Size(125, 20)
        Me.TxtChqNo.TabIndex = 8
        Me.Label8.Location = New System.Drawing.Point(384, 97)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(55, 13)
        Me.Label8.Text = "ChqDate"
        Me.DtpChqdate.Location = New System.Drawing.Point(442, 93)
        Me.DtpChqdate.Name = "DtpChqdate"
        Me.DtpChqdate.Size = New System.Drawing.Size(125, 20)
        Me.DtpChqdate.TabIndex = 9
        Me.DtpChqdate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpChqdate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.Label14.Location = New System.Drawing.Point(6, 124)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(50, 13)
        Me.Label14.Text = "Amount"
        Me.TxtAmount.Location = New System.Drawing.Point(58, 120)
        Me.TxtAmount.Name = "TxtAmount"
        Me.TxtAmount.Size = New System.Drawing.Size(125, 20)
        Me.TxtAmount.TabIndex = 10
        Me.Label20.Location = New System.Drawing.Point(191, 124)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(60, 13)
        Me.Label20.Text = "Bank"
        Me.CboBank.Location = New System.Drawing.Point(253, 120)
        Me.CboBank.Name = "CboBank"
        Me.CboBank.Size = New System.Drawing.Size(314, 21)
        Me.CboBank.TabIndex = 11
        Me.Label15.Location = New System.Drawing.Point(6, 151)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(50, 13)
        Me.Label15.Text = "Discount"
        Me.TxtDiscount.Location = New System.Drawing.Point(58, 147)
        Me.TxtDiscount.Name = "TxtDiscount"
        Me.TxtDiscount.Size = New System.Drawing.Size(125, 20)
        Me.TxtDiscount.TabIndex = 12
        Me.Label11.Location = New System.Drawing.Point(191, 151)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(60, 13)
        Me.Label11.Text = "Remarks"
        Me.TxtRemarks.Location = New System.Drawing.Point(253, 147)
        Me.TxtRemarks.Name = "TxtRemarks"
        Me.TxtRemarks.Size = New System.Drawing.Size(314, 20)
        Me.TxtRemarks.TabIndex = 13
        Me.Label2.Location = New System.Drawing.Point(6, 181)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(50, 13)
        Me.Label2.Text = "Receipt"
        Me.TxtTotCr.Location = New System.Drawing.Point(58, 177)
        Me.TxtTotCr.Name = "TxtTotCr"
        Me.TxtTotCr.Size = New System.Drawing.Size(125, 20)
        Me.TxtTotCr.TabIndex = 14
        Me.Label1.Location = New System.Drawing.Point(191, 181)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(60, 13)
        Me.Label1.Text = "Payment"
        Me.TxtTotDr.Location = New System.Drawing.Point(253, 177)
        Me.TxtTotDr.Name = "TxtTotDr"
        Me.TxtTotDr.Size = New System.Drawing.Size(125, 20)
        Me.TxtTotDr.TabIndex = 15
        Me.Label4.Location = New System.Drawing.Point(384, 181)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(55, 13)
        Me.Label4.Text = "Balance"
        Me.TxtTotBal.Location = New System.Drawing.Point(442, 177)
        Me.TxtTotBal.Name = "TxtTotBal"
        Me.TxtTotBal.Size = New System.Drawing.Size(125, 20)
        Me.TxtTotBal.TabIndex = 16
        Me.Label19.Location = New System.Drawing.Point(6, 208)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(50, 13)
        Me.Label19.Text = "Period"
        Me.TxtTotCr1.Location = New System.Drawing.Point(58, 204)
        Me.TxtTotCr1.Name = "TxtTotCr1"
        Me.TxtTotCr1.Size = New System.Drawing.Size(125, 20)
        Me.TxtTotCr1.TabIndex = 17
        Me.TxtTotDr1.Location = New System.Drawing.Point(253, 204)
        Me.TxtTotDr1.Name = "TxtTotDr1"
        Me.TxtTotDr1.Size = New System.Drawing.Size(125, 20)
        Me.TxtTotDr1.TabIndex = 18
        Me.TxtTotBal1.Location = New System.Drawing.Point(442, 204)
        Me.TxtTotBal1.Name = "TxtTotBal1"
        Me.TxtTotBal1.Size = New System.Drawing.Size(125, 20)
        Me.TxtTotBal1.TabIndex = 19
        Me.LstAdd.Location = New System.Drawing.Point(282, 178)
        Me.LstAdd.Name = "LstAdd"
        Me.LstAdd.Size = New System.Drawing.Size(53, 60)
        Me.LstAdd.TabIndex = 20
        Me.LstAdd.View = System.Windows.Forms.View.Details
        Me.LstAdd.Visible = False
        Me.TxtTotal.Name = "TxtTotal"
        Me.TxtTotal.Visible = False
        Me.GroupBox1.Controls.Add(Me.LstName)
        Me.GroupBox1.Controls.Add(Me.DataAll)
        Me.GroupBox1.Controls.Add(Me.DataBal)
        Me.GroupBox1.Controls.Add(Me.DataProduct)
        Me.GroupBox1.Controls.Add(Me.TxtBal)
        Me.GroupBox1.Controls.Add(Me.TxtDr)
        Me.GroupBox1.Controls.Add(Me.TxtCr)
        Me.GroupBox1.Location = New System.Drawing.Point(585, 60)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(419, 318)
        Me.LstName.Location = New System.Drawing.Point(6, 14)
        Me.LstName.Name = "LstName"
        Me.LstName.Size = New System.Drawing.Size(407, 298)
        Me.LstName.TabIndex = 0
        Me.LstName.FullRowSelect = True
        Me.LstName.View = System.Windows.Forms.View.Details
        Me.DataAll.Name = "DataAll"
        Me.DataAll.Visible = False
        Me.DataBal.Name = "DataBal"
        Me.DataBal.Visible = False
        Me.DataProduct.Name = "DataProduct"
        Me.DataProduct.Visible = False
        Me.TxtBal.Name = "TxtBal"
        Me.TxtBal.Visible = False
        Me.TxtDr.Name = "TxtDr"
        Me.TxtDr.Visible = False
        Me.TxtCr.Name = "TxtCr"
        Me.TxtCr.Visible = False
        Me.Panel1.Controls.Add(Me.Msf)
        Me.Panel1.Controls.Add(Me.C1FlexGrid1)
        Me.Panel1.Location = New System.Drawing.Point(5, 380)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(999, 240)
        Me.Msf.Location = New System.Drawing.Point(2, 2)
        Me.Msf.Name = "Msf"
        Me.Msf.Size = New System.Drawing.Size(420, 236)
        Me.Msf.TabIndex = 0
        Me.C1FlexGrid1.Location = New System.Drawing.Point(424, 2)
        Me.C1FlexGrid1.Name = "C1FlexGrid1"
        Me.C1FlexGrid1.Size = New System.Drawing.Size(573, 236)
        Me.C1FlexGrid1.TabIndex = 1
        Me.DataGrid.Name = "DataGrid"
        Me.DataGrid.Visible = False
        Me.LblHelp.Location = New System.Drawing.Point(5, 622)
        Me.LblHelp.Name = "LblHelp"
        Me.LblHelp.Size = New System.Drawing.Size(995, 20)
        Me.SkTimer.Interval = 1000
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1004, 646)
        Me.Controls.Add(Me.C1FlexGrid2)
        Me.Controls.Add(Me.LblTrans)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.DataGrid)
        Me.Controls.Add(Me.LblHelp)
        Me.Name = "FrmOutStandingReport"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "OUTSTANDING REPORT"
        Me.ResumeLayout(False)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents LinkLblClear As System.Windows.Forms.Label
    Friend WithEvents LblExit As System.Windows.Forms.Label
    Friend WithEvents TxtTranNo As System.Windows.Forms.TextBox
    Friend WithEvents SkTimer As System.Windows.Forms.Timer
    Friend WithEvents CmbParty As System.Windows.Forms.ComboBox
    Friend WithEvents LblView As System.Windows.Forms.Label
    Friend WithEvents C1FlexGrid2 As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents LblDelete As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents CboCategory As System.Windows.Forms.ComboBox
    Friend WithEvents RadioStaff As System.Windows.Forms.RadioButton
    Friend WithEvents ChkTransaction As System.Windows.Forms.CheckBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents DtpToDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents DtpFrDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents ChkSummary As System.Windows.Forms.CheckBox
    Friend WithEvents RadioAll As System.Windows.Forms.RadioButton
    Friend WithEvents RadioCredit As System.Windows.Forms.RadioButton
    Friend WithEvents RadioDebit As System.Windows.Forms.RadioButton
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents TxtTotDr1 As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents TxtTotCr1 As System.Windows.Forms.TextBox
    Friend WithEvents TxtTotBal1 As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents TxtTotDr As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TxtTotCr As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TxtTotBal As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents LblEdit As System.Windows.Forms.Label
    Friend WithEvents LblSave As System.Windows.Forms.Label
    Friend WithEvents LblAdd As System.Windows.Forms.Label
    Public WithEvents CmdSave As System.Windows.Forms.Button
    Friend WithEvents DataAll As System.Windows.Forms.DataGridView
    Public WithEvents CmdView As System.Windows.Forms.Button
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Public WithEvents CmdAdd As System.Windows.Forms.Button
    Public WithEvents CmdEdit As System.Windows.Forms.Button
    Public WithEvents CmdDelete As System.Windows.Forms.Button
    Public WithEvents CmdExit As System.Windows.Forms.Button
    Public WithEvents cmdMain As System.Windows.Forms.Button
End Class
