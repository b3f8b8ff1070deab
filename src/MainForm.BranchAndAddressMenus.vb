' Menu handlers on the main form that open child windows and record each opened view in the
' ViewMaster table. Each handler bumps the shared FormCode and ViewCode counters, deletes the
' ViewMaster row for this node and the menu item's Tag, then inserts a fresh row whose ViewCode
' column holds the new FormCode value. The Branch, Cash Counter, SMS, Customer and Agent handlers
' use a per-form flag so the counters and table are touched only on the first open. The
' address-master handlers all reuse frmarea and tell it which list to show through its Label1 text
' and caption.
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only the demo account opens the branch form; every other user gets a message saying whether
    ''' this install is head office or branch, and the handler leaves.
    ''' </summary>
    Private Sub MnuBranch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuBranch.Click
        ' The check needs both the exact user name and a user code that Val reads as 1. Val reads
        ' leading digits only, so "1" and "1 " both pass, while "x1" gives 0 and fails. The empty
        ' If branch is the path that continues.
        If UserName = "DEMOUSER.X" And Val(UserCode) = 1 Then
        Else
            If HeadOffice = True Then
                MsgBox("No This is HeadOffice")
                Exit Sub
            Else
                MsgBox("Yes This is Branch")
                Exit Sub
            End If

        End If
        ' The flag is False only until the first successful open, so a repeat click skips the
        ' counters and the table and only brings the existing form forward.
        If VfrmBranch = False Then
            ' FormCode goes up before the insert because its new value is what gets stored. For
            ' example, a FormCode of 4 becomes 5 and the row is written with ViewCode 5. ViewCode
            ' is also incremented, but its value is not written here.
            FormCode += 1
            ViewCode += 1
            ' Deleting first keeps at most one ViewMaster row per node and view name, so reopening
            ' replaces the old row instead of adding a duplicate. Each single quote is doubled so
            ' it stays inside the SQL literal; O'Neil becomes O''Neil. Node_Id is trimmed so stray
            ' padding does not stop the match.
            SKCREATE("Delete from ViewMaster where node_Id='" & Replace(Trim(Node_Id), "'", "''") & "' and ViewName='" & Replace(CStr(MnuBranch.Tag), "'", "''") & "'", MainCon)
            ' The Tag fills ViewName, which is the key the delete above matches on. The visible
            ' menu caption goes into ViewName1, and FormCode goes in unquoted as a number.
            SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) values ('" & Replace(CStr(MnuBranch.Tag), "'", "''") & "'," & Val(FormCode) & ",'" & Replace(Trim(Node_Id), "'", "''") & "','" & Replace(MnuBranch.Text, "'", "''") & "')", MainCon)

        End If
        ' Picture1 is hidden before the form appears. The Greetings handler is the one place in
        ' this file that shows it instead.
        Picture1.Visible = False
        ' VISIBLES runs on every click, including repeat clicks, after Picture1 has been set.
        VISIBLES()
        If VfrmBranch = False Then
            frmBranch.Show()
        End If
        ' The flag is set only after Show, so the first click is the one that shows the form. It
        ' stays True for all later clicks handled here.
        VfrmBranch = True
        ' A repeat click on a minimized form restores it to normal size, because this line runs on
        ' every click.
        frmBranch.WindowState = FormWindowState.Normal
    End Sub

    ''' <summary>
    ''' This follows the same first-open-only pattern as the branch handler, without the user check
    ''' and guarded by its own flag.
    ''' </summary>
    Private Sub MnuCashCounter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuCashCounter.Click
        If VfrmCashCounter = False Then
            FormCode += 1
            ViewCode += 1
            SKCREATE("Delete from ViewMaster where node_Id='" & Replace(Trim(Node_Id), "'", "''") & "' and ViewName='" & Replace(CStr(MnuCashCounter.Tag), "'", "''") & "'", MainCon)
            SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) values ('" & Replace(CStr(MnuCashCounter.Tag), "'", "''") & "'," & Val(FormCode) & ",'" & Replace(Trim(Node_Id), "'", "''") & "','" & Replace(MnuCashCounter.Text, "'", "''") & "')", MainCon)

        End If
        Picture1.Visible = False
        VISIBLES()
        If VfrmCashCounter = False Then
            frmCashCounter.Show()
        End If
        VfrmCashCounter = True
        frmCashCounter.WindowState = FormWindowState.Normal
    End Sub

    ''' <summary>
    ''' This is the same pattern, keyed by the SMS menu item's Tag and guarded by VFrmGeneralSms.
    ''' </summary>
    Private Sub MnuGeneralSms_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuGeneralSms.Click
        If VFrmGeneralSms = False Then
            FormCode += 1
            ViewCode += 1
            SKCREATE("Delete from ViewMaster where node_Id='" & Replace(Trim(Node_Id), "'", "''") & "' and ViewName='" & Replace(CStr(MnuGeneralSms.Tag), "'", "''") & "'", MainCon)
            SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) values ('" & Replace(CStr(MnuGeneralSms.Tag), "'", "''") & "'," & Val(FormCode) & ",'" & Replace(Trim(Node_Id), "'", "''") & "','" & Replace(MnuGeneralSms.Text, "'", "''") & "')", MainCon)

        End If
        Picture1.Visible = False
        VISIBLES()
        If VFrmGeneralSms = False Then
            FrmGeneralSms.Show()
        End If
        VFrmGeneralSms = True
        FrmGeneralSms.WindowState = FormWindowState.Normal
    End Sub

    Private Sub MnuCustomer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuCustomer.Click
        If VfrmCustomerForm = False Then
            FormCode += 1
            ViewCode += 1
            SKCREATE("Delete from ViewMaster where node_Id='" & Replace(Trim(Node_Id), "'", "''") & "' and ViewName='" & Replace(CStr(MnuCustomer.Tag), "'", "''") & "'", MainCon)
            SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) values ('" & Replace(CStr(MnuCustomer.Tag), "'", "''") & "'," & Val(FormCode) & ",'" & Replace(Trim(Node_Id), "'", "''") & "','" & Replace(MnuCustomer.Text, "'", "''") & "')", MainCon)

        End If
        Picture1.Visible = False
        VISIBLES()
        If VfrmCustomerForm = False Then
            frmCustomerForm.Show()
        End If
        VfrmCustomerForm = True
        frmCustomerForm.WindowState = FormWindowState.Normal
    End Sub

    ''' <summary>
    ''' This is the same pattern, with the flag VfrmAgentMaster guarding FrmAgentMaster.
    ''' </summary>
    Private Sub MnuAgentMaster_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuAgentMaster.Click
        If VfrmAgentMaster = False Then
            FormCode += 1
            ViewCode += 1
            SKCREATE("Delete from ViewMaster where node_Id='" & Replace(Trim(Node_Id), "'", "''") & "' and ViewName='" & Replace(CStr(MnuAgentMaster.Tag), "'", "''") & "'", MainCon)
            SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) values ('" & Replace(CStr(MnuAgentMaster.Tag), "'", "''") & "'," & Val(FormCode) & ",'" & Replace(Trim(Node_Id), "'", "''") & "','" & Replace(MnuAgentMaster.Text, "'", "''") & "')", MainCon)

        End If
        Picture1.Visible = False
        VISIBLES()
        If VfrmAgentMaster = False Then
            FrmAgentMaster.Show()
        End If
        VfrmAgentMaster = True
        FrmAgentMaster.WindowState = FormWindowState.Normal
    End Sub

    ''' <summary>
    ''' The address-master handlers have no open flag, so every click bumps both counters and
    ''' rewrites the ViewMaster row, even when frmarea is already open.
    ''' </summary>
    Private Sub MnuArea_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuArea.Click
        FormCode += 1
        ViewCode += 1
        SKCREATE("Delete from ViewMaster where node_Id='" & Replace(Trim(Node_Id), "'", "''") & "' and ViewName='" & Replace(CStr(MnuArea.Tag), "'", "''") & "'", MainCon)
        SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) values ('" & Replace(CStr(MnuArea.Tag), "'", "''") & "'," & Val(FormCode) & ",'" & Replace(Trim(Node_Id), "'", "''") & "','" & Replace(MnuArea.Text, "'", "''") & "')", MainCon)
        Picture1.Visible = False
        VISIBLES()
        ' Close comes before Show, so each click reopens frmarea rather than keeping the window
        ' from an earlier menu choice.
        frmarea.Close()
        frmarea.Show()
        ' Label1 and the caption are set after Show, so the form's load code has already run when
        ' the list type changes. Each address menu passes a different label, such as AREA or CITY,
        ' and that label is the only thing that tells these masters apart.
        frmarea.Label1.Text = "AREA"
        frmarea.Text = "AREA MASTER"
    End Sub

    Private Sub MnuCity_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuCity.Click
        FormCode += 1
        ViewCode += 1
        SKCREATE("Delete from ViewMaster where node_Id='" & Replace(Trim(Node_Id), "'", "''") & "' and ViewName='" & Replace(CStr(MnuCity.Tag), "'", "''") & "'", MainCon)
        SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) values ('" & Replace(CStr(MnuCity.Tag), "'", "''") & "'," & Val(FormCode) & ",'" & Replace(Trim(Node_Id), "'", "''") & "','" & Replace(MnuCity.Text, "'", "''") & "')", MainCon)
        Picture1.Visible = False
        VISIBLES()
        ' This is the same shared form as the Area handler, switched to the city list by the label
        ' set below.
        frmarea.Close()
        frmarea.Show()
        frmarea.Label1.Text = "CITY"
        frmarea.Text = "CITY MASTER"
    End Sub

    Private Sub MnuCategory_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuCategory.Click
        FormCode += 1
        ViewCode += 1
        SKCREATE("Delete from ViewMaster where node_Id='" & Replace(Trim(Node_Id), "'", "''") & "' and ViewName='" & Replace(CStr(MnuCategory.Tag), "'", "''") & "'", MainCon)
        SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) values ('" & Replace(CStr(MnuCategory.Tag), "'", "''") & "'," & Val(FormCode) & ",'" & Replace(Trim(Node_Id), "'", "''") & "','" & Replace(MnuCategory.Text, "'", "''") & "')", MainCon)
        Picture1.Visible = False
        VISIBLES()
        frmarea.Close()
        frmarea.Show()
        ' The label is CATEGORY, but the caption is worded as an address category master.
        frmarea.Label1.Text = "CATEGORY"
        frmarea.Text = "ADDRESS CATEGORY MASTER"
    End Sub

    Private Sub MnuBloodGroup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuBloodGroup.Click
        FormCode += 1
        ViewCode += 1
        SKCREATE("Delete from ViewMaster where node_Id='" & Replace(Trim(Node_Id), "'", "''") & "' and ViewName='" & Replace(CStr(MnuBloodGroup.Tag), "'", "''") & "'", MainCon)
        SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) values ('" & Replace(CStr(MnuBloodGroup.Tag), "'", "''") & "'," & Val(FormCode) & ",'" & Replace(Trim(Node_Id), "'", "''") & "','" & Replace(MnuBloodGroup.Text, "'", "''") & "')", MainCon)
        Picture1.Visible = False
        VISIBLES()
        frmarea.Close()
        frmarea.Show()
        frmarea.Label1.Text = "BLOODGROUP"
        frmarea.Text = "BLOOD GROUP MASTER"
    End Sub

    Private Sub MnuReligion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuReligion.Click
        FormCode += 1
        ViewCode += 1
        SKCREATE("Delete from ViewMaster where node_Id='" & Replace(Trim(Node_Id), "'", "''") & "' and ViewName='" & Replace(CStr(MnuReligion.Tag), "'", "''") & "'", MainCon)
        SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) values ('" & Replace(CStr(MnuReligion.Tag), "'", "''") & "'," & Val(FormCode) & ",'" & Replace(Trim(Node_Id), "'", "''") & "','" & Replace(MnuReligion.Text, "'", "''") & "')", MainCon)
        Picture1.Visible = False
        VISIBLES()
        frmarea.Close()
        frmarea.Show()
        frmarea.Label1.Text = "RELIGION"
        frmarea.Text = "RELIGION MASTER"
    End Sub

    Private Sub MnuOccupation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuOccupation.Click
        FormCode += 1
        ViewCode += 1
        SKCREATE("Delete from ViewMaster where node_Id='" & Replace(Trim(Node_Id), "'", "''") & "' and ViewName='" & Replace(CStr(MnuOccupation.Tag), "'", "''") & "'", MainCon)
        SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) values ('" & Replace(CStr(MnuOccupation.Tag), "'", "''") & "'," & Val(FormCode) & ",'" & Replace(Trim(Node_Id), "'", "''") & "','" & Replace(MnuOccupation.Text, "'", "''") & "')", MainCon)
        Picture1.Visible = False
        VISIBLES()
        frmarea.Close()
        frmarea.Show()
        frmarea.Label1.Text = "OCCUPATION"
        frmarea.Text = "OCCUPATION MASTER"
    End Sub

    Private Sub MnuMember_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuMember.Click
        FormCode += 1
        ViewCode += 1
        SKCREATE("Delete from ViewMaster where node_Id='" & Replace(Trim(Node_Id), "'", "''") & "' and ViewName='" & Replace(CStr(MnuMember.Tag), "'", "''") & "'", MainCon)
        SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) values ('" & Replace(CStr(MnuMember.Tag), "'", "''") & "'," & Val(FormCode) & ",'" & Replace(Trim(Node_Id), "'", "''") & "','" & Replace(MnuMember.Text, "'", "''") & "')", MainCon)
        Picture1.Visible = False
        VISIBLES()
        frmarea.Close()
        frmarea.Show()
        frmarea.Label1.Text = "MEMBER"
        frmarea.Text = "MEMBER MASTER"
    End Sub

    ''' <summary>
    ''' Greetings records its view like the others but opens no form.
    ''' </summary>
    Private Sub MnuGreetings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuGreetings.Click
        FormCode += 1
        ViewCode += 1
        SKCREATE("Delete from ViewMaster where node_Id='" & Replace(Trim(Node_Id), "'", "''") & "' and ViewName='" & Replace(CStr(MnuGreetings.Tag), "'", "''") & "'", MainCon)
        SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) values ('" & Replace(CStr(MnuGreetings.Tag), "'", "''") & "'," & Val(FormCode) & ",'" & Replace(Trim(Node_Id), "'", "''") & "','" & Replace(MnuGreetings.Text, "'", "''") & "')", MainCon)
        ' VISIBLES runs before Picture1 is shown, the reverse of the other handlers, so the
        ' picture ends up visible once VISIBLES has run.
        VISIBLES()
        Picture1.Visible = True
    End Sub

    ''' <summary>
    ''' The name-wise report records its view, then reopens the shared report form in the mode
    ''' chosen by rep.
    ''' </summary>
    Private Sub MnuNameWise_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuNameWise.Click

        FormCode += 1
        ViewCode += 1
        SKCREATE("Delete from ViewMaster where node_Id='" & Replace(Trim(Node_Id), "'", "''") & "' and ViewName='" & Replace(CStr(MnuNameWise.Tag), "'", "''") & "'", MainCon)
        SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) values ('" & Replace(CStr(MnuNameWise.Tag), "'", "''") & "'," & Val(FormCode) & ",'" & Replace(Trim(Node_Id), "'", "''") & "','" & Replace(MnuNameWise.Text, "'", "''") & "')", MainCon)
        ' rep is set before the report form is closed and reshown, so the value is already 1 when
        ' the new form loads.
        rep = 1
        Picture1.Visible = False
        VISIBLES()
        ' Closing first means that a report form left open by another menu is replaced rather than
        ' kept in its earlier mode.
        reportform.Close()
        reportform.Show()

    End Sub

End Class
