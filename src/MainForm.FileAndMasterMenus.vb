' Handles the main window's file and master menu items: clearing, logout, year selection, database
' utilities, launching external programs, and opening master forms. The Security, Operator, Param
' Control and Head Creation handlers share one pattern. When the form's open flag is False, they
' bump FormCode and ViewCode and replace this node's ViewMaster row for the menu item's Tag. They
' then hide Picture1, call VISIBLES, show the form only on first open, set the flag, and restore
' the window. Logout writes to OperatorLog and Operator through SKCREATE on MainCon, relaunches
' ALLABEX.EXE and ends the process.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.IO
Imports Microsoft.Win32
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    Private Sub MnuClear_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MnuClear.Click
        BootYN = False
        ' Errors from closing the numbered file channels 1, 111, 2 and 22 are ignored, so the
        ' handler always goes on to the confirmation prompt whatever state those channels are in.
        On Error Resume Next
        FileClose(1)
        FileClose(111)
        FileClose(2)
        FileClose(22)
        ' DefaultButton2 makes No the default button, so pressing Enter cancels; consett(False)
        ' runs only when the user explicitly picks Yes.
        If MsgBox("Are Confirm Clear", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "A.Raman") = MsgBoxResult.Yes Then
            Call consett(False)
        End If

        Exit Sub
    End Sub

    Private Sub MnuLogin_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MnuLogin.Click

        BootYN = False
        ' Val returns 0 for empty or non-numeric label text, so the database logout steps run only
        ' when an operator code is shown; otherwise control goes straight to the relaunch.
        If Val(Me.lblUserCode.Text) <> 0 Then
            ' SKCREATE's result is used as success or failure. The row is marked INOUT 'O' with
            ' remark LOGOUT, ServerDate comes from the server value and UpDated from the local
            ' clock. Single quotes in the name are doubled to keep the SQL literal intact. UpTime
            ' is built from unpadded parts, so 9:05:07 is stored as "9:5:7".
            If SKCREATE("Insert into OperatorLog (OperName,Oper_Code,ServerDate,UpDated,UpTime,Node_ID,INOUT,Remarks) values ('" & Replace(Trim(Me.lblUserName.Text), "'", "''") & "'," & Val(Me.lblUserCode.Text) & ",'" & Format(ServerDate, "dd/MMM/yyyy") & "','" & Now.ToString("dd/MMM/yyyy") & "','" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "','" & Trim(Node_Id) & "','O','LOGOUT')", MainCon) Then
                ' Lok is cleared only after the log row is written. If either statement fails, the
                ' retry message is shown and the handler returns before the relaunch, leaving this
                ' session open.
                If SKCREATE("Update Operator set Lok='' where Oper_Code=" & Val(Me.lblUserCode.Text), MainCon) = False Then
                    Call MsgBox("LogOut Failure Kindly Retry")
                    Exit Sub
                End If
            Else
                Call MsgBox("LogOut Failure Kindly Retry")
                Exit Sub
            End If
        End If
        ' Starts ALLABEX.EXE from SKCurDir minimized with focus, and the End statement that
        ' follows terminates this process at once.
        Shell(SKCurDir & "\ALLABEX.EXE", AppWinStyle.MinimizedFocus)
        End
        Me.lblUserCode.Text = 0
        Me.lblUserName.Text = ""
        UserCode = 0
        UserName = ""
        Picture1.Visible = False
        VISIBLES()
        If VCustomerform = True Then
            FrmAcMaster.Close()
            VCustomerform = False
        End If
        If VrmCustomerForm = True Then
            frmCustomerForm.Close()
            VrmCustomerForm = False
        End If

        If VfrmAgentMaster = True Then
            FrmAgentMaster.Close()
            VfrmAgentMaster = False
        End If
        If VfrmYearEnd = True Then
            frmYearEnd.Close()
            VfrmYearEnd = False
        End If
        If VfrmOperator = True Then
            frmOperator.Close()
            VfrmOperator = False
        End If
        If VFrmOperDepartMent = True Then
            FrmOperDepartMent.Close()
            VFrmOperDepartMent = False
        End If
        If VFrmParamControl = True Then
            FrmParamControl.Close()
            VFrmParamControl = False
        End If
        If VFrmDesignation = True Then
            FrmDesignation.Close()
            VFrmDesignation = False
        End If
        If VFrmAttendanceTran = True Then
            FrmAttendanceTran.Close()
            VFrmAttendanceTran = False
        End If
        If VFrmWorkSchedule = True Then
            FrmWorkSchedule.Close()
            VFrmWorkSchedule = False
        End If

        If VFrmShift = True Then
            FrmShift.Close()
            VFrmShift = False
        End If
        If VFrmAuthentication = True Then
            FrmAuthentication.Close()
            VFrmAuthentication = False
        End If
        If VFrmSMS = True Then
            FrmSMS.Close()
            VFrmSMS = False
        End If
        If VAreaMaster = True Then
            AreaMaster.Close()
            VAreaMaster = False
        End If
        If VfrmCashCounter = True Then
            frmCashCounter.Close()
            VfrmCashCounter = False
        End If
        If VfrmBranch = True Then
            frmBranch.Close()
            VfrmBranch = False
        End If
        If VFrmOutStandingReport Then
            FrmStaffAdvanceReport.Close()
            VFrmOutStandingReport = False
        End If
        If VFrmWorkHours Then
            FrmWorkHours.Close()
            VFrmWorkHours = False
        End If
        If VFrmDriverPayment Then
            FrmDriverPayment.Close()
            VFrmDriverPayment = False
        End If
        If VFrmDriverOutStanding Then
            VFrmDriverOutStanding = False
        End If
        If VFrmDriverMaster Then
            FrmDriverMaster.Close()
            VFrmDriverMaster = False
        End If
        If VFrmBankMaster Then
            FrmBankMaster.Close()
            VFrmBankMaster = False
        End If
        If VFrmOutStandingMulty Then
            FrmOutStandingMulty.Close()
            VFrmOutStandingMulty = False
        End If

        If VFrmFine Then
            FrmFine.Close()
            VFrmFine = False
        End If
        If VFrmAdd Then
            FrmAdd.Close()
            VFrmAdd = False
        End If
        If VFrmStaffShifts Then
            FrmStaffShifts.Close()
            VFrmStaffShifts = False
        End If
        If VFrmStaffPermission Then
            FrmStaffPermission.Close()
            VFrmStaffPermission = False
        End If

        If VFrmStaffDetails Then
            FrmStaffDetails.Close()
            VFrmStaffDetails = False
        End If

        If VfrmCustomerForm Then
            frmCustomerForm.Close()
            VfrmCustomerForm = False
        End If
        If VfrmNewSavings Then
            VfrmNewSavings = False
        End If

        If VFrmWorkScheduleTran Then
            FrmWorkScheduleTran.Close()
            VFrmWorkScheduleTran = False
        End If
        If VFrmDepartMent Then
            FrmDepartMent.Close()
            VFrmDepartMent = False
        End If
        If VfrmSalary = True Then
            If UCase(Trim(compcode)) = "ANNAI" Or UCase(Trim(compcode)) = "ANNA0" Or UCase(Trim(compcode)) = "KOVIL" Or UCase(Trim(compcode)) = "HOANN" Then
                FrmSalaryMasters.Close()
            ElseIf UCase(Trim(compcode)) = "SRR34" Or UCase(Trim(compcode)) = "SRRM0" Or UCase(Trim(compcode)) = "SRRD2" Or UCase(Trim(compcode)) = "SRR50" Or UCase(Trim(compcode)) = "SRRA2" Or UCase(Trim(compcode)) = "SRR76" Or UCase(Trim(compcode)) = "SRR55" Or UCase(Trim(compcode)) = "SRR74" Or UCase(Trim(compcode)) = "SRR54" Or UCase(Trim(compcode)) = "KPAYR" Then
                FrmSalaryReports.Close()
            Else
                frmSalary.Close()
            End If
            VfrmSalary = False
        End If
        If VfrmSalaryMaster = True Then
            frmSalaryMaster.Close()
            VfrmSalaryMaster = False
        End If

        If VFrmSecurity Then
            FrmSecurity.Close()
            VFrmSecurity = False
        End If
        If VFrmGeneralSms Then
            FrmGeneralSms.Close()
            VFrmGeneralSms = False
        End If
        If VFrmSalaryFile Then
            FrmSalaryFile.Close()
            VFrmSalaryFile = False
        End If
        If VFrmDataBaseUtilities Then
            FrmBackUp.Close()
            VFrmDataBaseUtilities = False
        End If
        frmRENVARA.Close()
        frmRENVARA.Show()
        frmRENVARA.WindowState = System.Windows.Forms.FormWindowState.Normal
    End Sub
    Private Sub MnuYearSelect_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MnuYearSelect.Click
        ' Like every form-opening handler here, it hides Picture1 and calls VISIBLES before
        ' handing control to another form.
        Picture1.Visible = False
        VISIBLES()
        ' The main window is restored first so cmdyear works on a normal-sized frmRENVARA.
        frmRENVARA.WindowState = System.Windows.Forms.FormWindowState.Normal
        frmRENVARA.cmdyear()
    End Sub
    Private Sub MnuDataBaseUtility_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MnuDataBaseUtility.Click
        Picture1.Visible = False
        VISIBLES()
        ' Uses the form's Visible property instead of an open flag, and records no ViewMaster row.
        ' A hidden FrmBackUp is shown, and a visible one is restored from minimized and raised
        ' above other windows.
        If FrmBackUp.Visible = False Then
            FrmBackUp.Show()
        Else
            FrmBackUp.WindowState = System.Windows.Forms.FormWindowState.Normal
            FrmBackUp.BringToFront()
        End If
    End Sub
    Private Sub MnuVBSavings_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        ' Dir finds no match when the executable is absent, so SKSAVINGS.EXE is launched maximized
        ' with focus only when it exists; otherwise the full expected path is reported to the
        ' user.
        If Dir(SKCurDir & "\SKSAVINGS.EXE") <> "" Then
            Shell(SKCurDir & "\SKSAVINGS.EXE", vbMaximizedFocus)
        Else
            MsgBox(SKCurDir & "\SKSAVINGS.EXE  File Not Found")
        End If

    End Sub
    Private Sub MnuVBLoan_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        ' Same existence check as the savings launcher, applied to SKLOAN.EXE in SKCurDir.
        If Dir(SKCurDir & "\SKLOAN.EXE") <> "" Then
            Shell(SKCurDir & "\SKLOAN.EXE", vbMaximizedFocus)
        Else
            MsgBox(SKCurDir & "\SKLOAN.EXE  File Not Found")
        End If
    End Sub
    Public Sub MnuSecurityMaster_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MnuSecurityMaster.Click
        ' The flag gates the ViewMaster write, so the row is rewritten only when the form is not
        ' already open. Deleting by node and Tag before inserting keeps one row per node for this
        ' menu. The ViewCode column receives FormCode after its increment: FormCode 4 becomes 5
        ' and 5 is stored.
        If VFrmSecurity = False Then
            FormCode = FormCode + 1
            ViewCode = ViewCode + 1
            SKCREATE("Delete from ViewMaster where node_Id='" & Trim(Node_Id) & "' and ViewName='" & MnuSecurityMaster.Tag & "'", MainCon)
            SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) " & " values ('" & MnuSecurityMaster.Tag & "'," & Val(FormCode) & ",'" & Trim(Node_Id) & "','" & MnuSecurityMaster.Text & "')", MainCon)
        End If
        Picture1.Visible = False
        VISIBLES()
        ' Show runs only on first open. Setting the flag afterwards is unconditional, and forcing
        ' Normal restores a minimized instance on a repeat click.
        If VFrmSecurity = False Then FrmSecurity.Show()
        VFrmSecurity = True
        FrmSecurity.WindowState = System.Windows.Forms.FormWindowState.Normal
    End Sub
    Private Sub MnuOperator_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MnuOperator.Click
        ' Same open-flag pattern for the operator form, keyed on VfrmOperator and MnuOperator's
        ' Tag and Text.
        If VfrmOperator = False Then
            FormCode = FormCode + 1
            ViewCode = ViewCode + 1
            SKCREATE("Delete from ViewMaster where node_Id='" & Trim(Node_Id) & "' and ViewName='" & MnuOperator.Tag & "'", MainCon)
            SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) " & " values ('" & MnuOperator.Tag & "'," & Val(FormCode) & ",'" & Trim(Node_Id) & "','" & MnuOperator.Text & "')", MainCon)
        End If
        Picture1.Visible = False
        VISIBLES()
        ' A repeat click skips Show and only restores the existing window through the WindowState
        ' line below.
        If VfrmOperator = False Then frmOperator.Show()
        VfrmOperator = True
        frmOperator.WindowState = System.Windows.Forms.FormWindowState.Normal

    End Sub
    Private Sub MnuParamControl_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MnuParamControl.Click
        ' Same open-flag pattern for the parameter control form, keyed on VFrmParamControl.
        If VFrmParamControl = False Then
            FormCode = FormCode + 1
            ViewCode = ViewCode + 1
            SKCREATE("Delete from ViewMaster where node_Id='" & Trim(Node_Id) & "' and ViewName='" & MnuParamControl.Tag & "'", MainCon)
            SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) " & " values ('" & MnuParamControl.Tag & "'," & Val(FormCode) & ",'" & Trim(Node_Id) & "','" & MnuParamControl.Text & "')", MainCon)
        End If
        Picture1.Visible = False
        VISIBLES()
        ' Showing only when the flag is False keeps a single instance of FrmParamControl; the next
        ' two lines mark it open and restore it.
        If VFrmParamControl = False Then FrmParamControl.Show()
        VFrmParamControl = True
        FrmParamControl.WindowState = System.Windows.Forms.FormWindowState.Normal
    End Sub
    Private Sub MnuRemarks_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MnuRemarks.Click
        ' No open flag guards this handler, so every click bumps FormCode and ViewCode and
        ' rewrites this node's ViewMaster row for the Remarks Tag.
        FormCode = FormCode + 1
        ViewCode = ViewCode + 1
        SKCREATE("Delete from ViewMaster where node_Id='" & Trim(Node_Id) & "' and ViewName='" & (MnuRemarks.Tag) & "'", MainCon)
        SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) " & " values ('" & MnuRemarks.Tag & "'," & Val(FormCode) & ",'" & Trim(Node_Id) & "','" & MnuRemarks.Text & "')", MainCon)
        Picture1.Visible = False
        VISIBLES()
        ' Closing frmarea before showing it reopens the form on each click. Label1 is set to
        ' REMARKS after Show, so the shared frmarea is captioned for remarks.
        frmarea.Close()
        frmarea.Show()
        frmarea.Label1.Text = "REMARKS"
    End Sub
    Private Sub MnuHeadCreation_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MnuHeadCreation.Click
        ' Same open-flag pattern for the head creation menu. The ViewMaster row and counters
        ' change only when FrmAcMaster is not already marked open.
        If VCustomerform = False Then
            FormCode = FormCode + 1
            ViewCode = ViewCode + 1
            ' The open check uses VCustomerform, the flag shared with FrmAcMaster. Logout also
            ' closes FrmAcMaster under that flag.
            SKCREATE("Delete from ViewMaster where node_Id='" & Trim(Node_Id) & "' and ViewName='" & MnuHeadCreation.Tag & "'", MainCon)
            SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) " & " values ('" & MnuHeadCreation.Tag & "'," & Val(FormCode) & ",'" & Trim(Node_Id) & "','" & MnuHeadCreation.Text & "')", MainCon)
        End If
        Picture1.Visible = False
        VISIBLES()
        ' FrmAcMaster is shown only on first open. The flag is set afterwards, and Normal restores
        ' a minimized instance when the menu is clicked again.
        If VCustomerform = False Then FrmAcMaster.Show()
        VCustomerform = True
        FrmAcMaster.WindowState = System.Windows.Forms.FormWindowState.Normal

    End Sub

End Class
