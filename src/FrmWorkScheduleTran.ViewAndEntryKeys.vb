' Handles keyboard movement, lookup lists and the browse-and-load path for work schedule
' transactions on this form. Enter on most fields moves focus forward. F1 on the branch,
' department, person and project combos reloads their lists through FillComboBox and selects the
' first item. CmdView_Click sets EntMode to 3 and shows open WorkTran rows in DataGrid. Enter on a
' row there calls CmdAdd_Click, loads that transaction into the entry controls and sets EntMode to
' 2; Escape sets EntMode back to 1. The E-prefixed fields keep the loaded row's key values.
Imports System.Data.SqlClient
Partial Public Class FrmWorkScheduleTran
    Inherits System.Windows.Forms.Form

#Region "AllFunction"

    Private Sub DtpTranDate_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtpTranDate.LostFocus
        ' When the chosen value is later than Now.Date the message is shown and focus is put back
        ' on the picker, so the user stays on it to change the date.
        If DtpTranDate.Value > Now.Date Then
            MsgBox("Not Allow Future Date")
            DtpTranDate.Focus()
        End If
    End Sub

#End Region

    Private Sub TxtRemarks_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRemarks.Enter
        ' Selecting the whole text on entry means typing replaces the existing remarks instead of
        ' inserting into them.
        TxtRemarks.SelectionStart = 0
        TxtRemarks.SelectionLength = Len(TxtRemarks.Text)
    End Sub

    Private Sub TxtRemarks_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRemarks.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Sending Tab moves focus to the next control in tab order, so Enter works like Tab
            ' here; the same pattern is used by the other Enter handlers below.
            SendKeys.Send("{Tab}")
        End If
    End Sub

    Private Sub CboBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter jumps straight to the branch mail checkbox instead of following tab order.
            chkbranchmail.Focus()
        ElseIf e.KeyCode = Keys.F1 Then

            ' With no default branch parameter (value 0), all active branches are listed
            ' alphabetically. Otherwise a union gives the default branch Rno 1 and the rest Rno 2
            ' and sorts by rno. For example, with a default of 5, branch 5 comes first and becomes
            ' Items(0). A null Active counts as active.
            CboBranch = FillComboBox(CboBranch, IIf(Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) = 0, "select Branch Name,BranchCode Code from Branch where isnull(active,'')<>'N' order by Branch", _
            "select Branch Name,BranchCode Code,1 Rno from Branch where isnull(active,'')<>'N' and branchcode in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") " + _
            "union select Branch Name,BranchCode Code,2 Rno from Branch where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") order by rno"), MainCon, "")
            If CboBranch.Items.Count > 0 Then
                CboBranch.Text = CboBranch.Items(0)
            Else
                MsgBox("Branch Name Empty")
                CboBranch.Focus()
            End If
        Else

        End If
    End Sub

    Private Sub CboDepartment_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboDepartment.KeyDown
        If e.KeyCode = Keys.Enter Then
            chkdeparmentmail.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' Only departments whose Active is not 'N' are listed, with null treated as active,
            ' sorted by name.
            CboDepartment = FillComboBox(CboDepartment, "select Department Name,DepartmentCode Code from Department where isnull(active,'')<>'N' order by Department", MainCon, "")
            If CboDepartment.Items.Count > 0 Then
                CboDepartment.Text = CboDepartment.Items(0)
            Else
                MsgBox("DepartMent Name Empty")
                CboDepartment.Focus()
            End If
        Else

        End If
    End Sub

    Private Sub cboProject_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboProject.GotFocus
        ' Static keeps the flag between calls, so the empty message appears once and is shown
        ' again only after the list has held items.
        Static EmptyShown As Boolean
        If cboProject.Items.Count > 0 Then
            EmptyShown = False
            cboProject.Text = cboProject.Items(0)
        ElseIf Not EmptyShown Then
            EmptyShown = True
            MsgBox("Project Name Empty")
        End If
        ' F4 opens the drop-down every time the combo gets focus, whether or not the list has
        ' items.
        SendKeys.Send("{f4}")
    End Sub

    Private Sub cboProject_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboProject.KeyDown
        If e.KeyCode = Keys.F1 Then
            ' Projects are sorted by code, not by name, so Items(0) is the lowest project code.
            cboProject = FillComboBox(cboProject, "select ProjectName Name,ProjectCode Code from Project  where isnull(Active,'')<>'N'  Order By ProjectCode", MainCon, "")
            If cboProject.Items.Count > 0 Then
                cboProject.Text = cboProject.Items(0)
            Else
                MsgBox("Project Name Empty")
            End If
        ElseIf e.KeyCode = Keys.Enter Then
            ' Enter on the project moves to the finished-remarks box rather than following tab
            ' order.
            TxtFinishedRemarks.Focus()
        End If
    End Sub

    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        EntMode = 3
        Dim CnTran As New SqlConnection
        If CnTran.State Then CnTran.Close()
        CnTran.ConnectionString = MainStr
        CnTran.Open()

        Dim strSql As String
        Dim Adp As SqlDataAdapter
        Dim Dsh As DataSet

        ' An operator whose operlevel is 'Y' sees every open transaction; any other user sees only
        ' their own.
        MainForm.RSS = SKDATA("select * from Operator where oper_code=" & Val(UserCode) & " and isnull(operlevel,'')='Y' ", MainCon)
        If MainForm.RSS.Read Then
            MainForm.RSS.Close()
            ' A row counts as open when neither de nor status is 'Y'; nulls pass through isnull as
            ' open.
            strSql = "select Rno,TranDate,TranId,WorkDetail,DueDate,Branch,Department,RefNo,Yearcontrol,Person,Node_Id,ProjectCode from WorkTran where isnull(de,'')<>'Y' and isnull(status,'')<>'Y' order by TranDate,TranID "
        Else
            MainForm.RSS.Close()
            ' Non-privileged users get only rows where they are the upstaff or the assigned
            ' Person.
            strSql = "select Rno,TranDate,TranId,WorkDetail,DueDate,Branch,Department,RefNo,Yearcontrol,Person,Node_Id,ProjectCode from WorkTran where isnull(de,'')<>'Y' and isnull(status,'')<>'Y' and (upstaff=" & Val(UserCode) & " or Person=" & Val(UserCode) & ") order by TranDate,TranID "
        End If
        Adp = New SqlDataAdapter(strSql, TranCon)
        Dsh = New DataSet
        ' The table name carries Node_Id, and the same name is used again to pick the table when
        ' binding the grid.
        Adp.Fill(Dsh, "SKWorkTran" & Node_Id)
        CnTran.Close()


        ' These settings change the grid's own header style object; setting DCS to Nothing
        ' afterwards only drops the local reference.
        Dim DCS As DataGridViewCellStyle = DataGrid.ColumnHeadersDefaultCellStyle()
        DCS.Alignment = DataGridViewContentAlignment.TopLeft
        DCS.BackColor = Color.Yellow
        DCS.ForeColor = Color.Red
        DCS.Font = New Font(DCS.Font.FontFamily, 10, (DCS.Font.Style Or FontStyle.Bold), GraphicsUnit.Point)
        DCS = Nothing

        With DataGrid
            .Visible = True
            .Left = 6
            .Top = 93
            .Height = 437
            .Width = 758
            .DataSource = Dsh.Tables("SKWorkTran" & Node_Id)
            .Refresh()
            ' Column indexes follow the order of the select list (Rno, TranDate, TranId,
            ' WorkDetail, …). Changing that list shifts which column gets which width; Rno and
            ' RefNo are given width 0.
            .Columns(0).Width = 0
            .Columns(1).Width = 75
            .Columns(2).Width = 75
            .Columns(3).Width = 500
            .Columns(4).Width = 75
            .Columns(5).Width = 50
            .Columns(6).Width = 50
            .Columns(7).Width = 0
            .Columns(8).Width = 50
            .Columns(9).Width = 50
            .Columns(10).Width = 50
            .Columns(11).Width = 50
            .Focus()
        End With
    End Sub

    Private Sub DataGrid_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataGrid.KeyDown
        If e.KeyCode = Keys.Escape Then
            EntMode = 1
            DataGrid.Visible = False
        ElseIf e.KeyCode = Keys.Enter AndAlso DataGrid.CurrentRow IsNot Nothing Then
            ' CmdAdd_Click runs before any field is loaded, so every value assigned below is
            ' written after it.
            CmdAdd_Click(CmdAdd, E1)
            Dim GRc As DataGridView = DataGrid
            ' The picker is set from the grid row first because the query below formats the
            ' picker's value as dd/MMM/yyyy to match TranDate.
            DtpTranDate.Value = Trim(GRc.Item("TranDate", GRc.CurrentRow.Index).Value)
            ' The record is matched on TranId, RefNo, YearControl, TranDate and branch, and rows
            ' with de='Y' are excluded.
            Dim RSS As SqlDataReader = SKDATA("Select W.* from WorkTran W where TranId=" & Val(GRc.Item("TranId", GRc.CurrentRow.Index).Value) & " and RefNo=" & Val(GRc.Item("RefNo", GRc.CurrentRow.Index).Value) & " and YearControl =" & Trim(GRc.Item("Yearcontrol", GRc.CurrentRow.Index).Value) & " and Trandate='" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "' and isnull(w.De,'')<>'Y' and w.branch=" & Val(GRc.Item("Branch", GRc.CurrentRow.Index).Value) & "", TranCon)
            GRc = Nothing
            EntMode = 2
            ' If several rows match, each pass overwrites the controls and the last row wins. If
            ' none match, the E-prefixed keys are not set and the controls keep whatever
            ' CmdAdd_Click left.
            Do While RSS.Read
                EReceiptNo = Val(DataGrid.Item("TranId", DataGrid.CurrentRow.Index).Value)
                ERefNo = Val(DataGrid.Item("RefNo", DataGrid.CurrentRow.Index).Value)
                EYearNo = Trim(DataGrid.Item("Yearcontrol", DataGrid.CurrentRow.Index).Value)
                EBranch = Val(DataGrid.Item("Branch", DataGrid.CurrentRow.Index).Value)
                DtpDueDate.Value = Format(RSS.Item("duedate"), "dd/MMM/yyyy")
                ' Appending "" turns a DBNull column into an empty string instead of failing on
                ' assignment.
                TxtTranID.Text = RSS.Item("tranid") & ""
                TxtAttachFile1.Text = RSS.Item("file1") & ""
                TxtAttachFile2.Text = RSS.Item("file2") & ""
                TxtAttachFile3.Text = RSS.Item("file3") & ""
                TxtAttachFile4.Text = RSS.Item("file4") & ""
                TxtAttachFile5.Text = RSS.Item("file5") & ""
                TxtBranchMailID.Text = RSS.Item("branchmailid") & ""
                TxtBranchMailID1.Text = RSS.Item("branchmailid1") & ""
                TxtBranchMailID2.Text = RSS.Item("branchmailid2") & ""
                TxtBranchSMS.Text = RSS.Item("branchCell") & ""
                TxtDeaultMailID.Text = RSS.Item("defaultmailid") & ""
                TxtDefaultSMS.Text = RSS.Item("defaultcell") & ""
                TxtDepartmentMailID.Text = RSS.Item("departmentmailid") & ""
                TxtDepartmentMailId1.Text = RSS.Item("departmentmailid1") & ""
                TxtDepartmentMailID2.Text = RSS.Item("departmentmailid2") & ""
                TxtDepartmentSMS.Text = RSS.Item("departmentcell") & ""
                TxtOthMailID.Text = RSS.Item("othermailid") & ""
                TxtOthSMS.Text = RSS.Item("othersms") & ""
                TxtPersonMailID.Text = RSS.Item("personmailid") & ""
                TxtPersonSMS.Text = RSS.Item("personcell") & ""
                TxtRemarks.Text = RSS.Item("workdetail") & ""
                ' Flags are trimmed and upper-cased, so " y" checks the box; any other value, null
                ' included, leaves it unchecked.
                If UCase(Trim(RSS.Item("branchmail") & "")) = "Y" Then
                    chkbranchmail.Checked = True
                Else
                    chkbranchmail.Checked = False
                End If
                If UCase(Trim(RSS.Item("personmail") & "")) = "Y" Then
                    chkpersonmail.Checked = True
                Else
                    chkpersonmail.Checked = False
                End If
                If UCase(Trim(RSS.Item("departmentmail") & "")) = "Y" Then
                    chkdeparmentmail.Checked = True
                Else
                    chkdeparmentmail.Checked = False
                End If
                If UCase(Trim(RSS.Item("branchsms") & "")) = "Y" Then
                    chkBranchSMS.Checked = True
                Else
                    chkBranchSMS.Checked = False
                End If
                If UCase(Trim(RSS.Item("personsms") & "")) = "Y" Then
                    chkPersonSMS.Checked = True
                Else
                    chkPersonSMS.Checked = False
                End If
                If UCase(Trim(RSS.Item("departmentsms") & "")) = "Y" Then
                    chkDepartmentSMS.Checked = True
                Else
                    chkDepartmentSMS.Checked = False
                End If
                If UCase(Trim(RSS.Item("status") & "")) = "Y" Then
                    chkstatus.Checked = True
                Else
                    chkstatus.Checked = False
                End If

                ' Each combo is refilled with only the stored code, so Items(0) is the record's
                ' own entry. The list then holds just that entry until F1 reloads it.
                CboBranch = FillComboBox(CboBranch, "select Branch Name,BranchCode Code from Branch where branchcode=" & Val(RSS.Item("branch") & "") & " order by Branch", MainCon, "")
                If CboBranch.Items.Count > 0 Then
                    CboBranch.Text = CboBranch.Items(0)
                Else
                    MsgBox("Branch Name Empty")
                End If

                CboDepartment = FillComboBox(CboDepartment, "select Department Name,DepartmentCode Code from Department where departmentcode=" & Val(RSS.Item("department") & "") & " order by department", MainCon, "")
                If CboDepartment.Items.Count > 0 Then
                    CboDepartment.Text = CboDepartment.Items(0)
                Else
                    MsgBox("Department Name Empty")
                End If

                cboPerson = FillComboBox(cboPerson, "select OperName Name,Oper_Code Code from Operator where oper_code=" & Val(RSS.Item("person") & "") & " order by operName", MainCon, "")
                If cboPerson.Items.Count > 0 Then
                    cboPerson.Text = cboPerson.Items(0)
                Else
                    MsgBox("Person Name Empty")
                End If

                ' The project query keeps the active filter, so a record whose project is now
                ' inactive shows the empty message and leaves the combo without a match.
                cboProject = FillComboBox(cboProject, "select ProjectName Name,ProjectCode Code from Project where isnull(Active,'')<>'N' and projectcode=" & Val(RSS.Item("projectcode") & "") & " order by projectName", MainCon, "")
                If cboProject.Items.Count > 0 Then
                    cboProject.Text = cboProject.Items(0)
                Else
                    MsgBox("Project Name Empty")
                End If

            Loop
            RSS.Close()
            DataGrid.Visible = False
            ' The transaction date is locked after loading, so it keeps the value used to find the
            ' record.
            DtpTranDate.Enabled = False
        End If
    End Sub

    Private Sub DtpDueDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpDueDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            SendKeys.Send("{Tab}")
        End If
    End Sub

    Private Sub TxtRemarks_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRemarks.LostFocus
        ' Only a warning is shown; focus is not pulled back, so the user may leave the box empty.
        If Trim(TxtRemarks.Text) = "" Then
            MsgBox("Please Fill Work Details")
        Else

        End If
    End Sub

    Private Sub chkdeparmentmail_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles chkdeparmentmail.KeyDown
        If e.KeyCode = Keys.Enter Then
            SendKeys.Send("{Tab}")
        End If
    End Sub

    Private Sub chkbranchmail_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles chkbranchmail.KeyDown
        If e.KeyCode = Keys.Enter Then
            SendKeys.Send("{Tab}")
        End If
    End Sub

    Private Sub chkdefaultmail_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles chkdefaultmail.KeyDown
        If e.KeyCode = Keys.Enter Then
            SendKeys.Send("{Tab}")
        End If
    End Sub

    Private Sub chkpersonmail_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles chkpersonmail.KeyDown
        If e.KeyCode = Keys.Enter Then
            SendKeys.Send("{Tab}")
        End If
    End Sub

    Private Sub chkstatus_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles chkstatus.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Save is enabled only when Enter is pressed on the status checkbox, the last stop in
            ' the Enter chain.
            CmdSave.Enabled = True
            CmdSave.Focus()
        End If
    End Sub

    Private Sub cboPerson_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboPerson.KeyDown
        If e.KeyCode = Keys.Enter Then
            chkpersonmail.Focus()
        ElseIf e.KeyCode = Keys.F1 Then

            ' Unlike the other lookups, operators are listed without an active filter.
            cboPerson = FillComboBox(cboPerson, "select OperName Name,Oper_Code Code from Operator order by OperName", MainCon, "")
            If cboPerson.Items.Count > 0 Then
                cboPerson.Text = cboPerson.Items(0)
            Else
                MsgBox("Person Name Empty Please Create Master --> General --> Operator")
                cboPerson.Focus()
            End If
        Else

        End If
    End Sub

    Private Sub TxtDeaultMailID_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtDeaultMailID.KeyDown
        If e.KeyCode = Keys.Enter Then
            SendKeys.Send("{Tab}")
        End If
    End Sub

    Private Sub TxtOthMailID_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtOthMailID.KeyDown
        If e.KeyCode = Keys.Enter Then
            SendKeys.Send("{Tab}")
        End If
    End Sub

    Private Sub TxtAttachFile1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtAttachFile1.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' An empty attachment box skips the remaining attachment boxes and jumps to the
            ' project combo; the same rule applies to boxes two to four.
            If Trim(TxtAttachFile1.Text) = "" Then
                cboProject.Focus()
            Else
                SendKeys.Send("{Tab}")
            End If
        End If
    End Sub

    Private Sub TxtAttachFile2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtAttachFile2.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(TxtAttachFile2.Text) = "" Then
                cboProject.Focus()
            Else
                SendKeys.Send("{Tab}")
            End If
        End If
    End Sub

    Private Sub TxtAttachFile3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtAttachFile3.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(TxtAttachFile3.Text) = "" Then
                cboProject.Focus()
            Else
                SendKeys.Send("{Tab}")
            End If
        End If
    End Sub

    Private Sub TxtAttachFile4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtAttachFile4.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(TxtAttachFile4.Text) = "" Then
                cboProject.Focus()
            Else
                SendKeys.Send("{Tab}")
            End If
        End If
    End Sub

    Private Sub TxtAttachFile5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtAttachFile5.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The last attachment box tabs onward whether or not it is empty.
            SendKeys.Send("{Tab}")
        End If
    End Sub

End Class
