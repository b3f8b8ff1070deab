Partial Class MainForm
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'ÊIt can be modified using the Windows Form Designer.  
    'ÊDo not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim DataGridViewCellStyle29 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.MnuAttendance = New System.Windows.Forms.MenuItem
        Me.mnuSalary = New System.Windows.Forms.MenuItem
        Me.MnuSalaryReport = New System.Windows.Forms.MenuItem
        Me.m86 = New System.Windows.Forms.MenuItem
        Me.MnuSalaryFile = New System.Windows.Forms.MenuItem
        Me.MenuItem6 = New System.Windows.Forms.MenuItem
        Me.MenuItem13 = New System.Windows.Forms.MenuItem
        Me.MnuSalarys = New System.Windows.Forms.MenuItem
        Me.MnuTransaction = New System.Windows.Forms.MenuItem
        Me.MnuWorkScheduleTransaction = New System.Windows.Forms.MenuItem
        Me.MnuWorkSchedule = New System.Windows.Forms.MenuItem
        Me.MenuItem114 = New System.Windows.Forms.MenuItem
        Me.MnuWorkHours = New System.Windows.Forms.MenuItem
        Me.MenuItem232 = New System.Windows.Forms.MenuItem
        Me.MnuAttendanceTransactions = New System.Windows.Forms.MenuItem
        Me.MenuItem271 = New System.Windows.Forms.MenuItem
        Me.MnuCarToken = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.MnuAdvance = New System.Windows.Forms.MenuItem
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.MnuFine = New System.Windows.Forms.MenuItem
        Me.MenuItem12 = New System.Windows.Forms.MenuItem
        Me.MnuIncentive = New System.Windows.Forms.MenuItem
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.MnuAdd = New System.Windows.Forms.MenuItem
        Me.MenuItem5 = New System.Windows.Forms.MenuItem
        Me.MnuPermissionLeave = New System.Windows.Forms.MenuItem
        Me.MenuItem8 = New System.Windows.Forms.MenuItem
        Me.MnuHolidays = New System.Windows.Forms.MenuItem
        Me.MenuItem84 = New System.Windows.Forms.MenuItem
        Me.MnuTravelsOutStanding = New System.Windows.Forms.MenuItem
        Me.MnuTravelsOutStandGeneral = New System.Windows.Forms.MenuItem
        Me.MnuWeddingDateWise = New System.Windows.Forms.MenuItem
        Me.MnuReport = New System.Windows.Forms.MenuItem
        Me.MenuItem62 = New System.Windows.Forms.MenuItem
        Me.MnuAdvanceReport = New System.Windows.Forms.MenuItem
        Me.MenuItem14 = New System.Windows.Forms.MenuItem
        Me.MnuDeletedReportS = New System.Windows.Forms.MenuItem
        Me.MnuOutStandingReport = New System.Windows.Forms.MenuItem
        Me.m69 = New System.Windows.Forms.MenuItem
        Me.m70 = New System.Windows.Forms.MenuItem
        Me.MnuCellNoWise = New System.Windows.Forms.MenuItem
        Me.MnuCategoryWise = New System.Windows.Forms.MenuItem
        Me.MnuBirthDateWise = New System.Windows.Forms.MenuItem
        Me.m68 = New System.Windows.Forms.MenuItem
        Me.m37 = New System.Windows.Forms.MenuItem
        Me.MenuItem28 = New System.Windows.Forms.MenuItem
        Me.MnuAddressReport = New System.Windows.Forms.MenuItem
        Me.MnuNameWise = New System.Windows.Forms.MenuItem
        Me.m58 = New System.Windows.Forms.MenuItem
        Me.MnuSofWise = New System.Windows.Forms.MenuItem
        Me.m59 = New System.Windows.Forms.MenuItem
        Me.MnuCofWise = New System.Windows.Forms.MenuItem
        Me.m60 = New System.Windows.Forms.MenuItem
        Me.MnuDoorNoWise = New System.Windows.Forms.MenuItem
        Me.m61 = New System.Windows.Forms.MenuItem
        Me.MnuAddress1Wise = New System.Windows.Forms.MenuItem
        Me.m62 = New System.Windows.Forms.MenuItem
        Me.MnuAddress2Wise = New System.Windows.Forms.MenuItem
        Me.m63 = New System.Windows.Forms.MenuItem
        Me.MnuAddress3Wise = New System.Windows.Forms.MenuItem
        Me.m64 = New System.Windows.Forms.MenuItem
        Me.MnuAreaWise = New System.Windows.Forms.MenuItem
        Me.m65 = New System.Windows.Forms.MenuItem
        Me.MnuCityWise = New System.Windows.Forms.MenuItem
        Me.m66 = New System.Windows.Forms.MenuItem
        Me.MnuPhoneNoWise = New System.Windows.Forms.MenuItem
        Me.m67 = New System.Windows.Forms.MenuItem
        Me.MnuWedBirthReport = New System.Windows.Forms.MenuItem
        Me.m71 = New System.Windows.Forms.MenuItem
        Me.MnuPersonalDetails = New System.Windows.Forms.MenuItem
        Me.MnuGreetings = New System.Windows.Forms.MenuItem
        Me.m38 = New System.Windows.Forms.MenuItem
        Me.MnuGeneralSms = New System.Windows.Forms.MenuItem
        Me.MnuCalculator = New System.Windows.Forms.MenuItem
        Me.MnuPrevious = New System.Windows.Forms.MenuItem
        Me.MnuAddress = New System.Windows.Forms.MenuItem
        Me.MnuAddressMaster = New System.Windows.Forms.MenuItem
        Me.MnuCustomer = New System.Windows.Forms.MenuItem
        Me.m51 = New System.Windows.Forms.MenuItem
        Me.MnuArea = New System.Windows.Forms.MenuItem
        Me.m52 = New System.Windows.Forms.MenuItem
        Me.MnuCity = New System.Windows.Forms.MenuItem
        Me.m53 = New System.Windows.Forms.MenuItem
        Me.MnuCategory = New System.Windows.Forms.MenuItem
        Me.m54 = New System.Windows.Forms.MenuItem
        Me.MnuBloodGroup = New System.Windows.Forms.MenuItem
        Me.m55 = New System.Windows.Forms.MenuItem
        Me.MnuReligion = New System.Windows.Forms.MenuItem
        Me.m56 = New System.Windows.Forms.MenuItem
        Me.MnuOccupation = New System.Windows.Forms.MenuItem
        Me.m57 = New System.Windows.Forms.MenuItem
        Me.MnuMember = New System.Windows.Forms.MenuItem
        Me.m36 = New System.Windows.Forms.MenuItem
        Me.SKMainMenu = New System.Windows.Forms.MainMenu(Me.components)
        Me.MnuFile = New System.Windows.Forms.MenuItem
        Me.MnuClear = New System.Windows.Forms.MenuItem
        Me.m1 = New System.Windows.Forms.MenuItem
        Me.MnuLogin = New System.Windows.Forms.MenuItem
        Me.m2 = New System.Windows.Forms.MenuItem
        Me.MnuYearSelect = New System.Windows.Forms.MenuItem
        Me.m3 = New System.Windows.Forms.MenuItem
        Me.MnuDataBaseUtility = New System.Windows.Forms.MenuItem
        Me.m4 = New System.Windows.Forms.MenuItem
        Me.MnuOperatorLogRelease = New System.Windows.Forms.MenuItem
        Me.MenuItem113 = New System.Windows.Forms.MenuItem
        Me.MnuSetup = New System.Windows.Forms.MenuItem
        Me.MenuItem152 = New System.Windows.Forms.MenuItem
        Me.MnuSMS = New System.Windows.Forms.MenuItem
        Me.MenuItem16 = New System.Windows.Forms.MenuItem
        Me.MnuExit = New System.Windows.Forms.MenuItem
        Me.MnuGeneralMaster = New System.Windows.Forms.MenuItem
        Me.MnuGeneral = New System.Windows.Forms.MenuItem
        Me.MnuSecurityMaster = New System.Windows.Forms.MenuItem
        Me.MenuItem220 = New System.Windows.Forms.MenuItem
        Me.MnuAuthentication = New System.Windows.Forms.MenuItem
        Me.m42 = New System.Windows.Forms.MenuItem
        Me.MnuParamControl = New System.Windows.Forms.MenuItem
        Me.m43 = New System.Windows.Forms.MenuItem
        Me.MnuRemarks = New System.Windows.Forms.MenuItem
        Me.m44 = New System.Windows.Forms.MenuItem
        Me.MnuHeadCreation = New System.Windows.Forms.MenuItem
        Me.MenuItem11 = New System.Windows.Forms.MenuItem
        Me.MnuAcBankDetails = New System.Windows.Forms.MenuItem
        Me.m72 = New System.Windows.Forms.MenuItem
        Me.MnuBranch = New System.Windows.Forms.MenuItem
        Me.MenuItem80 = New System.Windows.Forms.MenuItem
        Me.MnuCashCounter = New System.Windows.Forms.MenuItem
        Me.m74 = New System.Windows.Forms.MenuItem
        Me.MnuCollectionMaster = New System.Windows.Forms.MenuItem
        Me.MenuItem81 = New System.Windows.Forms.MenuItem
        Me.MnuBankMaster = New System.Windows.Forms.MenuItem
        Me.MenuItem162 = New System.Windows.Forms.MenuItem
        Me.MnuAreaMaster = New System.Windows.Forms.MenuItem
        Me.M41 = New System.Windows.Forms.MenuItem
        Me.MnuStaff = New System.Windows.Forms.MenuItem
        Me.MnuOperator = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.MnuStaffDetails = New System.Windows.Forms.MenuItem
        Me.MnuDriverMaster = New System.Windows.Forms.MenuItem
        Me.MenuItem10 = New System.Windows.Forms.MenuItem
        Me.MnuDepartment = New System.Windows.Forms.MenuItem
        Me.MenuItem230 = New System.Windows.Forms.MenuItem
        Me.MnuDesignation = New System.Windows.Forms.MenuItem
        Me.MenuItem225 = New System.Windows.Forms.MenuItem
        Me.MnuShift = New System.Windows.Forms.MenuItem
        Me.MenuItem9 = New System.Windows.Forms.MenuItem
        Me.MnuOperDepartment = New System.Windows.Forms.MenuItem
        Me.m45 = New System.Windows.Forms.MenuItem
        Me.MnuSalaryMaster = New System.Windows.Forms.MenuItem
        Me.m46 = New System.Windows.Forms.MenuItem
        Me.MnuAgentMaster = New System.Windows.Forms.MenuItem
        Me.MenuItem7 = New System.Windows.Forms.MenuItem
        Me.MnuStaffShifts = New System.Windows.Forms.MenuItem
        Me.MenuItem65 = New System.Windows.Forms.MenuItem
        Me.MnuYearEnd = New System.Windows.Forms.MenuItem
        Me.MnuNext = New System.Windows.Forms.MenuItem
        Me.MnuHelp = New System.Windows.Forms.MenuItem
        Me.MnuRelease = New System.Windows.Forms.MenuItem
        Me.MenuItem223 = New System.Windows.Forms.MenuItem
        Me.MnuHelpFile = New System.Windows.Forms.MenuItem
        Me.DataProduct = New System.Windows.Forms.DataGridView : NarrowColumns(Me.DataProduct)
        Me.DtpServerDate = New System.Windows.Forms.DateTimePicker
        Me.DtpFrDate = New System.Windows.Forms.DateTimePicker
        Me.DtpToDate = New System.Windows.Forms.DateTimePicker
        Me.lbllicense = New System.Windows.Forms.Label
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.lblDateTime = New System.Windows.Forms.Label
        Me.lblUserCode = New System.Windows.Forms.Label
        Me.lblUserName = New System.Windows.Forms.Label
        Me.ToolTip2 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.MenuItem22 = New System.Windows.Forms.MenuItem
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Picture1 = New System.Windows.Forms.Panel
        Me.LblProcess = New System.Windows.Forms.Label
        Me.LinkLabel2 = New System.Windows.Forms.LinkLabel
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel
        Me.DtpFinancialYearToDate = New System.Windows.Forms.DateTimePicker
        Me.imgFish = New System.Windows.Forms.PictureBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.LANVALIOMessages = New System.Windows.Forms.NotifyIcon(Me.components)
        CType(Me.DataProduct, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Picture1.SuspendLayout()
        CType(Me.imgFish, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MnuAttendance
        '
        Me.MnuAttendance.Index = 4
        Me.MnuAttendance.Tag = "MnuAttendance"
        Me.MnuAttendance.Text = "ATTENDANCE"
        '
        'mnuSalary
        '
        Me.mnuSalary.Index = 0
        Me.mnuSalary.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MnuSalaryReport, Me.m86, Me.MnuSalaryFile, Me.MenuItem6, Me.MnuAttendance, Me.MenuItem13, Me.MnuSalarys})
        Me.mnuSalary.Tag = "mnuSalary"
        Me.mnuSalary.Text = "SALARY"
        '
        'MnuSalaryReport
        '
        Me.MnuSalaryReport.Index = 0
        Me.MnuSalaryReport.Tag = "MnuSalaryReport"
        Me.MnuSalaryReport.Text = "SALARY REPORT"
        '
        'm86
        '
        Me.m86.Index = 1
        Me.m86.Tag = "m86"
        Me.m86.Text = "-"
        '
        'MnuSalaryFile
        '
        Me.MnuSalaryFile.Index = 2
        Me.MnuSalaryFile.Tag = "MnuSalaryFile"
        Me.MnuSalaryFile.Text = "SALARY FILE"
        '
        'MenuItem6
        '
        Me.MenuItem6.Index = 3
        Me.MenuItem6.Tag = "MenuItem6"
        Me.MenuItem6.Text = "-"
        '
        'MenuItem13
        '
        Me.MenuItem13.Index = 5
        Me.MenuItem13.Tag = "MenuItem13"
        Me.MenuItem13.Text = "-"
        '
        'MnuSalarys
        '
        Me.MnuSalarys.Index = 6
        Me.MnuSalarys.Tag = "MnuSalarys"
        Me.MnuSalarys.Text = "SALARYS"
        '
        'MnuTransaction
        '
        Me.MnuTransaction.Index = 2
        Me.MnuTransaction.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MnuWorkScheduleTransaction, Me.MenuItem114, Me.MnuWorkHours, Me.MenuItem232, Me.MnuAttendanceTransactions, Me.MenuItem271, Me.MnuCarToken, Me.MenuItem2, Me.MnuAdvance, Me.MenuItem4, Me.MnuFine, Me.MenuItem12, Me.MnuIncentive, Me.MenuItem1, Me.MnuAdd, Me.MenuItem5, Me.MnuPermissionLeave, Me.MenuItem8, Me.MnuHolidays, Me.MenuItem84, Me.MnuTravelsOutStanding, Me.MnuWorkSchedule})
        Me.MnuTransaction.Tag = "MnuTransaction"
        Me.MnuTransaction.Text = "TRANSACTION"
        '
        'MnuWorkScheduleTransaction
        '
        Me.MnuWorkScheduleTransaction.Index = 0
        Me.MnuWorkScheduleTransaction.Tag = "MnuWorkScheduleTransaction"
        Me.MnuWorkScheduleTransaction.Text = "WORK SCHEDULE"
        Me.MnuWorkScheduleTransaction.Visible = False
        '
        'MenuItem114
        '
        Me.MenuItem114.Index = 1
        Me.MenuItem114.Tag = "MenuItem114"
        Me.MenuItem114.Text = "-"
        Me.MenuItem114.Visible = False
        '
        'MnuWorkHours
        '
        Me.MnuWorkHours.Index = 2
        Me.MnuWorkHours.Tag = "MnuWorkHours"
        Me.MnuWorkHours.Text = "WORK HOURS"
        Me.MnuWorkHours.Visible = False
        '
        'MenuItem232
        '
        Me.MenuItem232.Index = 3
        Me.MenuItem232.Tag = "MenuItem232"
        Me.MenuItem232.Text = "-"
        Me.MenuItem232.Visible = False
        '
        'MnuAttendanceTransactions
        '
        Me.MnuAttendanceTransactions.Index = 4
        Me.MnuAttendanceTransactions.Tag = "MnuAttendanceTransactions"
        Me.MnuAttendanceTransactions.Text = "ATTENDANCE TRANSACTIOS"
        '
        'MenuItem271
        '
        Me.MenuItem271.Index = 5
        Me.MenuItem271.Tag = "MenuItem271"
        Me.MenuItem271.Text = "-"
        Me.MenuItem271.Visible = False
        '
        'MnuCarToken
        '
        Me.MnuCarToken.Index = 6
        Me.MnuCarToken.Tag = "MnuCarToken"
        Me.MnuCarToken.Text = "CAR TOKEN"
        Me.MnuCarToken.Visible = False
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 7
        Me.MenuItem2.Tag = "MenuItem2"
        Me.MenuItem2.Text = "-"
        '
        'MnuAdvance
        '
        Me.MnuAdvance.Index = 8
        Me.MnuAdvance.Tag = "MnuAdvance"
        Me.MnuAdvance.Text = "ADVANCE"
        '
        'MenuItem4
        '
        Me.MenuItem4.Index = 9
        Me.MenuItem4.Tag = "MenuItem4"
        Me.MenuItem4.Text = "-"
        '
        'MnuFine
        '
        Me.MnuFine.Index = 10
        Me.MnuFine.Tag = "MnuFine"
        Me.MnuFine.Text = "FINE"
        '
        'MenuItem12
        '
        Me.MenuItem12.Index = 11
        Me.MenuItem12.Tag = "MenuItem12"
        Me.MenuItem12.Text = "-"
        '
        'MnuIncentive
        '
        Me.MnuIncentive.Index = 12
        Me.MnuIncentive.Tag = "MnuIncentive"
        Me.MnuIncentive.Text = "INCENTIVE"
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 13
        Me.MenuItem1.Tag = "MenuItem1"
        Me.MenuItem1.Text = "-"
        '
        'MnuAdd
        '
        Me.MnuAdd.Index = 14
        Me.MnuAdd.Tag = "MnuAdd"
        Me.MnuAdd.Text = "ADD"
        '
        'MenuItem5
        '
        Me.MenuItem5.Index = 15
        Me.MenuItem5.Tag = "MenuItem5"
        Me.MenuItem5.Text = "-"
        '
        'MnuPermissionLeave
        '
        Me.MnuPermissionLeave.Index = 16
        Me.MnuPermissionLeave.Tag = "MnuPermissionLeave"
        Me.MnuPermissionLeave.Text = "PERMISSION/LEAVE"
        '
        'MenuItem8
        '
        Me.MenuItem8.Index = 17
        Me.MenuItem8.Tag = "MenuItem8"
        Me.MenuItem8.Text = "-"
        '
        'MnuHolidays
        '
        Me.MnuHolidays.Index = 18
        Me.MnuHolidays.Tag = "MnuHolidays"
        Me.MnuHolidays.Text = "HOLIDAYS"
        '
        'MenuItem84
        '
        Me.MenuItem84.Index = 19
        Me.MenuItem84.Tag = "MenuItem84"
        Me.MenuItem84.Text = "-"
        '
        'MnuTravelsOutStanding
        '
        Me.MnuTravelsOutStanding.Index = 20
        Me.MnuTravelsOutStanding.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MnuTravelsOutStandGeneral})
        Me.MnuTravelsOutStanding.Tag = "MnuTravelsOutStanding"
        Me.MnuTravelsOutStanding.Text = "OUTSTANDING"
        '
        'MnuWorkSchedule
        '
        Me.MnuWorkSchedule.Index = 21
        Me.MnuWorkSchedule.Tag = "MnuWorkSchedule"
        Me.MnuWorkSchedule.Text = "WORK SCHEDULE ENTRY"
        Me.MnuWorkSchedule.Visible = False
        '
        'MnuTravelsOutStandGeneral
        '
        Me.MnuTravelsOutStandGeneral.Index = 0
        Me.MnuTravelsOutStandGeneral.Tag = "MnuTravelsOutStandGeneral"
        Me.MnuTravelsOutStandGeneral.Text = "GENERAL"
        '
        'MnuWeddingDateWise
        '
        Me.MnuWeddingDateWise.Index = 24
        Me.MnuWeddingDateWise.Tag = "MnuWeddingDateWise"
        Me.MnuWeddingDateWise.Text = "WEDDING DATE WISE"
        '
        'MnuReport
        '
        Me.MnuReport.Index = 3
        Me.MnuReport.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuSalary, Me.MenuItem62, Me.MnuAdvanceReport, Me.MenuItem14, Me.MnuDeletedReportS, Me.MnuOutStandingReport})
        Me.MnuReport.Tag = "MnuReport"
        Me.MnuReport.Text = "REPORT"
        '
        'MenuItem62
        '
        Me.MenuItem62.Index = 1
        Me.MenuItem62.Tag = "MenuItem62"
        Me.MenuItem62.Text = "-"
        '
        'MnuAdvanceReport
        '
        Me.MnuAdvanceReport.Index = 2
        Me.MnuAdvanceReport.Shortcut = System.Windows.Forms.Shortcut.Ctrl7
        Me.MnuAdvanceReport.Tag = "MnuAdvanceReport"
        Me.MnuAdvanceReport.Text = "ADVANCE REPORT"
        '
        'MenuItem14
        '
        Me.MenuItem14.Index = 3
        Me.MenuItem14.Tag = "MenuItem14"
        Me.MenuItem14.Text = "-"
        '
        'MnuDeletedReportS
        '
        Me.MnuDeletedReportS.Index = 4
        Me.MnuDeletedReportS.Tag = "MnuDeletedReportS"
        Me.MnuDeletedReportS.Text = "DELETED REPORT"
        '
        'MnuOutStandingReport
        '
        Me.MnuOutStandingReport.Index = 5
        Me.MnuOutStandingReport.Tag = "MnuOutStandingReport"
        Me.MnuOutStandingReport.Text = "OUTSTANDING REPORT"
        '
        'm69
        '
        Me.m69.Index = 23
        Me.m69.Tag = "m69"
        Me.m69.Text = "-"
        '
        'm70
        '
        Me.m70.Index = 25
        Me.m70.Tag = "m70"
        Me.m70.Text = "-"
        '
        'MnuCellNoWise
        '
        Me.MnuCellNoWise.Index = 20
        Me.MnuCellNoWise.Tag = "MnuCellNoWise"
        Me.MnuCellNoWise.Text = "CELL NO WISE"
        '
        'MnuCategoryWise
        '
        Me.MnuCategoryWise.Index = 22
        Me.MnuCategoryWise.Tag = "MnuCategoryWise"
        Me.MnuCategoryWise.Text = "CATEGORY WISE"
        '
        'MnuBirthDateWise
        '
        Me.MnuBirthDateWise.Index = 26
        Me.MnuBirthDateWise.Tag = "MnuBirthDateWise"
        Me.MnuBirthDateWise.Text = "BIRTH DATE WISE"
        '
        'm68
        '
        Me.m68.Index = 21
        Me.m68.Tag = "m68"
        Me.m68.Text = "-"
        '
        'm37
        '
        Me.m37.Index = 3
        Me.m37.Tag = "m37"
        Me.m37.Text = "-"
        '
        'MenuItem28
        '
        Me.MenuItem28.Index = 27
        Me.MenuItem28.Tag = "MenuItem28"
        Me.MenuItem28.Text = "-"
        '
        'MnuAddressReport
        '
        Me.MnuAddressReport.Index = 2
        Me.MnuAddressReport.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MnuNameWise, Me.m58, Me.MnuSofWise, Me.m59, Me.MnuCofWise, Me.m60, Me.MnuDoorNoWise, Me.m61, Me.MnuAddress1Wise, Me.m62, Me.MnuAddress2Wise, Me.m63, Me.MnuAddress3Wise, Me.m64, Me.MnuAreaWise, Me.m65, Me.MnuCityWise, Me.m66, Me.MnuPhoneNoWise, Me.m67, Me.MnuCellNoWise, Me.m68, Me.MnuCategoryWise, Me.m69, Me.MnuWeddingDateWise, Me.m70, Me.MnuBirthDateWise, Me.MenuItem28, Me.MnuWedBirthReport, Me.m71, Me.MnuPersonalDetails})
        Me.MnuAddressReport.Tag = "MnuAddressReport"
        Me.MnuAddressReport.Text = "REPORT"
        '
        'MnuNameWise
        '
        Me.MnuNameWise.Index = 0
        Me.MnuNameWise.Tag = "MnuNameWise"
        Me.MnuNameWise.Text = "NAME WISE"
        '
        'm58
        '
        Me.m58.Index = 1
        Me.m58.Tag = "m58"
        Me.m58.Text = "-"
        '
        'MnuSofWise
        '
        Me.MnuSofWise.Index = 2
        Me.MnuSofWise.Tag = "MnuSofWise"
        Me.MnuSofWise.Text = "SOF WISE"
        '
        'm59
        '
        Me.m59.Index = 3
        Me.m59.Tag = "m59"
        Me.m59.Text = "-"
        '
        'MnuCofWise
        '
        Me.MnuCofWise.Index = 4
        Me.MnuCofWise.Tag = "MnuCofWise"
        Me.MnuCofWise.Text = "COF WISE"
        '
        'm60
        '
        Me.m60.Index = 5
        Me.m60.Tag = "m60"
        Me.m60.Text = "-"
        '
        'MnuDoorNoWise
        '
        Me.MnuDoorNoWise.Index = 6
        Me.MnuDoorNoWise.Tag = "MnuDoorNoWise"
        Me.MnuDoorNoWise.Text = "DOOR NO WISE"
        '
        'm61
        '
        Me.m61.Index = 7
        Me.m61.Tag = "m61"
        Me.m61.Text = "-"
        '
        'MnuAddress1Wise
        '
        Me.MnuAddress1Wise.Index = 8
        Me.MnuAddress1Wise.Tag = "MnuAddress1Wise"
        Me.MnuAddress1Wise.Text = "ADDRESS1 WISE"
        '
        'm62
        '
        Me.m62.Index = 9
        Me.m62.Tag = "m62"
        Me.m62.Text = "-"
        '
        'MnuAddress2Wise
        '
        Me.MnuAddress2Wise.Index = 10
        Me.MnuAddress2Wise.Tag = "MnuAddress2Wise"
        Me.MnuAddress2Wise.Text = "ADDRESS2 WISE"
        '
        'm63
        '
        Me.m63.Index = 11
        Me.m63.Tag = "m63"
        Me.m63.Text = "-"
        '
        'MnuAddress3Wise
        '
        Me.MnuAddress3Wise.Index = 12
        Me.MnuAddress3Wise.Tag = "MnuAddress3Wise"
        Me.MnuAddress3Wise.Text = "ADDRESS3 WISE"
        '
        'm64
        '
        Me.m64.Index = 13
        Me.m64.Tag = "m64"
        Me.m64.Text = "-"
        '
        'MnuAreaWise
        '
        Me.MnuAreaWise.Index = 14
        Me.MnuAreaWise.Tag = "MnuAreaWise"
        Me.MnuAreaWise.Text = "AREA WISE"
        '
        'm65
        '
        Me.m65.Index = 15
        Me.m65.Tag = "m65"
        Me.m65.Text = "-"
        '
        'MnuCityWise
        '
        Me.MnuCityWise.Index = 16
        Me.MnuCityWise.Tag = "MnuCityWise"
        Me.MnuCityWise.Text = "CITY WISE"
        '
        'm66
        '
        Me.m66.Index = 17
        Me.m66.Tag = "m66"
        Me.m66.Text = "-"
        '
        'MnuPhoneNoWise
        '
        Me.MnuPhoneNoWise.Index = 18
        Me.MnuPhoneNoWise.Tag = "MnuPhoneNoWise"
        Me.MnuPhoneNoWise.Text = "PHONE NO WISE"
        '
        'm67
        '
        Me.m67.Index = 19
        Me.m67.Tag = "m67"
        Me.m67.Text = "-"
        '
        'MnuWedBirthReport
        '
        Me.MnuWedBirthReport.Index = 28
        Me.MnuWedBirthReport.Tag = "MnuWedBirthReport"
        Me.MnuWedBirthReport.Text = "WEDDING_BIRTH DATE WISE"
        '
        'm71
        '
        Me.m71.Index = 29
        Me.m71.Tag = "m71"
        Me.m71.Text = "-"
        '
        'MnuPersonalDetails
        '
        Me.MnuPersonalDetails.Index = 30
        Me.MnuPersonalDetails.Tag = "MnuPersonalDetails"
        Me.MnuPersonalDetails.Text = "PERSONAL DETAILS"
        '
        'MnuGreetings
        '
        Me.MnuGreetings.Index = 4
        Me.MnuGreetings.Tag = "MnuGreetings"
        Me.MnuGreetings.Text = "GREETINGS"
        '
        'm38
        '
        Me.m38.Index = 5
        Me.m38.Tag = "m38"
        Me.m38.Text = "-"
        '
        'MnuGeneralSms
        '
        Me.MnuGeneralSms.Index = 6
        Me.MnuGeneralSms.Tag = "MnuGeneralSms"
        Me.MnuGeneralSms.Text = "GENERAL SMS"
        '
        'MnuCalculator
        '
        Me.MnuCalculator.Index = 5
        Me.MnuCalculator.Tag = "MnuCalculator"
        Me.MnuCalculator.Text = "CALCULATOR"
        '
        'MnuPrevious
        '
        Me.MnuPrevious.Index = 6
        Me.MnuPrevious.Tag = "MnuPrevious"
        Me.MnuPrevious.Text = "      <       "
        '
        'MnuAddress
        '
        Me.MnuAddress.Index = 4
        Me.MnuAddress.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MnuAddressMaster, Me.m36, Me.MnuAddressReport, Me.m37, Me.MnuGreetings, Me.m38, Me.MnuGeneralSms})
        Me.MnuAddress.Tag = "MnuAddress"
        Me.MnuAddress.Text = "ADDRESS"
        '
        'MnuAddressMaster
        '
        Me.MnuAddressMaster.Index = 0
        Me.MnuAddressMaster.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MnuCustomer, Me.m51, Me.MnuArea, Me.m52, Me.MnuCity, Me.m53, Me.MnuCategory, Me.m54, Me.MnuBloodGroup, Me.m55, Me.MnuReligion, Me.m56, Me.MnuOccupation, Me.m57, Me.MnuMember})
        Me.MnuAddressMaster.Tag = "MnuAddressMaster"
        Me.MnuAddressMaster.Text = "MASTER"
        '
        'MnuCustomer
        '
        Me.MnuCustomer.Index = 0
        Me.MnuCustomer.Tag = "MnuCustomer"
        Me.MnuCustomer.Text = "CUSTOMER"
        '
        'm51
        '
        Me.m51.Index = 1
        Me.m51.Tag = "m51"
        Me.m51.Text = "-"
        '
        'MnuArea
        '
        Me.MnuArea.Index = 2
        Me.MnuArea.Tag = "MnuArea"
        Me.MnuArea.Text = "AREA"
        '
        'm52
        '
        Me.m52.Index = 3
        Me.m52.Tag = "m52"
        Me.m52.Text = "-"
        '
        'MnuCity
        '
        Me.MnuCity.Index = 4
        Me.MnuCity.Tag = "MnuCity"
        Me.MnuCity.Text = "CITY"
        '
        'm53
        '
        Me.m53.Index = 5
        Me.m53.Tag = "m53"
        Me.m53.Text = "-"
        '
        'MnuCategory
        '
        Me.MnuCategory.Index = 6
        Me.MnuCategory.Tag = "MnuCategory"
        Me.MnuCategory.Text = "CATEGORY"
        '
        'm54
        '
        Me.m54.Index = 7
        Me.m54.Tag = "m54"
        Me.m54.Text = "-"
        '
        'MnuBloodGroup
        '
        Me.MnuBloodGroup.Index = 8
        Me.MnuBloodGroup.Tag = "MnuBloodGroup"
        Me.MnuBloodGroup.Text = "BLOOD GROUP"
        '
        'm55
        '
        Me.m55.Index = 9
        Me.m55.Tag = "m55"
        Me.m55.Text = "-"
        '
        'MnuReligion
        '
        Me.MnuReligion.Index = 10
        Me.MnuReligion.Tag = "MnuReligion"
        Me.MnuReligion.Text = "RELIGION"
        '
        'm56
        '
        Me.m56.Index = 11
        Me.m56.Tag = "m56"
        Me.m56.Text = "-"
        '
        'MnuOccupation
        '
        Me.MnuOccupation.Index = 12
        Me.MnuOccupation.Tag = "MnuOccupation"
        Me.MnuOccupation.Text = "OCCUPATION"
        '
        'm57
        '
        Me.m57.Index = 13
        Me.m57.Tag = "m57"
        Me.m57.Text = "-"
        '
        'MnuMember
        '
        Me.MnuMember.Index = 14
        Me.MnuMember.Tag = "MnuMember"
        Me.MnuMember.Text = "MEMBER"
        '
        'm36
        '
        Me.m36.Index = 1
        Me.m36.Tag = "m36"
        Me.m36.Text = "-"
        '
        'SKMainMenu
        '
        Me.SKMainMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MnuFile, Me.MnuGeneralMaster, Me.MnuTransaction, Me.MnuReport, Me.MnuAddress, Me.MnuCalculator, Me.MnuPrevious, Me.MnuNext, Me.MnuHelp})
        Me.SKMainMenu.RightToLeft = System.Windows.Forms.RightToLeft.No
        '
        'MnuFile
        '
        Me.MnuFile.Index = 0
        Me.MnuFile.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MnuClear, Me.m1, Me.MnuLogin, Me.m2, Me.MnuYearSelect, Me.m3, Me.MnuDataBaseUtility, Me.m4, Me.MnuOperatorLogRelease, Me.MenuItem113, Me.MnuSetup, Me.MenuItem152, Me.MnuSMS, Me.MenuItem16, Me.MnuExit})
        Me.MnuFile.Tag = "MnuFile"
        Me.MnuFile.Text = "FILE"
        '
        'MnuClear
        '
        Me.MnuClear.Index = 0
        Me.MnuClear.Tag = "MnuClear"
        Me.MnuClear.Text = "CLEAR"
        '
        'm1
        '
        Me.m1.Index = 1
        Me.m1.Tag = "m1"
        Me.m1.Text = "-"
        '
        'MnuLogin
        '
        Me.MnuLogin.Index = 2
        Me.MnuLogin.Tag = "MnuLogin"
        Me.MnuLogin.Text = "LOGIN"
        '
        'm2
        '
        Me.m2.Index = 3
        Me.m2.Tag = "m2"
        Me.m2.Text = "-"
        '
        'MnuYearSelect
        '
        Me.MnuYearSelect.Index = 4
        Me.MnuYearSelect.Tag = "MnuYearSelect"
        Me.MnuYearSelect.Text = "YEAR SELECTION"
        '
        'm3
        '
        Me.m3.Index = 5
        Me.m3.Tag = "m3"
        Me.m3.Text = "-"
        '
        'MnuDataBaseUtility
        '
        Me.MnuDataBaseUtility.Index = 6
        Me.MnuDataBaseUtility.Tag = "MnuDataBaseUtility"
        Me.MnuDataBaseUtility.Text = "UTILITY"
        '
        'm4
        '
        Me.m4.Index = 7
        Me.m4.Tag = "m4"
        Me.m4.Text = "-"
        '
        'MnuOperatorLogRelease
        '
        Me.MnuOperatorLogRelease.Index = 8
        Me.MnuOperatorLogRelease.Tag = "MnuOperatorLogRelease"
        Me.MnuOperatorLogRelease.Text = "OPERATOR LOG RELEASE"
        '
        'MenuItem113
        '
        Me.MenuItem113.Index = 9
        Me.MenuItem113.Tag = "MenuItem113"
        Me.MenuItem113.Text = "-"
        '
        'MnuSetup
        '
        Me.MnuSetup.Index = 10
        Me.MnuSetup.Tag = "MnuSetup"
        Me.MnuSetup.Text = "SETUP"
        '
        'MenuItem152
        '
        Me.MenuItem152.Index = 11
        Me.MenuItem152.Tag = "MenuItem152"
        Me.MenuItem152.Text = "-"
        '
        'MnuSMS
        '
        Me.MnuSMS.Index = 12
        Me.MnuSMS.Tag = "MnuSMS"
        Me.MnuSMS.Text = "SMS"
        '
        'MenuItem16
        '
        Me.MenuItem16.Index = 13
        Me.MenuItem16.Tag = "MenuItem16"
        Me.MenuItem16.Text = "-"
        '
        'MnuExit
        '
        Me.MnuExit.Index = 14
        Me.MnuExit.Tag = "MnuExit"
        Me.MnuExit.Text = "EXIT"
        '
        'MnuGeneralMaster
        '
        Me.MnuGeneralMaster.Index = 1
        Me.MnuGeneralMaster.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MnuGeneral, Me.M41, Me.MnuStaff, Me.MenuItem65, Me.MnuYearEnd})
        Me.MnuGeneralMaster.Tag = "MnuGeneralMaster"
        Me.MnuGeneralMaster.Text = "MASTER"
        '
        'MnuGeneral
        '
        Me.MnuGeneral.Index = 0
        Me.MnuGeneral.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MnuSecurityMaster, Me.MenuItem220, Me.MnuAuthentication, Me.m42, Me.MnuParamControl, Me.m43, Me.MnuRemarks, Me.m44, Me.MnuHeadCreation, Me.MenuItem11, Me.MnuAcBankDetails, Me.m72, Me.MnuBranch, Me.MenuItem80, Me.MnuCashCounter, Me.m74, Me.MnuCollectionMaster, Me.MenuItem81, Me.MnuBankMaster, Me.MenuItem162, Me.MnuAreaMaster})
        Me.MnuGeneral.Tag = "MnuGeneral"
        Me.MnuGeneral.Text = "GENERAL"
        '
        'MnuSecurityMaster
        '
        Me.MnuSecurityMaster.Index = 0
        Me.MnuSecurityMaster.Tag = "MnuSecurityMaster"
        Me.MnuSecurityMaster.Text = "SECURITY MASTER"
        '
        'MenuItem220
        '
        Me.MenuItem220.Index = 1
        Me.MenuItem220.Tag = "MenuItem220"
        Me.MenuItem220.Text = "-"
        '
        'MnuAuthentication
        '
        Me.MnuAuthentication.Index = 2
        Me.MnuAuthentication.Tag = "MnuAuthentication"
        Me.MnuAuthentication.Text = "AUTHENTICATION"
        '
        'm42
        '
        Me.m42.Index = 3
        Me.m42.Tag = "m42"
        Me.m42.Text = "-"
        '
        'MnuParamControl
        '
        Me.MnuParamControl.Index = 4
        Me.MnuParamControl.Tag = "MnuParamControl"
        Me.MnuParamControl.Text = "CONTROLS"
        '
        'm43
        '
        Me.m43.Index = 5
        Me.m43.Tag = "m43"
        Me.m43.Text = "-"
        '
        'MnuRemarks
        '
        Me.MnuRemarks.Index = 6
        Me.MnuRemarks.Tag = "MnuRemarks"
        Me.MnuRemarks.Text = "REMARKS"
        '
        'm44
        '
        Me.m44.Index = 7
        Me.m44.Tag = "m44"
        Me.m44.Text = "-"
        '
        'MnuHeadCreation
        '
        Me.MnuHeadCreation.Index = 8
        Me.MnuHeadCreation.Tag = "MnuHeadCreation"
        Me.MnuHeadCreation.Text = "ACCOUNT HEAD"
        '
        'MenuItem11
        '
        Me.MenuItem11.Index = 9
        Me.MenuItem11.Tag = "MenuItem11"
        Me.MenuItem11.Text = "-"
        '
        'MnuAcBankDetails
        '
        Me.MnuAcBankDetails.Index = 10
        Me.MnuAcBankDetails.Tag = "MnuAcBankDetails"
        Me.MnuAcBankDetails.Text = "AC BANK DETAILS"
        '
        'm72
        '
        Me.m72.Index = 11
        Me.m72.Tag = "m72"
        Me.m72.Text = "-"
        '
        'MnuBranch
        '
        Me.MnuBranch.Index = 12
        Me.MnuBranch.Tag = "MnuBranch"
        Me.MnuBranch.Text = "BRANCH"
        '
        'MenuItem80
        '
        Me.MenuItem80.Index = 13
        Me.MenuItem80.Tag = "MenuItem80"
        Me.MenuItem80.Text = "-"
        '
        'MnuCashCounter
        '
        Me.MnuCashCounter.Index = 14
        Me.MnuCashCounter.Tag = "MnuCashCounter"
        Me.MnuCashCounter.Text = "CASH COUNTER"
        '
        'm74
        '
        Me.m74.Index = 15
        Me.m74.Tag = "m74"
        Me.m74.Text = "-"
        '
        'MnuCollectionMaster
        '
        Me.MnuCollectionMaster.Index = 16
        Me.MnuCollectionMaster.Tag = "MnuCollectionMaster"
        Me.MnuCollectionMaster.Text = "COLLECTION MASTER"
        '
        'MenuItem81
        '
        Me.MenuItem81.Index = 17
        Me.MenuItem81.Tag = "MenuItem81"
        Me.MenuItem81.Text = "-"
        '
        'MnuBankMaster
        '
        Me.MnuBankMaster.Index = 18
        Me.MnuBankMaster.Tag = "MnuBankMaster"
        Me.MnuBankMaster.Text = "BANK MASTER"
        '
        'MenuItem162
        '
        Me.MenuItem162.Index = 19
        Me.MenuItem162.Tag = "MenuItem162"
        Me.MenuItem162.Text = "-"
        '
        'MnuAreaMaster
        '
        Me.MnuAreaMaster.Index = 20
        Me.MnuAreaMaster.Tag = "MnuAreaMaster"
        Me.MnuAreaMaster.Text = "AREA MASTER"
        '
        'M41
        '
        Me.M41.Index = 1
        Me.M41.Tag = "M41"
        Me.M41.Text = "-"
        '
        'MnuStaff
        '
        Me.MnuStaff.Index = 2
        Me.MnuStaff.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MnuOperator, Me.MenuItem3, Me.MnuStaffDetails, Me.MenuItem10, Me.MnuDepartment, Me.MenuItem230, Me.MnuDesignation, Me.MenuItem225, Me.MnuShift, Me.MenuItem9, Me.MnuOperDepartment, Me.m45, Me.MnuSalaryMaster, Me.m46, Me.MnuAgentMaster, Me.MenuItem7, Me.MnuStaffShifts, Me.MnuDriverMaster})
        Me.MnuDriverMaster.Tag = "MnuDriverMaster"
        Me.MnuDriverMaster.Text = "DRIVER MASTER"
        Me.MnuStaff.Tag = "MnuStaff"
        Me.MnuStaff.Text = "STAFF"
        '
        'MnuOperator
        '
        Me.MnuOperator.Index = 0
        Me.MnuOperator.Tag = "MnuOperator"
        Me.MnuOperator.Text = "OPERATOR / STAFF"
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 1
        Me.MenuItem3.Tag = "MenuItem3"
        Me.MenuItem3.Text = "-"
        '
        'MnuStaffDetails
        '
        Me.MnuStaffDetails.Index = 2
        Me.MnuStaffDetails.Tag = "MnuStaffDetails"
        Me.MnuStaffDetails.Text = "STAFF DETAILS"
        '
        'MenuItem10
        '
        Me.MenuItem10.Index = 3
        Me.MenuItem10.Tag = "MenuItem10"
        Me.MenuItem10.Text = "-"
        '
        'MnuDepartment
        '
        Me.MnuDepartment.Index = 4
        Me.MnuDepartment.Tag = "MnuDepartment"
        Me.MnuDepartment.Text = "DEPARTMENT"
        '
        'MenuItem230
        '
        Me.MenuItem230.Index = 5
        Me.MenuItem230.Tag = "MenuItem230"
        Me.MenuItem230.Text = "-"
        '
        'MnuDesignation
        '
        Me.MnuDesignation.Index = 6
        Me.MnuDesignation.Tag = "MnuDesignation"
        Me.MnuDesignation.Text = "DESIGNATION"
        '
        'MenuItem225
        '
        Me.MenuItem225.Index = 7
        Me.MenuItem225.Tag = "MenuItem225"
        Me.MenuItem225.Text = "-"
        '
        'MnuShift
        '
        Me.MnuShift.Index = 8
        Me.MnuShift.Tag = "MnuShift"
        Me.MnuShift.Text = "SHIFT"
        '
        'MenuItem9
        '
        Me.MenuItem9.Index = 9
        Me.MenuItem9.Tag = "MenuItem9"
        Me.MenuItem9.Text = "-"
        '
        'MnuOperDepartment
        '
        Me.MnuOperDepartment.Index = 10
        Me.MnuOperDepartment.Tag = "MnuOperDepartment"
        Me.MnuOperDepartment.Text = "OPERATOR / STAFF STATUS"
        '
        'm45
        '
        Me.m45.Index = 11
        Me.m45.Tag = "m45"
        Me.m45.Text = "-"
        '
        'MnuSalaryMaster
        '
        Me.MnuSalaryMaster.Index = 12
        Me.MnuSalaryMaster.Tag = "MnuSalaryMaster"
        Me.MnuSalaryMaster.Text = "SALARY MASTER"
        '
        'm46
        '
        Me.m46.Index = 13
        Me.m46.Tag = "m46"
        Me.m46.Text = "-"
        '
        'MnuAgentMaster
        '
        Me.MnuAgentMaster.Index = 14
        Me.MnuAgentMaster.Tag = "MnuAgentMaster"
        Me.MnuAgentMaster.Text = "AGENT MASTER"
        '
        'MenuItem7
        '
        Me.MenuItem7.Index = 15
        Me.MenuItem7.Tag = "MenuItem7"
        Me.MenuItem7.Text = "-"
        '
        'MnuStaffShifts
        '
        Me.MnuStaffShifts.Index = 16
        Me.MnuStaffShifts.Tag = "MnuStaffShifts"
        Me.MnuStaffShifts.Text = "STAFF SHIFTS"
        '
        'MenuItem65
        '
        Me.MenuItem65.Index = 3
        Me.MenuItem65.Tag = "MenuItem65"
        Me.MenuItem65.Text = "-"
        '
        'MnuYearEnd
        '
        Me.MnuYearEnd.Index = 4
        Me.MnuYearEnd.Tag = "MnuYearEnd"
        Me.MnuYearEnd.Text = "YEAR END"
        '
        'MnuNext
        '
        Me.MnuNext.Index = 7
        Me.MnuNext.Tag = "MnuNext"
        Me.MnuNext.Text = "      >       "
        '
        'MnuHelp
        '
        Me.MnuHelp.Index = 8
        Me.MnuHelp.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MnuRelease, Me.MenuItem223, Me.MnuHelpFile})
        Me.MnuHelp.Tag = "MnuHelp"
        Me.MnuHelp.Text = "HELP"
        Me.MnuHelp.Visible = False
        '
        'MnuRelease
        '
        Me.MnuRelease.Index = 0
        Me.MnuRelease.Tag = "MnuRelease"
        Me.MnuRelease.Text = "RELEASE DETAILS"
        Me.MnuRelease.Visible = False
        '
        'MenuItem223
        '
        Me.MenuItem223.Index = 1
        Me.MenuItem223.Text = "-"
        Me.MenuItem223.Visible = False
        '
        'MnuHelpFile
        '
        Me.MnuHelpFile.Index = 2
        Me.MnuHelpFile.Tag = "MnuHelpFile"
        Me.MnuHelpFile.Text = "HELP"
        Me.MnuHelpFile.Visible = False
        '
        'DataProduct
        '
        Me.DataProduct.AllowUserToDeleteRows = False
        Me.DataProduct.AllowUserToResizeColumns = False
        Me.DataProduct.AllowUserToResizeRows = False
        Me.DataProduct.BackgroundColor = System.Drawing.Color.LightSteelBlue
        Me.DataProduct.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataProduct.Location = New System.Drawing.Point(713, 152)
        Me.DataProduct.Name = "DataProduct"
        Me.DataProduct.ReadOnly = True
        Me.DataProduct.RowHeadersVisible = False
        DataGridViewCellStyle29.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataProduct.RowsDefaultCellStyle = DataGridViewCellStyle29
        Me.DataProduct.Size = New System.Drawing.Size(372, 614)
        Me.DataProduct.TabIndex = 86
        '
        'DtpServerDate
        '
        Me.DtpServerDate.CalendarTitleForeColor = System.Drawing.SystemColors.Window
        Me.DtpServerDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpServerDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpServerDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpServerDate.Location = New System.Drawing.Point(679, 490)
        Me.DtpServerDate.Name = "DtpServerDate"
        Me.DtpServerDate.Size = New System.Drawing.Size(90, 20)
        Me.DtpServerDate.TabIndex = 87
        Me.DtpServerDate.Visible = False
        '
        'DtpFrDate
        '
        Me.DtpFrDate.CalendarTitleForeColor = System.Drawing.SystemColors.Window
        Me.DtpFrDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpFrDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpFrDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpFrDate.Location = New System.Drawing.Point(94, 233)
        Me.DtpFrDate.Name = "DtpFrDate"
        Me.DtpFrDate.Size = New System.Drawing.Size(90, 20)
        Me.DtpFrDate.TabIndex = 37
        Me.DtpFrDate.Visible = False
        '
        'DtpToDate
        '
        Me.DtpToDate.CalendarTitleForeColor = System.Drawing.SystemColors.Window
        Me.DtpToDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpToDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpToDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpToDate.Location = New System.Drawing.Point(190, 233)
        Me.DtpToDate.Name = "DtpToDate"
        Me.DtpToDate.Size = New System.Drawing.Size(90, 20)
        Me.DtpToDate.TabIndex = 38
        Me.DtpToDate.Visible = False
        '
        'lbllicense
        '
        Me.lbllicense.AutoSize = True
        Me.lbllicense.BackColor = System.Drawing.Color.Transparent
        Me.lbllicense.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbllicense.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbllicense.Location = New System.Drawing.Point(87, 119)
        Me.lbllicense.Name = "lbllicense"
        Me.lbllicense.Size = New System.Drawing.Size(87, 22)
        Me.lbllicense.TabIndex = 35
        Me.lbllicense.Text = "License : "
        Me.lbllicense.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PictureBox2
        '
        Me.PictureBox2.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PictureBox2.Image = My.Resources.Resources.flying_dovea
        Me.PictureBox2.Location = New System.Drawing.Point(596, 108)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(146, 125)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox2.TabIndex = 34
        Me.PictureBox2.TabStop = False
        Me.PictureBox2.Visible = False
        '
        'lblDateTime
        '
        Me.lblDateTime.AutoSize = True
        Me.lblDateTime.BackColor = System.Drawing.Color.Transparent
        Me.lblDateTime.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDateTime.ForeColor = System.Drawing.Color.Blue
        Me.lblDateTime.Location = New System.Drawing.Point(88, 104)
        Me.lblDateTime.Name = "lblDateTime"
        Me.lblDateTime.Size = New System.Drawing.Size(0, 22)
        Me.lblDateTime.TabIndex = 33
        Me.lblDateTime.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblUserCode
        '
        Me.lblUserCode.BackColor = System.Drawing.Color.Transparent
        Me.lblUserCode.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUserCode.ForeColor = System.Drawing.Color.Blue
        Me.lblUserCode.Location = New System.Drawing.Point(88, 79)
        Me.lblUserCode.Name = "lblUserCode"
        Me.lblUserCode.Size = New System.Drawing.Size(121, 23)
        Me.lblUserCode.TabIndex = 32
        Me.lblUserCode.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblUserCode.Visible = False
        '
        'lblUserName
        '
        Me.lblUserName.AutoSize = True
        Me.lblUserName.BackColor = System.Drawing.Color.Transparent
        Me.lblUserName.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUserName.ForeColor = System.Drawing.Color.Blue
        Me.lblUserName.Location = New System.Drawing.Point(88, 104)
        Me.lblUserName.Name = "lblUserName"
        Me.lblUserName.Size = New System.Drawing.Size(0, 22)
        Me.lblUserName.TabIndex = 31
        Me.lblUserName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ImageList1
        '
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'MenuItem22
        '
        Me.MenuItem22.Index = -1
        Me.MenuItem22.Text = ""
        '
        'Timer1
        '
        Me.Timer1.Interval = 50
        '
        'Picture1
        '
        Me.Picture1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Picture1.BackColor = System.Drawing.SystemColors.Control
        Me.Picture1.BackgroundImage = My.Resources.Resources._30
        Me.Picture1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Picture1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Picture1.Controls.Add(Me.LblProcess)
        Me.Picture1.Controls.Add(Me.LinkLabel2)
        Me.Picture1.Controls.Add(Me.LinkLabel1)
        Me.Picture1.Controls.Add(Me.DtpFinancialYearToDate)
        Me.Picture1.Controls.Add(Me.DataProduct)
        Me.Picture1.Controls.Add(Me.DtpToDate)
        Me.Picture1.Controls.Add(Me.DtpFrDate)
        Me.Picture1.Controls.Add(Me.lbllicense)
        Me.Picture1.Controls.Add(Me.PictureBox2)
        Me.Picture1.Controls.Add(Me.lblDateTime)
        Me.Picture1.Controls.Add(Me.lblUserCode)
        Me.Picture1.Controls.Add(Me.lblUserName)
        Me.Picture1.Controls.Add(Me.imgFish)
        Me.Picture1.Controls.Add(Me.Label3)
        Me.Picture1.Controls.Add(Me.PictureBox1)
        Me.Picture1.Controls.Add(Me.Label6)
        Me.Picture1.Controls.Add(Me.DtpServerDate)
        Me.Picture1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Picture1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Picture1.Location = New System.Drawing.Point(-80, -59)
        Me.Picture1.Name = "Picture1"
        Me.Picture1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture1.Size = New System.Drawing.Size(1515, 704)
        Me.Picture1.TabIndex = 1
        Me.Picture1.TabStop = True
        '
        'LblProcess
        '
        Me.LblProcess.AutoSize = True
        Me.LblProcess.BackColor = System.Drawing.Color.Transparent
        Me.LblProcess.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblProcess.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LblProcess.Location = New System.Drawing.Point(387, 65)
        Me.LblProcess.Name = "LblProcess"
        Me.LblProcess.Size = New System.Drawing.Size(0, 15)
        Me.LblProcess.TabIndex = 94
        Me.LblProcess.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LblProcess.Visible = False
        '
        'LinkLabel2
        '
        Me.LinkLabel2.AutoSize = True
        Me.LinkLabel2.BackColor = System.Drawing.Color.Transparent
        Me.LinkLabel2.Location = New System.Drawing.Point(233, 65)
        Me.LinkLabel2.Name = "LinkLabel2"
        Me.LinkLabel2.Size = New System.Drawing.Size(109, 14)
        Me.LinkLabel2.TabIndex = 93
        Me.LinkLabel2.TabStop = True
        Me.LinkLabel2.Text = "LANVALIO ONLINE UPDATE"
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.BackColor = System.Drawing.Color.Transparent
        Me.LinkLabel1.Location = New System.Drawing.Point(85, 65)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(114, 14)
        Me.LinkLabel1.TabIndex = 90
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "LANVALIO OFFLINE UPDATE"
        '
        'DtpFinancialYearToDate
        '
        Me.DtpFinancialYearToDate.CalendarTitleForeColor = System.Drawing.SystemColors.Window
        Me.DtpFinancialYearToDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpFinancialYearToDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpFinancialYearToDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpFinancialYearToDate.Location = New System.Drawing.Point(609, 225)
        Me.DtpFinancialYearToDate.Name = "DtpFinancialYearToDate"
        Me.DtpFinancialYearToDate.Size = New System.Drawing.Size(90, 20)
        Me.DtpFinancialYearToDate.TabIndex = 88
        Me.DtpFinancialYearToDate.Visible = False
        '
        'imgFish
        '
        Me.imgFish.BackColor = System.Drawing.Color.Transparent
        Me.imgFish.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.imgFish.Image = My.Resources.Resources._4534384002_pre_jpg
        Me.imgFish.Location = New System.Drawing.Point(215, 108)
        Me.imgFish.Name = "imgFish"
        Me.imgFish.Size = New System.Drawing.Size(146, 125)
        Me.imgFish.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgFish.TabIndex = 30
        Me.imgFish.TabStop = False
        Me.imgFish.Visible = False
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Arial Black", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.Location = New System.Drawing.Point(352, 351)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(243, 32)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "ACCOUNTS"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label3.Visible = False
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PictureBox1.Image = My.Resources.Resources.Gold
        Me.PictureBox1.Location = New System.Drawing.Point(351, 108)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(249, 240)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 3
        Me.PictureBox1.TabStop = False
        Me.PictureBox1.Visible = False
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.SystemColors.Control
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(59, 213)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(10, 10)
        Me.Label6.TabIndex = 1
        Me.Label6.Text = "Label1"
        '
        'LANVALIOMessages
        '
        Me.LANVALIOMessages.BalloonTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.LANVALIOMessages.Icon = CType(resources.GetObject("LANVALIOMessages.Icon"), System.Drawing.Icon)
        Me.LANVALIOMessages.Text = "NotifyIcon1"
        '
        'MainForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources._30
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1214, 384)
        Me.Controls.Add(Me.Picture1)
        Me.DoubleBuffered = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.KeyPreview = True
        Me.Menu = Me.SKMainMenu
        Me.Name = "MainForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "mainform"
        Me.Text = "PAYROLL"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.DataProduct, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Picture1.ResumeLayout(False)
        Me.Picture1.PerformLayout()
        CType(Me.imgFish, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
