Imports System.Data.SqlClient
Imports System.Drawing.Image
Imports Microsoft.VisualBasic.Compatibility.VB6
Partial Public Class frmOperator
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Enter refuses an empty branch and keeps focus here. F1 reloads the branch list in one of two
    ''' ways chosen by compcode, and Alt+1 (digit row or keypad) loads every active branch.
    ''' </summary>
    Private Sub CboBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(CboBranch.Text) = "" Then
                MsgBox("Invalid Branch") : Exit Sub
            End If
            cboGender.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' The ten listed compcode values are compared after trimming and upper-casing, so "
            ' srr13" matches as well.
            If UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR99" Or UCase(Trim(compcode)) = "SRR13" Or UCase(Trim(compcode)) = "SRR14" Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR16" Or UCase(Trim(compcode)) = "SRR17" Or UCase(Trim(compcode)) = "SRR20" Or UCase(Trim(compcode)) = "SRR18" Or UCase(Trim(compcode)) = "SRR19" Then
            ' These codes get only the branch codes in the MULTYBRANCHCODE parameter text, used as
            ' an IN list. If that text is blank, the Val of DefaultBranch is used instead, so the
            ' list holds only that one branch.
            CboBranch = FillComboBox1(CboBranch, "Select Branch Name,BranchCode Code from Branch where isnull(active,'')<>'N' and BranchCode in(" & IIf(Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) = "", Val(DefaultBranch), Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText"))) & ") ", MainCon, "", 1)
            Else
            ' With a DEFAULTBRANCHCODE of 0 (or non-numeric text, which Val turns into 0), every
            ' active branch is listed by name. Otherwise the union tags the default branch Rno 1
            ' and the rest Rno 2. With code 3, branch 3 comes first and the others follow.
            CboBranch = FillComboBox(CboBranch, IIf((Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG")))) = 0, "select Branch Name,BranchCode Code from Branch where isnull(active,'')<>'N' order by Branch", "select Branch Name,BranchCode Code,1 Rno from Branch where isnull(active,'')<>'N' and branchcode in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") union select Branch Name,BranchCode Code,2 Rno from Branch where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") order by rno"), HeadMainCon, "")
            End If
        ElseIf (e.KeyCode = Keys.D1 And e.Modifiers = Keys.Alt) Or (e.KeyCode = Keys.NumPad1 And e.Modifiers = Keys.Alt) Then
            ' Modifiers must equal Alt alone, so Ctrl+Alt+1 does not match. This list reads
            ' MainCon, while the plain F1 path reads HeadMainCon.
            CboBranch = FillComboBox1(CboBranch, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' ", MainCon, "", 1)
        End If
    End Sub

    Private Sub GroupBox1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox1.Enter

    End Sub

    Private Sub CboActive_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboActive.SelectedIndexChanged
    End Sub

    Private Sub CboSuperUser_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSuperUser.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Super user continues to the cell number, which in turn leads to agent, email and commission.
    ''' </summary>
    Private Sub CboSuperUser_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboSuperUser.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtCellNo.Focus()
        End If
    End Sub

    Private Sub CboSuperUser_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSuperUser.Leave
        BackColorSk(sender, 0)
    End Sub

    ''' <summary>
    ''' On each tick the two date pickers on MainForm are compared. A from date later than the to
    ''' date ends the program.
    ''' </summary>
    Private Sub SkTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        If CDate(MainForm.DtpFrDate.Value) > CDate(MainForm.DtpToDate.Value) Then
            ' The timer is disabled before the message box, so no further tick can raise a second
            ' box while this one is open. End then stops the whole application.
            SkTimer.Enabled = False : MsgBox("License Expired") : End
        End If
    End Sub

    Private Sub CboBranch_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Leave
        BackColorSk(sender, 0)
    End Sub

    ''' <summary>
    ''' The normal photo box is hidden and PhotoPicture1 is enlarged to 625 by 500 at the form's
    ''' corner. The capture window is then created as its child at the same size.
    ''' </summary>
    Private Sub cmdCamara_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCamara.Click
        PhotoPicture.Visible = False : PhotoPicture1.Visible = True
        PhotoPicture1.Width = 625 : PhotoPicture1.Height = 500
        PhotoPicture1.Top = 0 : PhotoPicture1.Left = 0
        PhotoPicture.Refresh() : PhotoPicture1.Refresh()
        hCap = capCreateCaptureWindow("Take a Camera Shot", WS_CHILD Or WS_VISIBLE, 0, 0, PhotoPicture1.Width, PhotoPicture1.Height, PhotoPicture1.Handle.ToInt32(), 0)
        ' A handle of 0 means no capture window was created, so no capture messages are sent.
        If hCap <> 0 Then
            SendMessage(hCap, WM_CAP_CONNECT, 0, 0)
            ' The preview rate is given in milliseconds per frame, so 66 gives about 15 frames a
            ' second. The -1 on the next line turns preview on, and 0 turns it off.
            SendMessage(hCap, WM_CAP_SET_PREVIEWRATE, 66, 0)
            SendMessage(hCap, WM_CAP_SET_PREVIEW, -1, 0)
        End If
    End Sub

    Private Sub cmdCloseCamara_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCloseCamara.Click
        Dim cmdbtn As Integer
        ' Disconnecting the driver comes before the window is destroyed. The photo box is then
        ' shown in place of the preview box.
        cmdbtn = SendMessage(hCap, WM_CAP_DISCONNECT, 0, 0)
        'Destroy the capture window 
        SendMessage(hCap, &H10, 0, 0)
        PhotoPicture.Visible = True : PhotoPicture1.Visible = False
        PhotoPicture.Refresh() : PhotoPicture1.Refresh()
    End Sub

    ''' <summary>
    ''' Preview is paused while the frame is saved, then restored before cmdCloseCamara_Click tears
    ''' the window down. The saved file is named from SKCurDir and Node_Id with OpDr, the same path
    ''' cmdFile_Click writes, so each node keeps one working photo file.
    ''' </summary>
    Private Sub cmdSnap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSnap.Click
        Dim WinCapt As SKWEBCAMARA.SKWEBCAM = New SKWEBCAMARA.SKWEBCAM
        SendMessage(hCap, WM_CAP_SET_PREVIEW, 0, 0)
        WinCapt.SKWeb(hCap, WM_CAP_FILE_SAVEDIB, 0, SKCurDir & "\" & Node_Id & "OpDr.JPG")
        SendMessage(hCap, WM_CAP_SET_PREVIEW, -1, 0)
        ' The saved image is loaded from the same path it was written to. The extension case
        ' differs from the save call, which Windows file names do not distinguish.
        PhotoPicture.Load(SKCurDir & "\" & Node_Id & "OpDr.jpg")
        cmdCloseCamara_Click(cmdCloseCamara, e)
        TxtOper_Name.Focus()
    End Sub

    Private Sub cmdphotoclear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdphotoclear.Click
        ' Clearing the photo means showing the sksun.jpg image from SKCurDir.
        PhotoPicture.Load(SKCurDir & "\sksun.jpg")
    End Sub

    Private Sub cmdFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFile.Click
        SKOpenFileDialog.FileName = ""
        SKOpenFileDialog.ShowDialog()
        ' A cancelled dialog leaves FileName empty, and a name with no matching file makes Dir
        ' return "". Both cases fall back to sksun.jpg.
        If Trim(SKOpenFileDialog.FileName) = "" Or Dir(SKOpenFileDialog.FileName) = "" Then
            PhotoPicture.Load(SKCurDir & "\sksun.jpg")
        Else

            ' The chosen file is copied to the node's OpDr.jpg path before it is loaded. The photo
            ' is therefore always shown from that fixed file and not from the user's original.
            FileCopy(SKOpenFileDialog.FileName, SKCurDir & "\" & Node_Id & "OpDr.jpg")
            PhotoPicture.Load(SKCurDir & "\" & Node_Id & "OpDr.jpg")
            End If
        PhotoPicture.Visible = True : PhotoPicture1.Visible = False
        PhotoPicture.Refresh() : PhotoPicture1.Refresh()
        TxtOper_Name.Focus()
    End Sub

    ''' <summary>
    ''' Both head office connections are closed if open, given their stored strings and reopened.
    ''' HoCon turns True only after both opens succeed. Any failure jumps to L0, shows the error
    ''' text and leaves HoCon False, even if the first connection did open.
    ''' </summary>
    Private Sub HoConChk()
        On Error GoTo L0
        HoCon = False
        If HeadMainCon.State <> ConnectionState.Closed Then HeadMainCon.Close()
        HeadMainCon.ConnectionString = HeadMainStr
        HeadMainCon.Open()
        If HeadTranCon.State <> ConnectionState.Closed Then HeadTranCon.Close()
        HeadTranCon.ConnectionString = HeadTranStr
        HeadTranCon.Open()
        HoCon = True
        Exit Sub
L0:
        MsgBox(Err.Description)
    End Sub

    Private Sub TxtCellNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtCellNo.TextChanged

    End Sub


    Private Sub CboAgent_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboAgent.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' F1 fills the agent list from rows whose de flag is not 'Y'. "NONE" is passed as the extra
    ''' entry argument.
    ''' </summary>
    Private Sub CboAgent_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboAgent.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtEmail.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            CboAgent = FillComboBox1(CboAgent, "Select AgentName Name,AgentCode Code from AgentMaster where isnull(de,'')<>'Y' order by name", MainCon, "NONE", 1)
        End If
    End Sub

    Private Sub CboAgent_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboAgent.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub cusflx_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cusflx.SelectedIndexChanged
    End Sub

    Private Sub TxtEmail_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtEmail.TextChanged

    End Sub

    Private Sub TxtCommPer_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCommPer.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' The single-line If puts both the clear and the focus under EntMode = 1. Any other mode goes
    ''' on to the birth date, starting the second field chain.
    ''' </summary>
    Private Sub TxtCommPer_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCommPer.KeyDown
        If e.KeyCode = Keys.Enter Then
            If EntMode = 1 Then TxtOper_Pass.Text = "" : TxtOper_Pass.Focus() Else DtpBirthDate.Focus()
        End If
    End Sub

    Private Sub TxtCommPer_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCommPer.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtShName_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtShName.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' A non-blank short name must not already exist on a Customer row whose de flag is not 'Y'. A
    ''' blank short name skips the check and moves on.
    ''' </summary>
    Private Sub TxtShName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtShName.KeyDown
        Dim RsTemp As SqlDataReader
        If e.KeyCode = Keys.Enter Then
            If Trim(TxtShName.Text) <> "" Then
                If EntMode = 1 Then
                    ' In EntMode 1 any match is a clash. Quotes are doubled, so O'NEIL is searched
                    ' as O''NEIL inside the literal.
                    RsTemp = SKDATA("Select * from Customer where isnull(Oper_ShName,'')='" & Replace(Trim(TxtShName.Text), "'", "''") & "' and isnull(de,'')<>'Y'", MainCon)
                Else
                    ' In other modes the row whose CusCode equals the form's CusCode is left out,
                    ' so a record can keep its own short name.
                    RsTemp = SKDATA("Select * from Customer where isnull(Oper_ShName,'')='" & Replace(Trim(TxtShName.Text), "'", "''") & "' and isnull(de,'')<>'Y' and CusCode<>" & CusCode & "", MainCon)
                End If
                If RsTemp.Read Then
                    ' The reader is closed before Exit Sub, and focus stays on the short name
                    ' until it is changed.
                    MsgBox("This ShortName Already Exist") : RsTemp.Close() : Exit Sub
                End If
                RsTemp.Close()
            End If
            TxtAttnCode.Focus()
        End If
    End Sub

    Private Sub TxtShName_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtShName.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboStaffTime_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboStaffTime.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter looks up the chosen employee and copies their details into the form, then always moves
    ''' to the short name. F1 loads the employee list. This block repeats
    ''' CboStaffTime_SelectedIndexChanged, so any change to the fill must be made in both places.
    ''' </summary>
    Private Sub CboStaffTime_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboStaffTime.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The code after the backtick is taken, for example "KUMAR`105" gives 105. The
            ' "NONE`0" entry added by F1 gives "0" and skips the lookup.
            If Trim(Mid(CboStaffTime.Text, InStr(Trim(CboStaffTime.Text), "`") + 1)) <> "0" Then
                Dim RsEmp As SqlDataReader
                Dim EmpDeptId As Double, EmpDesignation As String
                RsEmp = SKDATA("select * from solrera_web.etimetracklite1.dbo.Employees where EmployeeCode='" & Replace(Trim(Mid(CboStaffTime.Text, InStr(Trim(CboStaffTime.Text), "`") + 1)), "'", "''") & "' ", MainCon)
                If RsEmp.Read Then
                    cboGender.Text = UCase(Trim(RsEmp.Item("Gender") & ""))
                    EmpDeptId = Val(RsEmp.Item("DepartmentID") & "")
                    EmpDesignation = Trim(RsEmp.Item("Designation") & "")
                    TxtAttnCode.Text = Trim(Mid(CboStaffTime.Text, InStr(Trim(CboStaffTime.Text), "`") + 1))

                    ' DOJ is formatted as text and turned back into a date using the current
                    ' culture, so the time part is dropped.
                    DtpJoinDate.Value = Format(RsEmp.Item("DOJ"), "dd/MMM/yyyy")
                    ' Only a status of WORKING, ignoring case and outer spaces, gives NO. Any
                    ' other status, blank included, marks the person as retired.
                    If UCase(Trim(RsEmp.Item("Status") & "")) = "WORKING" Then
                        CboRetd.Text = "NO"
                    Else
                        CboRetd.Text = "YES"
                    End If
                    TxtSo.Text = UCase(Trim(RsEmp.Item("FatherName") & ""))
                    ' The permanent address is upper-cased and split into three 100-character
                    ' parts. A 250-character address fills lines one and two and puts characters
                    ' 201 to 250 in line three. Anything past 300 is not shown.
                    TxtAddress1.Text = Trim(Mid(UCase(Trim(RsEmp.Item("PermanentAddress") & "")), 1, 100))
                    TxtAddress2.Text = Trim(Mid(UCase(Trim(RsEmp.Item("PermanentAddress") & "")), 101, 100))
                    TxtAddress3.Text = Trim(Mid(UCase(Trim(RsEmp.Item("PermanentAddress") & "")), 201, 100))

                    TxtCellNo.Text = Trim(RsEmp.Item("ContactNo") & "")
                    DtpBirthDate.Value = Format(RsEmp.Item("DOB"), "dd/MMM/yyyy")
                    ' CompanyId 2 narrows the branch list to branch code 1, and 3 to branch code
                    ' 7. Any other company leaves the branch list as it was.
                    If Val(RsEmp.Item("CompanyId") & "") = 2 Then
                        CboBranch = FillComboBox(CboBranch, "select Branch Name,branchCode Code from Branch where Branchcode=1 order by Branch", HeadMainCon, "")
                    ElseIf Val(RsEmp.Item("CompanyId") & "") = 3 Then
                        CboBranch = FillComboBox(CboBranch, "select Branch Name,branchCode Code from Branch where Branchcode=7 order by Branch", HeadMainCon, "")
                    End If
                    ' The department and designation lists are cut down to the employee's matching
                    ' entries, and the first item of each is selected below. An unmatched value
                    ' leaves that list empty and its text unchanged.
                    CboDepartment = FillComboBox(CboDepartment, "select Department Name,DepartmentCode Code from Department where departmentcode=" & EmpDeptId & " order by Department", HeadMainCon, "")
                    CboDesignation = FillComboBox(CboDesignation, "select Designation Name,DesignationCode Code from Designation where designation='" & Replace(EmpDesignation, "'", "''") & "' order by Designation", HeadMainCon, "")
                    If CboBranch.Items.Count > 0 Then CboBranch.Text = CboBranch.Items(0)
                    If CboDepartment.Items.Count > 0 Then CboDepartment.Text = CboDepartment.Items(0)
                    If CboDesignation.Items.Count > 0 Then CboDesignation.Text = CboDesignation.Items(0)
                End If
                RsEmp.Close()
            End If
            TxtShName.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' Employees whose companyid is 0, 1 or null are left out, since null counts as 0. F4
            ' is sent so the newly filled list opens at once.
            CboStaffTime = FillComboBox1(CboStaffTime, "Select distinct EmployeeName Name,EmployeeCode Code from solrera_web.etimetracklite1.dbo.Employees where isnull(companyid,0) not in(0,1) Order by Name", MainCon, "NONE`0", 0)
            SendKeys.Send("{F4}")
        End If
    End Sub

    Private Sub CboStaffTime_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboStaffTime.Leave
        BackColorSk(sender, 0)
    End Sub

    ''' <summary>
    ''' Picking an employee from the list runs the same lookup and fill as Enter. The differences
    ''' are that it does not move focus, and "NONE`0" is ignored in the same way.
    ''' </summary>
    Private Sub CboStaffTime_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboStaffTime.SelectedIndexChanged
        If Trim(Mid(CboStaffTime.Text, InStr(Trim(CboStaffTime.Text), "`") + 1)) <> "0" Then
            Dim RsEmp As SqlDataReader
            Dim EmpDeptId As Double, EmpDesignation As String
            RsEmp = SKDATA("select * from solrera_web.etimetracklite1.dbo.Employees where EmployeeCode='" & Replace(Trim(Mid(CboStaffTime.Text, InStr(Trim(CboStaffTime.Text), "`") + 1)), "'", "''") & "' ", MainCon)
            If RsEmp.Read Then
                cboGender.Text = UCase(Trim(RsEmp.Item("Gender") & ""))
                EmpDeptId = Val(RsEmp.Item("DepartmentID") & "")
                EmpDesignation = Trim(RsEmp.Item("Designation") & "")
                TxtAttnCode.Text = Trim(Mid(CboStaffTime.Text, InStr(Trim(CboStaffTime.Text), "`") + 1))

                DtpJoinDate.Value = Format(RsEmp.Item("DOJ"), "dd/MMM/yyyy")
                If UCase(Trim(RsEmp.Item("Status") & "")) = "WORKING" Then
                    CboRetd.Text = "NO"
                Else
                    CboRetd.Text = "YES"
                End If
                TxtSo.Text = UCase(Trim(RsEmp.Item("FatherName") & ""))
                TxtAddress1.Text = Trim(Mid(UCase(Trim(RsEmp.Item("PermanentAddress") & "")), 1, 100))
                TxtAddress2.Text = Trim(Mid(UCase(Trim(RsEmp.Item("PermanentAddress") & "")), 101, 100))
                ' Same split as on Enter: three parts of 100 characters each, with anything past
                ' character 300 dropped.
                TxtAddress3.Text = Trim(Mid(UCase(Trim(RsEmp.Item("PermanentAddress") & "")), 201, 100))

                TxtCellNo.Text = Trim(RsEmp.Item("ContactNo") & "")
                DtpBirthDate.Value = Format(RsEmp.Item("DOB"), "dd/MMM/yyyy")
                ' Same branch rule: company 2 gives branch code 1, company 3 gives branch code 7,
                ' and any other company leaves the list untouched.
                If Val(RsEmp.Item("CompanyId") & "") = 2 Then
                    CboBranch = FillComboBox(CboBranch, "select Branch Name,branchCode Code from Branch where Branchcode=1 order by Branch", HeadMainCon, "")
                ElseIf Val(RsEmp.Item("CompanyId") & "") = 3 Then
                    CboBranch = FillComboBox(CboBranch, "select Branch Name,branchCode Code from Branch where Branchcode=7 order by Branch", HeadMainCon, "")
                End If
                CboDepartment = FillComboBox(CboDepartment, "select Department Name,DepartmentCode Code from Department where departmentcode=" & EmpDeptId & " order by Department", HeadMainCon, "")
                CboDesignation = FillComboBox(CboDesignation, "select Designation Name,DesignationCode Code from Designation where designation='" & Replace(EmpDesignation, "'", "''") & "' order by Designation", HeadMainCon, "")
                If CboBranch.Items.Count > 0 Then CboBranch.Text = CboBranch.Items(0)
                If CboDepartment.Items.Count > 0 Then CboDepartment.Text = CboDepartment.Items(0)
                If CboDesignation.Items.Count > 0 Then CboDesignation.Text = CboDesignation.Items(0)
            End If
            RsEmp.Close()
        End If
    End Sub

End Class
