''' <summary>
''' Runs the login screen of an MDI application and its small launcher, and seeds per-operator
''' security rows. On load it hides most main-menu items, empties operator.txt, checks the company
''' licence, shows the branch and captions, and fills the operator list. Password keys are never
''' read from the text boxes: KeyDown handlers build a transformed string in the shared field b,
''' which ENT (login) or ENT1 (password change) then checks against Operator with parameterised
''' queries. A successful ENT writes a date-derived token to operator.txt, logs the login, sets the
''' operator's Lok flag and applies menu permissions. CBOMASTER offers launching companion
''' executables, login, the operator form and year selection, which rewrites year.txt and calls
''' consett. F1 on the login button or F2 on the exit button logs in, runs GenerateSecurity to
''' insert missing SecurityMast rows for SK1–SK10 and every visible menu item inside one
''' transaction, then ends the program.
''' </summary>
Public Class frmRENVARA
    ''' <summary>
    ''' Error text captured by ScanSubItems or ScanSubMenuItems; GenerateSecurity reads it after
    ''' each top-level scan to decide whether to stop the menu walk.
    ''' </summary>
    Dim ErrDesc As String
    ''' <summary>
    ''' Set True when a scan finishes its loop and False when its error handler runs; read together
    ''' with ErrDesc to detect a failed scan.
    ''' </summary>
    Dim ScanMenu As Boolean
    ''' <summary>
    ''' StrsqlN is created in GenerateSecurity on its own main connection and bound to the
    ''' transaction there; the menu scans reuse it for their inserts, so they may run only while
    ''' GenerateSecurity holds it open.
    ''' </summary>
    Dim StrsqlN As SqlClient.SqlCommand, StrsqlTN As SqlClient.SqlCommand
    ''' <summary>
    ''' StrMnuText and StrSubMenuText carry the captions of the current top-level and second-level
    ''' menu down into the scans, which write them to MainMenuName and SubMenuName.
    ''' </summary>
    Dim StrMnuName As String, StrSubMenuText As String, StrMnuText As String
    Dim R As Integer
    Dim SkChk As Boolean
    Dim DefaultWt As Double
    ''' <summary>
    ''' Column list and value list are built in step, one pair per statement, so the nth column
    ''' always lines up with the nth value.
    ''' </summary>
    Dim StrColumn As String, StrInsert As String
    Dim TRANS As SqlClient.SqlTransaction
    Dim MAINS As SqlClient.SqlTransaction
    Dim StrPass As Boolean
    ''' <summary>
    ''' b accumulates the transformed password keystrokes for both password boxes; it is copied into
    ''' a hidden text box and reset to Nothing after each use.
    ''' </summary>
    Dim b As String, EntMode As Integer
    Dim SkCon As String
    Dim lblEOperCode As Double
    Dim lblEControlCode As String
    Dim j As Integer
    Dim fs As FileAttribute
    Dim i As Integer
    ''' <summary>
    ''' Reassigned to a new command on MainCon by each handler before use; Rs and the local readers
    ''' hold its results.
    ''' </summary>
    Public CmdDataSet As New SqlClient.SqlCommand
    Public Rs As SqlClient.SqlDataReader
    Dim CHKNOS As Double
    Public StrSql As SqlClient.SqlCommand
    Public StrSqlT As SqlClient.SqlCommand
    Public RSS As SqlClient.SqlDataReader
    ''' <summary>
    ''' InitializeComponent must run before the form is attached to MainForm as its MDI child and
    ''' MainForm is shown.
    ''' </summary>
    Sub New()
        MyBase.New()
        InitializeComponent()
        MyBase.MdiParent = MainForm
        MainForm.Show()

    End Sub

    ''' <summary>
    ''' Prepares the main window for a user who is not yet logged in and fills the operator list.
    ''' </summary>
    Private Sub frmRENVARA_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Before login only File, Exit, Calculator, Previous and Next stay visible; ENT turns
        ' menus back on through MenuVisible after a successful login.
        MainForm.MnuFile.Visible = True
        MainForm.MnuClear.Visible = False
        MainForm.m1.Visible = False
        MainForm.MnuLogin.Visible = False
        MainForm.m2.Visible = False
        MainForm.MnuYearSelect.Visible = False
        MainForm.m3.Visible = False
        MainForm.MnuDataBaseUtility.Visible = False
        MainForm.m4.Visible = False
        MainForm.MnuOperatorLogRelease.Visible = False
        MainForm.MenuItem113.Visible = False
        MainForm.MnuSetup.Visible = False
        MainForm.MenuItem16.Visible = False
        MainForm.MnuExit.Visible = True
        MainForm.MnuCalculator.Visible = True
        MainForm.MnuPrevious.Visible = True
        MainForm.MnuNext.Visible = True
        MainForm.MnuGeneralMaster.Visible = False
        MainForm.MnuTransaction.Visible = False
        MainForm.MnuHelp.Visible = False
        MainForm.MnuReport.Visible = False
        MainForm.MnuAddress.Visible = False

        ' Making the labels children of PictureBox1 lets their transparent background show the
        ' picture instead of the form.
        LBLUSERNAME.Parent = PictureBox1
        LBLUSERNAME.BackColor = Color.Transparent
        lblusercode.Parent = PictureBox1
        lblusercode.BackColor = Color.Transparent
        ' Fixed caption text shown after "Release" in this form's and MainForm's title bars.
        TimeCaption = "25/Apr/2024     12:34:13 PM"
        ' Opening operator.txt for Output and closing it at once leaves the file empty; the same
        ' is done on every exit path, and ENT refills it only after a good login.
        FileOpen(1, SKCurDir & "\operator.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
        FileClose(1)
        RunOpt = True
        ' SKPerMision sets SKPer.RetComP; when it reports DEMO and the company code is not the one
        ' listed exception, the RetCompany check is skipped. Otherwise a False from RetCompany
        ' shows the licence-key message and End stops the whole process.
        Call SKPer.SKPerMision(compcode)
        If SKPer.RetComP = "DEMO" And UCase(Trim(compcode)) <> "ANNA1" Then
        Else
            If RetCompany(compcode) = False Then
                MsgBox(" Pyrated Version " & vbCrLf & " Your License Key (" & Trim(compcode) & SKCompID & ") " & vbCrLf & " Please Contact " & vbCrLf & " M.Rajan 90000 00001, 90000 00002")
                End
            End If
        End If
        lblcompname.Text = Trim(COM)
        ' This local reader hides the form field of the same name for the rest of the handler.
        Dim RSS As SqlClient.SqlDataReader
        ' When no Branch row matches the company code, DefaultBranchName keeps whatever value it
        ' had before.
        RSS = SKDATA("Select * from Branch where compcode='" & UCase(Trim(compcode)) & "'", MainCon)
        If RSS.Read Then DefaultBranchName = RSS("Branch") & ""
        LblBranchName.Text = DefaultBranchName
        Me.Text = " BLUEWAVE   INFOTECH  90000 00001, 90000 00002 (" & TRANDB & ")                                   Release   " & TimeCaption & "   [" & DefaultBranchName & "]"
        MainForm.Text = " BLUEWAVE INFOTECH 90000 00001, 90000 00002 (" & TRANDB & " - " & server & ")    Release   " & TimeCaption & "   " & MainForm.lblUserName.Text & " - " & Val(MainForm.lblUserCode.Text) & "   [" & DefaultBranchName & "]"
        Me.Refresh()
        With cbouser
            Dim Rs As SqlClient.SqlDataReader
            Dim StrDept As String = ""
            ' A nonzero DEFAULTBRANCHCODE limits the list to operators with OperLevel 'Y' or with
            ' an OperDepartMent row for that branch that has no EndDate and is not marked De='Y';
            ' zero leaves StrDept empty and lists every active, non-retired operator.
            DefaultBranch = Val(SKPARAMCONTROL("DEFAULTBRANCHCODE", "ParamLong"))
            If Val(DefaultBranch) <> 0 Then
                StrDept = " and (isnull(OperLevel,'')='Y' or Oper_Code in(Select Oper_Code from OperDepartMent where Branch in(" & Val(DefaultBranch) & ")  and isnull(EndDate,'')='' and isnull(De,'')<>'Y')) "
            End If
            CmdDataSet = New SqlClient.SqlCommand("Select OperName from Operator with (nolock) where isnull(active,'')<>'N' and isnull(Retd,'')<>'Y' " & StrDept & " order by Opername", MainCon)
            ' The command shares MainCon, so the connection is closed if open and reopened;
            ' closing it also ends any reader still open on it.
            If CmdDataSet.Connection.State <> ConnectionState.Closed Then CmdDataSet.Connection.Close()
            CmdDataSet.Connection.Open()
            CmdDataSet.ExecuteNonQuery()
            Rs = CmdDataSet.ExecuteReader
            Do While Rs.Read()
                .Items.Add(Rs.Item("opername"))
            Loop
            ' Preselects the first name, which is alphabetical because of the ORDER BY.
            If .Items.Count > 0 Then .Text = .Items(0)
        End With
    End Sub
    Sub showall()
    End Sub
    ''' <summary>
    ''' Logs the operator out, empties operator.txt, restores the screen resolution and ends the
    ''' program.
    ''' </summary>
    Private Sub cmdexit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdexit.Click
        ' Only a logged-in operator (nonzero UserCode) is logged out: an 'O' row goes into
        ' OperatorLog, then Lok is cleared. If either statement fails the handler returns, so the
        ' program stays open and Lok stays set.
        If Val(UserCode) <> 0 Then
            If SKCREATE("Insert into OperatorLog (OperName,Oper_Code,ServerDate,UpDated,UpTime,Node_ID,INOUT,Remarks) values ('" & Trim(UserName) & "'," & Val(UserCode) & ",'" & Format(ServerDate, "dd/MMM/yyyy") & "','" & Now.ToString("dd/MMM/yyyy") & "','" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "','" & Trim(Node_Id) & "','O','LOGOUT')", MainCon) = True Then
                If SKCREATE("Update Operator set Lok='' where Oper_Code=" & Val(UserCode), MainCon) = False Then
                    MsgBox("LogOut Failure Kindly Retry")
                    Exit Sub
                End If
            Else
                MsgBox("LogOut Failure Kindly Retry")
                Exit Sub
            End If
        End If

        FileOpen(1, SKCurDir & "\operator.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
        FileClose(1)

        ' DispSet holds "width*height". For "1024*768", InStr finds '*' at 5, Mid(…,1,4) gives
        ' "1024" and Mid from 6 gives "768".
        If Trim(DispSet) <> "" Then
            strwidth = Val(Mid(Trim(DispSet), 1, InStr(Trim(DispSet), "*") - 1))
            strheight = Val(Mid(Trim(DispSet), InStr(Trim(DispSet), "*") + 1))
        End If
        ' Runs changeRes only when both values are nonzero; with DispSet empty, strwidth and
        ' strheight keep any values they already held.
        If Val(strwidth) <> 0 And Val(strheight) <> 0 Then changeRes(strwidth, strheight)
        End
    End Sub

    Private Sub txtpassword_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtpassword.Enter
        txtpassword.BackColor = Color.Aqua
    End Sub

    Private Sub txtpassword_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtpassword.KeyDown
        Dim msts As String
        ' Any runtime error jumps to ee, which shows the message only when the key was Enter;
        ' errors on other keys are dropped silently.
        On Error GoTo ee
        If (e.KeyCode = Keys.Enter) Then
            Dim RSS As SqlClient.SqlDataReader
            Dim Mstrcompcode As Integer
            ' Counts Branch rows for the company checks below: the first group of codes allows at
            ' most one branch, the next code exactly two and the last exactly three; a mismatch
            ' ends the process.
            RSS = SKDATA("Select count(*) cnt from Branch", MainCon)
            If RSS.Read Then Mstrcompcode = Val(RSS("cnt") & "")
            If UCase(Trim(compcode)) = "LANVALIO34" Or UCase(Trim(compcode)) = "SRRA2" Or UCase(Trim(compcode)) = "LANVALIO76" Or UCase(Trim(compcode)) = "LANVALIO55" Or UCase(Trim(compcode)) = "LANVALIO74" Then
                If Mstrcompcode > 1 Then
                    MsgBox("Company Config Failed Kindly Contact Vendur")
                    End
                End If
            ElseIf UCase(Trim(compcode)) = "SRRM0" Then
                If Mstrcompcode <> 2 Then
                    MsgBox("Company Config Failed Kindly Contact Vendur")
                    End
                End If
            ElseIf UCase(Trim(compcode)) = "SRRD2" Then
                If Mstrcompcode <> 3 Then
                    MsgBox("Company Config Failed Kindly Contact Vendur")
                    End
                End If
            End If


            ' For these two codes OperatorLog is first made sure to exist, then any log row dated
            ' after the current ServerDate is treated as a server-date error. Going on needs a Yes
            ' and SKVisible("SK40") for the code in lblusercode; otherwise the handler returns
            ' without logging in.
            If UCase(Trim(compcode)) = "LANVALIO11" Or UCase(Trim(compcode)) = "DDDDD" Then
                OperatorLog()
                RSS = SKDATA("Select * from OperatorLog where ServerDate>'" & Format(ServerDate, "dd/MMM/yyyy") & "' order by ServerDate desc", MainCon)
                If RSS.Read Then
                    If MsgBox("Server Date Error " & Format(RSS("ServerDate"), "dd/MMM/yyyy") & " - " & Format(ServerDate, "dd/MMM/yyyy") & " Are You Allow ", vbYesNo) = vbYes Then
                        If SKVisible("SK40", Val(lblusercode.Text)) = True Then
                        Else
                            MsgBox("You Are Not Authorised")
                            Exit Sub
                        End If
                    Else
                        Exit Sub
                    End If
                End If
            End If
            ' E1 keeps these key arguments so ENT1 can later replay cbouser_KeyDown with an Enter
            ' key.
            E1 = e
            ' The password checked is b, the transformed keystroke string, not txtpassword.Text;
            ' OperPass must therefore be stored in the same transformed form.
            txtpasswordset.Text = b
            ENT()
            ' Reset so the next attempt starts from an empty password.
            b = Nothing

        ElseIf (e.KeyCode = Keys.Escape) Then
            ' msts is a String here; comparing it with vbYes converts the MsgBox result back to a
            ' number.
            msts = MsgBox("DO YOU WANT EXIT", vbYesNo)

            If msts = vbYes Then
                FileOpen(1, SKCurDir & "\operator.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
                FileClose(1)
                If Trim(DispSet) <> "" Then
                    strwidth = Val(Mid(Trim(DispSet), 1, InStr(Trim(DispSet), "*") - 1))
                    strheight = Val(Mid(Trim(DispSet), InStr(Trim(DispSet), "*") + 1))
                End If
                If Val(strwidth) <> 0 And Val(strheight) <> 0 Then changeRes(strwidth, strheight)
                End
            End If
        ElseIf e.KeyCode = Keys.Back Then
            ' Backspace drops the last stored character; Len of Nothing is 0, so Substring is
            ' never called on an empty b.
            If Len(b) > 0 Then b = b.Substring(0, Len(b) - 1)
        Else
            ' Each other key appends one character: digit-row keys (KeyValue 48–57) become
            ' Chr(KeyValue+186) and every other key Chr(KeyValue+138). For example, key 65 gives
            ' Chr(203) and key 49 gives Chr(235). KeyValue is the key code, so Shift does not
            ' change letter case, and a modifier key such as Shift (16) itself appends Chr(154).
            If e.KeyValue > 47 And e.KeyValue < 58 Then
                msts = (e.KeyValue + 138) + 48
            Else
                msts = e.KeyValue + 138

            End If
            b = b & Chr(msts)
        End If
        Exit Sub
ee:
        ' Reached only through On Error; the Err object is not reset here.
        If e.KeyCode = Keys.Enter Then MsgBox(Err.Description)
    End Sub
    Private Sub txtpassword_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtpassword.Leave
        txtpassword.BackColor = Color.White
    End Sub
    ''' <summary>
    ''' Checks the operator name and password and, on success, records the login and sets up the
    ''' main window.
    ''' </summary>
    Private Sub ENT()
        Dim cont As String, LNFROM As Double, pwrd As String
        ' Clears this node's ViewMaster rows before a new session starts.
        SKCREATE("Delete From ViewMaster where Node_Id='" & Trim(Node_Id) & "'", MainCon)
        ' Global flag starts False and is set True only when ParamControl has
        ' CUSTNAMEDUBLICATEALLOW with ParamText 'Y'.
        DublicateCusNameAllow = False
        Dim RSs As SqlClient.SqlDataReader
        RSs = SKDATA("Select * From ParamControl where ParamCode='CUSTNAMEDUBLICATEALLOW' and isnull(ParamText,'')='Y'", MainCon)
        If RSs.Read Then
            DublicateCusNameAllow = True
        End If
        RSs.Close()
        FormCode = 0
        ViewCode = 0
        ' Parameterised match on name and transformed password among operators not marked inactive
        ' ('N') or retired ('Y'); at least one row means success.
        CmdDataSet = New SqlClient.SqlCommand("SELECT * FROM operator WHERE isnull(active,'')<>'N'  and isnull(Retd,'')<>'Y' and operNAME=@OperName and operpass=@OperPass", MainCon)
        CmdDataSet.Parameters.AddWithValue("@OperName", Trim(cbouser.Text))
        CmdDataSet.Parameters.AddWithValue("@OperPass", txtpasswordset.Text)
        If CmdDataSet.Connection.State <> ConnectionState.Closed Then CmdDataSet.Connection.Close()
        CmdDataSet.Connection.Open()
        CmdDataSet.ExecuteNonQuery()
        RSs = CmdDataSet.ExecuteReader
        If RSs.Read Then
            panellogin.Visible = False
            txtpassword.Text = Nothing
            txtpasswordset.Text = Nothing
            ' The token is today's date as dd/MMM/yyyy, upper-cased with a fixed suffix. Each
            ' character code is multiplied by 13/8 and passed to Chr, which takes an Integer, so
            ' the Double is rounded: code 48 gives exactly 78, and code 49 gives 79.625, which
            ' rounds to 80.
            FileOpen(1, SKCurDir & "\operator.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
            Dim temp As Date
            temp = Today
            cont = UCase(temp.ToString("dd/MMM/yyyy") & "SKRR")
            pwrd = ""
            For LNFROM = 1 To Len(cont)
                pwrd = pwrd & Chr(Asc(Mid(cont, LNFROM, 1)) * 13 / 8)
            Next LNFROM
            PrintLine(1, pwrd)
            FileClose(1)
            LBLUSERNAME.Visible = True
            lblusercode.Visible = True
            ' The labels and the globals UserCode and UserName are taken from the matched Operator
            ' row; cmdexit_Click and the F1/F2 handlers depend on UserCode.
            LBLUSERNAME.Text = RSs.Item("opername")
            lblusercode.Text = Val(RSs.Item("oper_code"))
            UserCode = Val(RSs.Item("oper_code"))
            UserName = RSs.Item("opername")

            ' Lok 'Y' means the operator is marked as already logged in. Everyone gets a warning,
            ' but only operators whose OperLevel is 'Y' may continue; the rest end the process.
            If UCase(Trim(RSs.Item("Lok") & "")) = "Y" Then
                MsgBox("This User [" & Trim(UserName) & "] Already LogIn")
                If UCase(Trim(RSs.Item("OperLevel") & "")) <> "Y" Then End
            End If
            ' Reloads the branch name so the captions below show the current branch with the
            ' logged-in user's name and code.
            RSs = SKDATA("Select * from Branch where compcode='" & UCase(Trim(compcode)) & "'", MainCon)
            If RSs.Read Then DefaultBranchName = RSs("Branch") & ""
            LblBranchName.Text = DefaultBranchName
            Me.Text = " BLUEWAVE   INFOTECH 90000 00001, 90000 00002  (" & TRANDB & ")                                   Release    " & TimeCaption & "   [" & DefaultBranchName & "]"
            MainForm.Text = " BLUEWAVE INFOTECH 90000 00001, 90000 00002 (" & TRANDB & " - " & server & ")    Release   " & TimeCaption & "   " & UserName & " - " & Val(UserCode) & "   [" & DefaultBranchName & "]"
            Me.Refresh()


            ' LicenseValidDays counts days from ServerDate to MainForm.DtpToDate. For example, a
            ' server date of the 10th and a to-date of the 12th give 2, which is ≤3 and shows the
            ' renewal dialog; zero or negative values show it too.
            DtpFrDate.Value = Format(ServerDate, "dd/MMM/yyyy")
            LicenseValidDays = DateDiff(DateInterval.Day, DtpFrDate.Value, MainForm.DtpToDate.Value)
            If LicenseValidDays <= 3 Then
                MsgMessage = "Renewal   " & LicenseValidDays & "   Days Left"
                MsgTitle = "M.Rajan"
                MsgShow = "1"
                FrmMsgBox.ShowDialog()
            End If

            ' Writes an 'I'/LOGIN row and then sets Lok='Y'; unlike logout, a failure here ends
            ' the process instead of returning.
            If SKCREATE("Insert into OperatorLog (OperName,Oper_Code,ServerDate,UpDated,UpTime,Node_ID,INOUT,Remarks) values ('" & Trim(UserName) & "'," & Val(UserCode) & ",'" & Format(ServerDate, "dd/MMM/yyyy") & "','" & Now.ToString("dd/MMM/yyyy") & "','" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "','" & Trim(Node_Id) & "','I','LOGIN')", MainCon) = True Then
                If SKCREATE("Update Operator set Lok='Y' where Oper_Code=" & Val(UserCode), MainCon) = False Then
                    MsgBox("Invalid Operator Creation")
                    End
                End If
            Else
                MsgBox("Login Failure")
                End
            End If


            ' MenuVisible applies the operator's permissions. With MainVisible True, the security
            ' master is opened through its menu handler and closed again at once through
            ' FrmSecurity's exit handler, both passed SkClick; core File items are then forced
            ' visible and Timer1 is started.
            MenuVisible(Val(UserCode))
            MainVisible = True
            MainForm.VISIBLES()
            MainForm.Picture1.Visible = True
            MainForm.MnuSecurityMaster_Click(MainForm.MnuSecurityMaster, SkClick)
            FrmSecurity.CmdExit_Click(FrmSecurity.CmdExit, SkClick)
            MainVisible = False
            MainForm.MnuFile.Visible = True
            MainForm.MnuCalculator.Visible = True
            MainForm.MnuPrevious.Visible = True
            MainForm.MnuNext.Visible = True
            MainForm.MnuExit.Visible = True
            MainForm.Timer1.Enabled = True

        Else
            ' On a failed match both password holders are cleared and focus returns to
            ' txtpassword; b is reset by the caller after ENT returns.
            MainForm.MnuHelp.Visible = False
            MainForm.MnuRelease.Visible = False
            MsgBox("Sorry Invalid Password", vbInformation + vbMsgBoxSetForeground, "M.Rajan")
            txtpassword.Text = Nothing
            txtpasswordset.Text = Nothing
            txtpassword.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Changes the password: txtpasswordset holds the transformed old password (moved there when
    ''' txtpassword1 got focus) and TxtPasswordSet1 the transformed new one.
    ''' </summary>
    Private Sub ENT1()
        CmdDataSet = New SqlClient.SqlCommand("SELECT * FROM operator WHERE isnull(active,'')<>'N'  and isnull(Retd,'')<>'Y' and operNAME=@OperName and operpass=@OperPass", MainCon)
        CmdDataSet.Parameters.AddWithValue("@OperName", Trim(cbouser.Text))
        CmdDataSet.Parameters.AddWithValue("@OperPass", txtpasswordset.Text)
        If CmdDataSet.Connection.State <> ConnectionState.Closed Then CmdDataSet.Connection.Close()
        CmdDataSet.Connection.Open()
        CmdDataSet.ExecuteNonQuery()
        Rs = CmdDataSet.ExecuteReader
        If Rs.Read Then
            Dim PassChanged As Boolean
            Try
                ' The UPDATE repeats the name, old password and status conditions, so it changes
                ' only the row just matched; PassChanged records only that no exception was
                ' raised, not how many rows changed.
                Dim CmdPass As New SqlClient.SqlCommand("Update Operator set OperPass=@NewPass WHERE isnull(active,'')<>'N'  and isnull(Retd,'')<>'Y' and operNAME=@OperName and operpass=@OperPass", MainCon)
                CmdPass.Parameters.AddWithValue("@NewPass", TxtPasswordSet1.Text)
                CmdPass.Parameters.AddWithValue("@OperName", Trim(cbouser.Text))
                CmdPass.Parameters.AddWithValue("@OperPass", txtpasswordset.Text)
                ' CmdPass also uses MainCon; closing it here also ends the Rs reader opened above,
                ' which is not read again.
                If CmdPass.Connection.State <> ConnectionState.Closed Then CmdPass.Connection.Close()
                CmdPass.Connection.Open()
                CmdPass.ExecuteNonQuery()
                PassChanged = True
            Catch
                PassChanged = False
            End Try
            If PassChanged = True Then
                txtpassword.Text = Nothing
                txtpasswordset.Text = Nothing
                txtpassword1.Text = Nothing
                TxtPasswordSet1.Text = Nothing
                MsgBox("Sucessfully Change Your Password")
                ' Replays the Enter that started the change through cbouser_KeyDown, which checks
                ' the name again and puts focus on txtpassword for a fresh login with the new
                ' password.
                cbouser_KeyDown(cbouser, E1)
            Else
                MsgBox("Failure")
                txtpassword1.Text = Nothing
                TxtPasswordSet1.Text = Nothing
                txtpassword1.Focus()
            End If
        Else
            ' Old password did not match, so all four password holders are cleared and the user
            ' starts again from txtpassword.
            MsgBox("Sorry Invalid Password", vbInformation + vbMsgBoxSetForeground, "M.Rajan")
            txtpassword.Text = Nothing
            txtpasswordset.Text = Nothing
            txtpassword1.Text = Nothing
            TxtPasswordSet1.Text = Nothing
            txtpassword.Focus()
        End If
    End Sub

    Private Sub cbouser_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbouser.Enter
        cbouser.BackColor = Color.Aqua
    End Sub

    Private Sub cbouser_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles cbouser.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        Dim msts
        ' Escape asks to exit, restores the resolution from DispSet when one is set, and ends the
        ' program.
        If KeyAscii = 27 Then
            msts = MsgBox("DO YOU WANT EXIT", vbYesNo)
            If msts = vbYes Then
                If Trim(DispSet) <> "" Then
                    strwidth = Val(Mid(Trim(DispSet), 1, InStr(Trim(DispSet), "*") - 1))
                    strheight = Val(Mid(Trim(DispSet), InStr(Trim(DispSet), "*") + 1))
                End If
                If Val(strwidth) <> 0 And Val(strheight) <> 0 Then changeRes(strwidth, strheight)
                End
            End If
        End If
        ' Enter moves to the password box only when a name has been typed; the name itself is
        ' checked in cbouser_KeyDown.
        If KeyAscii = 13 Then
            If Trim(cbouser.Text) <> "" Then
                txtpassword.Text = Nothing
                txtpassword.Focus()
            Else
                MsgBox("Please Enter operName", vbInformation + vbMsgBoxSetForeground, "M.Rajan")
                cbouser.Focus()
            End If
        End If
        If (KeyAscii = 0) Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub cbouser_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles cbouser.KeyUp
    End Sub

    Private Sub cbouser_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbouser.Leave
        cbouser.BackColor = Color.White
    End Sub

    ''' <summary>
    ''' On Enter, checks that the typed name belongs to an active, non-retired operator under the
    ''' same branch filter used when the list was filled.
    ''' </summary>
    Private Sub cbouser_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbouser.KeyDown
        If e.KeyCode = Keys.Enter Then
            Dim StrDept As String = ""
            DefaultBranch = Val(SKPARAMCONTROL("DEFAULTBRANCHCODE", "ParamLong"))
            If Val(DefaultBranch) <> 0 Then
                StrDept = " and (isnull(OperLevel,'')='Y' or Oper_Code in(Select Oper_Code from OperDepartMent where Branch in(" & Val(DefaultBranch) & ")  and isnull(EndDate,'')='' and isnull(De,'')<>'Y')) "
            End If
            ' The name goes in as a parameter, while the branch code is added as a number through
            ' Val.
            CmdDataSet = New SqlClient.SqlCommand("Select OperName from Operator with (nolock) where isnull(active,'')<>'N'  and isnull(Retd,'')<>'Y' and OperName=@OperName " & StrDept & " ", MainCon)
            CmdDataSet.Parameters.AddWithValue("@OperName", Trim(cbouser.Text))
            If CmdDataSet.Connection.State <> ConnectionState.Closed Then CmdDataSet.Connection.Close()
            If CmdDataSet.Connection.State <> ConnectionState.Closed Then CmdDataSet.Connection.Close()
            CmdDataSet.Connection.Open()
            CmdDataSet.ExecuteNonQuery()
            Rs = CmdDataSet.ExecuteReader
            If Rs.Read Then
                txtpassword.Text = ""
                txtpassword.Focus()
            Else
                MsgBox("Invalid UserName")
                cbouser.Focus()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Runs the same company and server-date checks as the Enter key in txtpassword, with one more
    ''' code in the single-branch group, then logs in with the buffered password.
    ''' </summary>
    Private Sub cmdlogin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdlogin.Click
        Dim Mstrcompcode As Integer
        Dim RSs As SqlClient.SqlDataReader
        RSs = SKDATA("Select count(*) cnt from Branch", MainCon)
        If RSs.Read Then Mstrcompcode = Val(RSs("cnt") & "")
        If UCase(Trim(compcode)) = "LANVALIO34" Or UCase(Trim(compcode)) = "LANVALIO50" Or UCase(Trim(compcode)) = "SRRA2" Or UCase(Trim(compcode)) = "LANVALIO76" Or UCase(Trim(compcode)) = "LANVALIO55" Or UCase(Trim(compcode)) = "LANVALIO74" Then
            If Mstrcompcode > 1 Then
                MsgBox("Company Config Failed Kindly Contact Vendur")
                End
            End If
        ElseIf UCase(Trim(compcode)) = "SRRM0" Then
            If Mstrcompcode <> 2 Then
                MsgBox("Company Config Failed Kindly Contact Vendur")
                End
            End If
        ElseIf UCase(Trim(compcode)) = "SRRD2" Then
            If Mstrcompcode <> 3 Then
                MsgBox("Company Config Failed Kindly Contact Vendur")
                End
            End If
        End If

        If UCase(Trim(compcode)) = "LANVALIO11" Or UCase(Trim(compcode)) = "DDDDD" Then
            OperatorLog()
            RSs = SKDATA("Select * from OperatorLog where ServerDate>'" & Format(ServerDate, "dd/MMM/yyyy") & "' order by ServerDate desc", MainCon)
            If RSs.Read Then
                If MsgBox("Server Date Error " & Format(RSs("ServerDate"), "dd/MMM/yyyy") & " - " & Format(ServerDate, "dd/MMM/yyyy") & " Are You Allow ", vbYesNo) = vbYes Then
                    If SKVisible("SK40", Val(lblusercode.Text)) = True Then
                    Else
                        MsgBox("You Are Not Authorised")
                        Exit Sub
                    End If
                Else
                    Exit Sub
                End If
            End If
        End If
        txtpasswordset.Text = b
        ' SkClick keeps these event arguments; ENT passes them to the security master menu and
        ' exit handlers it calls.
        SkClick = e
        ENT()
        b = Nothing
    End Sub

    ''' <summary>
    ''' Rebuilds the launcher list for the company code, compared exactly as stored (no Trim or
    ''' UCase as used elsewhere); a code not listed leaves the list empty.
    ''' </summary>
    Private Sub CBOMASTER_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles CBOMASTER.GotFocus
        With CBOMASTER
            .Items.Clear()
            Select Case compcode
                Case "SKSUN"
                    .Items.Add("MASTER")
                    ' Text after the backtick names an executable; Space(42) pads the visible
                    ' caption so the name sits after it in the same item text.
                    .Items.Add("ACCOUNTS" & Space(42) & "`" & "ALLABEX")
                    .Items.Add("ACCOUNTSVB" & Space(42) & "`" & "ALLABEXVB")
                    .Items.Add("ESTIMATE")
                    .Items.Add("STOCK")
                    .Items.Add("SODEXO" & Space(42) & "`" & "SKSODEXO")
                    .Items.Add("BILLING")
                    .Items.Add("OPERATOR")
                    .Items.Add("ORDER & REPAIR")
                    .Items.Add("ADDRESS" & Space(42) & "`" & "SKADDRESS")
                    .Items.Add("LOAN" & Space(42) & "`" & "SKLOAN")
                    .Items.Add("SAVINGS" & Space(42) & "`" & "SKSAVINGS")
                    .Items.Add("YEAR SELECT")
                    .Items.Add("LOGIN")
                    .Items.Add("EXIT")
                Case "CUST1"

                    .Items.Add("ADDRESS" & Space(42) & "`" & "SKADDRESS")
                    .Items.Add("OPERATOR")
                    .Items.Add("LOGIN")
                    .Items.Add("EXIT")

                Case "AVRSK"

                    .Items.Add("SODEXO" & Space(42) & "`" & "SKSODEXO")
                    .Items.Add("OPERATOR")
                    .Items.Add("LOGIN")
                    .Items.Add("EXIT")
                Case "CUST2"

                    .Items.Add("MASTER")
                    .Items.Add("ACCOUNTS" & Space(42) & "`" & "ALLABEX")
                    .Items.Add("OPERATOR")
                    .Items.Add("YEAR SELECT")
                    .Items.Add("LOGIN")
                    .Items.Add("EXIT")


            End Select
        End With
    End Sub

    ''' <summary>
    ''' Escape or Enter act on the chosen launcher entry; the other keys do nothing here.
    ''' </summary>
    Private Sub CBOMASTER_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CBOMASTER.KeyDown
        If e.KeyCode = Keys.Escape Then
            If MsgBox("Are U Sure Exit", vbYesNo) = vbYes Then
                ' This exit path empties operator.txt but, unlike the others, does not restore the
                ' screen resolution.
                FileOpen(1, SKCurDir & "\operator.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
                FileClose(1)
                End
            End If
            Exit Sub
        End If
        If e.KeyCode = Keys.Enter Then
            ' Takes the text after the backtick (the whole text if there is none) and tests its
            ' first two characters. For example, "SODEXO…`SKSODEXO" gives "SKSODEXO", so
            ' SKSODEXO.EXE in SKCurDir is started minimised. Entries such as the ACCOUNTS ones do
            ' not start with "SK", match no branch below and do nothing.
            If LSet(Mid(CBOMASTER.Text, InStr(CBOMASTER.Text, "`", CompareMethod.Text) + 1), 2) = "SK" Then
                If Dir(SKCurDir & "\" & Mid(CBOMASTER.Text, InStr(CBOMASTER.Text, "`", CompareMethod.Text) + 1) & ".EXE") <> "" Then
                    Shell(SKCurDir & "\" & Mid(CBOMASTER.Text, InStr(CBOMASTER.Text, "`", CompareMethod.Text) + 1) & ".EXE", AppWinStyle.MinimizedFocus)
                Else
                    MsgBox(SKCurDir & "\" & Mid(CBOMASTER.Text, InStr(CBOMASTER.Text, "`", CompareMethod.Text) + 1) & ".EXE" & "   File Not Found")
                End If
            ElseIf Trim(CBOMASTER.Text) = "EXIT" Then
                If MsgBox("Are U Sure Exit", vbYesNo) = vbYes Then
                    FileOpen(1, SKCurDir & "\operator.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
                    FileClose(1)
                    End
                End If
            ElseIf Trim(CBOMASTER.Text) = "LOGIN" Then
                ' Swaps the launcher for the login panel and starts at the operator name.
                CBOMASTER.Visible = False
                panellogin.Visible = True
                cbouser.Focus()
            ElseIf Trim(CBOMASTER.Text) = "OPERATOR" Then
                ' Close before Show reopens the operator form fresh even when it is already open.
                frmOperator.Close()
                frmOperator.Show()
            ElseIf Trim(CBOMASTER.Text) = "YEAR SELECT" Then

                Dim YearList As ListView
                YearList = LSTYEAR
                ' Lists active year rows in ascending fromdate order; cmdyear builds the same list
                ' in descending order.
                CmdDataSet = New SqlClient.SqlCommand("select * from sksunyear where isnull(active,'')<>'N' order by fromdate", MainCon)
                If CmdDataSet.Connection.State <> ConnectionState.Closed Then CmdDataSet.Connection.Close()
                CmdDataSet.Connection.Open()
                CmdDataSet.ExecuteNonQuery()
                Rs = CmdDataSet.ExecuteReader
                YearFrame.Visible = True
                YearList.Clear()
                ' The Rno column has width 0, so the row number is stored but hidden; the two
                ' dates are subitems 1 and 2, which cmdyearselect reads.
                YearList.Columns.Add("Rno", 0, HorizontalAlignment.Center)
                YearList.Columns.Add("FromDate", 125, HorizontalAlignment.Center)
                YearList.Columns.Add("Todate", 125, HorizontalAlignment.Center)

                i = 0
                If Rs.HasRows Then
                    Do While Rs.Read = True
                        YearList.Items.Add(Rs("rno"))
                        ' SubItems.Add(0) adds a subitem whose text "0" is replaced at once; a
                        ' null date shows as an empty string.
                        YearList.Items(i).SubItems.Add(0).Text = IIf(Rs("fromdate") & "" = "", "", CDate(Rs("fromdate")).ToString("dd/MMM/yyyy"))
                        YearList.Items(i).SubItems.Add(1).Text = IIf(Rs("todate") & "" = "", "", CDate(Rs("todate")).ToString("dd/MMM/yyyy"))
                        i = i + 1
                    Loop
                    YearList.Focus()
                Else
                    ' With no active year rows the frame is hidden again and the user is told to
                    ' set up years.
                    YearFrame.Visible = False
                    MsgBox("Please Set Year Your Main Database")
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Stores the chosen year range in year.txt, keeps the existing setup-file line, and reconnects
    ''' through consett.
    ''' </summary>
    Private Sub cmdyearselect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdyearselect.Click
        Dim YearList As ListView
        YearList = LSTYEAR
        ' Nothing happens until a row is selected.
        If LSTYEAR.SelectedItems.Count = 0 Then Exit Sub
        ' FrDate and ToDate are assigned from the list text and then formatted with ToString
        ' below, so they must hold values that convert to dates.
        FrDate = Trim(LSTYEAR.SelectedItems(0).SubItems(1).Text)
        ToDate = Trim(LSTYEAR.SelectedItems(0).SubItems(2).Text)
        Dim LIN As String, LNFROM As Double, SETUPFILE As String
        SETUPFILE = Nothing
        FileOpen(1, SKCurDir & "\year.txt", OpenMode.Input, OpenAccess.Read, OpenShare.Default, Len(1))
        LNFROM = 0
        Do While Not EOF(1)
            LNFROM = LNFROM + 1
            LIN = LineInput(1)
            If LNFROM = 3 Then SETUPFILE = Mid(Trim(LIN), 13)
        Loop
        FileClose(1)
        ' Rewrites year.txt with the three labelled lines in the same 12-character label layout
        ' that is read above.
        FileOpen(1, SKCurDir & "\year.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
        PrintLine(1, "From Date  :" & FrDate.ToString("dd/MMM/yyyy"))
        PrintLine(1, "To Date    :" & ToDate.ToString("dd/MMM/yyyy"))
        PrintLine(1, "Setup file :" & SETUPFILE)
        FileClose(1)
        ' consett(False) sets DbAttach, which decides success; on success the branch and captions
        ' are refreshed and the year frame is closed.
        consett(False)
        If DbAttach = True Then
            MsgBox("Year Selection Success")
            Dim RSs As SqlClient.SqlDataReader
            RSs = SKDATA("Select * from Branch where compcode='" & UCase(Trim(compcode)) & "'", MainCon)
            If RSs.Read Then DefaultBranchName = RSs("Branch") & ""
            LblBranchName.Text = DefaultBranchName
            Me.Text = " BLUEWAVE   INFOTECH  90000 00001, 90000 00002 (" & TRANDB & ")                                   Release   " & TimeCaption & "   [" & DefaultBranchName & "]"
            MainForm.Text = " BLUEWAVE   INFOTECH  90000 00001, 90000 00002 (" & TRANDB & ")                                   Release   " & TimeCaption & "   " & LBLUSERNAME.Text & " - " & Val(MainForm.lblUserCode.Text) & "   [" & DefaultBranchName & "]"
            Me.Refresh()


            cmdyearexit_Click(cmdyearexit, e)
        Else
            MsgBox("Failure This Selection")
            YearList.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Hides the year frame and minimises this form so MainForm and its picture are left in view.
    ''' </summary>
    Private Sub cmdyearexit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdyearexit.Click

        YearFrame.Visible = False
        Me.WindowState = FormWindowState.Minimized
        MainForm.Picture1.Visible = True
    End Sub

    Private Sub CBOMASTER_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CBOMASTER.SelectedIndexChanged

    End Sub

    Private Sub LSTYEAR_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LSTYEAR.SelectedIndexChanged

    End Sub
    ''' <summary>
    ''' Fills LSTYEAR with active years, newest first, counting rows in i to tell whether any exist.
    ''' </summary>
    Sub cmdyear()
        Dim YearList As ListView
        YearList = LSTYEAR
        CmdDataSet = New SqlClient.SqlCommand("select * from sksunyear where isnull(active,'')<>'N' order by fromdate desc", MainCon)
        If CmdDataSet.Connection.State <> ConnectionState.Closed Then CmdDataSet.Connection.Close()
        CmdDataSet.Connection.Open()
        CmdDataSet.ExecuteNonQuery()
        Rs = CmdDataSet.ExecuteReader
        YearFrame.Visible = True
        YearList.Clear()
        YearList.Columns.Add("Rno", 0, HorizontalAlignment.Center)
        YearList.Columns.Add("FromDate", 125, HorizontalAlignment.Center)
        YearList.Columns.Add("Todate", 125, HorizontalAlignment.Center)

        i = 0
        Do While Rs.Read = True
            YearList.Items.Add(Rs("rno"))
            YearList.Items(i).SubItems.Add(0).Text = IIf(Rs("fromdate") & "" = "", "", CDate(Rs("fromdate")).ToString("dd/MMM/yyyy"))
            YearList.Items(i).SubItems.Add(1).Text = IIf(Rs("todate") & "" = "", "", CDate(Rs("todate")).ToString("dd/MMM/yyyy"))
            i = i + 1
        Loop
        If i = 0 Then
            YearFrame.Visible = False
            MsgBox("Please Set Year Your Main Database")
        Else
            YearList.Focus()
        End If
        ' Clears only the local reference; LSTYEAR itself keeps its items.
        YearList = Nothing

    End Sub

    ''' <summary>
    ''' F1 on the login button logs in and, when a UserCode is set afterwards, seeds security rows,
    ''' applies menus and ends the program.
    ''' </summary>
    Private Sub cmdlogin_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmdlogin.KeyDown
        If e.KeyCode <> Keys.F1 Then Exit Sub
        cmdlogin_Click(cmdlogin, e)
        ' UserCode is the global set by ENT; zero means no operator is logged in, so nothing is
        ' seeded.
        If Val(UserCode) = 0 Then
            Exit Sub
        End If
        If e.KeyCode = Keys.F1 Then
            GenerateSecurity()
            MenuVisible(UserCode)
            End
        End If
    End Sub

    ''' <summary>
    ''' Inserts a default SecurityMast row for the logged-in operator for SK1–SK10 and for every
    ''' visible menu item at every depth that has none, all within one transaction on the main
    ''' connection.
    ''' </summary>
    Private Sub GenerateSecurity()
        Dim lnjo4 As Integer
        Dim RSs As SqlClient.SqlDataReader
' Retry point: the error handler jumps back here after the user asks to continue.
NB:
        lnjo4 = 0
        ' Any runtime error from here on jumps to aa with Err.Description set.
        On Error GoTo aa
        Dim Mysql As SqlClient.SqlConnection = New SqlClient.SqlConnection(MainStr)
        Dim MySqlT As SqlClient.SqlConnection = New SqlClient.SqlConnection(TranStr)
        Dim TRANS As SqlClient.SqlTransaction
        Mysql.Open()
        MySqlT.Open()
        StrsqlN = New SqlClient.SqlCommand("Select * from sysobjects", Mysql)
        Dim RsSys As SqlClient.SqlDataReader
        RsSys = StrsqlN.ExecuteReader
        If RsSys.IsClosed = False Then RsSys.Close()
        ' lnjo4 becomes 1 once the transaction exists, so the handler rolls back only a
        ' transaction that was actually begun.
        TRANS = Mysql.BeginTransaction
        lnjo4 = 1
        StrsqlN.Transaction = TRANS
        For n As Integer = 1 To 10
            ' The existence check runs through SKDATA on MainCon, while the insert runs through
            ' StrsqlN in the transaction. For n=3 the ControlCode is 'SK3'; a new row gets visible
            ' and Access 'N', Active 'Y', a 1900–2078 date range and edi/de 'N'.
            RSs = SKDATA("select * from SecurityMast with (nolock) where ControlCode='SK" & Val(n) & "' and Oper_Code=" & Val(UserCode), MainCon)
            If Not RSs.Read Then
                StrColumn = "Oper_Code," : StrInsert = Val(UserCode) & ","
                StrColumn = StrColumn & "Frdate," : StrInsert = StrInsert & "'01/Jan/1900',"
                StrColumn = StrColumn & "Todate," : StrInsert = StrInsert & "'31/Dec/2078',"
                StrColumn = StrColumn & "ControlCode," : StrInsert = StrInsert & "'" & "SK" & Val(n) & "',"
                StrColumn = StrColumn & "visible," : StrInsert = StrInsert & "'N',"
                StrColumn = StrColumn & "Access," : StrInsert = StrInsert & "'N',"
                StrColumn = StrColumn & "Active," : StrInsert = StrInsert & "'Y',"
                StrColumn = StrColumn & "upstaff," : StrInsert = StrInsert & Val(lblusercode.Text) & ","
                StrColumn = StrColumn & "updated," : StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "uptime," : StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                StrColumn = StrColumn & "edi," : StrInsert = StrInsert & "'N',"
                StrColumn = StrColumn & "de" : StrInsert = StrInsert & "'N'"
                StrsqlN.CommandText = "insert into SecurityMast(" & StrColumn & ") values (" & StrInsert & ")"
                StrsqlN.ExecuteNonQuery()
            End If
            If RSs.IsClosed = False Then RSs.Close()
        Next
        ' company(compcode) runs before the menu walk, so the menu visibility it sets decides
        ' which items are scanned.
        company(compcode)
        ' Only visible top-level items are seeded; their Tag becomes ControlCode and their caption
        ' MainMenuName, then ScanSubItems walks their children.
        For Each menuItem As MenuItem In MainForm.SKMainMenu.MenuItems
            If menuItem.Visible Then
                StrMnuName = menuItem.Tag
                StrMnuText = menuItem.Text
                RSs = SKDATA("select * from SecurityMast with (nolock) where ControlCode='" & StrMnuName & "' and Oper_Code=" & Val(UserCode), MainCon)
                If Not RSs.Read Then
                    StrColumn = "Oper_Code," : StrInsert = Val(UserCode) & ","
                    StrColumn = StrColumn & "Frdate," : StrInsert = StrInsert & "'01/Jan/1900',"
                    StrColumn = StrColumn & "Todate," : StrInsert = StrInsert & "'31/Dec/2078',"
                    StrColumn = StrColumn & "ControlCode," : StrInsert = StrInsert & "'" & StrMnuName & "',"
                    StrColumn = StrColumn & "MainMenuName," : StrInsert = StrInsert & "'" & StrMnuText & "',"
                    StrColumn = StrColumn & "visible," : StrInsert = StrInsert & "'N',"
                    StrColumn = StrColumn & "Access," : StrInsert = StrInsert & "'N',"
                    StrColumn = StrColumn & "Active," : StrInsert = StrInsert & "'Y',"
                    StrColumn = StrColumn & "upstaff," : StrInsert = StrInsert & Val(lblusercode.Text) & ","
                    StrColumn = StrColumn & "updated," : StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn & "uptime," : StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                    StrColumn = StrColumn & "edi," : StrInsert = StrInsert & "'N',"
                    StrColumn = StrColumn & "de" : StrInsert = StrInsert & "'N'"
                    StrsqlN.CommandText = "insert into SecurityMast(" & StrColumn & ") values (" & StrInsert & ")"
                    StrsqlN.ExecuteNonQuery()
                End If
                If RSs.IsClosed = False Then RSs.Close()
                StrSubMenuText = ""
                ScanMenu = False
                ErrDesc = ""
                ScanSubItems(menuItem)
                ' A failed scan is turned into Err.Description and the loop exits, so control
                ' falls through to aa, where the text triggers rollback and the retry prompt.
                If ScanMenu = False And Trim(ErrDesc) <> "" Then
                    Err.Description = ErrDesc
                    Exit For
                End If

            End If

        Next menuItem
' Reached both by falling through after the loop and by On Error; an empty Err.Description means
' success and commits.
aa:
        If Trim(Err.Description) = "" Then
            TRANS.Commit()
        Else
            ' Yes rolls back, closes both connections, clears the active error with On Error GoTo
            ' -1 so the handler can fire again, and restarts at NB; No rolls back and gives up.
            If MsgBox(Err.Description & "Are You Continue", vbYesNo) = vbYes Then
                If lnjo4 = 1 Then
                    TRANS.Rollback()
                    If RSs.IsClosed = False Then RSs.Close()
                End If
                Err.Description = ""
                If Mysql IsNot Nothing Then Mysql.Close()
                If MySqlT IsNot Nothing Then MySqlT.Close()
                On Error GoTo -1
                GoTo NB
            Else
                If lnjo4 = 1 Then TRANS.Rollback()
                If RSs IsNot Nothing AndAlso RSs.IsClosed = False Then RSs.Close()
                Err.Description = ""
            End If
        End If

        ' Connections and the last reader are closed on every path that does not restart.
        If Mysql IsNot Nothing Then Mysql.Close()
        If MySqlT IsNot Nothing Then MySqlT.Close()
        If RSs IsNot Nothing AndAlso RSs.IsClosed = False Then RSs.Close()
    End Sub

    ''' <summary>
    ''' Seeds rows for the visible children of one top-level menu and passes each parent child's
    ''' caption as SubMenuName to the deeper scan.
    ''' </summary>
    Private Sub ScanSubItems(ByVal menuItem As System.Windows.Forms.MenuItem)
        ' Static nesting counter kept across calls; it is increased on entry and decreased only
        ' when the loop completes.
        Static R As Integer
        On Error GoTo ScanMenuItemError
        Dim subMenuItem As MenuItem
        R = R + 1
        For Each subMenuItem In menuItem.MenuItems
            If subMenuItem.Visible Then
                Dim RSs As SqlClient.SqlDataReader
                RSs = SKDATA("select * from SecurityMast with (nolock) where ControlCode='" & subMenuItem.Tag & "' and Oper_Code=" & Val(UserCode), MainCon)
                If Not RSs.Read Then
                    StrColumn = "Oper_Code," : StrInsert = Val(UserCode) & ","
                    StrColumn = StrColumn & "Frdate," : StrInsert = StrInsert & "'01/Jan/1900',"
                    StrColumn = StrColumn & "Todate," : StrInsert = StrInsert & "'31/Dec/2078',"
                    StrColumn = StrColumn & "ControlCode," : StrInsert = StrInsert & "'" & subMenuItem.Tag & "',"
                    StrColumn = StrColumn & "MainMenuName," : StrInsert = StrInsert & "'" & StrMnuText & "',"
                    StrColumn = StrColumn & "SubMenuName," : StrInsert = StrInsert & "'" & StrSubMenuText & "',"
                    StrColumn = StrColumn & "MenuName," : StrInsert = StrInsert & "'" & subMenuItem.Text & "',"
                    StrColumn = StrColumn & "visible," : StrInsert = StrInsert & "'N',"
                    StrColumn = StrColumn & "Access," : StrInsert = StrInsert & "'N',"
                    StrColumn = StrColumn & "Active," : StrInsert = StrInsert & "'Y',"
                    StrColumn = StrColumn & "upstaff," : StrInsert = StrInsert & Val(lblusercode.Text) & ","
                    StrColumn = StrColumn & "updated," : StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn & "uptime," : StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                    StrColumn = StrColumn & "edi," : StrInsert = StrInsert & "'N',"
                    StrColumn = StrColumn & "de" : StrInsert = StrInsert & "'N'"
                    StrsqlN.CommandText = "insert into SecurityMast(" & StrColumn & ") values (" & StrInsert & ")"
                    StrsqlN.ExecuteNonQuery()
                End If
                If RSs.IsClosed = False Then RSs.Close()
                ' For a parent item its caption becomes StrSubMenuText, so every deeper row
                ' records the second-level ancestor; it is cleared after each item so leaf
                ' siblings get an empty SubMenuName.
                If subMenuItem.IsParent Then
                    StrSubMenuText = subMenuItem.Text
                    ScanMenu = False
                    ScanSubMenuItems(subMenuItem)
                    ' Stops this scan when the deeper scan failed and left an error text;
                    ' GenerateSecurity then sees ErrDesc.
                    If ScanMenu = False And Trim(ErrDesc) <> "" Then
                        Exit Sub
                    End If
                    ScanMenu = False
                End If

                StrSubMenuText = ""
            End If
        Next subMenuItem
        R = R - 1
        ScanMenu = True
        Exit Sub
' On error the text is kept for GenerateSecurity and ScanMenu is set False; the handler returns
' without finishing the loop.
ScanMenuItemError:
        ErrDesc = Err.Description
        ScanMenu = False
    End Sub

    ''' <summary>
    ''' Seeds rows for visible items at the third level and below, calling itself for each parent;
    ''' every row keeps the MainMenuName and SubMenuName set by the callers.
    ''' </summary>
    Private Sub ScanSubMenuItems(ByVal menuItem As System.Windows.Forms.MenuItem)
        Static R As Integer
        On Error GoTo ScanMenuItemError
        Dim subMenuItem As MenuItem
        R = R + 1
        For Each subMenuItem In menuItem.MenuItems
            If subMenuItem.Visible Then
                Dim RSs As SqlClient.SqlDataReader
                RSs = SKDATA("select * from SecurityMast with (nolock) where ControlCode='" & subMenuItem.Tag & "' and Oper_Code=" & Val(UserCode), MainCon)
                If Not RSs.Read Then
                    StrColumn = "Oper_Code," : StrInsert = Val(UserCode) & ","
                    StrColumn = StrColumn & "Frdate," : StrInsert = StrInsert & "'01/Jan/1900',"
                    StrColumn = StrColumn & "Todate," : StrInsert = StrInsert & "'31/Dec/2078',"
                    StrColumn = StrColumn & "ControlCode," : StrInsert = StrInsert & "'" & subMenuItem.Tag & "',"
                    StrColumn = StrColumn & "MainMenuName," : StrInsert = StrInsert & "'" & StrMnuText & "',"
                    StrColumn = StrColumn & "SubMenuName," : StrInsert = StrInsert & "'" & StrSubMenuText & "',"
                    StrColumn = StrColumn & "MenuName," : StrInsert = StrInsert & "'" & subMenuItem.Text & "',"
                    StrColumn = StrColumn & "visible," : StrInsert = StrInsert & "'N',"
                    StrColumn = StrColumn & "Access," : StrInsert = StrInsert & "'N',"
                    StrColumn = StrColumn & "Active," : StrInsert = StrInsert & "'Y',"
                    StrColumn = StrColumn & "upstaff," : StrInsert = StrInsert & Val(lblusercode.Text) & ","
                    StrColumn = StrColumn & "updated," : StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn & "uptime," : StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                    StrColumn = StrColumn & "edi," : StrInsert = StrInsert & "'N',"
                    StrColumn = StrColumn & "de" : StrInsert = StrInsert & "'N'"
                    StrsqlN.CommandText = "insert into SecurityMast(" & StrColumn & ") values (" & StrInsert & ")"
                    StrsqlN.ExecuteNonQuery()
                End If
                If RSs.IsClosed = False Then RSs.Close()
                If subMenuItem.IsParent Then
                    ' An error inside a nested call is handled by that call, which returns
                    ' normally, so this loop goes on with the next item.
                    ScanSubMenuItems(subMenuItem)
                End If

            End If
        Next subMenuItem
        R = R - 1
        ScanMenu = True
        Exit Sub
ScanMenuItemError:
        ErrDesc = Err.Description
        ScanMenu = False
    End Sub

    ''' <summary>
    ''' On entering the new-password box, the keystrokes typed so far in txtpassword (the old
    ''' password) move to txtpasswordset and b starts collecting the new password.
    ''' </summary>
    Private Sub txtpassword1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtpassword1.Enter
        txtpasswordset.Text = b
        b = Nothing
        txtpassword1.BackColor = Color.Aqua
    End Sub

    ''' <summary>
    ''' Builds the new password in b with the same key mapping as txtpassword; Enter hands it to
    ''' ENT1.
    ''' </summary>
    Private Sub txtpassword1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtpassword1.KeyDown
        Dim msts As String
        On Error GoTo ee
        If (e.KeyCode = Keys.Enter) Then
            E1 = e
            TxtPasswordSet1.Text = b
            ENT1()
            b = Nothing
        ElseIf (e.KeyCode = Keys.Escape) Then
            ' Escape abandons the new password entry and moves focus to the login button; b keeps
            ' any keys already typed.
            txtpassword1.Text = ""
            cmdlogin.Focus()
        ElseIf e.KeyCode = Keys.Back Then
            If Len(b) > 0 Then b = b.Substring(0, Len(b) - 1)
        Else
            If e.KeyValue > 47 And e.KeyValue < 58 Then
                msts = (e.KeyValue + 138) + 48
            Else
                msts = e.KeyValue + 138

            End If
            b = b & Chr(msts)
        End If
        Exit Sub
ee:
        If e.KeyCode = Keys.Enter Then MsgBox(Err.Description)
    End Sub

    Private Sub txtpassword1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtpassword1.Leave
        txtpassword1.BackColor = Color.White
    End Sub

    Private Sub cbouser_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbouser.SelectedIndexChanged

    End Sub

    Private Sub Label2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label2.Click

    End Sub

    ''' <summary>
    ''' Closing an already shown help form first makes it reopen with the LOGIN topic.
    ''' </summary>
    Private Sub HelpPict_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpPict.Click
        If HELPCONTENT <> "" Then
            FrmHelp.Close()
        End If
        HELPCONTENT = "LOGIN"
        FrmHelp.Show()

    End Sub
    ''' <summary>
    ''' Sends create and alter statements one by one through SKCREATE1 to build OperatorLog column
    ''' by column, and adds Lok to Operator, which ENT sets and cmdexit_Click clears.
    ''' </summary>
    Private Sub OperatorLog()
        Me.Refresh()
        Me.Refresh()
        SKCREATE1("create table OperatorLog(Rno int identity(1,1))", MainCon)
        SKCREATE1("Alter table OPERATORLog Add Rno int identity(1,1)", MainCon)
        SKCREATE1("Alter table OPERATORLog Add OperName VarChar(50)", MainCon)
        SKCREATE1("Alter table OPERATORLog Add Oper_Code decimal(20,5)", MainCon)
        SKCREATE1("Alter table OPERATORLog Add ServerDate smalldatetime", MainCon)
        SKCREATE1("Alter table OPERATORLog Add Updated smalldatetime", MainCon)
        SKCREATE1("Alter table OPERATORLog Add UpTime DateTime", MainCon)
        SKCREATE1("Alter table OPERATORLog Add InOut Char(1)", MainCon)
        SKCREATE1("Alter table OPERATORLog Add Remarks varchar(50)", MainCon)
        SKCREATE1("Alter table OPERATORLog Add ReleaseOper_Code decimal(20,5)", MainCon)
        SKCREATE1("Alter table OPERATORLog Add Node_ID varchar(4)", MainCon)
        SKCREATE1("Alter table OPERATORLog Add Transfered char(1)", MainCon)
        SKCREATE1("Alter table OPERATORLog Add TransferedDate smalldatetime", MainCon)
        SKCREATE1("Alter table OPERATORLog Add TransferedTime DateTime", MainCon)
        SKCREATE1("Alter table OPERATOR Add Lok char(1)", MainCon)
    End Sub

    Private Sub txtpassword_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtpassword.TextChanged

    End Sub


    ''' <summary>
    ''' F2 on the exit button behaves like F1 on the login button: log in, seed security rows, apply
    ''' menus, end.
    ''' </summary>
    Private Sub cmdexit_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmdexit.KeyDown
        If e.KeyCode <> Keys.F2 Then Exit Sub
        cmdlogin_Click(cmdlogin, e)

        If Val(UserCode) = 0 Then
            Exit Sub
        End If
        If e.KeyCode = Keys.F2 Then
            GenerateSecurity()
            MenuVisible(UserCode)
            End
        End If
    End Sub
End Class
