' Menu handlers that open the salary, attendance, work schedule, department, bank and report
' forms, and step back and forth through the views opened before. Most handlers share one pattern:
' on the first open they bump the shared FormCode and ViewCode counters and write a ViewMaster row
' for this node. Next and Previous then walk those rows by ViewCode. A per-form V-prefixed flag
' marks a form as already open, so later clicks skip both the database write and Show and only
' restore the window state. Picture1 is hidden and VISIBLES is called before any form is shown.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Partial Public Class MainForm
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The ViewMaster delete runs before the insert, which keeps one row per node and menu Tag.
    ''' Reopening the form moves its row to the newest FormCode, so it becomes the last stop for
    ''' MnuNext.
    ''' </summary>
    Private Sub MnuSalaryMaster_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuSalaryMaster.Click
        If VfrmSalaryMaster = False Then
            FormCode = FormCode + 1
            ViewCode = ViewCode + 1
            ' The view is keyed by the menu item's Tag and takes its display name (ViewName1) from
            ' the item's Text. Both are put into the SQL text as they are.
            SKCREATE("Delete from ViewMaster where node_Id='" & Trim(Node_Id) & "' and ViewName='" & MnuSalaryMaster.Tag & "'", MainCon)
            SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) values ('" & MnuSalaryMaster.Tag & "'," & Val(FormCode) & ",'" & Trim(Node_Id) & "','" & MnuSalaryMaster.Text & "')", MainCon)
        End If
        Picture1.Visible = False
        VISIBLES()
        If VfrmSalaryMaster = False Then
            frmSalaryMaster.Show()
        End If
        ' The flag is set after the Show check so that only the first click shows the form. Every
        ' later click just restores it from a minimized or maximized state.
        VfrmSalaryMaster = True
        frmSalaryMaster.WindowState = FormWindowState.Normal

    End Sub

    ''' <summary>
    ''' The same pattern as MnuSalaryMaster, except that the form opened depends on compcode,
    ''' compared after Trim and UCase. For example, " srr74 " becomes "SRR74" and opens
    ''' FrmSalaryReportsQ, and any code outside the three lists falls through to frmSalary.
    ''' </summary>
    Private Sub MnuSalaryReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuSalaryReport.Click
        If VfrmSalary = False Then
            FormCode = FormCode + 1
            ViewCode = ViewCode + 1
            SKCREATE("Delete from ViewMaster where node_Id='" & Trim(Node_Id) & "' and ViewName='" & MnuSalaryReport.Tag & "'", MainCon)
            SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) values ('" & MnuSalaryReport.Tag & "'," & Val(FormCode) & ",'" & Trim(Node_Id) & "','" & MnuSalaryReport.Text & "')", MainCon)
        End If
        Picture1.Visible = False
        VISIBLES()
        ' The first fixed list of company codes opens FrmSalaryMasters.
        If UCase(Trim(compcode)) = "ANNAI" Or _
   UCase(Trim(compcode)) = "ANNA0" Or _
   UCase(Trim(compcode)) = "KOVIL" Or _
   UCase(Trim(compcode)) = "HOANN" Or _
   UCase(Trim(compcode)) = "SRR09" Or _
   UCase(Trim(compcode)) = "SRR99" Then
            ' All four salary forms share the single VfrmSalary flag. Once it is True, no branch
            ' calls Show again, and only the form matching the current code gets its window state
            ' reset.
            If VfrmSalary = False Then
                FrmSalaryMasters.Show()
            End If
            VfrmSalary = True
            FrmSalaryMasters.WindowState = FormWindowState.Normal
        Else
            ' The second list of codes opens FrmSalaryReports.
            If UCase(Trim(compcode)) = "SRR34" Or _
       UCase(Trim(compcode)) = "SRRM0" Or _
       UCase(Trim(compcode)) = "SRRD2" Or _
       UCase(Trim(compcode)) = "SRR50" Or _
       UCase(Trim(compcode)) = "SRRA2" Or _
       UCase(Trim(compcode)) = "SRR76" Or _
       UCase(Trim(compcode)) = "SRR55" Or _
       UCase(Trim(compcode)) = "SRR54" Or _
       UCase(Trim(compcode)) = "KPAYR" Then
                If VfrmSalary = False Then
                    FrmSalaryReports.Show()
                End If
                VfrmSalary = True
                FrmSalaryReports.WindowState = FormWindowState.Normal
            Else
                ' One single code selects FrmSalaryReportsQ. Every other code reaches frmSalary in
                ' the Else branch.
                If UCase(Trim(compcode)) = "SRR74" Then
                    If VfrmSalary = False Then
                        FrmSalaryReportsQ.Show()
                    End If
                    VfrmSalary = True
                    FrmSalaryReportsQ.WindowState = FormWindowState.Normal
                Else
                    If VfrmSalary = False Then
                        frmSalary.Show()
                    End If
                    VfrmSalary = True
                    frmSalary.WindowState = FormWindowState.Normal
                End If
            End If
        End If
    End Sub

    Private Sub MnuSalaryFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuSalaryFile.Click
        If VFrmSalaryFile = False Then
            FormCode = FormCode + 1
            ViewCode = ViewCode + 1
            SKCREATE("Delete from ViewMaster where node_Id='" & Trim(Node_Id) & "' and ViewName='" & MnuSalaryFile.Tag & "'", MainCon)
            SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) values ('" & MnuSalaryFile.Tag & "'," & Val(FormCode) & ",'" & Trim(Node_Id) & "','" & MnuSalaryFile.Text & "')", MainCon)
        End If
        Picture1.Visible = False
        VISIBLES()
        If VFrmSalaryFile = False Then
            FrmSalaryFile.Show()
        End If
        VFrmSalaryFile = True
        FrmSalaryFile.WindowState = FormWindowState.Normal
    End Sub

    Private Sub MnuAttendance_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuAttendance.Click
        If VFrmAttendance = False Then
            FormCode = FormCode + 1
            ViewCode = ViewCode + 1
            SKCREATE("Delete from ViewMaster where node_Id='" & Trim(Node_Id) & "' and ViewName='" & MnuAttendance.Tag & "'", MainCon)
            SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) values ('" & MnuAttendance.Tag & "'," & Val(FormCode) & ",'" & Trim(Node_Id) & "','" & MnuAttendance.Text & "')", MainCon)
        End If
        Picture1.Visible = False
        VISIBLES()
        If VFrmAttendance = False Then
            FrmAttendance.Show()
        End If
        VFrmAttendance = True
        FrmAttendance.WindowState = FormWindowState.Normal
    End Sub

    Private Sub MnuWorkScheduleTransaction_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuWorkScheduleTransaction.Click
        If VFrmWorkScheduleTran = False Then
            FormCode = FormCode + 1
            ViewCode = ViewCode + 1
            SKCREATE("Delete from ViewMaster where node_Id='" & Trim(Node_Id) & "' and ViewName='" & MnuWorkScheduleTransaction.Tag & "'", MainCon)
            SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) values ('" & MnuWorkScheduleTransaction.Tag & "'," & Val(FormCode) & ",'" & Trim(Node_Id) & "','" & MnuWorkScheduleTransaction.Text & "')", MainCon)
        End If
        Picture1.Visible = False
        VISIBLES()
        If VFrmWorkScheduleTran = False Then
            FrmWorkScheduleTran.Show()
        End If
        VFrmWorkScheduleTran = True
        FrmWorkScheduleTran.WindowState = FormWindowState.Normal
    End Sub

    ''' <summary>
    ''' No ViewMaster row is written and the counters are untouched, so this form never becomes a
    ''' stop for MnuNext or MnuPrevious.
    ''' </summary>
    Private Sub MnuWorkSchedule_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuWorkSchedule.Click
        Picture1.Visible = False : VISIBLES()
        If VFrmWorkSchedule = False Then FrmWorkSchedule.Show()
        VFrmWorkSchedule = True : FrmWorkSchedule.WindowState = FormWindowState.Normal
    End Sub

    Private Sub MnuDepartment_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuDepartment.Click
        If VFrmDepartMent = False Then
            FormCode = FormCode + 1
            ViewCode = ViewCode + 1
            SKCREATE("Delete from ViewMaster where node_Id='" & Trim(Node_Id) & "' and ViewName='" & MnuDepartment.Tag & "'", MainCon)
            SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) values ('" & MnuDepartment.Tag & "'," & Val(FormCode) & ",'" & Trim(Node_Id) & "','" & MnuDepartment.Text & "')", MainCon)
        End If
        Picture1.Visible = False
        VISIBLES()
        If VFrmDepartMent = False Then
            FrmDepartMent.Show()
        End If
        VFrmDepartMent = True
        FrmDepartMent.WindowState = FormWindowState.Normal
    End Sub

    Private Sub MnuOperDepartment_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuOperDepartment.Click
        If VFrmOperDepartMent = False Then
            FormCode = FormCode + 1
            ViewCode = ViewCode + 1
            SKCREATE("Delete from ViewMaster where node_Id='" & Trim(Node_Id) & "' and ViewName='" & MnuOperDepartment.Tag & "'", MainCon)
            SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) values ('" & MnuOperDepartment.Tag & "'," & Val(FormCode) & ",'" & Trim(Node_Id) & "','" & MnuOperDepartment.Text & "')", MainCon)
        End If
        Picture1.Visible = False
        VISIBLES()
        If VFrmOperDepartMent = False Then
            FrmOperDepartMent.Show()
        End If
        VFrmOperDepartMent = True
        FrmOperDepartMent.WindowState = FormWindowState.Normal
    End Sub


    ''' <summary>
    ''' Dir returns an empty string when the setup program is not in SKCurDir. In that case a
    ''' message naming the expected path is shown instead of launching it.
    ''' </summary>
    Private Sub MnuSetup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuSetup.Click
        If Dir((SKCurDir & "\SKDATASETUP.EXE")) <> "" Then
            ' Shell starts the program as a separate process with normal focus and returns at
            ' once, without waiting for it to finish.
            Shell(SKCurDir & "\SKDATASETUP.EXE", vbNormalFocus)
        Else
            MsgBox(SKCurDir & "\SKDATASETUP.EXE  File Not Found")
        End If
    End Sub

    ''' <summary>
    ''' There is no open flag here. Every click bumps both counters and rewrites the ViewMaster row,
    ''' and rep is set to 19 before reportform is reopened.
    ''' </summary>
    Private Sub MnuWedBirthReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuWedBirthReport.Click
        FormCode = FormCode + 1
        ViewCode = ViewCode + 1
        SKCREATE("Delete from ViewMaster where node_Id='" & Trim(Node_Id) & "' and ViewName='" & MnuWedBirthReport.Tag & "'", MainCon)
        SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) values ('" & MnuWedBirthReport.Tag & "'," & Val(FormCode) & ",'" & Trim(Node_Id) & "','" & MnuWedBirthReport.Text & "')", MainCon)
        rep = 19
        Picture1.Visible = False
        VISIBLES()
        ' Close disposes the report form, so the caption is set after Close, on the new form that
        ' Show opens.
        reportform.Close()
        reportform.LblMain.Text = "Birth and Wedding Date Wise Report"
        reportform.Show()
    End Sub

    Private Sub MnuAdvanceReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuAdvanceReport.Click
        ' A click raised while the item is hidden returns before any counter, database or form
        ' change.
        If MnuAdvanceReport.Visible = False Then
            Exit Sub
        End If
        ' This handler uses the VFrmOutStandingReport flag to guard FrmStaffAdvanceReport.
        If VFrmOutStandingReport = False Then
            FormCode = FormCode + 1
            ViewCode = ViewCode + 1
            SKCREATE("Delete from ViewMaster where node_Id='" & Trim(Node_Id) & "' and ViewName='" & MnuAdvanceReport.Tag & "'", MainCon)
            SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) values ('" & MnuAdvanceReport.Tag & "'," & Val(FormCode) & ",'" & Trim(Node_Id) & "','" & MnuAdvanceReport.Text & "')", MainCon)
        End If
        Picture1.Visible = False
        VISIBLES()
        If VFrmOutStandingReport = False Then
            FrmStaffAdvanceReport.Show()
        End If
        VFrmOutStandingReport = True
        FrmStaffAdvanceReport.WindowState = FormWindowState.Normal
    End Sub

    ''' <summary>
    ''' There is no flag and no ViewMaster row. Show is called on every click, and this view is
    ''' never reached through MnuNext or MnuPrevious.
    ''' </summary>
    Private Sub MnuOutStandingReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuOutStandingReport.Click
        Picture1.Visible = False
        VISIBLES()
        FrmOutStandingReport.Show()
        FrmOutStandingReport.WindowState = FormWindowState.Normal
    End Sub

    Private Sub MnuBankMaster_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuBankMaster.Click
        If VFrmBankMaster = False Then
            FormCode = FormCode + 1
            ViewCode = ViewCode + 1
            SKCREATE("Delete from ViewMaster where node_Id='" & Trim(Node_Id) & "' and ViewName='" & MnuBankMaster.Tag & "'", MainCon)
            SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) values ('" & MnuBankMaster.Tag & "'," & Val(FormCode) & ",'" & Trim(Node_Id) & "','" & MnuBankMaster.Text & "')", MainCon)
        End If
        Picture1.Visible = False
        VISIBLES()
        If VFrmBankMaster = False Then
            FrmBankMaster.Show()
        End If
        VFrmBankMaster = True
        FrmBankMaster.WindowState = FormWindowState.Normal
    End Sub

    ''' <summary>
    ''' Moves to the view recorded just after the current ViewCode for this node. Ordering ascending
    ''' makes the first row read the nearest higher code. For example, with ViewCode 5 and rows 3, 6
    ''' and 8, it picks 6.
    ''' </summary>
    Private Sub MnuNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuNext.Click
        ' MenuShow and StrMenuName are reset before the lookup, so an empty StrMenuName afterwards
        ' means no later view exists.
        MenuShow = False
        StrMenuName = ""
        Dim SKMenuName As SqlDataReader
        SKMenuName = SKDATA("Select * from ViewMaster where viewcode>" & ViewCode & " and Node_Id='" & Trim(Node_Id) & "' Order by ViewCode", MainCon)
        ' ViewCode changes only when a row is found. At the last view it stays put, and
        ' MenuVisibleShow is not called.
        If SKMenuName.Read Then
            StrMenuName = Trim(SKMenuName("ViewName") & "")
            ViewCode = Val(SKMenuName("ViewCode") & "")
        End If
        ' The reader is closed before MenuVisibleShow runs, so MainCon has no open reader while
        ' the next view is shown.
        SKMenuName.Close()
        If Not Trim(StrMenuName) = "" Then
            ' The chosen ViewName in StrMenuName is passed on through shared state.
            ' MenuVisibleShow receives only the user code from lblUserCode.
            MenuVisibleShow(lblUserCode.Text)
        End If
    End Sub

    ''' <summary>
    ''' The mirror of MnuNext: the rows below the current ViewCode are sorted descending, so the
    ''' nearest lower one comes first. With ViewCode 5 and rows 3, 6 and 8, it picks 3.
    ''' </summary>
    Private Sub MnuPrevious_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuPrevious.Click
        MenuShow = False
        StrMenuName = ""
        Dim SKMenuName As SqlDataReader
        SKMenuName = SKDATA("Select * from ViewMaster where viewcode<" & ViewCode & " and Node_Id='" & Trim(Node_Id) & "' Order by ViewCode desc", MainCon)
        If SKMenuName.Read Then
            StrMenuName = Trim(SKMenuName("ViewName") & "")
            ViewCode = Val(SKMenuName("ViewCode") & "")
        End If
        SKMenuName.Close()
        ' At the first view no row matches, StrMenuName stays empty, ViewCode is unchanged and
        ' nothing is shown.
        If Not Trim(StrMenuName) = "" Then
            MenuVisibleShow(lblUserCode.Text)
        End If
    End Sub
End Class
