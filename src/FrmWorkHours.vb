' Records staff work hours against a company, project and work type, and reports the totals. An
' operator unlocks the entry panel with a password, which is checked against the operator table
' and the SK2 rights. The Enter key then moves through staff, company, project, work type, date,
' start, end and remarks, and the last Enter validates the entry and inserts a WorkHours row
' inside a transaction. The View button runs one union query of entries, per-company subtotals and
' a grand total, and shows it in the flex grid with coloured summary rows. Grid keys mark an entry
' deleted or adjusted, print the grid or export it to Excel.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid


Public Class FrmWorkHours
    Private SavCode As Double
    Dim SmsDatabase As String
    Dim SmsTable As String
    Dim SmsMobileNo As String
    Dim SmsInsertDate As String
    Dim SmsCuscode As String
    Dim SmsMessages As String
    Dim SmsSend As String
    Dim SmsPortNoS As String
    Dim SmsInsertTime As String
    Dim STRUPDATE As String
    Dim savPath As String
    Dim hCap As Integer
    Dim startodd As Boolean
    Dim cashcode As Double
    Dim R, CurPrint, Currow As Integer
    Dim cuspurity As Double
    ''' <summary>
    ''' Picks which confirmation Save shows: 1 asks to add, 2 asks to edit; CmdAdd_Click is the only
    ''' code here that sets it, always to 1.
    ''' </summary>
    Dim EntMode As Integer
    Dim SkChk As Boolean
    Dim DefaultWt As Double
    ''' <summary>
    ''' StrColumn and StrInsert are rebuilt in step by Save, so the nth column name always lines up
    ''' with the nth value in the insert.
    ''' </summary>
    Dim StrColumn As String
    Dim MobileNo As String
    Dim CustomerName As String
    Dim StrInsert As String
    ''' <summary>
    ''' Save declares its own local TRANS, which hides this field, so the insert never uses or
    ''' changes it.
    ''' </summary>
    Dim TRANS As SqlTransaction
    Dim MAINS As SqlTransaction
    Dim StrTotWt As Double
    Dim HomePassBook As Boolean
    Public g As Short
    Dim CUSNO As Short
    Dim SkCon As String
    Dim PStrInsert As String
    Dim PStrColumn As String
    Dim edno As Double
    Dim cuscode As Double
    Dim Ecuscode As Double
    Dim tcuscode As Double
    ''' <summary>
    ''' True while the password box has had a key since the last Escape or refusal; it tells the
    ''' Leave handler whether to look up the operator again.
    ''' </summary>
    Dim StrPass As Boolean
    Dim SchemeYear As String
    Dim SchemeWC As String
    Dim SchemeMetal As String
    Dim cond As Integer
    ''' <summary>
    ''' Password buffer built key by key in TxtOper_Pass_KeyDown; GotFocus clears it, Backspace
    ''' drops its last character, and Enter or Leave copy it into the box and reset it to Nothing.
    ''' </summary>
    Dim b As String
    Public Con As New OleDbConnection
    Public Ada1 As New OleDbDataAdapter
    Public cmd1 As New OleDbCommandBuilder
    Public Dt1 As New DataTable
    Public Row As DataRow
    Private Shared R1 As Integer

    ''' <summary>
    ''' The fixed 1024 by 768 size is set again each time the form is activated, and KeyPreview lets
    ''' the form see keys before its controls.
    ''' </summary>
    Private Sub FrmWorkHours_Activated(sender As Object, e As System.EventArgs) Handles MyBase.Activated
        Me.Width = 1024
        Me.Height = 768
        Me.KeyPreview = True
    End Sub
    ''' <summary>
    ''' Shows the main form's picture again and clears VFrmWorkHours when the form really closes;
    ''' the Exit button only minimizes, so this does not run then.
    ''' </summary>
    Private Sub FrmWorkHours_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        MainForm.Picture1.Visible = True
        VFrmWorkHours = False
        MainForm.ViewSet()
    End Sub
    Private Sub FrmWorkHours_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Me.Width = 1024
        Me.Height = 768
        Me.KeyPreview = True
        ' Starts SKTimer as soon as the form loads.
        SKTimer.Enabled = True
    End Sub
    ''' <summary>
    ''' Begins a new entry in add mode and only opens the panel when the password box has text; Save
    ''' also calls it after a commit to get ready for the next entry.
    ''' </summary>
    Private Sub CmdAdd_Click(sender As System.Object, e As System.EventArgs) Handles CmdAdd.Click
        EntMode = 1
        If Trim(TxtOper_Pass.Text) = "" Then
            TxtOper_Pass.Focus()
            Exit Sub
        End If
        PanelSavMast.Enabled = True
        ' The date string converts back to a Date at midnight, so the entry date carries no time,
        ' while the start and end pickers take the current time.
        DtpDate.Value = Now.ToString("dd/MMM/yyyy")
        DtpFrDate.Value = Now
        DtpToDate.Value = Now
        cboStaff.Focus()

    End Sub
    Private Sub TxtOper_Pass_Enter(sender As Object, e As System.EventArgs) Handles TxtOper_Pass.Enter
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' Clearing b on focus means each visit to the box builds the password from scratch.
    ''' </summary>
    Private Sub TxtOper_Pass_GotFocus(sender As Object, e As System.EventArgs) Handles TxtOper_Pass.GotFocus
        b = ""
    End Sub
    ''' <summary>
    ''' Ctl is late-bound, so any control with a BackColor works. Pattern 1 highlights the control;
    ''' any other value gives it the form's own BackColor.
    ''' </summary>
    Public Sub BackColorSk(Ctl As Object, Pattern As Integer)
        If Pattern = 1 Then
            Ctl.backcolor = Color.FromArgb(255, 224, 192)
        Else
            Ctl.BackColor = BackColor
        End If
    End Sub
    ''' <summary>
    ''' The box does not take typed characters as the password: every key other than Enter, Escape
    ''' and Backspace is turned into a character and appended to b, and Enter puts b into the box
    ''' before the lookup.
    ''' </summary>
    Private Sub TxtOper_Pass_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtOper_Pass.KeyDown
        Dim ch As String
        ' Any key sets StrPass, so the Leave handler will look up the password again. Only Escape
        ' and a refused operator clear it, and leaving after either skips the lookup.
        StrPass = True
        ' Enter matches the built password against operator.operpass, fills the user labels from
        ' the matched row and then requires both SK2 checks before staff entry can begin.
        If e.KeyCode = Keys.Enter Then
            TxtOper_Pass.Text = b
            b = Nothing
            MainForm.StrSql = New SqlCommand("SELECT * FROM operator WHERE operpass=@operpass", MainCon)
            MainForm.StrSql.Parameters.AddWithValue("@operpass", Trim(TxtOper_Pass.Text))
            ' State is nonzero when the shared connection is open, so it is closed and reopened to
            ' start the query from a known open state.
            If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
            MainForm.StrSql.Connection.Open()
            MainForm.StrSql.ExecuteNonQuery()
            MainForm.RSS = MainForm.StrSql.ExecuteReader()
            ' Only the first matching operator row is read; with no match the labels are cleared
            ' and the entry panel is shut again.
            If MainForm.RSS.Read() = True Then
                PanelSavMast.Enabled = True
                lblUserName.Text = MainForm.RSS("OperName")
                lblUserCode.Text = MainForm.RSS("Oper_Code")
                ' The reader is closed before SKAccess and SKVisible run, as they are handed the
                ' code taken from the label.
                MainForm.RSS.Close()

                ' Both SK2 checks must pass; either failure sends the operator back to the
                ' password box through AccessDenied.
                If SKAccess("SK2", Val(lblUserCode.Text)) = True Then
                Else
                    AccessDenied()
                    Exit Sub
                End If
                If SKVisible("SK2", Val(lblUserCode.Text)) = True Then
                Else
                    AccessDenied()
                    Exit Sub
                End If
                cboStaff.Focus()
                Exit Sub
            Else
                MainForm.RSS.Close()
                MsgBox("Invalid Password")
                lblUserName.Text = ""
                lblUserCode.Text = ""
                PanelSavMast.Enabled = False
                TxtOper_Pass.Focus()
            End If
        ElseIf e.KeyCode = Keys.Escape Then
            ' Escape clears StrPass, so the Leave that follows when focus moves to CmdAdd does no
            ' lookup.
            StrPass = False
            TxtOper_Pass.Text = ""
            lblUserCode.Text = ""
            lblUserName.Text = ""
            PanelSavMast.Enabled = False
            CmdAdd.Focus()
        ElseIf e.KeyCode = Keys.Back Then
            ' Backspace only edits b, so it trims the built password, not the text shown in the
            ' box.
            If Len(b) > 0 Then b = Mid(b, 1, Len(b) - 1)
        Else
            ' Digit keys (codes 48 to 57) get 138 plus 48 added, every other key 138; for example
            ' key code 65 gives 203.
            If e.KeyCode > 47 And e.KeyCode < 58 Then
                ch = e.KeyCode + 138 + 48
            Else
                ch = e.KeyCode + 138
            End If
            ' Values above 255 are added with ChrW and lower ones with Chr, so codes in both
            ' ranges still append one character.
            If Val(ch) > 255 Then b = b + ChrW(ch) Else b = b + Chr(ch)
        End If
    End Sub
    ''' <summary>
    ''' Refuses an operator without the SK2 rights: the password is asked for again and the entry
    ''' panel stays shut.
    ''' </summary>
    Private Sub AccessDenied()
        MsgBox("Access Denied")
        StrPass = False
        TxtOper_Pass.Text = ""
        lblUserName.Text = ""
        lblUserCode.Text = ""
        PanelSavMast.Enabled = False
        TxtOper_Pass.Focus()
    End Sub

    ''' <summary>
    ''' Restores the normal colour, and when keys were typed since the last Escape or refusal,
    ''' checks the password so that tabbing away works like Enter.
    ''' </summary>
    Private Sub TxtOper_Pass_Leave(sender As Object, e As System.EventArgs) Handles TxtOper_Pass.Leave
        BackColorSk(sender, 0)
        ' This is the same lookup as in the Enter key handler. Keys typed since the last lookup are
        ' first put in the box as their built string, as Enter does.
        If StrPass = True Then
            If b <> "" Then TxtOper_Pass.Text = b
            b = Nothing
            MainForm.StrSql = New SqlCommand("SELECT * FROM operator WHERE operpass=@operpass", MainCon)
            MainForm.StrSql.Parameters.AddWithValue("@operpass", Trim(TxtOper_Pass.Text))
            If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
            MainForm.StrSql.Connection.Open()
            MainForm.StrSql.ExecuteNonQuery()
            MainForm.RSS = MainForm.StrSql.ExecuteReader()
            If MainForm.RSS.Read() = True Then
                PanelSavMast.Enabled = True
                lblUserName.Text = MainForm.RSS("OperName")
                lblUserCode.Text = MainForm.RSS("Oper_Code")
                MainForm.RSS.Close()
                ' Here the two SK2 checks are joined with Or, so both functions are always called
                ' before the refusal is decided.
                If SKAccess("SK2", Val(lblUserCode.Text)) = False Or SKVisible("SK2", Val(lblUserCode.Text)) = False Then
                    AccessDenied()
                End If
            Else
                MainForm.RSS.Close()
                MsgBox("Invalid Password")
                lblUserName.Text = ""
                lblUserCode.Text = ""
                PanelSavMast.Enabled = False
                TxtOper_Pass.Focus()
                Exit Sub
            End If
        End If
    End Sub

    ''' <summary>
    ''' F1 fills the staff list with operators not marked deleted and shows the first one; Enter
    ''' accepts the choice only when the code read after the backtick names an existing operator.
    ''' </summary>
    Private Sub cboStaff_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles cboStaff.KeyDown
        If e.KeyCode = Keys.F1 Then
            ' FillComboBox1 returns the combo it filled, and that return value is assigned back to
            ' cboStaff.
            cboStaff = FillComboBox1(cboStaff, "select OperName Name,Oper_Code Code from Operator where isnull(de,'')<>'Y' order by OperName", MainCon, "", 1)
            If cboStaff.Items.Count > 0 Then
                cboStaff.Text = cboStaff.Items(0)
                Exit Sub
            End If

            Exit Sub
        ElseIf e.KeyCode = Keys.Enter Then
            ' The operator code is the number after the backtick: for "STAFF`12" InStr finds the
            ' backtick at 6 and Mid from 7 gives 12. Text with no backtick gives InStr 0, so Val
            ' reads the whole text, usually 0, and it is refused.
            If Val(Trim(Mid(cboStaff.Text, InStr(Trim(cboStaff.Text), "`") + 1))) = 0 Then
                MsgBox("Operator Name Invalid")
                cboStaff.Focus()
                Exit Sub
            Else
                ' The code is the same number checked above, so it goes into the SQL as a bare
                ' number.
                MainForm.StrSql = New SqlCommand("select * from Operator where Oper_Code=" & Val(Trim(Mid(cboStaff.Text, InStr(Trim(cboStaff.Text), "`") + 1))), MainCon)
                If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open()
                MainForm.StrSql.ExecuteNonQuery()
                MainForm.RSS = MainForm.StrSql.ExecuteReader()
                If MainForm.RSS.Read() = False Then
                    MsgBox("Operator Name Invalid")
                    cboStaff.Focus()
                    Exit Sub
                Else
                    CboCompany.Focus()
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Builds the WorkHours insert from the form fields and runs it in its own connection and
    ''' transaction; the caller, TxtRemarks_KeyDown, has already checked company, work type, project
    ''' and time.
    ''' </summary>
    Private Sub Save()
        Dim Ans As String
        ' The staff is checked only here, because the Enter on cboStaff can be bypassed with the
        ' mouse.
        If Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1)) = 0 Then
            MsgBox("Invalid Staff Name")
            cboStaff.Focus()
            Exit Sub
        End If

        ' With EntMode neither 1 nor 2 no question is asked, Ans stays empty and nothing is saved.
        If EntMode = 1 Then
            Ans = MsgBox("Do You Want Add Record", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Brightway Question?")
        End If
        If EntMode = 2 Then
            Ans = MsgBox("Do You Want Edit Record", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Brightway Question?")
        End If

        If Ans = vbYes Then
            StrColumn = "Oper_Code,"
            ' Operator, project and UpStaff are written as bare numbers through Val, so a missing
            ' code is stored as 0 and not as a quoted value.
            StrInsert = Val(Trim(Mid(cboStaff.Text, InStr(Trim(cboStaff.Text), "`") + 1))) & ","
            StrColumn = StrColumn & "ADate,"
            ' Dates are written as quoted dd/MMM/yyyy literals, and the start and end times keep
            ' their 12-hour time with AM or PM.
            StrInsert = StrInsert & "'" & Format(DtpDate.Value, "dd/MMM/yyyy") & "',"
            StrColumn = StrColumn & "StartTime,"
            StrInsert = StrInsert & "'" & Format(DtpFrDate.Value, "dd/MMM/yyyy hh:mm tt") & "',"
            StrColumn = StrColumn & "EndTime,"
            StrInsert = StrInsert & "'" & Format(DtpToDate.Value, "dd/MMM/yyyy hh:mm tt") & "',"
            StrColumn = StrColumn & "Hrs,"
            ' Hrs is the rounded value shown in TxtTime, written with two decimals, for example
            ' 2.5 becomes 2.50.
            StrInsert = StrInsert & Format(Val(TxtTime.Text), "0.00") & ","
            StrColumn = StrColumn & "CompanyName,"
            ' Company, remarks and work type are free text, so they go in as named parameters;
            ' company and remarks are upper-cased first.
            StrInsert = StrInsert & "@CompanyName,"
            StrColumn = StrColumn & "Remarks,"
            StrInsert = StrInsert & "@Remarks,"
            StrColumn = StrColumn & "WorkType,"
            StrInsert = StrInsert & "@WorkType,"
            StrColumn = StrColumn & "ProjectCode,"
            StrInsert = StrInsert & Val(Trim(Mid(CboProject.Text, InStr(Trim(CboProject.Text), "`") + 1))) & ","
            StrColumn = StrColumn & "UpStaff,"
            StrInsert = StrInsert & Val(upstaff) & ","
            StrColumn = StrColumn & "updated,"
            StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
            StrColumn = StrColumn & "uptime,"
            ' The time parts are not zero-padded, so 9:05:07 is stored as 9:5:7.
            StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
            StrColumn = StrColumn & "edi,"
            ' New rows start with edi and de set to N; the delete key in the grid later sets de to
            ' Y.
            StrInsert = StrInsert & "'N',"
            StrColumn = StrColumn & "de"
            StrInsert = StrInsert & "'N'"


            ' Any run-time error from here jumps to SaveErr, so the code below the label runs both
            ' after an error and after a normal finish.
            On Error GoTo SaveErr
            Dim Cnn As New SqlConnection(MainStr)
            Cnn.Open()
            Dim CmdSave As New SqlCommand("Select * from sysobjects", Cnn)
            Dim RsSave As SqlDataReader = CmdSave.ExecuteReader
            ' The probe reader must be closed before the same command runs the insert, since a
            ' connection can have only one open reader.
            If Not RsSave.IsClosed = True Then
                RsSave.Close()
            End If
            ' A local transaction on the new connection; the insert is bound to it before it runs.
            Dim TRANS As SqlTransaction = Cnn.BeginTransaction
            CmdSave.Transaction = TRANS
            CmdSave.CommandText = ("insert into WorkHours(" & StrColumn & ") values (" & StrInsert & ")")
            CmdSave.Parameters.AddWithValue("@CompanyName", UCase(Trim(CboCompany.Text)))
            CmdSave.Parameters.AddWithValue("@Remarks", UCase(Trim(TxtRemarks.Text)))
            CmdSave.Parameters.AddWithValue("@WorkType", Trim(CboWorkType.Text))
            CmdSave.ExecuteNonQuery()
SaveErr:
            ' An empty Err.Description means no error was raised, which is the only case that
            ' commits.
            If Trim(Err.Description) <> "" Then
                MsgBox(Err.Description)
                TRANS.Rollback()
                Cnn.Close()
                Exit Sub
            Else
                TRANS.Commit()
                Cnn.Close()
                MsgBox("SAVED ", vbMsgBoxSetForeground + vbInformation, "R.Kessler")
                ' After the commit the form is reset for a new entry; company, project, work type
                ' and remarks keep their text for the next one.
                CmdAdd_Click(CmdAdd, SKClick)
            End If
        End If
    End Sub

    Private Sub cboStaff_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cboStaff.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Enter needs a company name before moving on; F1 lists company names already used in
    ''' WorkHours rows not marked deleted, so the list grows from saved entries.
    ''' </summary>
    Private Sub CboCompany_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CboCompany.KeyDown

        If e.KeyCode = Keys.Enter Then
            If Trim(CboCompany.Text) = "" Then
                MsgBox("Invalid Company")
                Exit Sub
            End If
            CboProject.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            CboCompany.Text = ""
            ' The text is cleared before filling, so F1 starts from an empty choice.
            CboCompany = FillComboBoxNormal(CboCompany, "Select Distinct CompanyName from WorkHours where isnull(de,'')<>'Y'  order by CompanyName", MainCon, "")
        End If
    End Sub
    ''' <summary>
    ''' F1 lists active projects, those whose Active is not N, and picks the first; Enter moves on
    ''' without checking, since TxtRemarks_KeyDown later requires the backtick that a listed project
    ''' carries.
    ''' </summary>
    Private Sub cboProject_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CboProject.KeyDown
        If e.KeyCode = Keys.F1 Then
            CboProject = FillComboBox(CboProject, "select ProjectName Name,ProjectCode Code from Project where isnull(Active,'')<>'N' Order By ProjectCode", MainCon, "")
            If CboProject.Items.Count > 0 Then
                CboProject.Text = CboProject.Items(0)
            Else
                MsgBox("Project Name Empty")
            End If
            Exit Sub
        ElseIf e.KeyCode = Keys.Enter Then
            CboWorkType.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Enter requires some work type; F1 offers four fixed types, but any typed text is still
    ''' accepted.
    ''' </summary>
    Private Sub CboWorkType_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CboWorkType.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(CboWorkType.Text) = "" Then
                MsgBox("Invalid Work Type")
                Exit Sub
            End If
            DtpDate.Focus()
            Exit Sub
        ElseIf e.KeyCode = Keys.F1 Then
            ' The list is cleared first so pressing F1 again does not add the four types twice.
            With CboWorkType
                .Items.Clear()
                .Items.Add("DEVELOPMENT")
                .Items.Add("MODIFICATION")
                .Items.Add("CORRECTION")
                .Items.Add("CLARIFICATION")
            End With
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' The three date pickers pass focus along with Enter: date, then start, then end.
    ''' </summary>
    Private Sub DtpDate_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles DtpDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpFrDate.Focus()
        End If

    End Sub
    Private Sub DtpFrDate_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles DtpFrDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpToDate.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Enter on the end time works out the hours between start and end, rounds them up to the next
    ''' half hour and moves to the remarks.
    ''' </summary>
    Private Sub DtpToDate_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles DtpToDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            Dim TmStr As String
            Dim Hr As Double
            Dim Mn As Double
            Dim Tm1 As Double
            Dim Tm2 As Double
            Dim Tm As Double
            Dim Hr1 As Double
            Hr = DateDiff(DateInterval.Hour, DtpFrDate.Value, DtpToDate.Value)
            Mn = DateDiff(DateInterval.Minute, DtpFrDate.Value, DtpToDate.Value)
            ' The minute gap is turned into hours with one decimal: 160 minutes gives 2.666, shown
            ' as "2.7".
            TmStr = Format(Val(Mn) / 60, "0.0")
            ' The text is split at the point into whole hours (Tm1) and one tenth digit (Tm2).
            Tm1 = Mid(Trim(TmStr), 1, InStr(Trim(TmStr), ".", CompareMethod.Text) - 1)
            Tm2 = Mid(Trim(TmStr), InStr(Trim(TmStr), ".", CompareMethod.Text) + 1)
            ' A tenth above 5 rounds up to the next hour, 1 to 5 adds a half, 0 keeps the whole
            ' hours: "2.7" gives 3, "2.3" gives 2.5 and "2.0" gives 2.
            If Val(Tm2) > 5 Then
                Hr1 = Val(Tm1) + 1
            ElseIf Val(Tm2) > 0 Then
                Hr1 = Val(Tm1) + 0.5
            Else
                Hr1 = Val(Tm1)
            End If
            TxtTime.Text = Val(Hr1)
            TxtRemarks.Focus()
        End If
    End Sub
    ''' <summary>
    ''' The last Enter of the entry chain checks the fields Save relies on and then saves; each
    ''' failed check sends focus back to its field, except time.
    ''' </summary>
    Private Sub TxtRemarks_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtRemarks.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(CboCompany.Text) = "" Then
                MsgBox("Invalid Company")
                CboCompany.Focus()
                Exit Sub
            End If
            If Trim(CboWorkType.Text) = "" Then
                MsgBox("Invalid Work Type")
                CboWorkType.Focus()
                Exit Sub
            End If
            ' A project taken from the F1 list holds a backtick before its code, so a typed name
            ' without one is refused.
            If InStr(Trim(CboProject.Text), "`", CompareMethod.Text) = 0 Then
                MsgBox("Invalid Project")
                CboProject.Focus()
                Exit Sub
            End If
            ' Zero or negative hours, for example an end time not after the start, stop the save.
            If Val(TxtTime.Text) <= 0 Then
                MsgBox("Invalid Time")
                Exit Sub
            End If
            Save()
        End If
    End Sub

    ''' <summary>
    ''' Builds one report query whose rows carry a Sno level: 1 opening per company, 2 each entry, 3
    ''' current-period subtotal per company, 4 running total per company and 5 grand total.
    ''' </summary>
    Private Sub CmdView_Click(sender As System.Object, e As System.EventArgs) Handles CmdView.Click
        Dim Cnn As New SqlConnection
        Cnn.ConnectionString = MainStr
        Cnn.Open()
        Dim QrStr As String
        ' Entry rows carry their real Rno; every summary row carries Rno 0, which is what stops
        ' the grid keys from changing them.
        QrStr = "Select 2 Sno,Remarks,O.OperName,S.Oper_Code,CONVERT(VARCHAR(20), StartTime, 100) StartTime,CONVERT(VARCHAR(20), EndTime, 100) EndTime,Hrs,CompanyName,S.Rno,StartTime SortTime,0 GTotal From WorkHours S inner join Operator O on O.Oper_Code=S.Oper_Code "
        ' Rows marked deleted (de) or adjusted (adjt) are left out of this and every other part of
        ' the query.
        QrStr = QrStr & " where isnull(S.De,'')<>'Y' and Adate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'  and isnull(adjt,'')<>'Y'"
        If ChkOpening.Checked = True Then
            QrStr = QrStr & " union all"
            ' The opening balance, shown only with ChkOpening, sums each company's hours dated
            ' before the From date.
            QrStr = QrStr & " Select 1 Sno,'OPENING BALANCE' Remarks,Null OperName,Null Oper_Code,Null ,Null ,sum(Hrs) Hrs,CompanyName,0 Rno,Null,0 From WorkHours S inner join Operator O on O.Oper_Code=S.Oper_Code "
            QrStr = QrStr & " where isnull(S.De,'')<>'Y' and Adate <'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and isnull(adjt,'')<>'Y' group by companyname "
        End If
        QrStr = QrStr & " union all "
        ' The current-period subtotal sums each company's hours inside the From to To range,
        ' matching the entry rows above.
        QrStr = QrStr & " Select 3 Sno,'CURRENT PERIOD' Remarks,Null OperName,Null Oper_Code,Null ,Null ,sum(Hrs) Hrs,CompanyName,0 Rno,Null,0 From WorkHours S inner join Operator O on O.Oper_Code=S.Oper_Code "
        QrStr = QrStr & " where isnull(S.De,'')<>'Y' and Adate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'  and isnull(adjt,'')<>'Y' group by companyname "
        If ChkOpening.Checked = True Then
            QrStr = QrStr & " union all "
            ' The running total sums each company's hours up to the To date, so it equals that
            ' company's opening plus current period.
            QrStr = QrStr & " Select 4 Sno,'TOTAL' Remarks,Null OperName,Null Oper_Code,Null ,Null ,sum(Hrs) Hrs,CompanyName,0 Rno,Null,0 From WorkHours S inner join Operator O on O.Oper_Code=S.Oper_Code "
            QrStr = QrStr & " where isnull(S.De,'')<>'Y' and Adate <='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'  and isnull(adjt,'')<>'Y' group by companyname "
            QrStr = QrStr & " union all "
            ' The grand total gets CompanyName 'X' and GTotal 1, which sorts it after every company.
            QrStr = QrStr & " Select 5 Sno,'GRAND TOTAL' Remarks,Null OperName,Null Oper_Code,Null ,Null ,sum(Hrs) Hrs,'X' CompanyName,0 Rno,Null,1 From WorkHours S inner join Operator O on O.Oper_Code=S.Oper_Code "
            QrStr = QrStr & " where isnull(S.De,'')<>'Y' and Adate <='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'  and isnull(adjt,'')<>'Y' "
        Else
            QrStr = QrStr & " union all "
            ' Without the opening rows, the grand total covers only the chosen range, not all
            ' hours up to the To date.
            QrStr = QrStr & " Select 5 Sno,'GRAND TOTAL' Remarks,Null OperName,Null Oper_Code,Null ,Null ,sum(Hrs) Hrs,'X' CompanyName,0 Rno,Null,1 From WorkHours S inner join Operator O on O.Oper_Code=S.Oper_Code "
            QrStr = QrStr & " where isnull(S.De,'')<>'Y' and Adate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'  and isnull(adjt,'')<>'Y' "
        End If

        ' Sorting by company first keeps each company's opening, entries and subtotals together,
        ' ordered by Sno, and the entries by their start time.
        QrStr = QrStr & "  Order By GTotal,CompanyName,Sno,SortTime "

        Dim CIt As New SqlDataAdapter(QrStr, Cnn)
        Dim DSt As New DataSet
        ' The filled table is named with Node_Id appended, and the same name is used to read it
        ' back below.
        CIt.Fill(DSt, "WorkHours" & Node_Id)
        Cnn.Close()
        ' The two sort columns are dropped, so the grid and its export keep their columns.
        DSt.Tables("WorkHours" & Node_Id).Columns.Remove("SortTime") : DSt.Tables("WorkHours" & Node_Id).Columns.Remove("GTotal")

        ' The grid is unbound before rebinding so the new table replaces the old layout.
        With Msf
            .Visible = True
            .DataSource = Nothing
            .DataSource = DSt.Tables("WorkHours" & Node_Id)
            .Refresh()
            ' Grid columns 0, 3 and 8 are hidden and the rest get fixed widths.
            .Cols(0).Visible = False
            .Cols(1).Width = 290
            .Cols(2).Width = 150
            .Cols(3).Visible = False
            .Cols(4).Width = 135
            .Cols(5).Width = 135
            .Cols(6).Width = 75
            .Cols(7).Width = 190
            .Cols(8).Visible = False
            Dim CsYellow As CellStyle = Nothing
            Dim CsCyan As CellStyle = Nothing
            Dim CsWhite As CellStyle = Nothing
            Dim CsBlue As CellStyle = Nothing
            Dim CsGreen As CellStyle = Nothing
            Dim CsRose As CellStyle = Nothing
            Dim CsGray As CellStyle = Nothing
            Dim CsLightPink As CellStyle = Nothing
            ' Named styles are created on each View click and used to colour each summary row by
            ' its Sno.
            CsYellow = .Styles.Add("Yellow")
            CsYellow.BackColor = Color.Yellow
            CsCyan = .Styles.Add("Cyan")
            CsCyan.BackColor = Color.Cyan
            CsWhite = .Styles.Add("White")
            CsWhite.BackColor = Color.White
            CsBlue = .Styles.Add("Blue")
            CsBlue.BackColor = Color.MediumPurple
            CsGreen = .Styles.Add("Green")
            CsGreen.BackColor = Color.LimeGreen
            CsRose = .Styles.Add("Rose")
            CsRose.BackColor = Color.DeepPink
            CsGray = .Styles.Add("Gray")
            CsGray.BackColor = Color.LightGray
            CsLightPink = .Styles.Add("LightPink")
            CsLightPink.BackColor = Color.LightPink

            Dim i As Integer
            Dim J As Integer
            ' The loop also visits the fixed header row, whose sno text reads as 0, so it keeps
            ' its style; entry rows with Sno 2 are not coloured either.
            For i = 0 To .Rows.Count - 1
                If Val(.Item(i, "sno") & "") = 1 Then
                    For J = 0 To .Cols.Count - 1
                        .SetCellStyle(i, J, CsYellow)
                    Next
                ElseIf Val(.Item(i, "sno") & "") = 3 Then
                    For J = 0 To .Cols.Count - 1
                        .SetCellStyle(i, J, CsLightPink)
                    Next
                ElseIf Val(.Item(i, "sno") & "") = 4 Then
                    For J = 0 To .Cols.Count - 1
                        .SetCellStyle(i, J, CsCyan)
                    Next
                ElseIf Val(.Item(i, "sno") & "") = 5 Then
                    For J = 0 To .Cols.Count - 1
                        .SetCellStyle(i, J, CsGreen)
                    Next
                End If
            Next

            .Focus()
        End With
    End Sub

    ''' <summary>
    ''' Exit only minimizes the form and hands the view back to the main form, so FormClosed does
    ''' not run and the form stays loaded.
    ''' </summary>
    Private Sub CmdExit_Click(sender As System.Object, e As System.EventArgs) Handles CmdExit.Click
        MainForm.Picture1.Visible = True
        Me.WindowState = FormWindowState.Minimized
        MainForm.ViewSet()
    End Sub

    ''' <summary>
    ''' Grid keys act on the current row: Delete and A change the stored entry, P prints and F4
    ''' exports to Excel.
    ''' </summary>
    Private Sub Msf_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        If e.KeyCode = Keys.Delete Then
            ' Summary rows have Rno 0, so Delete and A do nothing on them.
            If Val(Msf.Item(Msf.Row, "Rno") & "") = 0 Then Exit Sub
            ' Delete does not remove the row; it sets de to Y with the deleting user and time, and
            ' the report then leaves it out.
            If SKCREATE("Update WorkHours set de='Y',destaff=" & Val(UserCode) & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',detime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where rno=" & Val(Msf.Item(Msf.Row, "Rno") & "") & " and isnull(de,'')<>'Y' ", MainCon) = True Then
                ' Only the grid row is removed; the subtotals shown stay as they were until View
                ' is run again.
                Msf.RemoveItem(Msf.Row)
            Else
                MsgBox("Failed Kindly ReTry")
            End If
        ElseIf e.KeyCode = Keys.A Then
            If Val(Msf.Item(Msf.Row, "Rno") & "") = 0 Then Exit Sub
            ' A marks the entry adjusted with user and time; the report then leaves it out, while
            ' it still counts as not deleted.
            If SKCREATE("Update WorkHours set Adjt='Y',Adjtstaff=" & Val(UserCode) & ",Adjtdate='" & Now.ToString("dd/MMM/yyyy") & "',Adjttime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where rno=" & Val(Msf.Item(Msf.Row, "Rno") & "") & " and isnull(de,'')<>'Y' ", MainCon) = True Then
                Msf.RemoveItem(Msf.Row)
            Else
                MsgBox("Failed Kindly ReTry")
            End If

        ElseIf e.KeyCode = Keys.P Then
            ' Prints the whole grid scaled to fit the page, after the page setup dialog, with the
            ' From date in the header.
            Msf.PrintGrid("WORK HOURS", C1.Win.C1FlexGrid.PrintGridFlags.FitToPage Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog, "WORK HOURS REPORT - " & Format(DtpFrDate.Value, "dd/MMM/yyyy"), "")
        ElseIf e.KeyCode = Keys.F4 Then
            Dim xl As Object
            Dim SaveDialog As New SaveFileDialog
            Dim Fl As String = ""
            SaveDialog.Filter = "(*.xls)|*.xls"
            If SaveDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
                Fl = SaveDialog.FileName
            End If
            SaveDialog.Dispose()
            ' A cancelled dialog leaves the file name empty, and then nothing is exported.
            If Trim(Fl) = "" Then
                MsgBox("InValid File")
                Exit Sub
            End If
            ' The grid is written to the file, fixed cells included, before Excel is tried, so the
            ' file exists even when Excel is missing.
            Msf.SaveExcel(Fl, "WORK HOURS REPORT", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)
            Try
                ' Excel is reached through late-bound COM; a failure to create it is caught and
                ' turned into Nothing.
                xl = CreateObject("Excel.Application", "")
            Catch ex As Exception
                xl = Nothing
            End Try
            If xl Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                Exit Sub
            End If
            ' Opens the saved file in a visible Excel window.
            xl.Workbooks.Open(Fl)
            xl.Visible = True
        End If

    End Sub
End Class
