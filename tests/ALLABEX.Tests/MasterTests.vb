' The masters: account heads, operators and staff, staff status, drivers, customers and agents, driven from
' their menu items as a user does.
Imports System.Data.SqlClient
Imports ALLABEX

''' <summary>
''' Every test class in the "Program" collection shares one ProgramFixture, and xUnit runs the tests
''' of a collection one at a time. The tests depend on that, since they share the program's forms,
''' its conset state and its databases.
''' </summary>
<Collection("Program")>
Public Class MasterTests
    Private ReadOnly Program As ProgramFixture

    ''' <summary>
    ''' xUnit supplies the collection's shared fixture here.
    ''' </summary>
    Public Sub New(ByVal Fixture As ProgramFixture)
        Program = Fixture
    End Sub

    ''' <summary>
    ''' The financial year starts in April. A date from January to March belongs to the year that
    ''' began the calendar year before.
    ''' </summary>
    Private Shared ReadOnly FirstYear As Integer = If(Today.Month > 3, Today.Year, Today.Year - 1)
    ''' <summary>
    ''' Built from the last two digits of both years of the financial year. A first year ending in
    ''' 24 gives KPAYR2425.
    ''' </summary>
    Private Shared ReadOnly TranDb As String = "KPAYR" & (FirstYear Mod 100).ToString("00") & ((FirstYear + 1) Mod 100).ToString("00")

    ''' <summary>
    ''' The database for the year before TranDb. A first year ending in 24 gives KPAYR2324.
    ''' </summary>
    Private Shared ReadOnly PreviousDb As String = "KPAYR" & ((FirstYear - 1) Mod 100).ToString("00") & (FirstYear Mod 100).ToString("00")

    ''' <summary>
    ''' Returns the first column of the first row, or Nothing when there is no row. WithBlankCounter
    ''' also uses it to run an update.
    ''' </summary>
    Private Function Scalar(ByVal Db As String, ByVal Sql As String) As Object
        Using Con = Program.Connect(Db)
            Return New SqlCommand(Sql, Con).ExecuteScalar()
        End Using
    End Function

    ''' <summary>The messages shown, less the confirmations, with numbers as #.</summary>
    Private Shared Function Shown() As String()
        ' Questions starting with "DO YOU" are matched regardless of case. Other prompts, such as
        ' "Are You Confirm ...", stay in the list. For example, "Saved AgentMaster code 17"
        ' becomes "Saved AgentMaster code #", so the expected lists need no generated codes.
        Return Ui.Messages.Where(Function(M) Not M.ToUpper().StartsWith("DO YOU")).Select(Function(M) Text.RegularExpressions.Regex.Replace(M, "[0-9]+", "#")).ToArray()
    End Function

    <Fact>
    Public Sub AgentMasterAddsSearchesEditsAndDeletesAgents()
        ' Cleared first, so Shown holds only the messages raised by this test.
        Ui.Messages.Clear()
        Ui.Run(Sub()
                   Click(Forms.MainForm.MnuAgentMaster)
                   Dim F = Forms.FrmAgentMaster
                   For Each Name In {"AGENT AMBER", "AGENT ASH"}
                       Click(F.CmdAdd)
                       TypeInto(F.TxtName, Name)
                       ' Look-up entries carry their code after a backtick, as Pick also assumes.
                       TypeInto(F.CboAgent, "CASH`1")
                       TypeInto(F.CboCity, "MADURAI")
                       ' Each answer is queued before the key or click that asks the question, and
                       ' each question takes one answer in turn.
                       Ui.Answers.Enqueue("Yes")
                       Press(F.CboReligion, Keys.Enter)
                   Next
                   ' An agent with an empty look-up is refused with "Invalid Customer Name" and
                   ' not saved.
                   Click(F.CmdAdd)
                   TypeInto(F.TxtName, "AGENT NOBODY")
                   TypeInto(F.CboAgent, "")
                   Press(F.CboReligion, Keys.Enter)
                   ' A partial name fills the search list with every match, here the two agents
                   ' just saved.
                   TypeInto(F.TxtName, "AGENT A")
                   Assert.Equal(2, F.cusflx.Items.Count)
                   Press(F.cusflx, Keys.Enter)   ' no row picked yet: nothing happens
                   ' Row 1 is AGENT ASH, as the next assertion checks.
                   F.cusflx.Items(1).Selected = True
                   Press(F.cusflx, Keys.Enter)
                   Assert.Equal("AGENT ASH", F.TxtName.Text)
                   Click(F.CmdEdit)
                   TypeInto(F.CboCity, "TRICHY")
                   Ui.Answers.Enqueue("Yes")
                   Press(F.CboReligion, Keys.Enter)
                   Ui.Answers.Enqueue("Yes")
                   ' After a delete the row stays, marked de='Y', as the final query for AGENT ASH
                   ' shows.
                   Click(F.CmdDelete)
                   F.Close()
                   ' The form's flag in conset is reset by hand after Close, as in the other tests
                   ' that close a form, so the shared state is not left set.
                   conset.VfrmAgentMaster = False
               End Sub)
        Assert.Equal({"Saved AgentMaster code #", "Saved AgentMaster code #", "Invalid Customer Name", "Edit Sucess", "Delete Sucess"}, Shown())
        Assert.Equal("TRICHY|Y", Scalar("KPAYRMAIN", "select city+'|'+de from AgentMaster where AgentName='AGENT ASH'"))
        ' The other agent is left as saved, still de='N'.
        Assert.Equal("MADURAI|N", Scalar("KPAYRMAIN", "select city+'|'+de from AgentMaster where AgentName='AGENT AMBER'"))
    End Sub
    <Fact>
    Public Sub CustomerFormAddsWithFamilyEditsSearchesAndDeletes()
        Ui.Messages.Clear()
        Ui.Run(Sub()
                   Click(Forms.MainForm.MnuCustomer)
                   Dim F = Forms.frmCustomerForm
                   For Each Name In {"CUSTOMER CEDAR", "CUSTOMER CYPRESS"}
                       Click(F.CmdAdd)
                       TypeInto(F.TxtName, Name)
                       TypeInto(F.TxtCellNo, "98400")
                       Press(F.chkSms, Keys.Escape)
                       ' Each Enter on the wedding date adds one family row, so each customer ends
                       ' with the two rows asserted below.
                       For Each Kin In {"SON", "WIFE"}
                           TypeInto(F.cbomember, Kin)
                           TypeInto(F.TxtChildName, Name & " " & Kin)
                           TypeInto(F.DtpChildDob, "12-05-1990")
                           TypeInto(F.CboBloodGroup, "O+")
                           Press(F.DtpWeddingDate, Keys.Enter)
                       Next
                       Assert.Equal(2, F.ChildBirth.Items.Count)
                       Ui.Answers.Enqueue("Yes")
                       ' Only the second customer's save carries "NEWDEPOSIT". The asserts show
                       ' that this opens frmDEPARTMENT and puts the new CusCode in
                       ' conset.ReturnText.
                       conset.ReturnSet = If(Name = "CUSTOMER CYPRESS", "NEWDEPOSIT", "")
                       Click(F.CmdSave)
                   Next
                   Assert.True(Forms.frmDEPARTMENT.Visible)
                   Assert.Equal(CStr(Scalar("KPAYRMAIN", "select CusCode from Customer where CusName='CUSTOMER CYPRESS'")), CStr(conset.ReturnText))
                   Forms.frmDEPARTMENT.Close()
                   conset.VfrmDepositBook = False
                   Click(F.CmdAdd)
                   ' Saving with an empty name gives "Please Fill Name".
                   Click(F.CmdSave)
                   TypeInto(F.TxtName, "CUSTOMER C")
                   Assert.Equal(2, F.cusflx.Items.Count)
                   Press(F.cusflx, Keys.Enter)   ' no row picked yet: nothing happens
                   ' Row 0 is CUSTOMER CEDAR, the customer whose area and family rows are checked
                   ' at the end.
                   F.cusflx.Items(0).Selected = True
                   Press(F.cusflx, Keys.Enter)
                   Click(F.CmdEdit)
                   TypeInto(F.CboArea, "NEW GARDEN")
                   ' The area does not exist yet, so Enter gives "Please Create Area in Area
                   ' Master". F3 then opens frmarea to create it, and the second Enter accepts it.
                   Press(F.CboArea, Keys.Enter)
                   Press(F.CboArea, Keys.F3)
                   TypeInto(Forms.frmarea.TxtName, "NEW GARDEN")
                   Click(Forms.frmarea.CmdSave)
                   Click(Forms.frmarea.CmdExit)
                   Press(F.CboArea, Keys.Enter)
                   Press(F.chkSms, Keys.Escape)
                   ' Removes the second family row, the WIFE row. Afterwards the asserts expect
                   ' CEDAR to have one live detail row, the SON, and two rows marked de='Y'.
                   F.ChildBirth.Items(1).Selected = True
                   Press(F.ChildBirth, Keys.Delete)
                   Ui.Answers.Enqueue("Yes")
                   Click(F.CmdSave)
                   ' "CUSTOMER CY" matches only CYPRESS, which is then deleted and left with
                   ' de='Y'.
                   TypeInto(F.TxtName, "CUSTOMER CY")
                   F.cusflx.Items(0).Selected = True
                   Press(F.cusflx, Keys.Enter)
                   Ui.Answers.Enqueue("Yes")
                   Click(F.CmdDelete)
                   F.Close()
                   conset.VfrmCustomerForm = False
               End Sub)
        Assert.Equal({"Saved Customer code #", "Saved Customer code #", "Please Fill Name", "Please Create Area in Area Master", "Edit Sucess", "Delete Sucess"}, Shown())
        Assert.Equal("NEW GARDEN|N|CUSTOMER CEDAR SON", Scalar("KPAYRMAIN", "select c.area+'|'+c.de+'|'+d.PersonName from Customer c join CustomerDetails d on d.CusCode=c.CusCode and d.de='N' where c.CusName='CUSTOMER CEDAR'"))
        Assert.Equal(2, CInt(Scalar("KPAYRMAIN", "select count(*) from CustomerDetails d join Customer c on d.CusCode=c.CusCode where c.CusName='CUSTOMER CEDAR' and d.de='Y'")))
        Assert.Equal("Y", Scalar("KPAYRMAIN", "select de from Customer where CusName='CUSTOMER CYPRESS'"))
    End Sub
    <Fact>
    Public Sub AcMasterSavesHeadsWithBankDetailsSearchesBySealEditsAndDeletes()
        Using Con = Program.Connect("master")
            ' Creates the previous year's database from the Tran schema, so the move to the
            ' previous year at the end has a target.
            Call New SqlCommand("CREATE DATABASE " & PreviousDb, Con).ExecuteNonQuery()
            Con.ChangeDatabase(PreviousDb)
            Call New SqlCommand(IO.File.ReadAllText(IO.Path.Combine(ProgramFixture.Root, "src", "Schema", "Tran.sql")), Con).ExecuteNonQuery()
        End Using
        Ui.Messages.Clear()
        Ui.Run(Sub()
                   Click(Forms.MainForm.MnuAcBankDetails)
                   Dim F = Forms.FrmAcMaster
                   ' Each entry is a name and a dealer seal. The third one reuses HZ1 and is
                   ' refused with "This Dealer Seal Already Exist", so only HAZEL and HOLLY are
                   ' saved.
                   For Each Head In {"HEAD HAZEL`HZ1", "HEAD HOLLY`HL2", "HEAD HORNBEAM`HZ1"}
                       Click(F.CmdAdd)
                       TypeInto(F.CboGroup, "ASSETS")
                       TypeInto(F.CboSubGroup, "SUNDRY DEBTORS")
                       TypeInto(F.TxtName, Head.Split("`"c)(0))
                       TypeInto(F.TxtDealerSeal, Head.Split("`"c)(1))
                       F.CboProject.Items(0).Checked = True
                       F.LstBranch.Items(0).Checked = True
                       For Each Bank In {"SBI`1001", "IOB`1002"}
                           ' F3 adds a grid row, and the bank name and account number are written
                           ' at the current Row. The Delete that follows leaves SBI 1001 as the
                           ' only active bank, as the final query expects.
                           Press(F.MsfBankDetails, Keys.F3)
                           F.MsfBankDetails(F.MsfBankDetails.Row, 0) = Bank.Split("`"c)(0)
                           F.MsfBankDetails(F.MsfBankDetails.Row, 1) = Bank.Split("`"c)(1)
                       Next
                       Press(F.MsfBankDetails, Keys.Delete)
                       ' Queued before CmdTamil opens the dialog. The handler fills the Tamil
                       ' name, which the final query reads back from NameT.
                       Ui.Dialogs.Enqueue(Sub(D)
                                              CType(D, FrmTamil).TxtTamilColourName.Text = "மரம்"
                                              D.Close()
                                          End Sub)
                       Click(F.CmdTamil)
                       Ui.Answers.Enqueue("Yes")
                       Click(F.CmdSave)
                   Next
                   Click(F.CmdAdd)
                   Click(F.CmdSave)
                   TypeInto(F.TxtName, "HEAD NOBODY")
                   Assert.Equal(0, F.cusflx.Items.Count)
                   Press(F.TxtName, Keys.Down)   ' an empty list: focus stays in the name
                   ' Searching by seal "HZ" finds only HAZEL, since HORNBEAM was refused.
                   TypeInto(F.TxtSealSearch, "HZ")
                   Assert.Equal(1, F.cusflx.Items.Count)
                   F.cusflx.Items(0).Selected = True
                   Press(F.cusflx, Keys.Enter)
                   Assert.Equal("HEAD HAZEL", F.TxtName.Text)
                   Assert.Equal("SBI", F.MsfBankDetails(2, 0))
                   TypeInto(F.CboCity, "SALEM")
                   Ui.Answers.Enqueue("Yes")
                   Click(F.CmdSave)
                   ' "HEAD HO" matches only HOLLY. Its delete marks both Customer and AcHeadMaster
                   ' with 'Y' and leaves its four LinkAcHead rows.
                   TypeInto(F.TxtName, "HEAD HO")
                   Assert.Equal(1, F.cusflx.Items.Count)
                   F.cusflx.Items(0).Selected = True
                   Press(F.cusflx, Keys.Enter)
                   Ui.Answers.Enqueue("Yes")
                   Click(F.CmdDelete)
                   Click(F.CmdCopy)
                   ' Row 1 of the year list is chosen. F1 then asks "Are You Confirm MOVE TO
                   ' PREVIOUS YEAR", which Shown keeps because it does not begin with "DO YOU".
                   F.LSTYEAR.Items(1).Selected = True
                   Ui.Answers.Enqueue("Yes")
                   Press(F.LSTYEAR, Keys.F1)
                   F.Close()
                   conset.VFrmAcMaster = False
               End Sub)
        Assert.Equal({"Saved Customer Code #", "Saved Customer Code #", "This Dealer Seal Already Exist", "Please Fill Name", "Edit Sucess", "Delete Sucess", "Are You Confirm MOVE TO PREVIOUS YEAR  KPAYR# - KPAYR#", "UpDate Over"}, Shown())
        ' HAZEL's head, with the city SALEM given in its edit, is found in PreviousDb after the
        ' move.
        Assert.Equal("SALEM", Scalar(PreviousDb, "select c.City from KPAYRMAIN.dbo.Customer c join AcHeadMaster a on a.CusCode=c.CusCode where c.CusName='HEAD HAZEL'"))
        Assert.Equal("SALEM|மரம்|SUNDRY DEBTORS|SBI 1001", Scalar("KPAYRMAIN", "select c.City+'|'+c.NameT+'|'+a.AcSubGroup+'|'+b.BankName+' '+b.BankAcNo from Customer c join " & TranDb & ".dbo.AcHeadMaster a on a.CusCode=c.CusCode join LinkAcBankDetails b on b.CusCode=c.CusCode and b.Active='Y' where c.CusName='HEAD HAZEL'"))
        Assert.Equal("Y|Y|4", Scalar("KPAYRMAIN", "select c.De+'|'+a.De+'|'+cast((select count(*) from LinkAcHead l where l.CusCode=c.CusCode) as varchar) from Customer c join " & TranDb & ".dbo.AcHeadMaster a on a.CusCode=c.CusCode where c.CusName='HEAD HOLLY'"))
    End Sub
    ''' <summary>Types Digits on the top-row keys into a password box that reads the keys, then Enter.</summary>
    Private Shared Sub Password(ByVal Box As Control, ByVal Digits As String)
        For Each D In Digits
            ' Each digit maps to its top-row key. For example, '7' (code 55) gives Keys.D0 + 7,
            ' which is Keys.D7.
            Press(Box, Keys.D0 + AscW(D) - 48)
        Next
        Press(Box, Keys.Enter)
    End Sub

    ''' <summary>Answers the open-file dialog with a 40x30 picture alone in a folder, under a name that is no picture's: Mono's dialog hangs stopping the thumbnails it makes of pictures.</summary>
    Private Sub OpenPicture(ByVal Dialog As OpenFileDialog)
        ' The folder lives under the program's folder. The handler is queued here, so this must be
        ' called before the click that opens the dialog.
        Dim Pick = IO.Directory.CreateDirectory(IO.Path.Combine(Program.Folder, "Pick")).FullName
        Using B As New Drawing.Bitmap(40, 30)
            B.Save(IO.Path.Combine(Pick, "photo.pic"), Drawing.Imaging.ImageFormat.Jpeg)
        End Using
        Dialog.InitialDirectory = Pick
        Ui.Dialogs.Enqueue(Sub(D)
                               ' The full path goes into the dialog's editable combo box, which
                               ' takes the file name, and Open accepts it.
                               D.Controls.OfType(Of ComboBox).First(Function(C) C.DropDownStyle = ComboBoxStyle.DropDown).Text = IO.Path.Combine(Pick, "photo.pic")
                               D.Controls.OfType(Of Button).First(Function(B) B.Text = "Open").PerformClick()
                           End Sub)
    End Sub

    <Fact>
    Public Sub OperatorAddsWithPhotosEditsSearchesAndKeepsMasterTimes()
        Ui.Messages.Clear()
        Ui.Run(Sub()
                   Click(Forms.MainForm.MnuOperator)
                   Dim F = Forms.frmOperator
                   Click(F.CmdAdd)
                   TypeInto(F.TxtLunchHrs, "45")
                   Ui.Answers.Enqueue("Yes")
                   ' The lunch hours are saved through CmdMaster after a Yes. Each later Add shows
                   ' them back as "45.00".
                   Click(F.CmdMaster)
                   For Each Staff In {"STAFF SAGE`56", "STAFF SORREL`78"}
                       Click(F.CmdAdd)
                       Assert.Equal("45.00", F.TxtLunchHrs.Text)
                       TypeInto(F.TxtOper_Name, Staff.Split("`"c)(0))
                       TypeInto(F.CboCity, "ERODE")
                       TypeInto(F.TxtAadharNo, "4321" & Staff.Split("`"c)(1))
                       TypeInto(F.TxtBankAcNo, "SB" & Staff.Split("`"c)(1))
                       TypeInto(F.TxtAddress1, "ST MARY'S ROAD")
                       For Each Box In {F.CboBranch, F.CboDepartment, F.CboDesignation}
                           Box.SelectedIndex = 0
                       Next
                       For Each K In {Keys.D1, Keys.D2, Keys.D3, Keys.D4, Keys.D5, Keys.Back}   ' 1234 with a typo put right
                           Press(F.TxtOper_Pass, K)
                       Next
                       ' The expected messages show 1234 refused twice as too weak for each staff,
                       ' once here and once by the next call, before the staff's two-digit
                       ' password is typed.
                       Press(F.TxtOper_Pass, Keys.Enter)
                       Password(F.TxtOper_Pass, "1234")
                       Password(F.TxtOper_Pass, Staff.Split("`"c)(1))
                       If Staff.StartsWith("STAFF SAGE") Then
                           ' The first staff takes a camera snap and the second a file picture.
                           ' Only the file picture's 40x30 size is checked later.
                           Click(F.cmdCamara)
                           Click(F.cmdSnap)
                       Else
                           OpenPicture(F.SKOpenFileDialog)
                           Click(F.cmdFile)
                       End If
                       Click(F.CmdSave)
                       ' The user password "9" is refused ("Sorry Invalid Password/User "). The
                       ' save goes through with 1234 after a Yes.
                       Password(F.TxtUser_Pass, "9")
                       Ui.Answers.Enqueue("Yes")
                       Password(F.TxtUser_Pass, "1234")
                   Next
                   Click(F.CmdView)
                   TypeInto(F.TxtOper_Name, "STAFF S")
                   Assert.Equal(2, F.cusflx.Items.Count)
                   ' Row 1 is STAFF SORREL, as the next assertion checks.
                   F.cusflx.Items(1).Selected = True
                   Press(F.cusflx, Keys.Enter)
                   Assert.Equal({"STAFF SORREL", "432178", "SB78"}, {F.TxtOper_Name.Text, F.TxtAadharNo.Text, F.TxtBankAcNo.Text})
                   Assert.Equal(New Drawing.Size(40, 30), F.PhotoPicture.Image.Size)
                   TypeInto(F.CboCity, "SALEM")
                   Click(F.CmdSave)
                   Ui.Answers.Enqueue("Yes")
                   ' The Yes answers "Already Picture Set Are You Replace", which comes before
                   ' "Edit Sucess" in the expected messages.
                   Password(F.TxtUser_Pass, "1234")
                   F.Close()
               End Sub)
        Assert.Equal({"Saved", "Password is Too Weak", "Password is Too Weak", "Sorry Invalid Password/User ", "Saved", "Password is Too Weak", "Password is Too Weak", "Sorry Invalid Password/User ", "Saved", "Already Picture Set Are You Replace", "Edit Sucess"}, Shown())
        ' The address with an apostrophe is kept in both Operator and its Customer row, linked by
        ' CusCode.
        Assert.Equal("ST MARY'S ROAD|ST MARY'S ROAD", Scalar("KPAYRMAIN", "select o.add1+'|'+c.add1 from Operator o join Customer c on c.CusCode=o.CusCode where o.OperName='STAFF SORREL'"))
        Assert.Equal("SALEM|45|STAFF SORREL|Y", Scalar("KPAYRMAIN", "select o.City+'|'+cast(cast(o.LunchHrs as int) as varchar)+'|'+c.CusName+'|'+d.De from Operator o join Customer c on c.CusCode=o.CusCode join OperDepartment d on d.Oper_Code=o.Oper_Code where o.OperName='STAFF SORREL' order by d.De desc"))
        For Each Staff In {"STAFF SAGE", "STAFF SORREL"}
            ' Pictpath holds a file name that must exist under Pictures/Staff in the program's
            ' folder.
            Assert.True(IO.File.Exists(IO.Path.Combine(Program.Folder, "Pictures", "Staff", CStr(Scalar("KPAYRMAIN", "select Pictpath from Operator where OperName='" & Staff & "'")))))
        Next
    End Sub
    <Fact>
    Public Sub OperatorReportShowsLiveStaffPrintsAndExportsToExcel()
        Dim Xls = IO.Path.Combine(Program.Folder, "operators.xls"), Printed As String = ""
        ' Mono's file dialog opens in the desktop folder when the folder it last used is gone.
        IO.Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory))
        Ui.Messages.Clear()
        Ui.Run(Sub()
                   Click(Forms.MainForm.MnuOperator)
                   Dim F = Forms.frmOperator
                   ' Per the prompt's own text, Yes picks live staff only.
                   Ui.Answers.Enqueue("Yes")
                   Click(F.CmdReport)
                   ' Grid row 0 is skipped, and column 3 of the other rows must include ADMIN.
                   Assert.Contains("ADMIN", Enumerable.Range(1, F.Msf.Rows.Count - 1).Select(Function(R) CStr(F.Msf(R, 3))))
                   Ui.Dialogs.Enqueue(Sub(D)
                                          ' The save dialog's empty combo box is the file-name
                                          ' box, and it gets the .xls path.
                                          D.Controls.OfType(Of ComboBox).First(Function(C) C.Text = "").Text = Xls
                                          D.Controls.OfType(Of Button).First(Function(B) B.Text = "Save").PerformClick()
                                      End Sub)
                   ' F4 exports to Excel. Any window titled "Excel" that it leaves open is then
                   ' closed.
                   Press(F.Msf, Keys.F4)
                   For Each W In Application.OpenForms.Cast(Of Form).Where(Function(X) X.Text = "Excel").ToList()
                       W.Close()
                   Next
                   ' One OK handler is queued for each of the two dialogs, in the order they open.
                   ' The preview handler after them records the document name and closes the
                   ' preview.
                   For Each Dialog In {"PageSetupDialog", "PrintDialog"}
                       Ui.Dialogs.Enqueue(Sub(D) D.Controls.OfType(Of Button).First(Function(B) B.Text = "OK").PerformClick())
                   Next
                   Ui.Dialogs.Enqueue(Sub(D)
                                          Printed = CType(D, PrintPreviewDialog).Document.DocumentName
                                          D.Close()
                                      End Sub)
                   Press(F.Msf, Keys.P)
                   ' Escape hides the report grid.
                   Press(F.Msf, Keys.Escape)
                   Assert.False(F.Msf.Visible)
                   F.Close()
               End Sub)
        Assert.Equal("OPERATOR REPORT", Printed)
        Assert.Equal({"LIVE Staff ONLY [YES]  Retired Staff ONLY [NO]  ALL STAFF [CANCEL] "}, Shown())
        Using S As New IO.FileStream(Xls, IO.FileMode.Open)
            ' The .xls file is read back with NPOI's HSSF reader. The sheet name and column 3 of
            ' the data rows are checked.
            Dim Sheet = New NPOI.HSSF.UserModel.HSSFWorkbook(S).GetSheetAt(0)
            Assert.Equal("OPERATORREPORT", Sheet.SheetName)
            Assert.Contains("ADMIN", Enumerable.Range(1, Sheet.LastRowNum).Select(Function(R) Sheet.GetRow(R).GetCell(3).ToString()))
        End Using
    End Sub
    ''' <summary>Picks the item of a look-up list whose code (after the backtick) is Code.</summary>
    Private Shared Sub Pick(ByVal Box As ComboBox, ByVal Code As Integer)
        ' For example, "X`93" gives 93. Without a backtick, InStr returns 0, so Val reads the
        ' whole text. First throws if no item matches.
        Box.SelectedItem = Box.Items.Cast(Of String).First(Function(S) Val(Mid(S, InStr(S, "`") + 1)) = Code)
    End Sub

    <Fact>
    Public Sub OperDepartmentMovesStaffToAnotherDepartmentAndDesignation()
        Using Con = Program.Connect("KPAYRMAIN")
            ' Seeds department and designation 93, plus two staff, each with one live
            ' OperDepartment row in department 1, designation 1 and branch 1.
            Call New SqlCommand("insert into Department (DepartmentCode,Department,Active) values (93,'STATUS DEPT','Y');insert into Designation (DesignationCode,Designation,Active) values (93,'STATUS DESG','Y');" &
                "insert into Operator (Oper_Code,OperName,Active,Retd,Branch,DepartmentCode,DesignationCode,JDate,De) values (931,'STATUS SELVI','Y','N',1,1,1,'2026-04-01','N'),(932,'STATUS SUDHA','Y','N',1,1,1,'2026-04-01','N');" &
                "insert into OperDepartment (Oper_Code,Branch,DepartmentCode,DesignationCode,Active,JDate,De) values (931,1,1,1,'Y','2026-04-01','N'),(932,1,1,1,'Y','2026-04-01','N')", Con).ExecuteNonQuery()
        End Using
        Ui.Messages.Clear()
        Ui.Run(Sub()
                   Click(Forms.MainForm.MnuOperDepartment)
                   Dim F = Forms.FrmOperDepartMent
                   For Each Staff In {"STATUS SELVI", "STATUS SUDHA"}
                       Click(F.CmdView)
                       TypeInto(F.TxtOper_Name, Staff)
                       F.cusflx.Items(0).Selected = True
                       Press(F.cusflx, Keys.Enter)
                       ' Each combo box gets F1, then a pick by code, then Enter. This moves both
                       ' staff to department and designation 93 in branch 1.
                       Press(F.CboDepartment, Keys.F1)
                       Pick(F.CboDepartment, 93)
                       Press(F.CboDepartment, Keys.Enter)
                       Press(F.CboDesignation, Keys.F1)
                       Pick(F.CboDesignation, 93)
                       Press(F.CboDesignation, Keys.Enter)
                       Press(F.CboBranch, Keys.F1)
                       Pick(F.CboBranch, 1)
                       Press(F.CboBranch, Keys.Enter)
                       ' The end date closes the old posting and also becomes the start date of
                       ' the new one, as the second query at the end shows.
                       F.DtpEndDate.Value = New Date(2026, 10, 1)
                       Press(F.DtpEndDate, Keys.Enter)
                       Password(F.TxtUser_Pass, "9")
                       Ui.Answers.Enqueue("Yes")
                       Press(F.TxtUser_Pass, Keys.D9) : F.CboBranch.Focus()   ' a stray key, then elsewhere: SAVE asks the password afresh
                       Click(F.lblSave) : Assert.Same(F.TxtUser_Pass, F.ActiveControl)
                       Press(F.TxtUser_Pass, Keys.D9) : Press(F.TxtUser_Pass, Keys.Back)   ' a typo put right with Backspace
                       Password(F.TxtUser_Pass, "1234")
                   Next
                   F.Close()
                   conset.VFrmOperDepartMent = False
               End Sub)
        ' Each staff gets one refusal for the password "9", then one successful edit.
        Assert.Equal({"Sorry Invalid Password/User ", "Edit Sucess", "Sorry Invalid Password/User ", "Edit Sucess"}, Shown())
        For Each Code In {931, 932}
            Assert.Equal("93|93|2", Scalar("KPAYRMAIN", "select cast(cast(DepartmentCode as int) as varchar)+'|'+cast(cast(DesignationCode as int) as varchar)+'|'+(select cast(count(*) as varchar) from OperDepartment where Oper_Code=o.Oper_Code) from Operator o where Oper_Code=" & Code))
            ' Style 103 formats dates as dd/mm/yyyy. The open row (EndDate null) is the new
            ' department 93 posting, and the closed row is the old department 1 posting.
            Assert.Equal("01/10/2026 93|01/10/2026 1", Scalar("KPAYRMAIN", "select (select convert(varchar,JDate,103)+' '+cast(cast(DepartmentCode as int) as varchar) from OperDepartment where Oper_Code=" & Code & " and EndDate is null)+'|'+(select convert(varchar,EndDate,103)+' '+cast(cast(DepartmentCode as int) as varchar) from OperDepartment where Oper_Code=" & Code & " and EndDate is not null)"))
        Next
    End Sub
    <Fact>
    Public Sub DriverMasterSavesDriversWithLicencePicturesListsAndEdits()
        Ui.Messages.Clear()
        Ui.Run(Sub()
                   Click(Forms.MainForm.MnuDriverMaster)
                   Dim F = Forms.FrmDriverMaster
                   For Each Driver In {"DRIVER DEVAN", "DRIVER DHANA"}
                       Click(F.CmdAdd)
                       TypeInto(F.TxtOper_Name, Driver)
                       ' Both drivers are first given D77. The second is refused with "This
                       ' AttnCode Already Exist", and the D78 typed at the end of the loop is the
                       ' code its save after the loop goes through with.
                       TypeInto(F.TxtAttnCode, "D77")
                       TypeInto(F.TxtLMV, "LMV " & Driver)
                       F.DtpLMV.Value = New Date(2030, 5, 31)
                       For Each Box In {F.CboBranch, F.CboDepartment, F.CboDesignation}
                           Box.SelectedIndex = 0
                       Next
                       If Driver = "DRIVER DEVAN" Then
                           ' The first driver takes both pictures by camera snap, which are
                           ' checked as 320x240 below. The second takes both from files.
                           Click(F.cmdCamara) : Click(F.cmdSnap)
                           Click(F.CmdJewelCamara) : Click(F.CmdJewelSnap)
                       Else
                           For Each Button In {F.cmdFile, F.CmdJewelFile}
                               OpenPicture(F.SKOpenFileDialog)
                               Click(Button)
                           Next
                       End If
                       Password(F.TxtUser_Pass, "9")
                       Ui.Answers.Enqueue("Yes")
                       Password(F.TxtUser_Pass, "1234")
                       TypeInto(F.TxtAttnCode, "D78")
                   Next
                   Ui.Answers.Enqueue("Yes")
                   Password(F.TxtUser_Pass, "1234")
                   Click(F.CmdView)
                   TypeInto(F.TxtOper_Name, "DRIVER D")
                   Assert.Equal(2, F.cusflx.Items.Count)
                   F.cusflx.Items(0).Selected = True
                   Press(F.cusflx, Keys.Enter)
                   Assert.Equal("LMV DRIVER DEVAN", F.TxtLMV.Text)
                   ' Each camera snap keeps a 320x240 size for both the photo and the licence
                   ' picture.
                   Assert.Equal({New Drawing.Size(320, 240), New Drawing.Size(320, 240)}, {F.PhotoPicture.Image.Size, F.PhotoPictureJewels.Image.Size})
                   TypeInto(F.TxtLMV, "LMV RENEWED")
                   ' One Yes covers the two replace-picture questions and the save in the expected
                   ' messages.
                   Ui.Answers.Enqueue("Yes")
                   Press(F.TxtUser_Pass, Keys.D9) : Press(F.TxtUser_Pass, Keys.Back)   ' a typo put right with Backspace
                   Password(F.TxtUser_Pass, "1234")
                   F.Close()
                   conset.VFrmDriverMaster = False
               End Sub)
        Assert.Equal({"Sorry Invalid Password/User ", "Saved", "Sorry Invalid Password/User ", "This AttnCode Already Exist", "Saved", "Already Picture Set Are You Replace", "Already License Picture Set Are You Replace", "Edit Sucess"}, Shown())
        Assert.Equal("LMV RENEWED|31/05/2030|DRIVER|DRIVER DEVAN", Scalar("KPAYRMAIN", "select o.LMV+'|'+convert(varchar,o.LMVDate,103)+'|'+o.OperType+'|'+c.CusName from Operator o join Customer c on c.CusCode=o.CusCode where o.OperName='DRIVER DEVAN'"))
        For Each Name In {"DRIVER DEVAN", "DRIVER DHANA"}
            Assert.True(IO.File.Exists(IO.Path.Combine(Program.Folder, "Pictures", "Staff", CStr(Scalar("KPAYRMAIN", "select LicensePath from Operator where OperName='" & Name & "'")))))
            ' Each driver has exactly one live OperDepartment row.
            Assert.Equal(1, CInt(Scalar("KPAYRMAIN", "select count(*) from OperDepartment d join Operator o on o.Oper_Code=d.Oper_Code where o.OperName='" & Name & "' and d.De='N'")))
        Next
    End Sub
    <Fact>
    Public Sub DriverMasterStartsAtCodeOneWhenTheCodeCounterIsBlank()
        Dim Code = ""
        WithBlankCounter("Operator", Sub()
                                         Click(Forms.MainForm.MnuDriverMaster)
                                         Click(Forms.FrmDriverMaster.CmdAdd)
                                         ' The code shown by Add is read while the counter is
                                         ' blank. It must be "1".
                                         Code = Forms.FrmDriverMaster.TxtOper_Code.Text
                                         Forms.FrmDriverMaster.Close()
                                         conset.VFrmDriverMaster = False
                                     End Sub)
        Assert.Equal("1", Code)
    End Sub
    ' Runs Job on the UI thread with the Code table's counter column blank, then puts the counter back.
    Private Sub WithBlankCounter(ByVal Column As String, ByVal Job As Action)
        ' The counter is kept so the Finally block can put it back.
        Dim Counter = Scalar("KPAYRMAIN", "select " & Column & " from Code")
        Scalar("KPAYRMAIN", "update Code set " & Column & "=NULL")
        Try
            Ui.Run(Job)
        Finally
            Using Con = Program.Connect("KPAYRMAIN")
                Dim Cmd As New SqlCommand("update Code set " & Column & "=@Counter", Con)
                ' The saved value goes back in as a parameter, whatever it was.
                Cmd.Parameters.AddWithValue("@Counter", Counter)
                Cmd.ExecuteNonQuery()
            End Using
        End Try
    End Sub
    <Fact>
    Public Sub CustomerFormSavesOnABlankCodeCounterAndKeepsAFamilyRowWithABadBirthDate()
        Ui.Messages.Clear()
        WithBlankCounter("cuscode", Sub()
                                        Click(Forms.MainForm.MnuCustomer)
                                        Dim F = Forms.frmCustomerForm
                                        Click(F.CmdAdd)
                                        TypeInto(F.TxtName, "KIN CHESTNUT")
                                        Press(F.chkSms, Keys.Escape)
                                        TypeInto(F.cbomember, "SON")
                                        TypeInto(F.TxtChildName, "CHESTNUT SON")
                                        ' The impossible birth date does not stop the save. The
                                        ' family row is still stored with its relation and blood
                                        ' group.
                                        TypeInto(F.DtpChildDob, "31-02-1990")   ' left without Enter, which would refuse it
                                        TypeInto(F.CboBloodGroup, "B+")
                                        Press(F.DtpWeddingDate, Keys.Enter)
                                        Ui.Answers.Enqueue("Yes")
                                        Click(F.CmdSave)
                                        F.Close()
                                        conset.VfrmCustomerForm = False
                                    End Sub)
        Assert.Equal({"Saved Customer code #"}, Shown())
        Assert.Equal("SON|B+", Scalar("KPAYRMAIN", "select d.Person+'|'+d.BloodGroup from CustomerDetails d join Customer c on d.CusCode=c.CusCode where c.CusName='KIN CHESTNUT'"))
    End Sub
    <Fact>
    Public Sub StaffDetailsOpensFromItsMenuOnce()
        Ui.Run(Sub()
                   Click(Forms.MainForm.MnuStaffDetails)
                   Dim F = Forms.FrmStaffDetails
                   Assert.True(F.Visible)
                   ' A second click on the menu item must not open a second copy of the form.
                   Click(Forms.MainForm.MnuStaffDetails)
                   Assert.Equal(1, Application.OpenForms.OfType(Of FrmStaffDetails).Count())
                   F.Close()
                   conset.VFrmStaffDetails = False
               End Sub)
    End Sub
    <Fact>
    Public Sub AcMasterKeepsTheOpeningBalanceOfCompanySRR06()
        Ui.Messages.Clear()
        ' compcode is global state in conset, so its value is restored in Finally even if the run
        ' fails.
        Dim Company = conset.compcode
        Try
            conset.compcode = "SRR06"
            Ui.Run(Sub()
                       Click(Forms.MainForm.MnuAcBankDetails)
                       Dim F = Forms.FrmAcMaster
                       ' With compcode SRR06, the opening-balance box is shown.
                       Assert.True(F.TxtOpening.Visible)
                       Click(F.CmdAdd)
                       TypeInto(F.CboGroup, "ASSETS")
                       TypeInto(F.TxtName, "HEAD OPAL")
                       F.CboProject.Items(0).Checked = True
                       F.LstBranch.Items(0).Checked = True
                       TypeInto(F.TxtOpening, "500")
                       TypeInto(F.CboOpeningType, "DEBIT")
                       Ui.Answers.Enqueue("Yes")
                       Click(F.CmdSave)
                       TypeInto(F.TxtName, "HEAD OP")
                       F.cusflx.Items(0).Selected = True
                       Press(F.cusflx, Keys.Enter)
                       Assert.Equal("500|DEBIT", F.TxtOpening.Text & "|" & F.CboOpeningType.Text)
                       ' Changing 500 DEBIT to 700 CREDIT keeps the old row marked De='Y' ("I
                       ' 500.00") and adds a live one ("R 700.00 N"), per the final query.
                       TypeInto(F.TxtOpening, "700")
                       TypeInto(F.CboOpeningType, "CREDIT")
                       Ui.Answers.Enqueue("Yes")
                       Click(F.CmdSave)
                       F.Close()
                       conset.VFrmAcMaster = False
                   End Sub)
        Finally
            conset.compcode = Company
        End Try
        Assert.Equal({"Saved Customer Code #", "Edit Sucess"}, Shown())
        Assert.Equal("I 500.00 Y|R 700.00 N", Scalar(TranDb, "select (select RecIss+' '+cast(Amount as varchar)+' '+De from OpeningBal where CusCode=c.CusCode and De='Y')+'|'+(select RecIss+' '+cast(Amount as varchar)+' '+De from OpeningBal where CusCode=c.CusCode and De='N') from KPAYRMAIN.dbo.Customer c where c.CusName='HEAD OPAL'"))
    End Sub
    <Fact>
    Public Sub MastersRefuseNamesAndShortNamesThatExist()
        Using Con = Program.Connect("KPAYRMAIN")
            ' Seeds a customer with the short name DSH and an agent, so each form meets an
            ' existing name.
            Call New SqlCommand("insert into Customer (CusCode,CusName,Oper_ShName,De) values (9301,'DUP DAISY','DSH','N');insert into AgentMaster (AgentCode,AgentName,De) values (9302,'DUP DAHLIA','N')", Con).ExecuteNonQuery()
        End Using
        Ui.Messages.Clear()
        Ui.Run(Sub()
                   Click(Forms.MainForm.MnuCustomer)
                   Click(Forms.frmCustomerForm.CmdAdd)
                   TypeInto(Forms.frmCustomerForm.TxtName, "DUP DAISY")
                   Press(Forms.frmCustomerForm.TxtName, Keys.Enter)
                   ' A refused name keeps the focus in the name box.
                   Assert.True(Forms.frmCustomerForm.TxtName.Focused)
                   Forms.frmCustomerForm.Close()
                   conset.VfrmCustomerForm = False
                   Click(Forms.MainForm.MnuAgentMaster)
                   Click(Forms.FrmAgentMaster.CmdAdd)
                   TypeInto(Forms.FrmAgentMaster.TxtName, "DUP DAHLIA")
                   Press(Forms.FrmAgentMaster.TxtName, Keys.Enter)
                   Forms.FrmAgentMaster.Close()
                   conset.VfrmAgentMaster = False
                   Click(Forms.MainForm.MnuOperator)
                   Click(Forms.frmOperator.CmdAdd)
                   TypeInto(Forms.frmOperator.TxtShName, "DSH")
                   Press(Forms.frmOperator.TxtShName, Keys.Enter)
                   Forms.frmOperator.Close()
               End Sub)
        ' The raw message list is compared, not Shown.
        Assert.Equal({"Party_Name Already Exists", "AgentMaster Name Already Exists Do You Accept", "This ShortName Already Exist"}, Ui.Messages.ToArray())
    End Sub
End Class
