' Data-entry form for operator records, where pressing Enter in each field validates it and moves
' focus along a fixed chain: birth date, qualification, join date, introducer, department,
' designation, branch, end date and then the user password. F1 in the department, designation and
' branch combos fills them from the Branch, Department or Designation tables, and the department
' and designation are accepted only when the number after a backtick in their text is nonzero.
' Load opens the head-office connection through HoConChk and stops setting up the form if it
' fails. A timer started in Load ends the application once the main form's from-date passes its
' to-date.
Partial Public Class FrmOperDepartMent
    Inherits System.Windows.Forms.Form

    Private EntMode As Integer
    ''' <summary>
    ''' Set only by HoConChk, and True only after HeadMainCon opened without error; Load reads it to
    ''' decide whether to finish setting up the form.
    ''' </summary>
    Private HoCon As Boolean

    Public WithEvents TxtCellNo As System.Windows.Forms.TextBox
    Friend WithEvents SkTimer As System.Windows.Forms.Timer
    Friend WithEvents TxtPictPath As System.Windows.Forms.TextBox

    Private Sub TxtCellNo_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtCellNo.Leave
        BackColorSk(eventSender, 0)
    End Sub

    Private Sub TxtCellNo_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtCellNo.Enter
        BackColorSk(eventSender, 1)
    End Sub

    Private Sub CboArea_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CboArea.Leave
        BackColorSk(eventSender, 0)
    End Sub
    ''' <summary>
    ''' F4 opens a ComboBox's drop-down, so the list shows as soon as the combo gets focus.
    ''' </summary>
    Private Sub CboArea_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CboArea.Enter
        BackColorSk(eventSender, 1)
        SendKeys.Send("{f4}")
    End Sub

    Private Sub CboCity_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CboCity.Leave
        BackColorSk(eventSender, 0)
    End Sub

    Private Sub CboCity_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CboCity.Enter
        BackColorSk(eventSender, 1)
        SendKeys.Send("{f4}")
    End Sub

    Private Sub TxtSo_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtSo.KeyPress
        ' Each typed character is turned to upper case before the box takes it. Text that is
        ' pasted does not raise KeyPress, so it keeps its case.
        e.KeyChar = UCase(e.KeyChar)
    End Sub

    Private Sub TxtOper_Name_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtOper_Name.KeyPress
        e.KeyChar = UCase(e.KeyChar)
    End Sub

    Private Sub TxtCo_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCo.KeyPress
        e.KeyChar = UCase(e.KeyChar)
    End Sub

    Private Sub TxtDoorNo_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtDoorNo.KeyPress
        e.KeyChar = UCase(e.KeyChar)
    End Sub

    Private Sub TxtAddress1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtAddress1.KeyPress
        e.KeyChar = UCase(e.KeyChar)
    End Sub

    Private Sub TxtAddress2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtAddress2.KeyPress
        e.KeyChar = UCase(e.KeyChar)
    End Sub

    Private Sub TxtAddress3_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtAddress3.KeyPress
        e.KeyChar = UCase(e.KeyChar)
    End Sub

    Private Sub TxtPincode_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtPincode.KeyPress
        e.KeyChar = Chr(Asc(e.KeyChar))
    End Sub

    Private Sub TxtEmail_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtEmail.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtEmail_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtEmail.KeyDown
        If e.KeyCode = Keys.Enter Then
            If EntMode = 1 Then

            End If
        End If
    End Sub

    Private Sub DtpBirthDate_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpBirthDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtQualify.Focus()

        End If
    End Sub

    Private Sub TxtQualify_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtQualify.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtQualify_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtQualify.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Formatting Now as a string and assigning it back to the picker's Date value drops
            ' the time of day, so the join date becomes today at midnight.
            DtpJoinDate.Value = Format(Now.ToString("dd/MMM/yyyy"), "")
            DtpJoinDate.Focus()
        End If
    End Sub

    Private Sub DtpJoinDate_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpJoinDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtIntroducer.Focus()

        End If
    End Sub

    Private Sub TxtIntroducer_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtIntroducer.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtIntroducer_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtIntroducer.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboDepartment.Focus()

        End If
    End Sub

    Private Sub CboRetd_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboRetd.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboRetd_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboRetd.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Trim and UCase let "yes", " Yes " and "YES" all take the retired branch. Any other
            ' text, including an empty box, skips the retirement date.
            If Trim(UCase(CboRetd.Text)) = "YES" Then
                DtpRetdDate.Value = Format(Now.ToString("dd/MMM/yyyy"), "")
                DtpRetdDate.Focus()
            Else
                ' The password box is cleared each time the chain reaches it, so the password must
                ' be typed again.
                TxtUser_Pass.Text = ""
                TxtUser_Pass.Focus()
            End If
        End If

    End Sub

    Private Sub DtpRetdDate_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpRetdDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtUser_Pass.Text = ""
            TxtUser_Pass.Focus()

        End If
    End Sub

    Private Sub CboActive_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboActive.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboActive_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboActive.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtCellNo.Focus()

        End If
    End Sub

    Private Sub CboActive_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboActive.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboRetd_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboRetd.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtEmail_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtEmail.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtUser_Pass_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtUser_Pass.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtIntroducer_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtIntroducer.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtQualify_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtQualify.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtIntroducer_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtIntroducer.TextChanged

    End Sub

    Private Sub CboDepartment_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboDepartment.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboDepartment_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboDepartment.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Takes the text after the first backtick and reads it with Val. With "SALES`12",
            ' InStr gives 6, Mid starts at 7, and Val("12") is 12, so focus moves on. With no
            ' backtick, InStr gives 0, Mid returns the whole text, and Val("SALES") is 0, so the
            ' department is rejected and focus stays put.
            If Val(Trim(Mid(CboDepartment.Text, InStr(Trim(CboDepartment.Text), "`") + 1))) = 0 Then
                MsgBox("Invalid Department")
                Exit Sub
            Else
                CboDesignation.Focus()
            End If
        ElseIf e.KeyCode = Keys.F1 Then
            ' The query returns Name and Code columns from active departments, where a null Active
            ' counts as active. The list is read through HeadMainCon.
            CboDepartment = FillComboBox(CboDepartment, "select Department Name,DepartmentCode Code from Department where isnull(active,'')<>'N' order by Department", HeadMainCon, "")
        End If
    End Sub

    Private Sub CboDepartment_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboDepartment.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboDepartment_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboDepartment.SelectedIndexChanged

    End Sub

    Private Sub CboBranch_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboBranch.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboBranch_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Only an empty or all-blank branch is rejected here; no code is checked.
            If Trim(CboBranch.Text) = "" Then
                MsgBox("Invalid Branch")
                Exit Sub
            Else
                ' A disabled control cannot take focus, so the end-date picker is enabled before
                ' Focus is called.
                DtpEndDate.Enabled = True
                DtpEndDate.Focus()

            End If
        ElseIf e.KeyCode = Keys.F1 Then
            ' For this fixed list of company codes, F1 lists only the branches named in the
            ' MULTYBRANCHCODE parameter text, read through MainCon. When that text is blank, it
            ' falls back to the single value of DefaultBranch.
            If UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR99" Or UCase(Trim(compcode)) = "SRR13" Or UCase(Trim(compcode)) = "SRR14" Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR16" Or UCase(Trim(compcode)) = "SRR17" Or UCase(Trim(compcode)) = "SRR20" Or UCase(Trim(compcode)) = "SRR18" Or UCase(Trim(compcode)) = "SRR19" Then
                CboBranch = FillComboBox1(CboBranch, "Select Branch Name,BranchCode Code from Branch where isnull(active,'')<>'N' and BranchCode in(" & IIf(Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) = "", Val(DefaultBranch), Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText"))) & ") ", MainCon, "", 1)
            Else
                ' When DEFAULTBRANCHCODE is 0 or blank, all active branches are listed by name.
                ' Otherwise a union tags that branch with Rno 1 and the rest with Rno 2, so
                ' ordering by rno puts the default branch first. With a parameter value of 5,
                ' branch 5 heads the list.
                CboBranch = FillComboBox(CboBranch, IIf(Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) = 0, "select Branch Name,BranchCode Code from Branch where isnull(active,'')<>'N' order by Branch", "select Branch Name,BranchCode Code,1 Rno from Branch where isnull(active,'')<>'N' and branchcode in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") union select Branch Name,BranchCode Code,2 Rno from Branch where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") order by rno"), HeadMainCon, "")
            End If
        ElseIf (e.KeyCode = Keys.D1 AndAlso e.Modifiers = Keys.Alt) Or (e.KeyCode = Keys.NumPad1 AndAlso e.Modifiers = Keys.Alt) Then
            CboBranch = FillComboBox1(CboBranch, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' ", MainCon, "", 1)
        End If
    End Sub

    Private Sub FrmOperDepartMent_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Fixed size in pixels. The form's layout depends on these values.
        Me.Width = 1020 : Me.Height = 685
        SkTimer.Enabled = True
        ' With KeyPreview on, the form receives key events before the focused control does.
        Me.KeyPreview = True
        Call HoConChk()
        ' If the head-office connection fails, Load returns here. The button labels, the Active
        ' and Retired choices and the picture path are then left unset.
        If HoCon = False Then
            MsgBox("Head Office Not Set") : Exit Sub
        End If

        ' Each label is moved onto its image so that it draws on top of it. The Left values that
        ' follow are offsets inside the image, not inside the form.
        lblnew.Parent = imgadd
        lblSave.Parent = imgsave
        lblView.Parent = imgview
        lblExit.Parent = imgexit

        lblnew.Left = 16 : lblSave.Left = 14 : lblView.Left = 15 : lblExit.Left = 18

        With CboActive
            .Items.Clear()
            .Items.Add("YES")
            .Items.Add("NO")
        End With
        With CboRetd
            .Items.Clear()
            .Items.Add("YES")
            .Items.Add("NO")
        End With


        ' The picture path comes from the OPERPICTPATH parameter's text each time the form loads.
        TxtPictPath.Text = SKPARAMCONTROL("OPERPICTPATH", "PARAMTEXT")


    End Sub

    Private Sub CboBranch_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboBranch.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboBranch_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboBranch.SelectedIndexChanged

    End Sub

    Private Sub DtpEndDate_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpEndDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtUser_Pass.Text = ""
            TxtUser_Pass.Focus()

        End If
    End Sub

    Private Sub SkTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        ' Checked on every tick, so the application can stop at any moment the main form's
        ' from-date is later than its to-date.
        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then
            ' The timer is stopped before the modal message so that ticks raised while the message
            ' is open do not show it again. End then terminates the whole application.
            SkTimer.Enabled = False
            MsgBox("License Expired")
            End
        End If
    End Sub

    Private Sub TxtOper_Code_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtOper_Code.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtOper_Code_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtOper_Code.Leave
        BackColorSk(sender, 0)
    End Sub

    ''' <summary>
    ''' Sets HoCon to report whether the head-office connection could be opened.
    ''' </summary>
    Private Sub HoConChk()
        On Error GoTo LL
        ' HoCon is cleared first, so a failed Open leaves it False; the jump to LL skips the line
        ' that sets it True.
        HoCon = False
        ' Any nonzero State counts as open, and the connection is closed so that its connection
        ' string can be replaced.
        If HeadMainCon.State Then HeadMainCon.Close()
        HeadMainCon.ConnectionString = HeadMainStr
        HeadMainCon.Open()
        HoCon = True
        Exit Sub
LL:
        ' Shows the error text and returns with HoCon still False, so the caller must check HoCon
        ' rather than expect an exception.
        MsgBox(Err.Description)
    End Sub

    Private Sub CboDesignation_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboDesignation.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboDesignation_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboDesignation.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The department is checked again here because focus can reach this combo by mouse
            ' without going through the department's Enter check. The same backtick-and-Val rule
            ' applies to both combos.
            If Val(Trim(Mid(CboDepartment.Text, InStr(Trim(CboDepartment.Text), "`") + 1))) = 0 Then
                MsgBox("Invalid Department")
                Exit Sub
            End If
            If Val(Trim(Mid(CboDesignation.Text, InStr(Trim(CboDesignation.Text), "`") + 1))) = 0 Then
                MsgBox("Invalid Designation")
                Exit Sub
            Else
                CboBranch.Focus()
            End If
        ElseIf e.KeyCode = Keys.F1 Then
            ' Designations are read through HeadMainCon and listed by name, skipping rows whose
            ' Active is 'N'.
            CboDesignation = FillComboBox(CboDesignation, "select Designation Name,DesignationCode Code from Designation where isnull(active,'')<>'N' order by Designation", HeadMainCon, "")
        End If
    End Sub

    Private Sub CboDesignation_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboDesignation.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboDesignation_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboDesignation.SelectedIndexChanged

    End Sub
End Class
