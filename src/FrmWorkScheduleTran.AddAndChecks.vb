' Prepares the form for a new entry and supplies shared field helpers. The Add handler sets entry
' mode to 1 and resets the date and ID through cls. It then refills the branch, project,
' department and person combo boxes from the database and selects the first item in each. SkCheck
' normalizes a control's text according to a pattern and reports acceptance through the shared
' SkChk flag, which callers read after the call. BackColorSk toggles a highlight colour.
Imports Microsoft.VisualBasic.VBMath
Imports C1.Win.C1FlexGrid
Imports System.Drawing
Partial Public Class FrmWorkScheduleTran
    Inherits System.Windows.Forms.Form

    Private Sub CmdAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdAdd.Click
        EntMode = 1
        DtpTranDate.Enabled = True
        cls()
        ' If DEFAULTBRANCHCODE is zero, or Val finds no number in it, all active branches load in
        ' alphabetical order. Otherwise a union gives the default branch Rno 1 and every other
        ' branch Rno 2, so item 0 is the default. For example, a parameter of 5 puts branch 5 at
        ' the top.
        CboBranch = FillComboBox(CboBranch, IIf(Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) = 0, "select Branch Name,BranchCode Code from Branch where isnull(active,'')<>'N' order by Branch", "select Branch Name,BranchCode Code,1 Rno from Branch where isnull(active,'')<>'N' and branchcode in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") union select Branch Name,BranchCode Code,2 Rno from Branch where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") order by rno"), MainCon, "")
        If CboBranch.Items.Count > 0 Then
            ' The first item becomes the selection. An empty list only shows a message, and the
            ' handler goes on to the next combo box.
            CboBranch.Text = CboBranch.Items.Item(0)
        Else
            MsgBox("Branch Name Empty")
        End If
        cboProject = FillComboBox(cboProject, "select ProjectName Name,ProjectCode Code from Project  where isnull(Active,'')<>'N'  Order By ProjectCode", MainCon, "")
        If cboProject.Items.Count > 0 Then
            cboProject.Text = cboProject.Items.Item(0)
        Else
            MsgBox("Project Name Empty")
        End If
        CboDepartment = FillComboBox(CboDepartment, "select DepartMent Name,DepartmentCode Code from DepartMent  Order By DepartMent", MainCon, "")
        If CboDepartment.Items.Count > 0 Then
            CboDepartment.Text = CboDepartment.Items.Item(0)
        Else
            MsgBox("Department Name Empty")
        End If
        cboPerson = FillComboBox(cboPerson, "select OperName Name,Oper_Code Code from Operator  Order By OperName", MainCon, "")
        If cboPerson.Items.Count > 0 Then
            cboPerson.Text = cboPerson.Items.Item(0)
        Else
            MsgBox("Person Name Empty Please Create in Master --> General --> Operator")
        End If
        DtpTranDate.Focus()
    End Sub
    Public Sub BackColorSk(ByVal Ctl As Object, ByVal Pattern As Integer)
        ' Pattern 1 paints a light orange highlight. Any other value restores the form's own back
        ' colour.
        If Pattern = 1 Then
            Ctl.BackColor = System.Drawing.Color.FromArgb(255, 224, 192)
        Else
            Ctl.BackColor = BackColor
        End If
    End Sub
    Public Sub SkCheck(ByVal Str As Object, ByVal Pattern As Integer)
        ' SkChk starts as False, so empty text, a declined zero or an unknown pattern all report
        ' rejection.
        SkChk = False
        If Pattern = 0 Then
            If Trim(Str.Text) = "" Then
                MsgBox("Don't Allow Empty")
            Else
                Str.text = UCase(Trim(Str.text))
                SkChk = True
            End If
        ElseIf Pattern = 1 Then
            ' Val returns 0 for non-numeric text, so "abc" becomes "0.00" and triggers the prompt.
            ' Zero is accepted only on Yes, and No is the default button.
            If Val(Str.Text) = 0 Then
                Str.text = Format(Val(Str.text), "0.00")
                If MsgBox("                 Allow Zero", vbYesNo + vbDefaultButton2, "J.Smith") = vbYes Then SkChk = True
            Else
                Str.text = Format(Val(Str.text), "0.00")
                SkChk = True
            End If
        ElseIf Pattern = 2 Then
            If Val(Str.Text) = 0 Then
                Str.text = Format(Val(Str.text), "0.000")
                If MsgBox("                 Allow Zero", vbYesNo + vbDefaultButton2, "J.Smith") = vbYes Then SkChk = True
            Else
                Str.text = Format(Val(Str.text), "0.000")
                SkChk = True
            End If
        ElseIf Pattern = 3 Then
            ' Patterns 3 to 7 accept the value after formatting it. For example, pattern 5 turns
            ' "2.46" into "2.5".
            Str.text = Format(Val(Str.text), "0")
            SkChk = True
        ElseIf Pattern = 4 Then
            Str.text = UCase(Trim(Str.text))
            SkChk = True
        ElseIf Pattern = 5 Then
            Str.text = Format(Val(Str.text), "0.0")
            SkChk = True
        ElseIf Pattern = 6 Then
            Str.text = Format(Val(Str.text), "0.00")
            SkChk = True
        ElseIf Pattern = 7 Then
            Str.text = Format(Val(Str.text), "0.000")
            SkChk = True
        End If
    End Sub
    Public Sub cls()
        ' Resets the date to today through a day-month-year string, which drops the time of day.
        DtpTranDate.Value = Now.ToString("dd/MMM/yyyy")
        TxtTranID.Text = ""
    End Sub
    Private Sub DtpTranDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpTranDate.KeyDown
        ' Enter moves focus to the next control, as Tab does.
        If e.KeyCode = Keys.Enter Then SendKeys.Send("{Tab}")
    End Sub
End Class
