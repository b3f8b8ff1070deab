' Keeps Operator records in a Windows form, together with bank, Aadhar and agent details taken
' from the Customer row the operator links to by CusCode. CmdAdd starts a new entry (EntMode 1).
' It fills the next operator code, the server date, default shift times and the lookup lists.
' Pressing Enter on a row in the cusflx list loads an existing operator for editing (EntMode 2)
' through OperRow, PickCode and PickDate. Saving goes through the authoriser password box. The
' methods share EntMode, ad, CusCode and JDate, plus HeadMainCon and MainForm's command and
' reader, which each query closes and reopens before use.
Imports System.Data
Imports System.Data.SqlClient
Imports System.IO

Partial Public Class frmOperator
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Experience, ID proof and reference are combo boxes, but loading writes their Text directly
    ''' from Operator columns, so the value need not be one of their items.
    ''' </summary>
    Friend WithEvents TxtWorkingExperience As System.Windows.Forms.ComboBox
    Friend WithEvents TxtIDProof As System.Windows.Forms.ComboBox
    Friend WithEvents TxtReference As System.Windows.Forms.ComboBox
    Friend WithEvents TxtUANNo As System.Windows.Forms.TextBox
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents TxtEPFNo As System.Windows.Forms.TextBox
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents TxtESINo As System.Windows.Forms.TextBox
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Public WithEvents CboBankBranch As System.Windows.Forms.ComboBox
    Public WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents DtpEPFJoinDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label46 As System.Windows.Forms.Label

    ''' <summary>
    ''' Clears the authoriser password, then minimises the form instead of closing it. FormClosed
    ''' therefore does not run, and VfrmOperator is left as it was.
    ''' </summary>
    Private Sub CmdExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        TxtUser_Pass.Text = ""
        MainForm.Picture1.Visible = True
        Me.WindowState = FormWindowState.Minimized
        MainForm.ViewSet()
    End Sub

    ''' <summary>
    ''' Clears the operator list and the entry fields and resets EntMode to 0, which ends any add or
    ''' edit in progress.
    ''' </summary>
    Private Sub CmdView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdView.Click
        cusflx.Clear() : ad = 4 : EntMode = 0
        empt()
    End Sub

    ''' <summary>
    ''' Saving asks the authoriser's password; Enter there runs ENT and SAVE.
    ''' </summary>
    Private Sub CmdSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        ' Blanking b and the password box means each save starts with a fresh password entry.
        b = "" : TxtUser_Pass.Text = "" : TxtUser_Pass.Focus()
    End Sub

    ''' <summary>
    ''' The label handlers pass the matching button as sender, so they behave exactly like clicking
    ''' that button.
    ''' </summary>
    Private Sub lblnew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblnew.Click
        CmdAdd_Click(CmdAdd, e)
    End Sub

    Private Sub lblSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblSave.Click
        CmdSave_Click(CmdSave, e)
    End Sub

    Private Sub lblView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblView.Click
        CmdView_Click(CmdView, e)
    End Sub

    Private Sub lblExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblExit.Click
        CmdExit_Click(CmdExit, e)
    End Sub

    ''' <summary>
    ''' The first row of StrSql run with @Code, or Nothing.
    ''' </summary>
    Private Function OperRow(ByVal StrSql As String, ByVal Code As Double) As DataRow
        ' Code is passed as a parameter, not spliced into the SQL text. Only the first row is
        ' returned.
        Dim T As New DataTable, Cmd As New SqlCommand(StrSql, HeadMainCon)
        Cmd.Parameters.AddWithValue("@Code", Code)
        ' HeadMainCon is shared with other queries and readers, and opening a connection that is
        ' already open throws. So it is closed first and then reopened.
        If HeadMainCon.State <> ConnectionState.Closed Then HeadMainCon.Close()
        HeadMainCon.Open() : T.Load(Cmd.ExecuteReader)
        If T.Rows.Count > 0 Then Return T.Rows(0) Else Return Nothing
    End Function

    ''' <summary>
    ''' Each list item carries its code after a backtick. For example, "SALES`12" matches a Code of
    ''' 12, compared with Val. A null Code becomes "" and so compares as 0. If several items match,
    ''' the last one wins. If none match, the combo's Text is unchanged.
    ''' </summary>
    Private Sub PickCode(ByVal C As ComboBox, ByVal Code As Object)
        For Each S As String In C.Items
            If Val(Mid(S, InStr(S, "`") + 1)) = Val(Code & "") Then C.Text = S
        Next
    End Sub

    Private Sub PickDate(ByVal D As DateTimePicker, ByVal V As Object)
        ' In a single-line If, both statements after Else belong to the Else branch. A null
        ' unchecks the picker and leaves its old value, and any other value is assigned and then
        ' checked.
        If IsDBNull(V) Then D.Checked = False Else D.Value = V : D.Checked = True
    End Sub

    ''' <summary>
    ''' Enter on a listed operator loads it for editing (EntMode 2); Escape hides the list.
    ''' </summary>
    Private Sub cusflx_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cusflx.KeyDown
        If e.KeyCode = Keys.Escape Then cusflx.Visible = False : TxtOper_Name.Focus()
        ' Only Enter with a selected row goes on. The operator code is read from the sixth subitem
        ' (index 5) of that row.
        If e.KeyCode <> Keys.Enter Or cusflx.SelectedItems.Count = 0 Then Exit Sub
        Dim O As DataRow = OperRow("select * from Operator where Oper_code=@Code", Val(cusflx.SelectedItems(0).SubItems(5).Text))
        If O Is Nothing Then Exit Sub
        ' empt runs before the fields are filled, so text fields with no matching column start
        ' blank. Birth, join and retirement dates and most combos are not reset by it.
        ad = 7 : empt() : EntMode = 2 : TxtUser_Pass.Text = ""
        ' CusCode is kept so that the Customer lookup further down can fetch the bank and Aadhar
        ' details.
        TxtOper_Code.Text = O!Oper_Code : TxtOper_Name.Text = O!OperName & "" : TxtOper_Pass.Text = O!OperPass & "" : CusCode = Val(O!CusCode & "")
        TxtSo.Text = O!sof & "" : TxtCo.Text = O!cof & "" : TxtDoorNo.Text = O!doorno & "" : TxtAddress1.Text = O!add1 & "" : TxtAddress2.Text = O!add2 & "" : TxtAddress3.Text = O!add3 & ""
        CboArea.Text = O!area & "" : CboCity.Text = O!city & "" : TxtPincode.Text = O!pincode & "" : TxtPhone.Text = O!phone & "" : TxtCellNo.Text = O!cell & "" : TxtEmail.Text = O!email & ""
        TxtShName.Text = O!Oper_ShName & "" : TxtAttnCode.Text = O!AttnCode & "" : cboGender.Text = O!Gender & "" : TxtQualify.Text = O!Qualy & "" : TxtIntroducer.Text = O!Introducer & ""
        TxtCommPer.Text = O!CommPer & "" : TxtUANNo.Text = O!UANNo & "" : TxtEPFNo.Text = O!EPFNo & "" : TxtESINo.Text = O!ESINo & "" : TxtLunchHrs.Text = O!LunchHrs & ""
        CboNationality.Text = O!Nationality & "" : CboBloodGroup.Text = O!BloodGroup & "" : TxtTechnicalQualification.Text = O!TechnicalQualification & ""
        TxtLanguageKnown.Text = O!LanguageKnown & "" : TxtWorkingExperience.Text = O!WorkingExperience & "" : TxtReference.Text = O!ReferenceDetails & "" : TxtIDProof.Text = O!IDProof & ""
        ' The flags are not symmetric. Active shows YES for anything except "N", including blank.
        ' Super user and retired show YES only for "Y".
        CboActive.Text = IIf(O!Active & "" = "N", "NO", "YES") : CboSuperUser.Text = IIf(O!OperLevel & "" = "Y", "YES", "NO") : CboRetd.Text = IIf(O!Retd & "" = "Y", "YES", "NO")
        ' Mod keeps the stored week-off index inside the list. With 7 items, a value of 9 selects
        ' item 2, and a null becomes 0, the first item. The list must already hold items.
        cboWeekOff.Text = cboWeekOff.Items(Val(O!WeekOff & "") Mod cboWeekOff.Items.Count)
        ' JDate keeps the join date as day/abbreviated month/four-digit year text, or "" when
        ' there is none.
        JDate = "" : If Not IsDBNull(O!Jdate) Then DtpJoinDate.Value = O!Jdate : JDate = Format(O!Jdate, "dd/MMM/yyyy")
        ' A null birth or retirement date leaves the picker at whatever value it already held.
        If Not IsDBNull(O!Bdate) Then DtpBirthDate.Value = O!Bdate
        If Not IsDBNull(O!RDate) Then DtpRetdDate.Value = O!RDate
        PickDate(DtpEPFJoinDate, O!EPFJDate) : PickDate(DtpFInTime, O!FInTime) : PickDate(DtpFOutTime, O!FOutTime) : PickDate(DtpSInTime, O!SInTime) : PickDate(DtpSOutTime, O!SOutTime)
        ' PickCode can only match items already in these lists. In this form they are filled by
        ' CmdAdd.
        PickCode(CboBranch, O!Branch) : PickCode(CboDepartment, O!DepartmentCode) : PickCode(CboDesignation, O!DesignationCode)
        ' Pictpath is a file name inside the folder held in TxtPictPath. Dir returns "" for a
        ' missing file, and AndAlso skips that check for a blank name. In either case a default
        ' image from SKCurDir is shown.
        If Trim(O!Pictpath & "") <> "" AndAlso Dir(TxtPictPath.Text & "\" & O!Pictpath) <> "" Then PhotoPicture.Load(TxtPictPath.Text & "\" & O!Pictpath) Else PhotoPicture.Load(SKCurDir & "\lantalor.jpg")
        ' Aadhar, bank and agent details live on the Customer row. If no row matches CusCode,
        ' those controls are not set here.
        Dim C As DataRow = OperRow("select * from Customer where CusCode=@Code", CusCode)
        If Not C Is Nothing Then
            TxtAadharNo.Text = C!AadharNo & "" : CboBank.Text = C!BankName & "" : CboBankBranch.Text = C!BankBranchName & "" : TxtIFSCCode.Text = C!IFSCCode & "" : TxtBankAcNo.Text = C!BankAcNo & ""
            ' The agent list is refilled with agents not flagged as deleted before PickCode, so
            ' the stored AgentCode can find its item.
            CboAgent = FillComboBox1(CboAgent, "Select AgentName Name,AgentCode Code from AgentMaster where isnull(de,'')<>'Y' order by name", MainCon, "NONE", 1)
            PickCode(CboAgent, C!AgentCode)
        End If
        cusflx.Visible = False : TxtOper_Name.Focus()
    End Sub

    ''' <summary>
    ''' Blanks the text entries and unchecks the optional EPF and shift-time pickers. It does not
    ''' touch the operator code, password, combos such as branch, area or gender, the join and birth
    ''' dates, or the photo.
    ''' </summary>
    Private Sub empt()
        TxtOper_Name.Text = Nothing
        TxtSo.Text = Nothing : TxtShName.Text = "" : TxtAttnCode.Text = "" : CboNationality.Text = "" : CboBloodGroup.Text = ""
        TxtTechnicalQualification.Text = "" : TxtLanguageKnown.Text = "" : TxtWorkingExperience.Text = "" : TxtIDProof.Text = "" : TxtAadharNo.Text = ""
        TxtUANNo.Text = "" : TxtEPFNo.Text = "" : DtpEPFJoinDate.Checked = False : TxtESINo.Text = "" : TxtReference.Text = ""
        TxtLunchHrs.Text = "" : DtpFInTime.Checked = False : DtpFOutTime.Checked = False : DtpSInTime.Checked = False : DtpSOutTime.Checked = False
        TxtCo.Text = Nothing : TxtDoorNo.Text = Nothing : TxtAddress1.Text = Nothing : TxtAddress2.Text = Nothing : TxtAddress3.Text = Nothing : TxtPincode.Text = Nothing
        TxtCommPer.Text = "" : TxtPhone.Text = Nothing : TxtCellNo.Text = Nothing : TxtEmail.Text = Nothing : TxtBankAcNo.Text = "" : TxtIFSCCode.Text = "" : TxtIntroducer.Text = "" : TxtQualify.Text = ""
    End Sub
    Private Sub CmdAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdAdd.Click
        ' Local time is set first so the date still has a value if the server query returns no
        ' row.
        DtpDate.Value = Now.ToString("dd/MMM/yyyy")
        ' The server date is read from getdate() via the Code table, and only the first row is
        ' used.
        Dim Dates As SqlDataReader = SKDATA("select getdate() Dates from Code", MainCon)
        If Dates.Read Then DtpDate.Value = Format(Dates.Item("Dates"), "dd/MMM/yyyy")
        EntMode = 1 : empt()
        ' A picture folder is required for every operator. Without one, the form clears its open
        ' flag and closes.
        If Trim(TxtPictPath.Text) = "" Then
            MsgBox("Operator Picture Path Set in Controls")
            VfrmOperator = False
            Me.Close()
            Exit Sub
        End If
        PhotoPicture.Load(SKCurDir & "\sksun.jpg")
        ' CusCode is reset to 0 so a new operator is not tied to the customer of the record shown
        ' before.
        JDate = "" : EndDate = "" : CusCode = 0
        CboNationality.Text = "" : CboBloodGroup.Text = "" : TxtTechnicalQualification.Text = "" : TxtLanguageKnown.Text = "" : TxtWorkingExperience.Text = ""
        TxtIDProof.Text = "" : TxtAadharNo.Text = "" : TxtUANNo.Text = "" : TxtEPFNo.Text = "" : DtpJoinDate.Checked = False : TxtESINo.Text = "" : TxtReference.Text = ""
        TxtShName.Text = "" : TxtAttnCode.Text = ""
        TxtUser_Pass.Text = ""
        TxtLunchHrs.Text = "" : DtpFInTime.Checked = False : DtpFOutTime.Checked = False : DtpSInTime.Checked = False : DtpSOutTime.Checked = False

        ' The non-deleted StaffTimeMaster row with the earliest RDate supplies the defaults for
        ' lunch hours, week off and shift times.
        Dim StaffTimeMaster As SqlDataReader = SKDATA("Select * from StaffTimeMaster where isnull(De,'')<>'Y' Order by RDate", MainCon)
        If StaffTimeMaster.Read Then
            TxtLunchHrs.Text = Trim(StaffTimeMaster.Item("LunchHrs") & "") & ""
            If Val(Trim(StaffTimeMaster.Item("WeekOff") & "") & "") = 0 Then
                cboWeekOff.Text = cboWeekOff.Items(0)
            Else
                ' Here the WeekOff value is used directly as the list index. For example, 3
                ' selects the fourth item.
                cboWeekOff.Text = cboWeekOff.Items(Val(Trim(StaffTimeMaster.Item("WeekOff") & "") & ""))
            End If

            ' Each time is assigned only when its column is non-blank. Otherwise that picker stays
            ' unchecked.
            If StaffTimeMaster.Item("FInTime") & "" <> "" Then
                DtpFInTime.Value = Format(StaffTimeMaster.Item("FInTime"), "dd/MMM/yyyy hh:mm tt")
            Else
                DtpFInTime.Checked = False
            End If
            If StaffTimeMaster.Item("FOutTime") & "" <> "" Then
                DtpFOutTime.Value = Format(StaffTimeMaster.Item("FOutTime"), "dd/MMM/yyyy hh:mm tt")
            Else
                DtpFOutTime.Checked = False
            End If
            If StaffTimeMaster.Item("SInTime") & "" <> "" Then
                DtpSInTime.Value = Format(StaffTimeMaster.Item("SInTime"), "dd/MMM/yyyy hh:mm tt")
            Else
                DtpSInTime.Checked = False
            End If
            If StaffTimeMaster.Item("SOutTime") & "" <> "" Then
                DtpSOutTime.Value = Format(StaffTimeMaster.Item("SOutTime"), "dd/MMM/yyyy hh:mm tt")
            Else
                DtpSOutTime.Checked = False
            End If
        End If

        MainForm.StrSql = New SqlClient.SqlCommand("select Operator from Code", HeadMainCon)
        If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
        MainForm.StrSql.Connection.Open() : MainForm.RSS = MainForm.StrSql.ExecuteReader
        ' The next operator code is the stored Code.Operator plus one, or 1 when that is blank.
        ' For example, 41 gives 42. Nothing is written back here.
        If MainForm.RSS.Read Then TxtOper_Code.Text = If(MainForm.RSS.Item("Operator") & "" = "", 1, MainForm.RSS.Item("Operator") + 1)
        With CboActive : .Items.Clear() : .Items.Add("YES") : .Items.Add("NO") : End With
        With CboSuperUser : .Items.Clear() : .Items.Add("YES") : .Items.Add("NO") : End With
        ' For these company codes, the branch list is limited to the MULTYBRANCHCODE parameter
        ' list, or to DefaultBranch when that parameter is blank.
        If UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR99" Or UCase(Trim(compcode)) = "SRR13" _
            Or UCase(Trim(compcode)) = "SRR14" Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR16" _
            Or UCase(Trim(compcode)) = "SRR17" Or UCase(Trim(compcode)) = "SRR20" Or UCase(Trim(compcode)) = "SRR18" _
            Or UCase(Trim(compcode)) = "SRR19" Then
            CboBranch = FillComboBox1(CboBranch, "Select Branch Name,BranchCode Code from Branch where isnull(active,'')<>'N' and BranchCode in(" & IIf(Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) = "", Val(DefaultBranch), Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText"))) & ") ", MainCon, "", 1)
        Else
            ' When DEFAULTBRANCHCODE is 0, all active branches are listed by name. Otherwise that
            ' branch comes first (Rno 1), followed by the rest (Rno 2).
            CboBranch = FillComboBox(CboBranch, IIf(Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) = 0, "select Branch Name,BranchCode Code from Branch where isnull(active,'')<>'N' order by Branch", "select Branch Name,BranchCode Code,1 Rno from Branch where isnull(active,'')<>'N' and branchcode in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") union select Branch Name,BranchCode Code,2 Rno from Branch where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") order by rno"), HeadMainCon, "")
        End If

        CboDepartment = FillComboBox(CboDepartment, "select Department Name,DepartmentCode Code from Department where isnull(active,'')<>'N' order by Department", HeadMainCon, "")
        CboDesignation = FillComboBox(CboDesignation, "select Designation Name,DesignationCode Code from Designation where isnull(active,'')<>'N' order by Designation", HeadMainCon, "")
        With CboRetd : .Items.Clear() : .Items.Add("YES") : .Items.Add("NO") : End With
        TxtOper_Name.Focus()
    End Sub
    Private Sub TxtOper_Name_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtOper_Name.KeyDown
        If e.KeyCode = Keys.Enter Then
            If EntMode = 1 Then TxtOper_Pass.Text = ""
            ' Only an exact name among operators with de='N' counts as a duplicate, so rows with a
            ' null de are not matched.
            If Trim(TxtOper_Name.Text) <> "" Then
                MainForm.rs = New DataTable
                MainForm.StrSql = New SqlClient.SqlCommand("select distinct rno,OperName cusname,doorno,add1,area,city,Oper_Code cuscode from Operator where de='N' and opername = @OperName order by opername", HeadMainCon)
                MainForm.StrSql.Parameters.AddWithValue("@OperName", Trim(TxtOper_Name.Text))
                If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open() : MainForm.RSS = MainForm.StrSql.ExecuteReader
                If MainForm.RSS.Read Then
                    ' No is the default answer. Choosing No leaves focus on the name field so it
                    ' can be changed.
                    If MsgBox("Customer Name Already Exists Do You Accept", MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, "S.Solsatro") = MsgBoxResult.Yes Then
                        cusflx.Visible = False : TxtSo.Focus()
                    End If
                Else
                    cusflx.Visible = False : TxtSo.Focus()
                End If
            End If
        ElseIf e.KeyCode = Keys.Down Then
            cusflx.Focus()
        End If
    End Sub
    Private Sub frmOperator_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' On every activation the form is forced back to 1024 by 768 and previews keys before its
        ' controls.
        Me.Width = 1024 : Me.Height = 768 : Me.KeyPreview = True
    End Sub
    Private Sub frmOperator_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Unlike CmdExit, a real close also clears VfrmOperator before restoring the main form's
        ' view.
        MainForm.Picture1.Visible = True : VfrmOperator = False : MainForm.ViewSet()
    End Sub
End Class
