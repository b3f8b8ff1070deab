' Keyboard and focus handling for a driver master entry form, plus a live name search and a photo
' picker. Pressing Enter in most fields moves focus along a fixed data-entry chain, and some steps
' branch on whether a field is blank or says YES. Each field's Enter event calls BackColorSk with
' 1 and its Leave event calls it with 0, so the two handlers must stay paired for every control.
' Typing in the operator name re-runs a prefix search against the Operator table and refills the
' cusflx list with matching drivers. F1 on several combo boxes reloads their lists through conset
' helpers, and a few combo boxes open their dropdown on entry.
Imports System.Data.SqlClient
Partial Public Class FrmDriverMaster
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs on every change to the name, so each keystroke issues a fresh query and rebuilds the
    ''' list from scratch. The whole search is skipped when ad equals 7.
    ''' </summary>
    Private Sub TxtOper_Name_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtOper_Name.TextChanged
        If Not ad = 7 Then
            With cusflx
                .Visible = True
                .Left = 3
                .Top = 50
                .Width = 600
                .Height = 460
                ' On a ListView, Clear removes columns as well as items, which is why the six
                ' columns are added again on every run without piling up.
                .Clear()
                ' Width 1 keeps the rno column in place as the item text while making it
                ' practically invisible; the visible data lives in the subitems.
                .Columns.Add("CusNo", 1, HorizontalAlignment.Center)
                .Columns.Add("     Operator Name", 150, HorizontalAlignment.Left)
                .Columns.Add("     Address", 145, HorizontalAlignment.Left)
                .Columns.Add("  Area", 145, HorizontalAlignment.Left)
                .Columns.Add("     City", 100, HorizontalAlignment.Left)
                .Columns.Add("Code", 50, HorizontalAlignment.Left)
                ' The name is passed as a parameter and matched as a prefix, so typing "RAM" finds
                ' "RAMESH" and "RAMU" but not "SRIRAM". Only rows whose de flag is not Y and whose
                ' OperType is DRIVER come back; null flags and types are turned into empty strings
                ' by isnull before the comparison.
                MainForm.StrSql = New SqlCommand("select distinct rno,OperName cusname,doorno,add1,area,city,Oper_Code cuscode from Operator where isnull(de,'')<>'Y' and Opername like @OperName + '%' and isnull(OperType,'')='DRIVER' order by Opername", conset.HeadMainCon)
                MainForm.StrSql.Parameters.AddWithValue("@OperName", Trim(TxtOper_Name.Text))
                ' State is nonzero only when the connection is not closed, so an already open
                ' shared connection is closed and reopened rather than opened twice, which would
                ' throw.
                If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open()
                MainForm.StrSql.ExecuteNonQuery()
                MainForm.RSS = MainForm.StrSql.ExecuteReader
                R = 0
                ' Rows are added in the query's name order. Because the list was just cleared,
                ' each new item's index matches the count of rows read so far, and the subitems
                ' are attached through that index.
                While MainForm.RSS.Read
                    ' Concatenating with "" turns a DBNull field into an empty string, so a null
                    ' column shows as blank instead of failing the string conversion.
                    .Items.Add(IIf(MainForm.RSS("Rno") & "" = "", "", MainForm.RSS("Rno")))
                    ' The number passed to SubItems.Add only becomes the subitem's first text and
                    ' is overwritten at once by .Text, so the order of these Add calls alone
                    ' decides the column order.
                    .Items(R).SubItems.Add(0).Text = IIf(MainForm.RSS("CusName") & "" = "", "", MainForm.RSS("CusName"))
                    ' The door number and address line are joined into one column. The comma
                    ' separator is added only when a door number exists: "12" and "MAIN ROAD" give
                    ' "12, MAIN ROAD", while a blank door number gives just "MAIN ROAD".
                    .Items(R).SubItems.Add(1).Text = IIf(MainForm.RSS("DoorNo") & "" = "", "", MainForm.RSS("DoorNo") & ", ") & IIf(MainForm.RSS("Add1") & "" = "", "", MainForm.RSS("Add1"))
                    .Items(R).SubItems.Add(2).Text = IIf(MainForm.RSS("Area") & "" = "", "", MainForm.RSS("Area"))
                    .Items(R).SubItems.Add(3).Text = IIf(MainForm.RSS("City") & "" = "", "", MainForm.RSS("City"))
                    .Items(R).SubItems.Add(4).Text = IIf(MainForm.RSS("CusCode") & "" = "", "", MainForm.RSS("CusCode"))
                    R = R + 1
                End While
                ' The reader is closed so that the shared command can run another reader on the
                ' next keystroke.
                MainForm.RSS.Close()
            End With
        End If
    End Sub

    Private Sub TxtOper_Name_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtOper_Name.Leave
        BackColorSk(eventSender, 0)
    End Sub

    Private Sub TxtOper_Name_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtOper_Name.Enter
        BackColorSk(eventSender, 1)
    End Sub


    ''' <summary>
    ''' Enter-key chain for the contact block: So, Co, DoorNo, Address1, Address2, Address3, Area,
    ''' City, Pincode, Phone, CellNo, Email. Each handler names only its next control, so reordering
    ''' fields means editing the handler of the field before.
    ''' </summary>
    Private Sub TxtSo_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtSo.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        If KeyCode = System.Windows.Forms.Keys.Enter Then TxtCo.Focus()
    End Sub

    Private Sub TxtCo_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtCo.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        If KeyCode = System.Windows.Forms.Keys.Enter Then TxtDoorNo.Focus()
    End Sub

    Private Sub TxtDoorNo_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtDoorNo.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        If KeyCode = System.Windows.Forms.Keys.Enter Then TxtAddress1.Focus()
    End Sub

    Private Sub TxtAddress1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtAddress1.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        If KeyCode = System.Windows.Forms.Keys.Enter Then TxtAddress2.Focus()
    End Sub

    Private Sub TxtAddress2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtAddress2.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        If KeyCode = System.Windows.Forms.Keys.Enter Then TxtAddress3.Focus()
    End Sub

    Private Sub TxtAddress3_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtAddress3.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        If KeyCode = System.Windows.Forms.Keys.Enter Then CboArea.Focus()
    End Sub

    Private Sub CboArea_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles CboArea.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        ' F1 replaces the combo with the one returned by conset.AreaBox, then refocuses it and
        ' sends F4, which opens a combo box's dropdown, so the reloaded list is shown right away.
        If KeyCode = System.Windows.Forms.Keys.F1 Then
            CboArea = conset.AreaBox(CboArea)
            CboArea.Focus()
            System.Windows.Forms.SendKeys.Send("{f4}")
        End If
        If KeyCode = System.Windows.Forms.Keys.Enter Then CboCity.Focus()
    End Sub

    Private Sub CboCity_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles CboCity.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        ' Same F1 reload pattern as the area box, using conset.CityBox.
        If KeyCode = System.Windows.Forms.Keys.F1 Then
            CboCity = conset.CityBox(CboCity)
            CboCity.Focus()
            System.Windows.Forms.SendKeys.Send("{f4}")
        End If
        If KeyCode = System.Windows.Forms.Keys.Enter Then TxtPincode.Focus()
    End Sub

    ''' <summary>
    ''' The chain goes from pincode to phone to cell number. The handlers appear out of order in the
    ''' file, but the focus order is set by their targets.
    ''' </summary>
    Private Sub txtPincode_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtPincode.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        If KeyCode = System.Windows.Forms.Keys.Enter Then TxtPhone.Focus()
    End Sub

    Private Sub TxtcellNo_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtCellNo.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        If KeyCode = System.Windows.Forms.Keys.Enter Then TxtEmail.Focus()
    End Sub

    Private Sub TxtPhone_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtPhone.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        If KeyCode = System.Windows.Forms.Keys.Enter Then TxtCellNo.Focus()
    End Sub

    Private Sub TxtSo_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtSo.Leave
        BackColorSk(eventSender, 0)
    End Sub

    Private Sub TxtSo_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtSo.Enter
        BackColorSk(eventSender, 1)
    End Sub

    Private Sub TxtCo_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtCo.Leave
        BackColorSk(eventSender, 0)
    End Sub

    Private Sub TxtCo_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtCo.Enter
        BackColorSk(eventSender, 1)
    End Sub

    Private Sub TxtDoorNo_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtDoorNo.Leave
        BackColorSk(eventSender, 0)
    End Sub

    Private Sub TxtDoorNo_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtDoorNo.Enter
        BackColorSk(eventSender, 1)
    End Sub

    Private Sub TxtAddress1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtAddress1.Leave
        BackColorSk(eventSender, 0)
    End Sub

    Private Sub TxtAddress1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtAddress1.Enter
        BackColorSk(eventSender, 1)
    End Sub

    Private Sub TxtAddress2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtAddress2.Leave
        BackColorSk(eventSender, 0)
    End Sub

    Private Sub TxtAddress2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtAddress2.Enter
        BackColorSk(eventSender, 1)
    End Sub

    Private Sub TxtAddress3_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtAddress3.Leave
        BackColorSk(eventSender, 0)
    End Sub

    Private Sub TxtAddress3_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtAddress3.Enter
        BackColorSk(eventSender, 1)
    End Sub

    Private Sub TxtPincode_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtPincode.Leave
        BackColorSk(eventSender, 0)
    End Sub

    Private Sub TxtPincode_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtPincode.Enter
        BackColorSk(eventSender, 1)
    End Sub

    Private Sub TxtPhone_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtPhone.Leave
        BackColorSk(eventSender, 0)
    End Sub

    Private Sub TxtPhone_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtPhone.Enter
        BackColorSk(eventSender, 1)
    End Sub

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
    ''' Sending F4 on entry drops the area list open as soon as the field gains focus, whether it is
    ''' reached by Enter, Tab or mouse.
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

    ''' <summary>
    ''' Each typed character is replaced by its uppercase form before the box receives it, so these
    ''' fields always hold uppercase text, including the name that drives the search.
    ''' </summary>
    Private Sub TxtSo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtSo.KeyPress
        e.KeyChar = UCase(e.KeyChar)
    End Sub

    Private Sub TxtOper_Name_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtOper_Name.KeyPress
        e.KeyChar = UCase(e.KeyChar)
    End Sub

    Private Sub TxtCo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCo.KeyPress
        e.KeyChar = UCase(e.KeyChar)
    End Sub

    Private Sub TxtDoorNo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtDoorNo.KeyPress
        e.KeyChar = UCase(e.KeyChar)
    End Sub

    Private Sub TxtAddress1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtAddress1.KeyPress
        e.KeyChar = UCase(e.KeyChar)
    End Sub

    Private Sub TxtAddress2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtAddress2.KeyPress
        e.KeyChar = UCase(e.KeyChar)
    End Sub

    Private Sub TxtAddress3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtAddress3.KeyPress
        e.KeyChar = UCase(e.KeyChar)
    End Sub

    ''' <summary>
    ''' Unlike its neighbours, the pincode field is not uppercased; the character is only passed
    ''' through its character code and back.
    ''' </summary>
    Private Sub TxtPincode_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtPincode.KeyPress
        e.KeyChar = Chr(Asc(e.KeyChar))
    End Sub

    Private Sub TxtEmail_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtEmail.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' From email the chain continues to qualification, then introducer, then birth date.
    ''' </summary>
    Private Sub TxtEmail_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtEmail.KeyDown
        If e.KeyCode = Keys.Enter Then TxtQualify.Focus()
    End Sub

    ''' <summary>
    ''' Pressing Enter on the birth date fills the join date with today's date before moving there,
    ''' replacing whatever join date was set before. The date-only string drops the time of day.
    ''' </summary>
    Private Sub DtpBirthDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpBirthDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpJoinDate.Value = Format(Now.ToString("dd/MMM/yyyy"))
            DtpJoinDate.Focus()
        End If
    End Sub

    Private Sub TxtQualify_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtQualify.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtQualify_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtQualify.KeyDown
        If e.KeyCode = Keys.Enter Then TxtIntroducer.Focus()
    End Sub

    Private Sub DtpJoinDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpJoinDate.KeyDown
        If e.KeyCode = Keys.Enter Then CboRetd.Focus()
    End Sub

    Private Sub TxtIntroducer_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtIntroducer.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtIntroducer_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtIntroducer.KeyDown
        If e.KeyCode = Keys.Enter Then DtpBirthDate.Focus()
    End Sub

    ''' <summary>
    ''' The retired flag branches the chain. Trimmed text that equals YES in any case, such as " yes
    ''' ", sets the retirement date to today and focuses it. Any other value, blank included, skips
    ''' straight to the branch box.
    ''' </summary>
    Private Sub CboRetd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboRetd.KeyDown
        If e.KeyCode = Keys.Enter Then
            If UCase(Trim(CboRetd.Text)) = "YES" Then
                DtpRetdDate.Value = Format(Now.ToString("dd/MMM/yyyy"))
                DtpRetdDate.Focus()
            Else
                CboBranch.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' The retirement date rejoins the main chain at the branch box.
    ''' </summary>
    Private Sub DtpRetdDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpRetdDate.KeyDown
        If e.KeyCode = Keys.Enter Then CboBranch.Focus()
    End Sub

    Private Sub CboRetd_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboRetd.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboRetd_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboRetd.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtEmail_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtEmail.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtUser_Pass_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtUser_Pass.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtIntroducer_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtIntroducer.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtQualify_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtQualify.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtIntroducer_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtIntroducer.TextChanged

    End Sub

    Private Sub CboDepartment_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboDepartment.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter stays in place with a message while the department is blank, so the chain cannot pass
    ''' an empty department. F1 fills the box from active departments, where a null active flag
    ''' counts as active, with Name and Code columns.
    ''' </summary>
    Private Sub CboDepartment_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboDepartment.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(CboDepartment.Text) = "" Then
                MsgBox("Invalid Department")
                Exit Sub
            End If
            CboDesignation.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            CboDepartment = conset.FillComboBox(CboDepartment, "select Department Name,DepartmentCode Code from Department where isnull(active,'')<>'N' order by Department", conset.HeadMainCon, "")
        End If
    End Sub

    Private Sub CboDepartment_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboDepartment.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboDepartment_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboDepartment.SelectedIndexChanged

    End Sub

    Private Sub CboBranch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter on an empty branch shows a message and keeps focus. A non-empty branch moves on to
    ''' department.
    ''' </summary>
    Private Sub CboBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(CboBranch.Text) = "" Then
                MsgBox("Invalid Branch")
                Exit Sub
            End If
            CboDepartment.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' Val turns the DEFAULTBRANCHCODE setting into a number, and empty or non-numeric text
            ' gives 0. For 0 the plain active-branch list loads. Otherwise the union tags the
            ' default branch with Rno 1 and every other active branch with 2, and sorts by rno so
            ' the default comes first: a setting of "12" lists branch 12 and then the rest. Val
            ' stops at the first character that is not part of a number, so only one code ever
            ' reaches the in() list.
            CboBranch = conset.FillComboBox(CboBranch, _
                                IIf(Val(Trim(conset.SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) = 0, _
                                "select Branch Name,BranchCode Code from Branch where isnull(active,'')<>'N' order by Branch", _
                                "select Branch Name,BranchCode Code,1 Rno from Branch where isnull(active,'')<>'N' and branchcode in(" & Val(Trim(conset.SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") union select Branch Name,BranchCode Code,2 Rno from Branch where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(conset.SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") order by rno"), _
                                conset.HeadMainCon, "")
        End If
    End Sub

    Private Sub GroupBox1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles GroupBox1.Enter

    End Sub

    Private Sub CboRetd_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboRetd.SelectedIndexChanged

    End Sub

    Private Sub CboBloodGroup_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBloodGroup.SelectedIndexChanged

    End Sub

    Private Sub TxtMCycleWOG_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMCycleWOG.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' The licence block skips the date for any licence number left blank. A filled number goes to
    ''' its date picker, and a blank one jumps to the next licence number, from MCycleWOG to
    ''' MCycleWG to LMV and finally to batch.
    ''' </summary>
    Private Sub TxtMCycleWOG_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMCycleWOG.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(TxtMCycleWOG.Text) = "" Then
                TxtMCycleWG.Focus()
            Else
                DtpMCycleWOG.Focus()
            End If
        End If
    End Sub

    Private Sub TxtMCycleWG_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMCycleWG.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtMCycleWG_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMCycleWG.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(TxtMCycleWG.Text) = "" Then
                TxtLMV.Focus()
            Else
                DtpMCycleWG.Focus()
            End If
        End If
    End Sub

    Private Sub TxtLMV_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtLMV.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtLMV_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtLMV.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(TxtLMV.Text) = "" Then
                TxtBatch.Focus()
            Else
                DtpLMV.Focus()
            End If
        End If
    End Sub

    Private Sub TxtIDProof_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtIDProof.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' ID proof leads into the licence block.
    ''' </summary>
    Private Sub TxtIDProof_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtIDProof.KeyDown
        If e.KeyCode = Keys.Enter Then TxtMCycleWOG.Focus()
    End Sub
    ''' <summary>
    ''' The chosen image is copied over a fixed per-node file, Jewel followed by conset.Node_Id with
    ''' a jpg extension, under conset.SKCurDir, and that copy is loaded rather than the source, so
    ''' each pick overwrites the previous copy for this node.
    ''' </summary>
    Private Sub CmdJewelFile_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdJewelFile.Click
        SKOpenFileDialog.ShowDialog()
        ' Dir returns an empty string for a path that does not exist, so a cancelled dialog or a
        ' missing file both fall back to sksun.jpg in the same folder.
        If Trim(SKOpenFileDialog.FileName) = "" Or Dir(SKOpenFileDialog.FileName) = "" Then
            PhotoPictureJewels.Load(conset.SKCurDir & "\sksun.jpg")
        Else
            FileCopy(SKOpenFileDialog.FileName, conset.SKCurDir & "\Jewel" & conset.Node_Id & ".jpg")
            PhotoPictureJewels.Load(conset.SKCurDir & "\Jewel" & conset.Node_Id & ".jpg")
        End If
        ' Whichever image was loaded, the jewel picture box is shown in place of PhotoPicture1,
        ' and focus returns to the name field.
        PhotoPictureJewels.Visible = True
        PhotoPicture1.Visible = False
        PhotoPictureJewels.Refresh()
        PhotoPicture1.Refresh()
        TxtOper_Name.Focus()
    End Sub

    ''' <summary>
    ''' Like the area and city boxes, the blood group list drops open on entry through F4.
    ''' </summary>
    Private Sub CboBloodGroup_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBloodGroup.Enter
        BackColorSk(sender, 1)
        SendKeys.Send("{f4}")
    End Sub

    ''' <summary>
    ''' F1 reloads the list through conset.BloodGroupBox. Enter refuses a blank blood group with a
    ''' message and otherwise moves to gender.
    ''' </summary>
    Private Sub CboBloodGroup_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBloodGroup.KeyDown
        If e.KeyCode = Keys.F1 Then CboBloodGroup = conset.BloodGroupBox(CboBloodGroup)
        If e.KeyCode = Keys.Enter Then
            If Trim(CboBloodGroup.Text) = "" Then
                MsgBox("Invlaid BloodGroup")
                Exit Sub
            End If
            cboGender.Focus()
        End If
    End Sub
End Class
