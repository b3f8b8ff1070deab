' The start and the utilities: MainForm's menus, recent views, CLEAR and YEAR SELECTION, conset's helpers, the login
' screen (frmRENVARA, behind its licence check), the address reports, authentication, backup, log release, help,
' find, pending messages and the SMS sender.
Imports System.Data.SqlClient
Imports System.IO
Imports System.Reflection
Imports ALLABEX

<Collection("Program")>
Public Class StartAndUtilityTests
    Private ReadOnly Program As ProgramFixture

    ''' <summary>
    ''' xUnit builds a new instance of this class for each test and passes in the collection's
    ''' shared fixture. Every test in the "Program" collection therefore works on the same running
    ''' program and the same databases, so rows a test inserts stay visible to the tests that run
    ''' after it.
    ''' </summary>
    Public Sub New(ByVal Fixture As ProgramFixture)
        Program = Fixture
        ' Starts from a clean screen whatever an earlier failure left: no queued answers, no open file 1, no open form.
        Ui.Answers.Clear() : Ui.Dialogs.Clear()
        ' Only forms with an MdiParent are closed. The main form and top-level windows such as the
        ' login screen stay open, because later tests reuse them through their default instances.
        Ui.Run(Sub()
                   conset.SKFileClose(1)
                   For Each F In Shown().Where(Function(X) X.MdiParent IsNot Nothing).ToList()
                       F.Close()
                   Next
               End Sub)
    End Sub

    ''' <summary>
    ''' Opens a fresh connection to the named database for each call and returns the first column of
    ''' the first row, or Nothing when the statement returns no rows (inserts, updates, deletes). A
    ''' count(*) comes back as a boxed Integer, so Assert.Equal(1, Sql(...)) compares Integer with
    ''' Integer.
    ''' </summary>
    Private Function Sql(ByVal Db As String, ByVal Text As String) As Object
        Using Con = Program.Connect(Db)
            Return New SqlCommand(Text, Con).ExecuteScalar()
        End Using
    End Function

    ''' <summary>
    ''' Walks the menu tree depth first and yields only leaf items, in menu order. Parent items are
    ''' never yielded; their children are. Separator items, whose Text is "-", are dropped.
    ''' </summary>
    Private Shared Iterator Function Leaves(ByVal Items As Menu.MenuItemCollection) As IEnumerable(Of MenuItem)
        For Each Item As MenuItem In Items
            If Item.IsParent Then
                For Each Leaf In Leaves(Item.MenuItems)
                    Yield Leaf
                Next
            ElseIf Item.Text <> "-" Then
                Yield Item
            End If
        Next
    End Function

    ''' <summary>
    ''' Takes a snapshot list of the visible open forms. Tests compare a snapshot taken before an
    ''' action with one taken after, so only forms the action made visible count as opened.
    ''' </summary>
    Private Shared Function Shown() As List(Of Form)
        Return Application.OpenForms.Cast(Of Form).Where(Function(F) F.Visible).ToList()
    End Function

    ''' <summary>Runs Work and then puts back the open flags and the menu items' visibility as they were.</summary>
    Private Shared Sub KeepState(ByVal Work As Action)
        ' Each flag is read with GetValue(Nothing), as a shared field, so it can be written back
        ' the same way in the Finally block below.
        Dim Flags = OpenFlags().ToDictionary(Function(F) F, Function(F) F.GetValue(Nothing))
        ' The explicit stack collects every MenuItem at every depth, parents included, unlike
        ' Leaves. This lets the visibility of whole submenus be restored, not just of their
        ' leaves.
        Dim Items As New List(Of MenuItem), Stack As New Stack(Of Menu)({Forms.MainForm.SKMainMenu})
        Do While Stack.Count > 0
            For Each Item As MenuItem In Stack.Pop().MenuItems
                Items.Add(Item) : Stack.Push(Item)
            Next
        Loop
        ' The keys are the MenuItem objects themselves, so restoring writes back to the very items
        ' that were read, whatever their text or tag.
        Dim Visible = Items.ToDictionary(Function(I) I, Function(I) I.Visible)
        Try
            Work()
        Finally
            For Each F In Flags : F.Key.SetValue(Nothing, F.Value) : Next
            For Each I In Visible : I.Key.Visible = I.Value : Next
            ' StrMenuName is cleared rather than restored, so it is always "" after KeepState,
            ' whatever it held before.
            conset.StrMenuName = ""
        End Try
    End Sub

    ''' <summary>conset's open flags (VFrmSMS...): True while their form is open.</summary>
    Private Shared Function OpenFlags() As IEnumerable(Of FieldInfo)
        ' Selection is by type and name only: any public Boolean field of conset whose name starts
        ' with "V" is treated as an open flag.
        Return GetType(conset).GetFields().Where(Function(F) F.FieldType Is GetType(Boolean) AndAlso F.Name.StartsWith("V"))
    End Function

    ''' <summary>
    ''' Except compares forms by reference, so only forms that were not visible in Before are
    ''' closed, even when they share a type with one already open.
    ''' </summary>
    Private Shared Sub CloseNew(ByVal Before As List(Of Form))
        For Each F In Shown().Except(Before).ToList()
            F.Close()
        Next
    End Sub

    <Fact>
    Public Sub EachMenuItemOpensItsFormAndLogsTheView()
        ' Items whose Tag is listed are never clicked here. MnuClear, MnuYearSelect, MnuPrevious
        ' and MnuNext are exercised by their own tests further down.
        Dim Skip = {"MnuExit", "MnuLogin", "MnuClear", "MnuYearSelect", "MnuGreetings", "MnuPrevious", "MnuNext", "MnuCollectionMaster", "MnuRelease", "MnuHelpFile"}
        ' For these tags the expected outcome is a message, not a form. The assertion only needs
        ' the text to appear somewhere in the messages joined with "|".
        Dim Says As New Dictionary(Of String, String) From {{"MnuSetup", "SKDATASETUP.EXE  File Not Found"}, {"MnuCalculator", "FILE NOT FOUND"}, {"MnuBranch", "No This is HeadOffice"}}
        Dim Clicked As New List(Of String), Problems As New List(Of String), Failures As New List(Of String)
        ' Exceptions that reach Application.ThreadException are collected rather than stopping the
        ' run. This lets one broken item be reported together with all the others.
        Dim Failed As Threading.ThreadExceptionEventHandler = Sub(S, E) Failures.Add(E.Exception.Message)
        Ui.Run(Sub()
                   AddHandler Application.ThreadException, Failed
                   For Each F In OpenFlags() ' no form is open now, so no flag stays set
                       F.SetValue(Nothing, False)
                   Next
                   ' The tag is read with CStr, so an item without a Tag becomes "" and is still
                   ' clicked. Each click runs inside KeepState, so flags and menu visibility
                   ' changed by one form are put back before the next item.
                   For Each Item In Leaves(Forms.MainForm.SKMainMenu.MenuItems).Where(Function(I) Not Skip.Contains(CStr(I.Tag))).ToList()
                       KeepState(Sub()
                                     Dim Before = Shown()
                                     Ui.Messages.Clear() : Failures.Clear()
                                     Click(Item)
                                     Dim Opened = Shown().Except(Before).Select(Function(F) F.GetType().Name).ToList()
                                     If Says.ContainsKey(CStr(Item.Tag)) Then
                                         Assert.Contains(Says(CStr(Item.Tag)), String.Join("|", Ui.Messages))
                                     Else
                                         ' The rule for an ordinary item is exactly one new
                                         ' visible form and no message. Breaking it is recorded
                                         ' rather than asserted, so a single run reports every bad
                                         ' item. For example, an item that opened two forms would
                                         ' add "MnuX opened [A,B] said []".
                                         If Not (Opened.Count = 1 AndAlso Ui.Messages.Count = 0) Then Problems.Add(Item.Tag & " opened [" & String.Join(",", Opened) & "] said [" & String.Join("|", Ui.Messages) & "]")
                                         Clicked.Add(CStr(Item.Tag))
                                     End If
                                     CloseNew(Before)
                                     Dim Left = Shown().Except(Before).Select(Function(F) F.GetType().Name).ToList()
                                     ' After CloseNew, none of the item's forms may still be
                                     ' visible, and no exception may have surfaced during the
                                     ' click or the close.
                                     If Not (Left.Count = 0 AndAlso Failures.Count = 0) Then Problems.Add(Item.Tag & " left [" & String.Join(",", Left) & "] failed [" & String.Join("|", Failures) & "]")
                                 End Sub)
                   Next
                   RemoveHandler Application.ThreadException, Failed
               End Sub)
        Assert.True(Problems.Count = 0, String.Join(vbLf, Problems))
        ' Only items outside Says are counted. More than 60 clicks guards against Leaves or the
        ' Skip list quietly leaving most of the menu unchecked.
        Assert.True(Clicked.Count > 60)
        ' Opening a view logs it in ViewMaster for node '0001'. Exactly one row for each of these
        ' two names shows the view is logged once per click, not once per form event.
        Assert.Equal(1, Sql("KPAYRMAIN", "select count(*) from ViewMaster where Node_Id='0001' and ViewName='MnuSMS'"))
        Assert.Equal(1, Sql("KPAYRMAIN", "select count(*) from ViewMaster where Node_Id='0001' and ViewName='MnuPersonalDetails'"))
    End Sub

    <Fact>
    Public Sub ClearReconnectsAndRewritesTheYearFile()
        Dim YearFile = Path.Combine(Program.Folder, "year.txt")
        Ui.Run(Sub()
                   ' TranCon is closed first, so the assertions below can tell whether CLEAR
                   ' reopened it.
                   conset.TranCon.Close()
                   ' Appending "R8" to the "Setup file :" line lets the final check prove that
                   ' CLEAR rewrites the whole file instead of keeping its old content.
                   File.WriteAllText(YearFile, File.ReadAllText(YearFile).Replace("Setup file :", "Setup file :R8"))
                   Click(Forms.MainForm.MnuClear)
                   ' Without a "Yes" enqueued, the first CLEAR leaves the connection closed. Only
                   ' the second click, after "Yes" is enqueued, reopens it.
                   Assert.Equal(ConnectionState.Closed, conset.TranCon.State)
                   Ui.Answers.Enqueue("Yes")
                   Click(Forms.MainForm.MnuClear)
                   Assert.Equal(ConnectionState.Open, conset.TranCon.State)
               End Sub)
        ' The financial year starts in April. From April to December it is the current calendar
        ' year; from January to March it is the previous one. On 15 Feb 2025, for example,
        ' FirstYear is 2024, so the file must read 01/Apr/2024 and 31/Mar/2025.
        Dim FirstYear = If(Today.Month > 3, Today.Year, Today.Year - 1)
        ' The rewritten file has exactly three lines, and the Setup file line is back to empty,
        ' without the "R8" added above.
        Assert.Equal({"From Date  :01/Apr/" & FirstYear, "To Date    :31/Mar/" & (FirstYear + 1), "Setup file :"}, File.ReadAllLines(YearFile))
        ' A bad date in the year file fails that start, but leaves the file closed for the next one.
        Dim Good = File.ReadAllText(YearFile)
        Ui.Run(Sub()
                   File.WriteAllText(YearFile, Good.Replace("From Date  :01/Apr/", "From Date  :R8/Apr/"))
                   Assert.ThrowsAny(Of Exception)(Sub() conset.consett(False))
                   ' The good text is written back before the second consett(False). That call
                   ' succeeding, rather than throwing as the first did, is what shows the failed
                   ' start left year.txt free to read again.
                   File.WriteAllText(YearFile, Good)
                   conset.consett(False)
               End Sub)
    End Sub

    <Fact>
    Public Sub ConsetHelpersReadSettingsFillListsAndCheckRights()
        ' Seeds a parameter row, two active operators (83 and 84), and one SecurityMast row for
        ' operator 83 on control SK7: visible 'Y' but access 'N'. Operator 84 has no security row
        ' at all.
        Sql("KPAYRMAIN", "insert into ParamControl (ParamCode,ParamLong,ParamText) values ('R8LIMIT',25,'R8 TEXT'); insert into Operator (Oper_Code,OperName,Active) values (83,'R8CASHIER','Y'),(84,'R8AUDITOR','Y'); insert into SecurityMast (Oper_Code,ControlCode,Visible,Access,Active) values (83,'SK7','Y','N','Y')")
        Ui.Run(Sub()
                   Ui.Messages.Clear()
                   ' The value goes through Val, so only its number matters, not how the ParamLong
                   ' column is formatted when read back as text.
                   Assert.Equal("25", Val(conset.SKPARAMCONTROL("R8LIMIT", "ParamLong")).ToString())
                   Assert.Equal("R8 TEXT", conset.SKPARAMCONTROL("R8LIMIT", "PARAMTEXT"))
                   ' An unknown parameter code yields "" rather than Nothing.
                   Assert.Equal("", conset.SKPARAMCONTROL("R8MISSING", "PARAMTEXT"))
                   ' After two reads of R8LIMIT, the table still holds a single row for that code.
                   Assert.Equal(1, New SqlCommand("select count(*) from ParamControl where ParamCode='R8LIMIT'", conset.MainCon).ExecuteScalar())
                   ' SKCREATE returns True when the statement runs. The select-into creates
                   ' R8Scratch in MainCon's database, holding operators 83 and 84.
                   Assert.True(conset.SKCREATE("select Oper_Code,OperName into R8Scratch from Operator where Oper_Code in (83,84)", conset.MainCon))
                   ' With an empty alias, FetchCol gives the column names comma-joined. With alias
                   ' "O", each name is prefixed with "O.". Both calls pass MainCon but different
                   ' last arguments (1 and 0).
                   Assert.Equal("Oper_Code,OperName", conset.FetchCol("R8Scratch", "", conset.MainCon, 1))
                   Assert.Equal("O.Oper_Code,O.OperName", conset.FetchCol("R8Scratch", "O", conset.MainCon, 0))
                   ' Passing "all" puts an upper-cased "ALL" entry first. Each row then becomes
                   ' Name padded by LSet to 100 characters, a backtick, and Code. For example,
                   ' "R8AUDITOR" plus 91 spaces plus "`84". The order follows the query's order
                   ' by.
                   Dim Combo = conset.FillComboBox(New ComboBox, "select OperName Name,Oper_Code Code from R8Scratch order by OperName", conset.MainCon, "all")
                   Assert.Equal({"ALL", LSet("R8AUDITOR", 100) & "`84", LSet("R8CASHIER", 100) & "`83"}, Combo.Items.Cast(Of String))
                   ' FillComboBox1 with an empty extra entry and flag 1 gives Name`Code without
                   ' padding and without an "ALL" line.
                   Combo = conset.FillComboBox1(New ComboBox, "select OperName Name,Oper_Code Code from R8Scratch order by OperName", conset.MainCon, "", 1)
                   Assert.Equal({"R8AUDITOR`84", "R8CASHIER`83"}, Combo.Items.Cast(Of String))
                   ' GetRecord is True when the query returns at least one row. The count that
                   ' follows shows that reading left R8Scratch unchanged at two rows.
                   Assert.True(conset.GetRecord("select * from R8Scratch where Oper_Code=84", conset.MainCon))
                   Assert.Equal(2, New SqlCommand("select count(*) from R8Scratch", conset.MainCon).ExecuteScalar())
                   ' SKCLEAR removes the table itself, not just its rows: sysobjects no longer has
                   ' an R8Scratch entry afterwards.
                   conset.SKCLEAR("R8Scratch", conset.MainCon)
                   Assert.False(conset.GetRecord("select * from sysobjects where name='R8Scratch'", conset.MainCon))
                   ' A failing statement makes SKCREATE return False and report SQL Server's error
                   ' text. Single() also proves that no earlier call in this block produced a
                   ' message.
                   Assert.False(conset.SKCREATE("insert into R8Scratch (Oper_Code) values (1)", conset.MainCon))
                   Assert.StartsWith("Invalid object name 'R8Scratch'", Ui.Messages.Single())
                   ' SKDate accepts dd/MM/yyyy with a two-digit day and month and stores the date
                   ' in chkdate. The literal #3/5/2024# is month first, so "05/03/2024" gives 5
                   ' March 2024.
                   Assert.True(conset.SKDate("05/03/2024"))
                   Assert.Equal(#3/5/2024#, conset.chkdate)
                   ' An impossible day (31 February) and unpadded parts ("5/3/2024") are both
                   ' rejected.
                   Assert.False(conset.SKDate("31/02/2024") OrElse conset.SKDate("5/3/2024"))
                   ' A month of 13 makes SKDateReturn give "" instead of a date string.
                   Assert.Equal("", conset.SKDateReturn("05/13/2024"))
                   ' SKDateMachineCap reads its eight digits month first: "03052024" is 03, 05,
                   ' 2024, giving 5 March 2024, the same date SKDate read from "05/03/2024".
                   Assert.True(conset.SKDateMachineCap("03052024") AndAlso conset.chkdate = #3/5/2024#)
                   Assert.True(conset.SKDateMachineNew1("2024-12-31") AndAlso conset.chkdate = #12/31/2024#)
                   ' Operator 1, the ADMIN login, gets access to SK7. Operator 83 is denied by its
                   ' Access 'N' row, yet SK7 is still visible to it through Visible 'Y'. Operator
                   ' 84, with no row, cannot see it.
                   Assert.True(conset.SKAccess("SK7", 1))
                   Assert.False(conset.SKAccess("SK7", 83))
                   Assert.True(conset.SKVisible("SK7", 83))
                   Assert.False(conset.SKVisible("SK7", 84))
                   ' A retried query that fails again asks again.
                   Ui.Messages.Clear() : Ui.Answers.Enqueue("Yes")
                   conset.SKPARAMCONTROL("R8LIMIT", "R8NOCOLUMN")
                   Ui.Answers.Enqueue("Yes")
                   Assert.Null(conset.SKDATA("select R8NoColumn from Operator", conset.MainCon))
                   ' A SKDATA query that still fails after the retry returns Nothing. Both failing
                   ' calls together leave four messages.
                   Assert.Equal(4, Ui.Messages.Count)
               End Sub)
    End Sub

    ''' <summary>frmRENVARA as MainForm's Load leaves it shown, but without its own Load: that runs the licence check,
    ''' which refuses this machine and ends the program.</summary>
    Friend Shared Function LoginScreen() As frmRENVARA
        ' Forms.frmRENVARA is the default instance, so every test and the program itself share
        ' this one login screen.
        Dim F = Forms.frmRENVARA
        If Not F.Visible Then
            ' The Load handler must be removed before Show, because Show is what raises Load the
            ' first time. The delegate is bound to this form instance and its frmRENVARA_Load
            ' method, which is what RemoveEventHandler needs in order to find the attached one. A
            ' screen that is already visible is returned as it is.
            GetType(Form).GetEvent("Load").RemoveEventHandler(F, [Delegate].CreateDelegate(GetType(EventHandler), F, "frmRENVARA_Load"))
            F.Show()
        End If
        Return F
    End Function

    <Fact>
    Public Sub YearSelectionSwitchesTheYearDatabases()
        Dim FirstYear = If(Today.Month > 3, Today.Year, Today.Year - 1), Prior = FirstYear - 1
        ' Builds the year suffix from the last two digits of both calendar years. For example,
        ' Years(2024) is "2425", giving database names like KPAYR2425.
        Dim Years = Function(Y As Integer) Right(CStr(Y), 2) & Right(CStr(Y + 1), 2)
        For Each Db In {"KPAYR", "KPAYRBK", "KPAYRRep"}
            ' Each prior-year database is created only if sysdatabases lacks it. The year switch
            ' then has real targets, and a rerun does not fail on CREATE DATABASE.
            If Sql("master", "select count(*) from sysdatabases where name='" & Db & Years(Prior) & "'") = 0 Then Sql("master", "CREATE DATABASE " & Db & Years(Prior))
        Next
        ' Two active years are offered: the prior one, whose databases were just ensured, and
        ' 2019-20, for which this test creates none. Only the first is expected to switch
        ' successfully.
        Sql("KPAYRMAIN", "insert into sksunyear (FromDate,ToDate,Active) values ('" & Prior & "-04-01','" & FirstYear & "-03-31','Y'),('2019-04-01','2020-03-31','Y')")
        Dim Pick = Sub(Y As Integer)
                       Dim F = LoginScreen()
                       Click(Forms.MainForm.MnuYearSelect)
                       ' Rows are found by their second column, the "01/Apr/yyyy" start date.
                       ' First() throws if the list does not offer that year.
                       F.LSTYEAR.Items.Cast(Of ListViewItem).First(Function(I) I.SubItems(1).Text = "01/Apr/" & Y).Selected = True
                       Ui.Messages.Clear()
                       Click(F.cmdyearselect)
                   End Sub
        Ui.Run(Sub()
                   Dim F = LoginScreen()
                   Click(Forms.MainForm.MnuYearSelect)
                   ' This press comes before any row is picked. Its messages do not count, because
                   ' Pick clears them before its own press.
                   Click(F.cmdyearselect)
                   Pick(Prior)
                   Assert.Equal({"Year Selection Success"}, Ui.Messages)
                   Assert.Equal("KPAYR" & Years(Prior), conset.TRANDB)
                   ' After the switch, TRANDB names the prior-year transaction database, and
                   ' BackCon is left open.
                   Assert.Equal(ConnectionState.Open, conset.BackCon.State)
                   Pick(2019)
                   ' Last() is used because the 2019 attempt may show other messages before its
                   ' final one.
                   Assert.Equal("Failure This Selection", Ui.Messages.Last())
                   Pick(FirstYear)
                   Assert.Equal({"Year Selection Success"}, Ui.Messages)
                   Assert.Equal("KPAYR" & Years(FirstYear), conset.TRANDB)
                   Assert.Equal("KPAYRBK" & Years(FirstYear), conset.BackCon.Database)
               End Sub)
        ' Switching back to the current year rewrites year.txt as well, so later tests start from
        ' the current year.
        Assert.Equal("From Date  :01/Apr/" & FirstYear, File.ReadAllLines(Path.Combine(Program.Folder, "year.txt"))(0))
    End Sub

    ''' <summary>Types Digits on the top-row keys of a password box, which keeps what it reads, not the box's text.</summary>
    Friend Shared Sub TypeKeys(ByVal Box As Control, ByVal Digits As String)
        For Each D In Digits
            ' Keys.D0 to Keys.D9 are consecutive values, so Keys.D0 + 7 is Keys.D7. Any character
            ' that is not a digit has Val 0 and presses D0.
            Press(Box, CType(Keys.D0 + Val(D), Keys))
        Next
    End Sub

    <Fact>
    Public Sub LoginChecksThePasswordLogsInAndLocksTheOperator()
        ' Counts the existing LOGIN rows for operator 1 on node '0001', so the check after the run
        ' can expect exactly one more.
        Dim Logins = "select count(*) from OperatorLog where Oper_Code=1 and Remarks='LOGIN' and InOut='I' and Node_Id='0001'", Before = Sql("KPAYRMAIN", Logins)
        ' The operator starts unlocked, so the test can see the login itself set Lok to 'Y'.
        Sql("KPAYRMAIN", "update Operator set Lok='' where Oper_Code=1")
        Ui.Run(Sub() KeepState(Sub()
                                   Dim F = LoginScreen()
                                   Ui.Messages.Clear()
                                   TypeInto(F.cbouser, "ADMIN")
                                   Press(F.cbouser, Keys.Enter)
                                   TypeKeys(F.txtpassword, "9999")
                                   Press(F.txtpassword, Keys.Enter)
                                   Assert.Equal({"Sorry Invalid Password"}, Ui.Messages)
                                   ' The box keeps the keys it reads: "1", "9", Backspace leaves
                                   ' "1", then "2", "3", "4" make "1234".
                                   TypeKeys(F.txtpassword, "19") : Press(F.txtpassword, Keys.Back) : TypeKeys(F.txtpassword, "234")   ' a typo put right with Backspace
                                   ' Tab on the login and exit buttons must not submit. The panel
                                   ' staying visible shows that only Enter in the password box
                                   ' logs in.
                                   Press(F.cmdlogin, Keys.Tab) : Press(F.cmdexit, Keys.Tab)
                                   Assert.True(F.panellogin.Visible)
                                   Press(F.txtpassword, Keys.Enter)
                                   ' The count is still 1, the earlier "Sorry Invalid Password",
                                   ' so a successful login adds no message.
                                   Assert.Equal(1, Ui.Messages.Count)
                                   Assert.False(F.panellogin.Visible)
                                   Assert.Equal("ADMIN", F.LBLUSERNAME.Text)
                                   Assert.True(Forms.MainForm.Timer1.Enabled)
                                   ' The clock is stopped and the panel shown again, so later
                                   ' tests find the login screen as they expect. KeepState puts
                                   ' back the menus the login changed.
                                   Forms.MainForm.Timer1.Enabled = False
                                   F.panellogin.Visible = True
                               End Sub))
        Assert.Equal(Before + 1, Sql("KPAYRMAIN", Logins))
        Assert.Equal("Y", Sql("KPAYRMAIN", "select Lok from Operator where Oper_Code=1"))
        ' The login writes operator.txt in the program folder. Only its not being blank is
        ' checked.
        Assert.NotEqual("", File.ReadAllText(Path.Combine(Program.Folder, "operator.txt")).Trim())
        ' Lok is cleared again, so the next login test is not met by a locked operator.
        Sql("KPAYRMAIN", "update Operator set Lok='' where Oper_Code=1")
    End Sub

    <Fact>
    Public Sub LoginChangesThePasswordAndShowsHelp()
        ' Operator 85 is stored with a two-character password exactly as written here, plus an
        ' active department row for branch 1.
        Sql("KPAYRMAIN", "insert into Operator (Oper_Code,OperName,OperPass,Active) values (85,'R8CLERK',N'" & ChrW(235) & ChrW(236) & "','Y'); insert into OperDepartment (Oper_Code,Branch,Active) values (85,1,'Y')")
        Ui.Run(Sub() KeepState(Sub()
                                   Dim F = LoginScreen()
                                   Ui.Messages.Clear()
                                   TypeInto(F.cbouser, "R8CLERK")
                                   ' The first pass types "13", which is refused. The second types
                                   ' "12", which is accepted. In both passes the new password is
                                   ' typed as "5", "9", Backspace, "6", so the box holds "56" when
                                   ' Enter is pressed in txtpassword1.
                                   For Each Old In {"13", "12"}
                                       TypeKeys(F.txtpassword, Old)
                                       F.txtpassword1.Focus()
                                       TypeKeys(F.txtpassword1, "59") : Press(F.txtpassword1, Keys.Back) : TypeKeys(F.txtpassword1, "6")
                                       Press(F.txtpassword1, Keys.Enter)
                                   Next
                                   Assert.Equal({"Sorry Invalid Password", "Sucessfully Change Your Password"}, Ui.Messages)
                                   ' The help picture opens FrmHelp, whose text must contain the
                                   ' login instructions. The form is closed so later tests do not
                                   ' see it.
                                   Click(F.HelpPict)
                                   Assert.Contains("1. SELECT THE USER NAME", Forms.FrmHelp.RichTextBox1.Text)
                                   Forms.FrmHelp.Close()
                               End Sub))
        ' The stored password after the change is compared character for character with the value
        ' written here.
        Assert.Equal(ChrW(239) & ChrW(240), Sql("KPAYRMAIN", "select OperPass from Operator where Oper_Code=85"))
    End Sub

    ''' <summary>
    ''' Shared, so the customers are inserted only once per test process. The rows stay in KPAYRMAIN
    ''' for the rest of the run, and every test that needs them calls AddCustomers.
    ''' </summary>
    Private Shared Customers As Boolean

    ''' <summary>Two customers with family members (birthdays in April, weddings in May), and one deleted customer.</summary>
    Private Sub AddCustomers()
        ' Customers 801 (R8CITY) and 802 (R8TOWN) are live, and 803 has De='Y'. Family dates:
        ' 801's SON born 10 Apr and married 20 May, 801's WIFE married 21 May, 802 born 15 Apr.
        If Customers Then Return
        Customers = True
        Sql("KPAYRMAIN", "insert into Customer (CusCode,CusName,Sof,Cof,DoorNo,Add1,Add2,Add3,Area,City,PinCode,Phone,Cell,Category,Email,De) values " &
            "(801,'R8 ALPHA','R8 SOF','R8 COF','R8D1','R8 ADD1','R8 ADD2','R8 ADD3','R8 AREA','R8CITY','600001','R8PH1','9876500801','R8CAT','alpha@r8.test','N')," &
            "(802,'R8 BETA',NULL,NULL,NULL,'R8 MAIN ST',NULL,NULL,NULL,'R8TOWN',NULL,NULL,'9876500802','R8CAT',NULL,'N'),(803,'R8 GONE','R8 GONE SOF',NULL,NULL,NULL,NULL,NULL,NULL,'R8GONECITY',NULL,NULL,NULL,NULL,NULL,'Y');" &
            "insert into CustomerDetails (CusCode,Person,PersonName,DateOfBirth,WeddingDate,De) values (801,'SON','R8 SON','1990-04-10','2015-05-20','N')," &
            "(801,'WIFE','R8 WIFE','1985-07-01','2015-05-21','N'),(802,'SELF','R8 BETA','1980-04-15',NULL,'N'),(803,'SELF','R8 GONE','1980-04-12',NULL,'N')")
    End Sub

    <Fact>
    Public Sub AddressReportListsTheValuesOfItsKind()
        AddCustomers()
        ' Each tuple holds the menu tag, the report code MainForm.rep must take, and one value the
        ' list must offer. The date-based reports (13, 14, 19) list cities, not names, which is
        ' why their expected value is a city.
        Dim Kinds = {("MnuNameWise", 1, "R8 ALPHA"), ("MnuSofWise", 2, "R8 SOF"), ("MnuCofWise", 3, "R8 COF"), ("MnuDoorNoWise", 4, "R8D1"), ("MnuAddress1Wise", 5, "R8 ADD1"),
                     ("MnuAddress2Wise", 6, "R8 ADD2"), ("MnuAddress3Wise", 7, "R8 ADD3"), ("MnuAreaWise", 8, "R8 AREA"), ("MnuCityWise", 9, "R8CITY"), ("MnuPhoneNoWise", 10, "R8PH1"),
                     ("MnuCellNoWise", 11, "9876500801"), ("MnuCategoryWise", 12, "R8CAT"), ("MnuBirthDateWise", 13, "R8CITY"), ("MnuWeddingDateWise", 14, "R8CITY"),
                     ("MnuPersonalDetails", 18, "R8 ALPHA"), ("MnuWedBirthReport", 19, "R8TOWN")}
        Ui.Run(Sub()
                   Dim Items = Leaves(Forms.MainForm.SKMainMenu.MenuItems).ToDictionary(Function(I) CStr(I.Tag))
                   For Each K In Kinds
                       Click(Items(K.Item1))
                       ' Names are the first-column texts of the value list, in list order.
                       Dim R = Forms.reportform, Names = R.LstName.Items.Cast(Of ListViewItem).Select(Function(I) I.Text).ToList()
                       Assert.Equal(K.Item2, Forms.MainForm.rep)
                       Assert.Equal("ALL", Names(0))
                       Assert.Contains(K.Item3, Names)
                       ' The deleted customer never appears, neither by a value that starts with
                       ' its name nor by its city.
                       Assert.DoesNotContain(Names, Function(N) N.StartsWith("R8 GONE") OrElse N = "R8GONECITY")
                       ' The date frame shows only for codes 13 and up except 18: visible for 13,
                       ' 14 and 19; hidden for 18 and everything below 13.
                       Assert.Equal(K.Item2 >= 13 AndAlso K.Item2 <> 18, R.FrameDate.Visible)
                       Click(R.cmdExit)
                       Assert.False(R.Visible)
                   Next
               End Sub)
    End Sub

    ''' <summary>Opens the report of Menu, ticks the values Ticks and presses Enter on them.</summary>
    Private Shared Function Report(ByVal Menu As MenuItem, ParamArray Ticks() As String) As reportform
        ' Every item is set, not just the ticked ones, so values ticked by an earlier report are
        ' cleared. "ALL" can be ticked by passing its text. Enter on the value list loads the
        ' detail list.
        Click(Menu)
        Dim R = Forms.reportform
        For Each I As ListViewItem In R.LstName.Items
            I.Checked = Ticks.Contains(I.Text)
        Next
        Press(R.LstName, Keys.Enter)
        Return R
    End Function

    ''' <summary>Opens the report of Menu, ticks the cities and lists the family dates between From and To.</summary>
    Private Shared Function DateReport(ByVal Menu As MenuItem, ByVal From As Date, ByVal [To] As Date, ParamArray Cities() As String) As reportform
        Dim R = Report(Menu, Cities)
        ' The dates are set after the cities are ticked. Enter on each picker then applies them to
        ' the list.
        R.DtpFrDate.Value = From : R.DtpToDate.Value = [To]
        Press(R.DtpFrDate, Keys.Enter)
        Press(R.DtpToDate, Keys.Enter)
        Return R
    End Function

    Private Shared Function Listed(ByVal R As reportform) As String
        ' Each row becomes "name,date,kind" from subitems 1, 7 and 14, with ",X" added when
        ' ticked, and rows are joined with "|". A birthday row reads "R8 SON,10/Apr/1990,B". In
        ' address reports the date column is empty, giving "R8 ALPHA,,B".
        Return String.Join("|", R.LstAll.Items.Cast(Of ListViewItem).Select(Function(I) I.SubItems(1).Text & "," & I.SubItems(7).Text & "," & I.SubItems(14).Text & If(I.Checked, ",X", "")))
    End Function

    <Fact>
    Public Sub BirthdayAndWeddingListsChooseByCityAndDateAndQueueGreetings()
        AddCustomers()
        Dim Y = Today.Year
        Ui.Run(Sub()
                   Dim M = Forms.MainForm
                   Ui.Messages.Clear()
                   Dim R = DateReport(M.MnuBirthDateWise, New Date(Y, 4, 1), New Date(Y, 5, 31))
                   ' With no city ticked, the report asks for an option instead of listing rows.
                   Assert.Equal({"Please Select Any Option"}, Ui.Messages)
                   Enter(R.DtpFrDate) : Enter(R.DtpToDate)
                   Assert.Equal({Drawing.Color.Aqua, Drawing.Color.Aqua}, {R.DtpFrDate.BackColor, R.DtpToDate.BackColor})
                   R = DateReport(M.MnuBirthDateWise, New Date(Y, 4, 1), New Date(Y, 5, 31), "R8CITY")
                   Assert.Equal({Drawing.Color.White, Drawing.Color.White}, {R.DtpFrDate.BackColor, R.DtpToDate.BackColor})
                   ' From 1 April to 31 May in R8CITY only, SON's 10 April birthday is listed,
                   ' matched on day and month despite the 1990 year. BETA lives in R8TOWN, and
                   ' WIFE's birthday is in July.
                   Assert.Equal("R8 SON,10/Apr/1990,B", Listed(R))
                   Assert.Equal("R8 SON", R.Msf(1, 1))
                   R = DateReport(M.MnuWeddingDateWise, New Date(Y, 5, 20), New Date(Y, 5, 20), "R8CITY", "R8TOWN")
                   ' A one-day range is inclusive: SON's wedding on 20 May is listed, while WIFE's
                   ' on 21 May is not.
                   Assert.Equal("R8 SON,20/May/2015,W", Listed(R))
                   R = DateReport(M.MnuWedBirthReport, New Date(Y, 4, 11), New Date(Y, 5, 31), "R8CITY", "R8TOWN")
                   ' Starting on 11 April drops SON's 10 April birthday but keeps BETA's 15 April.
                   ' Both weddings fall in range, so the combined list has three rows in the order
                   ' shown.
                   Assert.Equal("R8 BETA,15/Apr/1980,B|R8 SON,20/May/2015,W|R8 WIFE,21/May/2015,W", Listed(R))
                   Press(R.LstAll, Keys.A)
                   Assert.Equal("R8 BETA,15/Apr/1980,B,X|R8 SON,20/May/2015,W,X|R8 WIFE,21/May/2015,W,X", Listed(R))
                   Ui.Messages.Clear()
                   Press(R.LstAll, Keys.F2)
                   Press(R.LstAll, Keys.R)
                   R.LstAll.Items(1).Selected = True
                   Press(R.LstAll, Keys.Space)
                   ' After F2, R, and Space on the selected second row, only R8 SON is still
                   ' ticked.
                   Assert.Equal("R8 BETA,15/Apr/1980,B|R8 SON,20/May/2015,W,X|R8 WIFE,21/May/2015,W", Listed(R))
                   Press(R.LstAll, Keys.A)
                   TypeInto(R.TxtSMSmsg, "Happy birthday R8") : TypeInto(R.TxtWedMsg, "Happy wedding day R8")
                   Click(R.cmdSMS)
                   Ui.Answers.Enqueue("Yes") : Ui.Answers.Enqueue("Yes")
                   Ui.Dialogs.Enqueue(Sub(D)
                                          D.Controls.OfType(Of TextBox).First().Text = "R8 season offer"
                                          D.Controls.OfType(Of Button).First(Function(B) B.Text = "OK").PerformClick()
                                      End Sub)
                   Press(R.LstAll, Keys.C)
                   ' All three rows were re-ticked with A before C, so three records are
                   ' processed. The custom text "R8 season offer" has 15 characters, which is the
                   ' length the fourth message must report.
                   Assert.Equal({"No Of Records [ 3 ]", "Finished SMS Send", "Are You Send SMS"}, Ui.Messages.Take(3))
                   Assert.Contains("Message Length 15", Ui.Messages(3))
                   Assert.Equal("[3] SMS SEND Kindly Start SMS in File Menu", Ui.Messages(4))
                   Click(R.cmdExit)
               End Sub)
        ' Birthday and wedding texts are stored upper-cased and marked unsent. BETA's birthday row
        ' carries her CusCode 802.
        Assert.Equal(1, Sql("KPAYRMAIN", "select count(*) from SMSTable where Mobile='9876500802' and Message='HAPPY BIRTHDAY R8' and Send='N' and Node_Id='0001' and CusCode=802"))
        ' SON and WIFE both belong to customer 801, so the wedding text is queued twice to the
        ' same mobile.
        Assert.Equal(2, Sql("KPAYRMAIN", "select count(*) from SMSTable where Mobile='9876500801' and Message='HAPPY WEDDING DAY R8' and Send='N'"))
        ' The typed offer is stored as written, not upper-cased, once for each of the three ticked
        ' rows.
        Assert.Equal(3, Sql("KPAYRMAIN", "select count(*) from SMSTable where Message='R8 season offer' and Send='N'"))
    End Sub

    <Fact>
    Public Sub BirthAndWeddingReportKeepsItsCaption()
        Ui.Run(Sub()
                   Click(Forms.MainForm.MnuWedBirthReport)
                   Assert.Equal("Birth and Wedding Date Wise Report", Forms.reportform.LblMain.Text)
                   Click(Forms.reportform.cmdExit)
               End Sub)
    End Sub

    <Fact>
    Public Sub BirthAndWeddingReportListsARangeThatCrossesTheYearEnd()
        AddCustomers()
        Sql("KPAYRMAIN", "insert into CustomerDetails (CusCode,Person,PersonName,DateOfBirth,WeddingDate,De) values (802,'WIFE','R8 WINTER','1982-12-20','2005-01-05','N')")
        Ui.Run(Sub()
                   ' The range runs from 15 December to 15 January of the next year. Both the 20
                   ' December birthday and the 5 January wedding must be found across the year
                   ' end. Ticking only R8TOWN keeps customer 801's dates out.
                   Dim R = DateReport(Forms.MainForm.MnuWedBirthReport, New Date(Today.Year, 12, 15), New Date(Today.Year + 1, 1, 15), "R8TOWN")
                   Assert.Equal("R8 WINTER,20/Dec/1982,B|R8 WINTER,05/Jan/2005,W", Listed(R))
                   Click(R.cmdExit)
               End Sub)
    End Sub

    <Fact>
    Public Sub SpaceOnTheReportListWithNothingSelectedChangesNothing()
        AddCustomers()
        Ui.Run(Sub()
                   Dim R = DateReport(Forms.MainForm.MnuBirthDateWise, New Date(Today.Year, 4, 1), New Date(Today.Year, 5, 31), "R8CITY")
                   R.LstAll.SelectedItems.Clear()
                   ' With no item selected, Space must leave every tick as it was. The only row
                   ' stays unticked.
                   Press(R.LstAll, Keys.Space)
                   Assert.Equal("R8 SON,10/Apr/1990,B", Listed(R))
                   Click(R.cmdExit)
               End Sub)
    End Sub

    <Fact>
    Public Sub AddressReportsListTheCustomersOfTheTickedValuesAndExportThem()
        AddCustomers()
        Dim Xls = Path.Combine(Program.Folder, "r8names.xls")
        Ui.Run(Sub()
                   Dim R = Report(Forms.MainForm.MnuNameWise, "R8 ALPHA", "R8 BETA")
                   ' Ticking two names lists each customer once, with an empty date column and
                   ' kind B.
                   Assert.Equal("R8 ALPHA,,B|R8 BETA,,B", Listed(R))
                   ' Subitem 4 joins the door number and the three address lines with single
                   ' spaces.
                   Assert.Equal("R8D1 R8 ADD1 R8 ADD2 R8 ADD3", R.LstAll.Items(0).SubItems(4).Text)
                   ExportF4(R, Xls)
                   Ui.Messages.Clear()
                   Report(Forms.MainForm.MnuCityWise)
                   ' A report opened with nothing ticked asks for an option, as the date reports
                   ' do.
                   Assert.Equal({"Please Select Any Option"}, Ui.Messages)
                   R = Report(Forms.MainForm.MnuAreaWise, "ALL")
                   ' Ticking "ALL" lists every live customer and still leaves out the deleted one.
                   Assert.Contains("R8 ALPHA,,B", Listed(R)) : Assert.Contains("R8 BETA,,B", Listed(R)) : Assert.DoesNotContain("R8 GONE", Listed(R))
                   Click(R.cmdExit)
               End Sub)
        Using S As New FileStream(Xls, FileMode.Open)
            Dim Sheet = New NPOI.HSSF.UserModel.HSSFWorkbook(S).GetSheet("ADDRESSREPORT")
            ' LastRowNum is zero-based, so 1 means the sheet has exactly two rows. The names are
            ' in the second column, index 1.
            Assert.Equal(1, Sheet.LastRowNum)
            Assert.Equal({"R8 ALPHA", "R8 BETA"}, {Sheet.GetRow(0).GetCell(1).ToString(), Sheet.GetRow(1).GetCell(1).ToString()})
        End Using
    End Sub

    ''' <summary>F4 on the report's list, saving the sheet as Xls, then closes the Excel window it opens.</summary>
    Private Shared Sub ExportF4(ByVal R As reportform, ByVal Xls As String)
        Ui.Dialogs.Enqueue(Sub(D)
                               ' The target path goes into the dialog's combo box that is still
                               ' empty, and the save button is then clicked.
                               D.Controls.OfType(Of ComboBox).First(Function(C) C.Text = "").Text = Xls
                               D.Controls.OfType(Of Button).First(Function(B) B.Text = "Save").PerformClick()
                           End Sub)
        Press(R.LstAll, Keys.F4)
        ' Single() throws unless exactly one open window is titled "Excel", so the export must
        ' open it once.
        Application.OpenForms.Cast(Of Form).Single(Function(W) W.Text = "Excel").Close()
    End Sub

    Private Shared Sub PressOk()
        Ui.Dialogs.Enqueue(Sub(D) D.Controls.OfType(Of Button).First(Function(B) B.Text = "OK").PerformClick())
    End Sub

    <Fact>
    Public Sub ReportGridExportsPrintsAndWritesAddressesAndStickers()
        AddCustomers()
        Dim Xls = Path.Combine(Program.Folder, "r8report.xls"), AddressFile = Path.Combine(Program.Folder, "Address.Txt")
        ' Since marks the start of the run, so the printed-text checks below look only at output
        ' from this test.
        Dim Pages As New Dictionary(Of String, Integer) From {{"grid", 0}, {"cards", 0}, {"dates", 0}}, Since = Now
        Ui.Run(Sub()
                   Dim R = DateReport(Forms.MainForm.MnuBirthDateWise, New Date(Today.Year, 4, 1), New Date(Today.Year, 5, 31), "R8CITY", "R8TOWN")
                   ' These handlers count pages per print document: the grid, the cards, and the
                   ' date print.
                   AddHandler R.Msf.PrintParameters.PrintDocument.PrintPage, Sub(S, E) Pages("grid") += 1
                   AddHandler R.SKPrint.PrintPage, Sub(S, E) Pages("cards") += 1
                   AddHandler R.SKPrint1.PrintPage, Sub(S, E) Pages("dates") += 1
                   Press(R.LstAll, Keys.A)
                   ExportF4(R, Xls)
                   Ui.Answers.Enqueue("Yes")
                   Press(R.LstAll, Keys.Control Or Keys.P)
                   Ui.Answers.Enqueue("No") : Ui.Answers.Enqueue("Yes")
                   ' After the second Ctrl+P, Address.Txt holds the address lines, including the
                   ' S/o line and one line with the mobile and phone separated by three spaces.
                   Press(R.LstAll, Keys.Control Or Keys.P)
                   Assert.Contains("S/o.R8 SOF", File.ReadAllLines(AddressFile))
                   Assert.Contains("9876500801   R8PH1", File.ReadAllLines(AddressFile))
                   Press(R.LstAll, Keys.S)
                   Assert.True(R.PanelStickerPrint.Visible)
                   Click(R.CmdStickerPrint)
                   ' Each sticker line is Chr(18), then two 40-character columns separated by six
                   ' spaces, 87 characters in all. BETA's label is on the left and ALPHA's on the
                   ' right.
                   Assert.Equal(Chr(18) & LSet("Mr/Mrs.R8 BETA", 40) & Space(6) & LSet("Mr/Mrs.R8 ALPHA", 40), File.ReadAllLines(AddressFile)(0))
                   ' The second line holds the address: BETA's single street on the left, ALPHA's
                   ' door number and first address line joined by ", " on the right.
                   Assert.Equal(Chr(18) & LSet("R8 MAIN ST", 40) & Space(6) & LSet("R8D1, R8 ADD1", 40), File.ReadAllLines(AddressFile)(1))
                   Ui.Answers.Enqueue("Yes")
                   Click(R.CmdStickerPrint)   ' laser stickers, print dialog cancelled: nothing printed
                   Press(R.LstAll, Keys.G)    ' greetings, print dialog cancelled: nothing printed
                   Ui.Answers.Enqueue("Yes") : PressOk()
                   Click(R.CmdStickerPrint)
                   PressOk()
                   Press(R.LstAll, Keys.G)
                   PressOk()
                   Press(R.LstAll, Keys.I)
                   Click(R.cmdExit)
               End Sub)
        Using S As New FileStream(Xls, FileMode.Open)
            Dim Sheet = New NPOI.HSSF.UserModel.HSSFWorkbook(S).GetSheet("ADDRESSREPORT")
            Dim Rows = Enumerable.Range(0, Sheet.LastRowNum + 1).Select(Function(I) String.Join(",", Sheet.GetRow(I).Cells.Select(Function(C) C.ToString()))).ToList()
            Assert.Equal(2, Rows.Count)
            ' The sheet holds exactly the two birthday rows in R8CITY and R8TOWN, with BETA's row
            ' first.
            Assert.Contains("R8 BETA,", Rows(0)) : Assert.Contains("R8 SON,", Rows(1))
        End Using
        Assert.Equal(3, Pages("grid"))               ' the columns past the page width on the pages after
        ' The pattern requires a form feed, the "ADDRESS REPORT" title, the heading with Birth
        ' Date, Person, Mobile and Email, one more line, and then SON's row with his date, mobile
        ' and the start of his e-mail.
        Printed(Since, "\fADDRESS REPORT\nBirth Date +Person +Mobile +Email.*\n.*\n10/Apr/1990 +SON +9876500801 +alpha@r8")
        ' The address print is expected to list customer 802's code, name, street, city and
        ' mobile, then a blank line, then customer 801.
        Printed(Since, "Address Print\n +802\nR8 BETA\nR8 MAIN ST\nR8TOWN\n9876500802\n\n +801\nR8 ALPHA\nS/o\.R8 SOF")
        ' The laser stickers' right label starts at one x on every line, as the code pads its columns for Lucida Console.
        Dim Sticker = Words(Printed(Since, "Mr/Mrs\.R8 BETA +Mr/Mrs\.R8 ALPHA"))
        ' The x of the word just before "ALPHA" is taken as where the right-hand label starts on
        ' the first line.
        Dim Right = Sticker(Sticker.FindIndex(Function(W) W.Key = "ALPHA") - 1).Value
        ' "R8D1," begins the right-hand label on the next line and must start within half a unit
        ' of that x.
        Assert.InRange(Sticker.Find(Function(W) W.Key = "R8D1,").Value, Right - 0.5, Right + 0.5)
        Assert.Equal(3, Pages("cards"))
        ' The card and date print documents are each expected to print a fixed number of pages in
        ' this run.
        Assert.Equal(2, Pages("dates"))
    End Sub

    <Fact>
    Public Sub GreetingsMailsGoOutOverTlsWithTheirOwnText()
        AddCustomers()
        ' The current callback is saved so the Finally block can put it back. Accepting every
        ' certificate then applies only while the mails are sent.
        Dim Trust = Net.ServicePointManager.ServerCertificateValidationCallback
        Using Mail As New SmtpServer
            ' The mail port parameter is pointed at this test's server and set back to 2525 in the
            ' Finally block.
            Sql("KPAYRMAIN", "update ParamControl set ParamText='" & Mail.Port & "' where ParamCode='EMAILSERVERPORTNO'")
            Net.ServicePointManager.ServerCertificateValidationCallback = Function(S, C, Ch, E) True
            Try
                Ui.Run(Sub()
                           Dim R = DateReport(Forms.MainForm.MnuBirthDateWise, New Date(Today.Year, 4, 1), New Date(Today.Year, 5, 31), "R8CITY", "R8TOWN")
                           Press(R.LstAll, Keys.A)
                           TypeInto(R.TxtSMSmsg, "R8 MANY HAPPY RETURNS")
                           Ui.Messages.Clear()
                           ' Birthday mails take their text from TxtSMSmsg. Of SON (801) and BETA
                           ' (802), only customer 801 has an e-mail address, so this send yields a
                           ' single mail.
                           Click(R.cmdemail)
                           R = DateReport(Forms.MainForm.MnuWeddingDateWise, New Date(Today.Year, 5, 20), New Date(Today.Year, 5, 20), "R8CITY")
                           Press(R.LstAll, Keys.A)
                           TypeInto(R.TxtWedMsg, "R8 HAPPY WEDDING DAY")
                           ' Wedding mails take their text from TxtWedMsg. The single 20 May
                           ' wedding in R8CITY is SON's, giving the second and last mail.
                           Click(R.cmdemail)
                           Click(R.cmdExit)
                       End Sub)
            Finally
                Net.ServicePointManager.ServerCertificateValidationCallback = Trust
                Sql("KPAYRMAIN", "update ParamControl set ParamText='2525' where ParamCode='EMAILSERVERPORTNO'")
            End Try
            Assert.Equal({"Finished EMAIL Send", "Finished EMAIL Send"}, Ui.Messages)
            Assert.Equal(2, Mail.Mails.Count)
            Dim M = Mail.Mails(0)
            Assert.Equal("allabex@localhost", M.From)
            ' Both mails go to customer 801's address, which shows that customers without an
            ' e-mail are skipped rather than failing the send.
            Assert.Equal({"alpha@r8.test"}, M.To)
            Assert.Contains("Subject: BIRTH DAY GREETINGS", M.Data)
            Assert.Contains("R8 MANY HAPPY RETURNS", M.Data)
            Assert.Contains("Subject: WEDDING DAY GREETINGS", Mail.Mails(1).Data)
            Assert.Contains("R8 HAPPY WEDDING DAY", Mail.Mails(1).Data)
        End Using
    End Sub

    ''' <summary>
    ''' Computed once, when the class is first used, for the current financial year's backup
    ''' database. In February 2025, for example, it is "KPAYRBK" &amp; "24" &amp; "25", that is
    ''' KPAYRBK2425.
    ''' </summary>
    Private Shared ReadOnly BackDb As String = "KPAYRBK" & Right(CStr(If(Today.Month > 3, Today.Year, Today.Year - 1)), 2) & Right(CStr(If(Today.Month > 3, Today.Year + 1, Today.Year)), 2)

    Private Shared Sub PickRow(ByVal Grid As DataGridView, ByVal Column As String, ByVal Value As String)
        ' Single() requires exactly one row whose column holds the value. The current cell moves
        ' to that row's first cell, which is what the key presses act on.
        Grid.CurrentCell = Grid.Rows.Cast(Of DataGridViewRow).Single(Function(R) CStr(R.Cells(Column).Value) = Value).Cells(0)
    End Sub

    Private Shared Function Column(ByVal Grid As DataGridView, ByVal Name As String) As String
        ' The grid's new-row placeholder is skipped. A null cell reads as "", so an empty grid
        ' gives "".
        Return String.Join("|", Grid.Rows.Cast(Of DataGridViewRow).Where(Function(R) Not R.IsNewRow).Select(Function(R) CStr(R.Cells(Name).Value)))
    End Function

    <Fact>
    Public Sub AuthenticationApprovesAndRejectsPendingRequests()
        ' Three requests are seeded: one not accepted ('N'), one undecided (NULL), and one already
        ' accepted ('Y'). Only the first two count as pending.
        Sql(BackDb, "delete from Authentication; insert into Authentication (Oper_Code,Details,AgentName,Node_Id,InsertDate,InsertTime,AcceptYN) values " &
            "(1,'R8 DISCOUNT 5%','R8 AGENT','0001','2026-04-02','10:00:00','N'),(1,'R8 CREDIT 2000','R8 AGENT','0001','2026-04-03','11:00:00',NULL),(1,'R8 OLD','R8 AGENT','0001','2026-04-01','09:00:00','Y')")
        Ui.Run(Sub()
                   Click(Forms.MainForm.MnuAuthentication)
                   Dim F = Forms.FrmAuthentication
                   Click(F.CmdGenerate)
                   ' The pending list shows the 'N' and NULL rows, and never the 'Y' one.
                   Assert.Equal("R8 DISCOUNT 5%|R8 CREDIT 2000", Column(F.DataProduct, "Details"))
                   PickRow(F.DataProduct, "Details", "R8 DISCOUNT 5%")
                   ' Y approves the current row and removes it from the grid.
                   Press(F.DataProduct, Keys.Y)
                   Assert.Equal("R8 CREDIT 2000", Column(F.DataProduct, "Details"))
                   Ui.Messages.Clear()
                   PickRow(F.DataProduct, "Details", "R8 CREDIT 2000")
                   PressOk()
                   Press(F.DataProduct, Keys.R)
                   ' Pressing OK with the reason left empty is refused, and the row stays.
                   Assert.Equal({"Invalid Reason"}, Ui.Messages)
                   Ui.Dialogs.Enqueue(Sub(D)
                                          D.Controls.OfType(Of TextBox).First().Text = "R8 over limit"
                                          D.Controls.OfType(Of Button).First(Function(B) B.Text = "OK").PerformClick()
                                      End Sub)
                   Press(F.DataProduct, Keys.R)
                   ' With a reason given, R rejects the row, leaving the grid empty.
                   Assert.Equal("", Column(F.DataProduct, "Details"))
                   F.Close()
               End Sub)
        Assert.Equal("Y", Sql(BackDb, "select AcceptYN from Authentication where Details='R8 DISCOUNT 5%' and AcceptDate is not null"))
        ' The rejection is stored as AcceptYN 'R' together with the reason typed.
        Assert.Equal("R|R8 over limit", Sql(BackDb, "select AcceptYN + '|' + RejectReason from Authentication where Details='R8 CREDIT 2000'"))
    End Sub

    <Fact>
    Public Sub PendingMessagesShowFromTheTrayAndAreMarkedDone()
        ' Node '0001' has two pending messages ('N' and NULL), node '0002' has one, and one is
        ' already done ('Y'). Only the first two belong to this node's count.
        Sql(BackDb, "delete from LANVALIOMessage; insert into LANVALIOMessage (Message,Node_Id,InsertDate,InsertTime,Adjt) values ('R8 SALARY READY','0001','2026-04-02','10:00:00','N')," &
            "('R8 CALL OFFICE','0001','2026-04-03','10:00:00',NULL),('R8 OTHER NODE','0002','2026-04-03','10:00:00',NULL),('R8 SEEN','0001','2026-04-01','10:00:00','Y')")
        Ui.Run(Sub()
                   Dim M = Forms.MainForm
                   M.VISIBLES()
                   Assert.True(M.LANVALIOMessages.Visible)
                   ' The tray text counts only this node's pending messages: 2.
                   Assert.Equal("LANVALIO SOFTWARE MESSAGE [ 2 ]", M.LANVALIOMessages.Text)
                   Click(M.LANVALIOMessages.ContextMenu.MenuItems(0))
                   Dim F = Forms.FrmPendingMessages
                   Assert.Equal("R8 SALARY READY|R8 CALL OFFICE", Column(F.DataProduct, "Details"))
                   PickRow(F.DataProduct, "Details", "R8 SALARY READY")
                   Press(F.DataProduct, Keys.A)
                   Assert.Equal("R8 CALL OFFICE", Column(F.DataProduct, "Details"))
                   F.Close()
                   ' Closing the form refreshes the tray count to the single message left.
                   Assert.Equal("LANVALIO SOFTWARE MESSAGE [ 1 ]", M.LANVALIOMessages.Text)
               End Sub)
        Assert.Equal("Y", Sql(BackDb, "select Adjt from LANVALIOMessage where Message='R8 SALARY READY' and AdjtDate is not null"))
        ' Marking every message done and running VISIBLES again leaves no pending count for later
        ' tests.
        Sql(BackDb, "update LANVALIOMessage set Adjt='Y'")
        Ui.Run(Sub() Forms.MainForm.VISIBLES())
    End Sub

    <Fact>
    Public Sub LogReleaseUnlocksAnOperatorWithASupervisorsPassword()
        ' Operator 87 is locked (Lok 'Y') and operator 88 is not. The release must free the first
        ' and refuse the second.
        Sql("KPAYRMAIN", "insert into Operator (Oper_Code,OperName,OperPass,Active,Lok) values (87,'R8LOCKED','x','Y','Y'),(88,'R8FREE','x','Y','')")
        Ui.Run(Sub()
                   Click(Forms.MainForm.MnuOperatorLogRelease)
                   Dim F = Forms.FrmOperLogRelease
                   Ui.Messages.Clear()
                   For Each Attempt In {("R8LOCKED`87", "9999"), ("R8LOCKED`87", "1234"), ("R8FREE`88", "1234")}
                       F.CboOperator.Text = Attempt.Item1
                       Press(F.CboOperator, Keys.Enter)
                       F.TxtOper_Pass.Focus()
                       ' For the 1234 attempts, a stray "5" is typed and then Escape. The release
                       ' that follows shows Escape dropped it.
                       If Attempt.Item2 = "1234" Then TypeKeys(F.TxtOper_Pass, "5") : Press(F.TxtOper_Pass, Keys.Escape)
                       TypeKeys(F.TxtOper_Pass, "9") : Press(F.TxtOper_Pass, Keys.Back)   ' a typo put right with Backspace
                       TypeKeys(F.TxtOper_Pass, Attempt.Item2)
                       Press(F.TxtOper_Pass, Keys.Enter)
                   Next
                   ' One message per attempt: the wrong password, the release of 87, and the
                   ' refusal for 88, which has no lock to release.
                   Assert.Equal({"Invalid Password", "Log Released", "This User [ R8FREE ] Not Exist in Log"}, Ui.Messages)
                   Press(F.TxtOper_Pass, Keys.Escape) : Enter(F.TxtOper_Pass)
                   TypeKeys(F.TxtOper_Pass, "1234") : TypeInto(F.TxtOper_Pass, "1234") : Enter(F.CmdExit)   ' left without Enter
                   ' Typing without Enter and moving to Exit releases nothing more, and the label
                   ' still shows ADMIN.
                   Assert.Equal("ADMIN", F.lblUserName.Text)
                   Click(F.CmdExit)
               End Sub)
        ' The released operator's Lok is now empty. A LOGRELEASE row records operator 1 as the one
        ' who released it.
        Assert.Equal("", Sql("KPAYRMAIN", "select isnull(Lok,'') from Operator where Oper_Code=87"))
        Assert.Equal(1, Sql("KPAYRMAIN", "select count(*) from OperatorLog where Oper_Code=87 and Remarks='LOGRELEASE' and ReleaseOper_Code=1"))
    End Sub

    <Fact>
    Public Sub FindReturnsThePickedEntryOrNothing()
        Ui.Run(Sub()
                   For Each Key In {Keys.Enter, Keys.Escape}
                       Dim F = Forms.FrmFind
                       F.CboFind.Items.AddRange({"R8 FIRST", "R8 SECOND"})
                       F.Show()
                       F.CboFind.Text = "R8 SECOND"
                       Press(F.CboFind, Key)
                       Assert.False(F.Visible)
                       ' Either key hides the form. Enter hands back the chosen text in
                       ' FindResult, while Escape leaves FindResult as "".
                       Assert.Equal(If(Key = Keys.Enter, "R8 SECOND", ""), conset.FindResult)
                   Next
               End Sub)
    End Sub

    <Fact>
    Public Sub BackUpKeepsItsListClearsLogsBacksUpCopiesAndClearsReportDatabases()
        ' RepDb swaps "BK" for "Rep" in BackDb, for example KPAYRRep2425.
        Dim Bak = Path.Combine(Program.Folder, "Backup"), Bak2 = Path.Combine(Program.Folder, "Backup2"), RepDb = BackDb.Replace("BK", "Rep")
        Directory.CreateDirectory(Bak2)
        ' The saved database list starts empty, so the list checked after pressing U holds only
        ' what this test saves.
        Sql("KPAYRMAIN", "delete from BackUpDataBases")
        ' A scratch table in the report database lets the last check prove that the temporary
        ' clear emptied it.
        Sql(RepDb, "create table R8Scratch (x int)")
        Ui.Run(Sub()
                   Click(Forms.MainForm.MnuDataBaseUtility)
                   Dim F = Forms.FrmBackUp, Names = Function() F.CboDatabase.Items.Cast(Of ListViewItem).Select(Function(I) I.Text).ToList()
                   Assert.Contains("KPAYRMAIN", Names())
                   Assert.Contains(RepDb, Names())
                   Press(F.CboDatabase, Keys.Control Or Keys.R)
                   Ui.Messages.Clear()
                   ' With nothing ticked, log clearing and backup each refuse; these are the first
                   ' two expected messages.
                   Click(F.cmdLogFileClear)
                   Press(F.CboDatabase, Keys.Control Or Keys.R)
                   Click(F.cmdBackUp)
                   For Each I As ListViewItem In F.CboDatabase.Items
                       I.Checked = I.Text = "KPAYRMAIN" OrElse I.Text = BackDb
                   Next
                   ' U saves the two ticked databases as the list ("UpDate Success"), and the list
                   ' then shows only those two, sorted by name.
                   Press(F.CboDatabase, Keys.U)
                   Click(F.cmdLogFileClear)
                   Assert.Equal({"KPAYRMAIN", BackDb}.OrderBy(Function(N) N), Names())
                   TypeInto(F.TxtFile, "")
                   ' An empty path is refused with "Please Fill Path" before anything is backed
                   ' up.
                   Click(F.cmdBackUp)
                   TypeInto(F.TxtFile, "Backup\") : TypeInto(F.TxtFile1, Bak2)   ' the shipped BACKUPPATH, in the program's folder
                   Click(F.cmdBackUp)
                   F.ChkOld.Checked = True : F.RadioDay.Checked = True
                   ' The second backup run adds the old-copy and day options. It gives the same
                   ' two messages as the first.
                   Click(F.cmdBackUp)
                   Ui.Dialogs.Enqueue(Sub(D)
                                          D.Controls.OfType(Of TextBox).First().Text = "REPORT"
                                          D.Controls.OfType(Of Button).First(Function(B) B.Text = "OK").PerformClick()
                                      End Sub)
                   ' The upper-case "REPORT" is refused as a password, while the lower-case "rep"
                   ' that follows is accepted and clears the report database.
                   Click(F.cmdTempFileClear)
                   Ui.Dialogs.Enqueue(Sub(D)
                                          D.Controls.OfType(Of TextBox).First().Text = "rep"
                                          D.Controls.OfType(Of Button).First(Function(B) B.Text = "OK").PerformClick()
                                      End Sub)
                   Click(F.cmdTempFileClear)
                   Assert.Equal({"First Select Database", "Select Database First", "UpDate Success", "Please Fill Path", "Process (1) Over", "Backup Sucessfully", "Process (1) Over", "Backup Sucessfully",
                                 "Invalid Password", "Kindly Close Application in All System", "Clear Succes"}, Ui.Messages)
                   F.Close()
               End Sub)
        ' The invariant culture gives English day abbreviations, such as "Mon". Today.Day has no
        ' padding, so on the 7th the third name is "KPAYRMAIN7.bak".
        Dim Day = Today.ToString("ddd", Globalization.CultureInfo.InvariantCulture)
        For Each Name In {"Sk" & Day & "KPAYRMAIN.bak", "Sk" & Day & BackDb & ".bak", "KPAYRMAIN" & Today.Day & ".bak"}
            ' Every expected backup file must exist in both the first folder and the second.
            Assert.True(File.Exists(Path.Combine(Bak, Name)) AndAlso File.Exists(Path.Combine(Bak2, Name)), Name)
        Next
        Assert.Equal("C", Sql("KPAYRMAIN", "select UpStatus from BackUpDataBases where DataBaseName='KPAYRMAIN' and Active='Y'"))
        Assert.Equal(0, Sql(RepDb, "select count(*) from sysobjects where name='R8Scratch'"))
    End Sub

    ''' <summary>Marks with Space the rows of the SMS grid whose Mobile is one of Mobiles.</summary>
    Private Shared Sub MarkSms(ByVal F As FrmSMS, ParamArray Mobiles() As String)
        ' Rows from 1 onward are read here and in SmsMobiles, so row 0 is never treated as a
        ' message.
        For R = 1 To F.Msf.Rows.Count - 1
            ' The matching row becomes the current row first, so Space acts on it.
            If Mobiles.Contains(CStr(F.Msf(R, "Mobile"))) Then F.Msf.Row = R : Press(F.Msf, Keys.Space)
        Next
    End Sub

    Private Shared Function SmsMobiles(ByVal F As FrmSMS) As String
        ' Only mobiles starting with "98765009" are kept, so rows left by other tests, and this
        ' test's 9876510904, do not disturb the comparison. They are sorted for a stable string.
        Return String.Join("|", Enumerable.Range(1, F.Msf.Rows.Count - 1).Select(Function(R) CStr(F.Msf(R, "Mobile"))).Where(Function(M) M.StartsWith("98765009")).OrderBy(Function(M) M))
    End Function

    ''' <summary>Runs Work as a company whose gateway the SMS sender serves, the SMS gateway stand-in answering Reply;
    ''' returns the requests it got. (For any other code, KPAYR too, the sending loop says "Your Company Not Authorised"
    ''' and ends the program.)</summary>
    Private Shared Function AsSmsCompany(ByVal Code As String, ByVal Reply As Func(Of String, String), ByVal Work As Action) As List(Of String)
        ' The default proxy and the company code are saved so the Finally block can restore both.
        Dim Proxy = Net.WebRequest.DefaultWebProxy, Was = conset.compcode
        Using Gateway As New SmsGateway With {.Reply = Reply}
            ' Web requests that use the default proxy now go to Gateway's proxy address, which
            ' records each URL and answers with Reply.
            Net.WebRequest.DefaultWebProxy = New Net.WebProxy(Gateway.ProxyUrl)
            conset.compcode = Code
            Try
                Work()
            Finally
                conset.compcode = Was
                Net.WebRequest.DefaultWebProxy = Proxy
            End Try
            ' The requests are returned before Using disposes Gateway.
            Return Gateway.Requests
        End Using
    End Function

    ''' <summary>Opens the SMS sender from its menu item and lets its loop run for a while.</summary>
    Private Shared Sub RunSmsLoop(ByVal Before As Action(Of FrmSMS))
        Ui.Run(Sub()
                   Click(Forms.MainForm.MnuSMS)
                   Before(Forms.FrmSMS)
                   Click(Forms.FrmSMS.CmdStart)
               End Sub)
        ' The sending loop runs between the CmdStart click and the CmdStop click.
        Ui.Wait(2500)
        Ui.Run(Sub() Click(Forms.FrmSMS.CmdStop))
    End Sub

    <Fact>
    Public Sub SmsSenderSendsPendingRowsMarksThemAndArchivesThem()
        ' The long text is 8 + 160 = 168 characters. Its mobile is expected in two requests.
        Dim LongText = "R8 LONG " & New String("X"c, 160)
        Sql("KPAYRMAIN", "insert into SMSTable (Message,Mobile,Send,Node_Id,InsertDate,InsertTime,UpStaff) values ('R8 HELLO','9876500901','N','0001','2026-04-01','10:00:00',1)," &
            "('" & LongText & "','9876500902','N','0001','2026-04-01','10:01:00',1),('R8 HELLO','9876500909','N','0001','2026-04-01','10:02:00',1),('R8 DROP','9876500903','N','0001','2026-04-01','10:03:00',1),('R8 TEA & SNACKS','9876510904','N','0001','2026-04-01','10:04:00',1)")
        ' The gateway answers "Invalid Number" for 9876500909 only, and success for every other
        ' mobile.
        Dim Requests = AsSmsCompany("SRR09", Function(Url) If(Url.Contains("9876500909"), "Invalid Number", "The messages has been sent. Message Id_1"),
            Sub()
                RunSmsLoop(Sub(F)
                               Click(F.cmdPend)
                               ' The pending list shows this test's four 98765009 numbers.
                               ' 9876510904 is left out by SmsMobiles' filter.
                               Assert.Equal("9876500901|9876500902|9876500903|9876500909", SmsMobiles(F))
                               Ui.Messages.Clear()
                               MarkSms(F, "9876500903")
                               ' Mobile 9876500903 is marked and deleted while still pending,
                               ' which gives "Delete Finished".
                               Press(F.Msf, Keys.Delete)
                           End Sub)
                Ui.Run(Sub()
                           Dim F = Forms.FrmSMS
                           Click(F.CmdSendSMS)
                           Assert.Equal("9876500901|9876500902", SmsMobiles(F))
                           Click(F.cmdError)
                           Assert.Equal("9876500909", SmsMobiles(F))
                           ' Delete on an errored row is refused, since only pending rows may be
                           ' deleted.
                           Press(F.Msf, Keys.Delete)
                           MarkSms(F, "9876500909")
                           Press(F.Msf, Keys.S)
                           ' Operator code "0" is not allowed to remove messages. Setting it back
                           ' to "1" lets the second removal, confirmed with "Yes", go through.
                           Forms.frmRENVARA.lblusercode.Text = "0"
                           Click(F.cmdRemove)
                           Forms.frmRENVARA.lblusercode.Text = "1"
                           Ui.Answers.Enqueue("Yes")
                           Click(F.cmdRemove)
                           Assert.Equal({"Delete Finished", "Delete Allow Only Pending Records", "ReSend Finished", "You Are Not Authorised Kindly ReEnter Password", "Do You Want Clear the SMS Database", "Remove Succes"}, Ui.Messages)
                           F.Close()
                       End Sub)
            End Sub)
        ' The message is URL-escaped: spaces become %20.
        Assert.Contains(Requests, Function(U) U.StartsWith("http://www.smsjust.com/sms/user/urlsms.php?") AndAlso U.Contains("dest_mobileno=9876500901&message=R8%20HELLO&"))
        Assert.Equal(2, Requests.Where(Function(U) U.Contains("9876500902")).Count())
        ' "&" in the text becomes %26, so it cannot split the query string.
        Assert.Contains(Requests, Function(U) U.Contains("dest_mobileno=9876510904&message=R8%20TEA%20%26%20SNACKS&"))
        ' The errored number stays unsent with an empty ErrMsg after the resend.
        Assert.Equal("N|", Sql("KPAYRMAIN", "select Send + '|' + isnull(ErrMsg,'') from SMSTable where Mobile='9876500909'"))
        Assert.Equal(0, Sql("KPAYRMAIN", "select count(*) from SMSTable where Mobile in ('9876500901','9876500902','9876500903')"))
        ' Sent and deleted rows leave KPAYRMAIN and are kept in the year's backup database with
        ' Transfered 'Y'. The deleted one also keeps De 'Y' and Send 'N'.
        Assert.Equal(3, Sql(BackDb, "select count(*) from SMSTable where Mobile in ('9876500901','9876500902','9876500903') and Transfered='Y'"))
        Assert.Equal(1, Sql(BackDb, "select count(*) from SMSTable where Mobile='9876500903' and De='Y' and isnull(Send,'')='N'"))
    End Sub

    <Fact>
    Public Sub SmsSenderMailsAndTextsTheDueWorkScheduleAndRollsItOn()
        ' TranDb drops "BK" from BackDb, for example KPAYR2425. The due time is two hours ago and
        ' the work time one hour ago, both already passed, in a format SQL Server reads.
        Dim TranDb = BackDb.Replace("BK", ""), Due = Now.AddHours(-2).ToString("yyyy-MM-dd HH:mm:ss"), Work = Now.AddHours(-1).ToString("yyyy-MM-dd HH:mm:ss")
        Sql(TranDb, "insert into WorkTran (TranDate,DueDate,WorkDetail,DueTime,WorkTime,PersonMail,PersonMailID,PersonSMS,PersonCell,RemainType,UpStaff) values " &
            "('" & Work & "','" & Due & "','R8 AUDIT','" & Due & "','" & Work & "','Y','r8boss@r8.test','Y','9876500951','D',1)")
        Using Mail As New SmtpServer
            Sql("KPAYRMAIN", "update ParamControl set ParamText='" & Mail.Port & "' where ParamCode='EMAILSERVERPORTNO'")
            Dim Requests As List(Of String)
            Try
                ' Company AEJ12 uses another gateway, whose reply is a STATUS/MESSAGE text. The
                ' loop needs no setup before it starts.
                Requests = AsSmsCompany("AEJ12", Function(Url) "<STATUS>OK</STATUS><MESSAGE>SENT</MESSAGE>", Sub() RunSmsLoop(Sub(F) Return))
                Ui.Run(Sub() Forms.FrmSMS.Close())
            Finally
                Sql("KPAYRMAIN", "update ParamControl set ParamText='2525' where ParamCode='EMAILSERVERPORTNO'")
            End Try
            ' Two mails are expected, both to the address given in the work row, both with the
            ' WORK SCHEDULE subject and the work detail signed by ADMIN.
            Assert.Equal(2, Mail.Mails.Count)
            Assert.All(Mail.Mails, Sub(M)
                                       Assert.Equal({"r8boss@r8.test"}, M.To)
                                       Assert.Contains("Subject: WORK SCHEDULE", M.Data)
                                       Assert.Contains("-R8 AUDIT By ADMIN", M.Data)
                                   End Sub)
            ' The SMS gateway is asked twice for the work row's mobile.
            Assert.Equal(2, Requests.Where(Function(U) U.StartsWith("http://api.cutesms.in/sms.aspx?") AndAlso U.Contains("to=9876500951")).Count())
        End Using
        Assert.Equal(2, Sql("KPAYRMAIN", "select count(*) from SMSTable where Mobile='9876500951' and Send='Y' and Message like '%-R8 AUDIT By ADMIN'"))
        ' Both the due and the work reminders are flagged as sent on the original row.
        Assert.Equal("YY", Sql(TranDb, "select DueSend + WorkSend from WorkTran where WorkDetail='R8 AUDIT' and DueTime='" & Due & "'"))
        ' A copy of the row is added with DueTime one day later and DueSend still empty, so the
        ' schedule comes up again the next day.
        Assert.Equal(1, Sql(TranDb, "select count(*) from WorkTran where WorkDetail='R8 AUDIT' and DueTime=dateadd(day,1,'" & Due & "') and isnull(DueSend,'')=''"))
    End Sub

    ''' <summary>Lets MainForm's clock show the logged-in operator, as it does once the login enables it.</summary>
    Private Shared Sub ShowUser()
        Ui.Run(Sub() Forms.MainForm.Timer1.Enabled = True)
        Ui.Wait(150)
        Ui.Run(Sub() Forms.MainForm.Timer1.Enabled = False)
    End Sub

    <Fact>
    Public Sub MenusFollowTheOperatorsRightsAndRecentViewsReopen()
        ' Operator 82 has visible rows for MnuFile and MnuDataBaseUtility only, plus an explicit
        ' 'N' row for MnuExit.
        Sql("KPAYRMAIN", "insert into Operator (Oper_Code,OperName,OperPass,Active) values (82,'R8VIEWER','x','Y'); insert into SecurityMast (Oper_Code,ControlCode,Visible,Access,Active) values (82,'MnuFile','Y','Y','Y'),(82,'MnuDataBaseUtility','Y','Y','Y'),(82,'MnuExit','N','N','Y')")
        ShowUser()
        Ui.Run(Sub() KeepState(Sub()
                                   Dim M = Forms.MainForm
                                   resChanger.MenuVisible(82)
                                   Assert.True(M.MnuFile.Visible AndAlso M.MnuDataBaseUtility.Visible)
                                   ' Items without a visible row (Clear, GeneralMaster, SMS) are
                                   ' hidden like Exit, which has an 'N' row.
                                   Assert.False(M.MnuExit.Visible OrElse M.MnuClear.Visible OrElse M.MnuGeneralMaster.Visible OrElse M.MnuSMS.Visible)
                                   resChanger.MenuVisible(1)
                                   ' Operator 1 gets the full menu back.
                                   Assert.True(M.MnuExit.Visible AndAlso M.MnuClear.Visible AndAlso M.MnuOperator.Visible)
                                   conset.SKCREATE("Delete From ViewMaster where Node_Id='0001'", conset.MainCon)
                                   ' This node's view history is emptied and both counters reset,
                                   ' so the views opened next are logged from scratch.
                                   conset.FormCode = 0 : conset.ViewCode = 0
                                   For Each Item In {M.MnuDepartment, M.MnuOperatorLogRelease}
                                       Click(Item)
                                   Next
                                   Forms.FrmDepartMent.Close() : Forms.FrmOperLogRelease.Close()
                                   ' Reopening a view logs it again under the next code, so it moves to the end of the list.
                                   Click(M.MnuPrevious)
                                   Assert.True(Forms.FrmDepartMent.Visible)
                                   Forms.FrmDepartMent.Close()
                                   M.DataProduct.CurrentCell = Nothing
                                   ' Enter with no current cell must open nothing and must not
                                   ' throw.
                                   Press(M.DataProduct, Keys.Enter)
                                   Dim Row = M.DataProduct.Rows.Cast(Of DataGridViewRow).Single(Function(R) CStr(R.Cells("ViewName").Value) = "MnuOperatorLogRelease")
                                   M.DataProduct.CurrentCell = Row.Cells(0)
                                   ' Enter on the logged OperatorLogRelease row reopens that view.
                                   Press(M.DataProduct, Keys.Enter)
                                   Assert.True(Forms.FrmOperLogRelease.Visible)
                                   Forms.FrmOperLogRelease.Close()
                                   Click(M.MnuPrevious)
                                   ' Previous after these steps leaves both forms closed.
                                   Assert.False(Forms.FrmDepartMent.Visible OrElse Forms.FrmOperLogRelease.Visible)
                                   Click(M.MnuNext)
                                   ' Next reopens the log release view.
                                   Assert.True(Forms.FrmOperLogRelease.Visible)
                                   Forms.FrmOperLogRelease.Close()
                               End Sub))
    End Sub
End Class
