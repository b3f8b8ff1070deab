' Menu handlers on the main form open the staff, driver, outstanding, bank, holiday, incentive,
' salary, shift, permission and deleted-report screens, and one link starts the updater. The
' form-opening handlers follow one sequence keyed on a per-form Boolean flag: on the first open
' they bump the shared counters FormCode and ViewCode and rewrite this node's ViewMaster row for
' the menu item's Tag through SKCREATE on MainCon. Then they hide Picture1, call VISIBLES, show
' the form only if the flag was still False, set the flag, and restore the window to Normal.
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' VFrmStaffDetails is False until this handler first shows FrmStaffDetails. The ViewMaster
    ''' write and the counter increments happen only on that first pass, so later clicks neither add
    ''' rows nor advance FormCode and ViewCode.
    ''' </summary>
    Private Sub MnuStaffDetails_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuStaffDetails.Click
        If VFrmStaffDetails = False Then
            FormCode = FormCode + 1
            ViewCode = ViewCode + 1
            ' Deleting first, matched on the trimmed Node_Id and the menu Tag, means that as far
            ' as these two statements go, the insert below replaces any earlier row for this node
            ' and view rather than adding a second one.
            SKCREATE("Delete from ViewMaster where node_Id='" & Replace(Trim(Node_Id), "'", "''") & "' and ViewName='" & Replace(CStr(MnuStaffDetails.Tag), "'", "''") & "'", MainCon)
            ' The ViewCode column receives the just-incremented FormCode, not ViewCode.
            ' Apostrophes are doubled so text stays inside its SQL literal: a Text of O'Brien is
            ' written as O''Brien, and the database stores it as O'Brien.
            SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) values (" & "'" & Replace(CStr(MnuStaffDetails.Tag), "'", "''") & "'," & Val(FormCode) & ",'" & Replace(Trim(Node_Id), "'", "''") & "','" & Replace(MnuStaffDetails.Text, "'", "''") & "')", MainCon)
        End If
        Picture1.Visible = False
        VISIBLES()
        ' The flag is set only after this check, so on the first click the test still sees False
        ' and Show runs exactly once.
        If VFrmStaffDetails = False Then
Showagain:
            FrmStaffDetails.Show()
        End If
        VFrmStaffDetails = True
        ' This runs on every click, so a later click brings a minimized or maximized staff form
        ' back to normal size without reopening it.
        FrmStaffDetails.WindowState = FormWindowState.Normal
    End Sub

    ''' <summary>
    ''' Same sequence as the staff handler, guarded by VFrmDriverMaster, with the Show written as a
    ''' single-line If.
    ''' </summary>
    Private Sub MnuDriverMaster_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuDriverMaster.Click
        If VFrmDriverMaster = False Then
            FormCode = FormCode + 1
            ViewCode = ViewCode + 1
            SKCREATE("Delete from ViewMaster where node_Id='" & Replace(Trim(Node_Id), "'", "''") & "' and ViewName='" & Replace(CStr(MnuDriverMaster.Tag), "'", "''") & "'", MainCon)
            SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) values ('" & Replace(CStr(MnuDriverMaster.Tag), "'", "''") & "'," & Val(FormCode) & ",'" & Replace(Trim(Node_Id), "'", "''") & "','" & Replace(MnuDriverMaster.Text, "'", "''") & "')", MainCon)
        End If
        Picture1.Visible = False
        VISIBLES()
        If VFrmDriverMaster = False Then FrmDriverMaster.Show()
        VFrmDriverMaster = True
        FrmDriverMaster.WindowState = FormWindowState.Normal
    End Sub

    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
    End Sub

    ''' <summary>
    ''' Besides the usual open sequence for FrmOutStandingMulty, this handler sets SeleProjectCode
    ''' from the company code before the form is shown, so the form can read it when it loads.
    ''' </summary>
    Private Sub MnuTravelsOutStandGeneral_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuTravelsOutStandGeneral.Click
        If VFrmOutStandingMulty = False Then
            FormCode = FormCode + 1
            ViewCode = ViewCode + 1
            SKCREATE("Delete from ViewMaster where node_Id='" & Replace(Trim(Node_Id), "'", "''") & "' and ViewName='" & Replace(CStr(MnuTravelsOutStandGeneral.Tag), "'", "''") & "'", MainCon)
            SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) values (" & "'" & Replace(CStr(MnuTravelsOutStandGeneral.Tag), "'", "''") & "'," & Val(FormCode) & ",'" & Replace(Trim(Node_Id), "'", "''") & "','" & Replace(MnuTravelsOutStandGeneral.Text, "'", "''") & "')", MainCon)
        End If

        ' compcode is trimmed and upper-cased before each comparison, so " srr01 " matches "SRR01"
        ' and gives 11. SRILJ, SRR11 and DDDDD share 4, and SRR01 and CCCCC share 11. Any code not
        ' listed, including an empty one, falls to 8. The value is set on every click, not only on
        ' the first open.
        If UCase(Trim(compcode)) = "AEJ12" Then
            SeleProjectCode = 9
        ElseIf UCase(Trim(compcode)) = "SKSRR" Then
            SeleProjectCode = 3
        ElseIf UCase(Trim(compcode)) = "SRILJ" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "DDDDD" Then
            SeleProjectCode = 4
        ElseIf UCase(Trim(compcode)) = "SRR01" Or UCase(Trim(compcode)) = "CCCCC" Then
            SeleProjectCode = 11
        ElseIf UCase(Trim(compcode)) = "SRR27" Then
            SeleProjectCode = 18
        Else
            SeleProjectCode = 8
        End If

        Picture1.Visible = False
        VISIBLES()
        If VFrmOutStandingMulty = False Then
Showagain:
            FrmOutStandingMulty.Show()
        End If
        VFrmOutStandingMulty = True
        FrmOutStandingMulty.WindowState = FormWindowState.Normal
    End Sub

    ''' <summary>
    ''' Opens FrmAdd through the shared first-open sequence, with the VFrmAdd flag as the guard.
    ''' </summary>
    Private Sub MnuAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuAdd.Click
        If VFrmAdd = False Then
            FormCode = FormCode + 1
            ViewCode = ViewCode + 1
            SKCREATE("Delete from ViewMaster where node_Id='" & Replace(Trim(Node_Id), "'", "''") & "' and ViewName='" & Replace(CStr(MnuAdd.Tag), "'", "''") & "'", MainCon)
            SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) values (" & "'" & Replace(CStr(MnuAdd.Tag), "'", "''") & "'," & Val(FormCode) & ",'" & Replace(Trim(Node_Id), "'", "''") & "','" & Replace(MnuAdd.Text, "'", "''") & "')", MainCon)
        End If
        Picture1.Visible = False
        VISIBLES()
        If VFrmAdd = False Then
Showagain:
            FrmAdd.Show()
        End If
        VFrmAdd = True
        FrmAdd.WindowState = FormWindowState.Normal
    End Sub

    ''' <summary>
    ''' Opens FrmStaffShifts the same way, guarded by VFrmStaffShifts and logged under
    ''' MnuStaffShifts.Tag.
    ''' </summary>
    Private Sub MnuStaffShifts_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuStaffShifts.Click
        If VFrmStaffShifts = False Then
            FormCode = FormCode + 1
            ViewCode = ViewCode + 1
            SKCREATE("Delete from ViewMaster where node_Id='" & Replace(Trim(Node_Id), "'", "''") & "' and ViewName='" & Replace(CStr(MnuStaffShifts.Tag), "'", "''") & "'", MainCon)
            SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) values (" & "'" & Replace(CStr(MnuStaffShifts.Tag), "'", "''") & "'," & Val(FormCode) & ",'" & Replace(Trim(Node_Id), "'", "''") & "','" & Replace(MnuStaffShifts.Text, "'", "''") & "')", MainCon)
        End If
        Picture1.Visible = False
        VISIBLES()
        If VFrmStaffShifts = False Then
Showagain:
            FrmStaffShifts.Show()
        End If
        VFrmStaffShifts = True
        FrmStaffShifts.WindowState = FormWindowState.Normal
    End Sub

    ''' <summary>
    ''' The flag and form names differ from the menu name here: the guard is VFrmStaffPermission and
    ''' the form shown is FrmStaffPermission.
    ''' </summary>
    Private Sub MnuPermissionLeave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuPermissionLeave.Click
        If VFrmStaffPermission = False Then
            FormCode = FormCode + 1
            ViewCode = ViewCode + 1
            SKCREATE("Delete from ViewMaster where node_Id='" & Replace(Trim(Node_Id), "'", "''") & "' and ViewName='" & Replace(CStr(MnuPermissionLeave.Tag), "'", "''") & "'", MainCon)
            SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) values (" & "'" & Replace(CStr(MnuPermissionLeave.Tag), "'", "''") & "'," & Val(FormCode) & ",'" & Replace(Trim(Node_Id), "'", "''") & "','" & Replace(MnuPermissionLeave.Text, "'", "''") & "')", MainCon)
        End If
        Picture1.Visible = False
        VISIBLES()
        If VFrmStaffPermission = False Then
Showagain:
            FrmStaffPermission.Show()
        End If
        VFrmStaffPermission = True
        FrmStaffPermission.WindowState = FormWindowState.Normal
    End Sub

    ''' <summary>
    ''' Runs the updater and waits for it to exit, then launches the main executable and ends this
    ''' process.
    ''' </summary>
    Private Sub LinkLabel2_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        ' WaitForExit blocks the UI thread until SKUPDATE.Exe exits, so the relaunch below starts
        ' only after the updater has finished.
        System.Diagnostics.Process.Start(SKCurDir & "/SKUPDATE.Exe", "ONLINE").WaitForExit()
        ' Shell's False argument returns at once instead of waiting. The End that follows then
        ' terminates this instance, leaving only the newly launched ALLABEX.EXE.
        Shell(SKCurDir & "\ALLABEX.EXE", AppWinStyle.MinimizedFocus, False)
        End
    End Sub

    ''' <summary>
    ''' The bank-details menu opens FrmAcMaster, guarded by VFrmAcMaster. Any other handler that
    ''' uses the same flag shares this open-once state.
    ''' </summary>
    Private Sub MnuAcBankDetails_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuAcBankDetails.Click
        If VFrmAcMaster = False Then
            FormCode = FormCode + 1
            ViewCode = ViewCode + 1
            SKCREATE("Delete from ViewMaster where node_Id='" & Replace(Trim(Node_Id), "'", "''") & "' and ViewName='" & Replace(CStr(MnuAcBankDetails.Tag), "'", "''") & "'", MainCon)
            SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) values (" & "'" & Replace(CStr(MnuAcBankDetails.Tag), "'", "''") & "'," & Val(FormCode) & ",'" & Replace(Trim(Node_Id), "'", "''") & "','" & Replace(MnuAcBankDetails.Text, "'", "''") & "')", MainCon)
        End If
        Picture1.Visible = False
        VISIBLES()
        If VFrmAcMaster = False Then
Showagain:
            FrmAcMaster.Show()
        End If
        VFrmAcMaster = True
        FrmAcMaster.WindowState = FormWindowState.Normal
    End Sub

    ''' <summary>
    ''' Opens FrmHolidays through the shared sequence, guarded by VFrmHolidays.
    ''' </summary>
    Private Sub MnuHolidays_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuHolidays.Click
        If VFrmHolidays = False Then
            FormCode = FormCode + 1
            ViewCode = ViewCode + 1
            SKCREATE("Delete from ViewMaster where node_Id='" & Replace(Trim(Node_Id), "'", "''") & "' and ViewName='" & Replace(CStr(MnuHolidays.Tag), "'", "''") & "'", MainCon)
            SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) values (" & "'" & Replace(CStr(MnuHolidays.Tag), "'", "''") & "'," & Val(FormCode) & ",'" & Replace(Trim(Node_Id), "'", "''") & "','" & Replace(MnuHolidays.Text, "'", "''") & "')", MainCon)
        End If
        Picture1.Visible = False
        VISIBLES()
        If VFrmHolidays = False Then
Showagain:
            FrmHolidays.Show()
        End If
        VFrmHolidays = True
        FrmHolidays.WindowState = FormWindowState.Normal
    End Sub

    ''' <summary>
    ''' Opens FrmIncentive through the shared sequence, guarded by VFrmIncentive.
    ''' </summary>
    Private Sub MnuIncentive_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuIncentive.Click
        If VFrmIncentive = False Then
            FormCode = FormCode + 1
            ViewCode = ViewCode + 1
            SKCREATE("Delete from ViewMaster where node_Id='" & Replace(Trim(Node_Id), "'", "''") & "' and ViewName='" & Replace(CStr(MnuIncentive.Tag), "'", "''") & "'", MainCon)
            SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) values (" & "'" & Replace(CStr(MnuIncentive.Tag), "'", "''") & "'," & Val(FormCode) & ",'" & Replace(Trim(Node_Id), "'", "''") & "','" & Replace(MnuIncentive.Text, "'", "''") & "')", MainCon)
        End If
        Picture1.Visible = False
        VISIBLES()
        If VFrmIncentive = False Then
Showagain:
            FrmIncentive.Show()
        End If
        VFrmIncentive = True
        FrmIncentive.WindowState = FormWindowState.Normal
    End Sub

    ''' <summary>
    ''' VfrmSalaryS and FrmSalaryS differ only in letter case, and Visual Basic treats them as the
    ''' same identifiers wherever they are written.
    ''' </summary>
    Private Sub MnuSalarys_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuSalarys.Click
        If VfrmSalaryS = False Then
            FormCode = FormCode + 1
            ViewCode = ViewCode + 1
            SKCREATE("Delete from ViewMaster where node_Id='" & Replace(Trim(Node_Id), "'", "''") & "' and ViewName='" & Replace(CStr(MnuSalarys.Tag), "'", "''") & "'", MainCon)
            SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) values (" & "'" & Replace(CStr(MnuSalarys.Tag), "'", "''") & "'," & Val(FormCode) & ",'" & Replace(Trim(Node_Id), "'", "''") & "','" & Replace(MnuSalarys.Text, "'", "''") & "')", MainCon)
        End If
        Picture1.Visible = False
        VISIBLES()
        If VfrmSalaryS = False Then
Showagain:
            FrmSalaryS.Show()
        End If
        VfrmSalaryS = True
        FrmSalaryS.WindowState = FormWindowState.Normal
    End Sub

    Private Sub MnuDeletedReportS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuDeletedReportS.Click
        ' When the menu item is hidden, the handler returns before touching counters or
        ' ViewMaster. A Click raised on a hidden item therefore opens nothing.
        If MnuDeletedReportS.Visible = False Then
            Exit Sub

        End If
        ' The report form FrmCancelReport is guarded by VCancelReport rather than a flag named
        ' after the menu item.
        If VCancelReport = False Then
            FormCode = FormCode + 1
            ViewCode = ViewCode + 1
            SKCREATE("Delete from ViewMaster where node_Id='" & Replace(Trim(Node_Id), "'", "''") & "' and ViewName='" & Replace(CStr(MnuDeletedReportS.Tag), "'", "''") & "'", MainCon)
            SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) values (" & "'" & Replace(CStr(MnuDeletedReportS.Tag), "'", "''") & "'," & Val(FormCode) & ",'" & Replace(Trim(Node_Id), "'", "''") & "','" & Replace(MnuDeletedReportS.Text, "'", "''") & "')", MainCon)
        End If
        Picture1.Visible = False
        VISIBLES()
        If VCancelReport = False Then
Showagain:

            FrmCancelReport.Show()
        End If
        VCancelReport = True
        FrmCancelReport.WindowState = FormWindowState.Normal
    End Sub

End Class
