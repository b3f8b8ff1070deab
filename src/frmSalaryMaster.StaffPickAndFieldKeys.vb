' Loads a staff member's latest salary record into the salary-master form when a staff entry is
' picked, and drives keyboard entry through the salary fields. Picking a staff entry reads the
' Operator row for the photo and party, then the newest non-deleted SalaryMaster row for amounts,
' leave balances and the cash flag, then the designation. Pressing Enter in each field moves focus
' along a fixed chain. Totals are computed on Enter in the Others and Total boxes, and F3 in the
' Basic box splits a gross salary. All queries share MainCon and the command and reader held on
' MainForm.
Imports System.Data.SqlClient
Imports System.IO
Imports System.Guid
Imports System.Security.Cryptography
Partial Public Class frmSalaryMaster
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Staff, post and other combo entries carry their numeric code after a backtick, and every
    ''' lookup here re-parses that code from cboStaff.Text rather than storing it.
    ''' </summary>
    Private Sub cboStaff_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboStaff.SelectedIndexChanged
        ' Example: for "Name `12", InStr finds the backtick at 6, Mid from 7 yields "12" and Val
        ' gives 12. Text with no backtick makes InStr return 0, so Mid returns the whole text, Val
        ' gives 0, and focus returns to the combo.
        If Val(Trim(Mid(cboStaff.Text, InStr(Trim(cboStaff.Text), "`") + 1))) = 0 Then cboStaff.Focus() : Exit Sub

        ' The default image is loaded before any later exit, so an earlier staff member's photo is
        ' replaced even when this one has no usable picture.
        PhotoPictureEmp.Load(SKCurDir & "\lantalor.jpg")

        ' Without a picture folder, photo lookup cannot work, so the form clears VfrmSalaryMaster
        ' and closes itself instead of loading the record.
        If Trim(TxtPictPath.Text) = "" Then MsgBox("Operator Picture Path Set in Controls") : VfrmSalaryMaster = False : Me.Close() : Exit Sub

        MainForm.StrSql = New SqlCommand("select * from Operator where Oper_Code=" & Val(Trim(Mid(cboStaff.Text, InStr(Trim(cboStaff.Text), "`") + 1))), MainCon)
        ' ConnectionState.Closed is 0, so any other state counts as True here and the shared
        ' connection is closed and reopened before the reader is taken.
        If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
        MainForm.StrSql.Connection.Open()
        MainForm.StrSql.ExecuteNonQuery()
        MainForm.RSS = MainForm.StrSql.ExecuteReader
        ' With no Operator row, only the designation is attempted. Two or more designations give a
        ' message and an emptied list, and exactly one is selected.
        If Not MainForm.RSS.Read Then
            cboPost = FillComboBox1(cboPost, "select DISTINCT Designation Name,DesignationCode Code from Designation where isnull(active,'')<>'N' and DesignationCode=(select Top 1 Designationcode from Operator where Oper_Code=" & Val(Trim(Mid(cboStaff.Text, InStr(Trim(cboStaff.Text), "`") + 1))) & ") order by Designation", MainCon, "", 1)
            If cboPost.Items.Count > 1 Then MsgBox("Multy Designation found") : cboPost.Items.Clear() : Exit Sub
            If cboPost.Items.Count = 1 Then cboPost.Text = cboPost.Items(0) : Exit Sub
            Exit Sub
        End If

        Dim tempStr As String

        PhotoPictureEmp.Load(SKCurDir & "\lantalor.jpg")
        ' pictpath holds a file name relative to the folder in TxtPictPath. Dir returns an empty
        ' string when that file is missing, and then the default image is kept.
        If Not MainForm.RSS.Item("pictpath") Is DBNull.Value Then
            tempStr = MainForm.RSS.Item("pictpath")
            If Dir(Trim(TxtPictPath.Text) & "\" & tempStr) <> "" Then
                PhotoPictureEmp.Load(Trim(TxtPictPath.Text) & "\" & tempStr)
            Else
                PhotoPictureEmp.Load(SKCurDir & "\lantalor.jpg")
            End If
        Else
            PhotoPictureEmp.Load(SKCurDir & "\lantalor.jpg")
        End If

        ' The party comes first from the Operator row's CusCode. Val turns an empty or null code
        ' into 0.
        CmbParty = FillComboBox1(CmbParty, "Select CusName Name,CusCode Code from Customer where CusCode=" & Val(Trim(MainForm.RSS.Item("CusCode") & "")) & " ", MainCon, "", 1)
        If CmbParty.Items.Count > 0 Then CmbParty.Text = CmbParty.Items(0)


        ' Rows marked De='Y' by the Delete key in DataGrid_KeyDown1 are skipped. Sorting by Rno
        ' descending makes the single Read below return the newest remaining record.
        MainForm.StrSql = New SqlCommand("select * from SalaryMaster where Oper_Code=" & Val(Trim(Mid(cboStaff.Text, InStr(Trim(cboStaff.Text), "`") + 1))) & " and isnull(De,'')<>'Y'  order by Rno desc", MainCon)
        If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
        MainForm.StrSql.Connection.Open()
        MainForm.StrSql.ExecuteNonQuery()
        MainForm.RSS = MainForm.StrSql.ExecuteReader
        If Not MainForm.RSS.Read Then
            ' With no salary record, the listed boxes are blanked so the previous staff member's
            ' figures do not remain. The post, party, dates and cash check box are left as they
            ' were.
            For Each txt As Control In New Control() {TxtBasic, TxtBank, TxtPF, TxtESI, TxtEmployerESI, TxtEmployerPF, TxtDA, TxtHRA, TxtBCL, TxtBEL, TxtBML, TxtBSL, TxtConveyance, TxtOthDeductions, TxtOthers, TxtTotal, TxtBalance}
                txt.Text = ""
            Next
            cboStaff.Focus() : Exit Sub
        End If

        ' The party is cleared here and reloaded below from the salary row's CusCode, so the
        ' salary record's party replaces the one taken from the Operator row.
        CmbParty.Text = ""

        ' Appending "" turns a DBNull column into empty text instead of failing the conversion.
        TxtBasic.Text = Trim(MainForm.RSS.Item("Basic") & "")
        TxtBank.Text = Trim(MainForm.RSS.Item("BankAmt") & "")

        TxtPF.Text = Trim(MainForm.RSS.Item("PFDEDUCT") & "")
        TxtESI.Text = Trim(MainForm.RSS.Item("ESIDEDUCT") & "")

        TxtEmployerESI.Text = Trim(MainForm.RSS.Item("ESI") & "")
        TxtEmployerPF.Text = Trim(MainForm.RSS.Item("PF") & "")

        TxtDA.Text = Trim(MainForm.RSS.Item("DA") & "")
        TxtHRA.Text = Trim(MainForm.RSS.Item("Hra") & "")

        TxtBCL.Text = Trim(MainForm.RSS.Item("LEAVECL") & "")
        TxtBEL.Text = Trim(MainForm.RSS.Item("LEAVEEL") & "")
        TxtBML.Text = Trim(MainForm.RSS.Item("LEAVEML") & "")
        TxtBSL.Text = Trim(MainForm.RSS.Item("LEAVESL") & "")

        TxtConveyance.Text = Trim(MainForm.RSS.Item("CONVEYANCE") & "")
        TxtOthDeductions.Text = Trim(MainForm.RSS.Item("OtherDuDuct") & "")
        TxtOthers.Text = Trim(MainForm.RSS.Item("Others") & "")

        TxtTotal.Text = Trim(MainForm.RSS.Item("Total") & "")
        TxtBalance.Text = Trim(MainForm.RSS.Item("NetAmt") & "")
        ' Only "N", in any case, unchecks the box. An empty or null CashPayment leaves it checked.
        If UCase(Trim(MainForm.RSS.Item("CashPayment") & "")) = "N" Then chkCashBank.Checked = False Else chkCashBank.Checked = True


        CmbParty = FillComboBox1(CmbParty, "Select CusName Name,CusCode Code from Customer where CusCode=" & Val(Trim(MainForm.RSS.Item("CusCode") & "")) & " ", MainCon, "", 1)
        If CmbParty.Items.Count > 0 Then CmbParty.Text = CmbParty.Items(0)

        ' The designation is looked up again through Operator. Here more than one match clears the
        ' list without a message, unlike the branch for a missing operator.
        cboPost = FillComboBox1(cboPost, "select DISTINCT Designation Name,DesignationCode Code from Designation where isnull(active,'')<>'N' and DesignationCode=(select Top 1 Designationcode from Operator where Oper_Code=" & Val(Trim(Mid(cboStaff.Text, InStr(Trim(cboStaff.Text), "`") + 1))) & ") order by Designation", MainCon, "", 1)
        If cboPost.Items.Count > 1 Then cboPost.Items.Clear() : Exit Sub
        If cboPost.Items.Count = 1 Then cboPost.Text = cboPost.Items(0) : Exit Sub


    End Sub

    Private Sub cboPost_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboPost.Enter
        ' Each field calls BackColorSk with 1 on Enter and with 0 on Leave.
        BackColorSk(sender, 1)
    End Sub

    Private Sub cboPost_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboPost.KeyDown
        If e.KeyCode = Keys.F1 Then
        ElseIf e.KeyCode = Keys.Enter Then
            ' Enter is accepted only when the post text carries a nonzero code after its backtick.
            ' Otherwise focus stays on the combo. F1 does nothing.
            If Val(Trim(Mid(cboPost.Text, InStr(Trim(cboPost.Text), "`") + 1))) = 0 Then MsgBox("Invalid Post") : Exit Sub
            TxtBasic.Focus()
        End If
    End Sub

    Private Sub TxtBasic_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBasic.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtBasic_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtBasic.KeyDown
        ' Enter moves to DA. F3 instead asks for a gross salary and splits it into DA, HRA and
        ' Basic.
        If e.KeyCode = Keys.Enter Then TxtDA.Focus()
        If e.KeyCode = Keys.F3 Then
            Dim GrossSal As Double
            GrossSal = Val(InputBox("Enter the Salary"))
            ' A blank, non-numeric or zero entry gives 0 and leaves all three fields unchanged.
            If Val(GrossSal) = 0 Then Exit Sub

            ' DA is 30% of gross from 17000 upward and the fixed 5087 below that. Example: 20000
            ' gives DA 6000. 10000 gives DA 5087.
            If Val(GrossSal) >= 17000 Then
                TxtDA.Text = Format(Val(GrossSal) * (0.3), "0")
            Else
                TxtDA.Text = 5087
            End If
            ' HRA is always 20% of gross, rounded by the "0" format, so 20000 gives 4000 and 10000
            ' gives 2000.
            TxtHRA.Text = Format(Val(GrossSal) * (0.2), "0")
            ' Basic takes the remainder, so the three fields add back to the gross. Example: 20000
            ' - (4000 + 6000) = 10000, and 10000 - (2000 + 5087) = 2913.
            TxtBasic.Text = Format(Val(GrossSal) - Val(Val(TxtHRA.Text) + Val(TxtDA.Text)), "0")
        End If
    End Sub

    Private Sub TxtDA_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDA.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtDA_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtDA.KeyDown
        If e.KeyCode = Keys.Enter Then TxtHRA.Focus()
    End Sub

    Private Sub TxtHRA_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtHRA.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtHRA_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtHRA.KeyDown
        If e.KeyCode = Keys.Enter Then TxtPF.Focus()
    End Sub

    Private Sub TxtPF_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPF.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtPF_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtPF.KeyDown
        If e.KeyCode = Keys.Enter Then TxtESI.Focus()
    End Sub

    Private Sub TxtESI_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtESI.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtESI_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtESI.KeyDown
        ' After employee ESI, the chain goes to other deductions, then employer PF, employer ESI,
        ' conveyance, leave salary and others, which is not the on-screen grouping of employee and
        ' employer amounts.
        If e.KeyCode = Keys.Enter Then TxtOthDeductions.Focus()
    End Sub

    Private Sub TxtEmployerPF_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtEmployerPF.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtEmployerPF_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtEmployerPF.KeyDown
        If e.KeyCode = Keys.Enter Then TxtEmployerESI.Focus()
    End Sub

    Private Sub TxtESI_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtESI.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtESI_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtESI.TextChanged

    End Sub

    Private Sub TxtOthDeductions_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtOthDeductions.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtOthDeductions_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtOthDeductions.KeyDown
        If e.KeyCode = Keys.Enter Then TxtEmployerPF.Focus()
    End Sub

    Private Sub TxtEmployerESI_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtEmployerESI.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtEmployerESI_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtEmployerESI.KeyDown
        If e.KeyCode = Keys.Enter Then TxtConveyance.Focus()
    End Sub

    Private Sub TxtConveyance_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtConveyance.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtConveyance_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtConveyance.KeyDown
        If e.KeyCode = Keys.Enter Then TxtLeaveSalary.Focus()
    End Sub

    Private Sub TxtLeaveSalary_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtLeaveSalary.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtLeaveSalary_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtLeaveSalary.KeyDown
        If e.KeyCode = Keys.Enter Then TxtOthers.Focus()
    End Sub

    Private Sub TxtOthers_ControlRemoved(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ControlEventArgs) Handles TxtOthers.ControlRemoved

    End Sub

    Private Sub TxtOthers_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtOthers.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtOthers_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtOthers.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Total adds Basic, DA, HRA, employer PF, employer ESI, conveyance, leave salary and
            ' others. Balance subtracts employee PF, employee ESI and other deductions. Example:
            ' 10000 + 6000 + 4000 gives 20000, and less PF 1200 and ESI 150 it leaves 18650.
            TxtTotal.Text = Val(TxtBasic.Text) + Val(TxtDA.Text) + Val(TxtHRA.Text) + Val(TxtEmployerPF.Text) + Val(TxtEmployerESI.Text) + Val(TxtConveyance.Text) + Val(TxtLeaveSalary.Text) + Val(TxtOthers.Text)
            TxtBalance.Text = Val(TxtTotal.Text) - (Val(TxtPF.Text) + Val(TxtESI.Text) + Val(TxtOthDeductions.Text))
            ' Val reads blank boxes as 0, so fields left empty simply drop out of both sums.
            TxtTotal.Focus()
        End If
    End Sub

    Private Sub TxtTotal_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotal.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtTotal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTotal.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Only the balance is recomputed here, so a total typed over by hand flows into the
            ' net amount without being summed again.
            TxtBalance.Text = Val(TxtTotal.Text) - (Val(TxtPF.Text) + Val(TxtESI.Text) + Val(TxtOthDeductions.Text))
            TxtBalance.Focus()
        End If
    End Sub

    Private Sub TxtBalance_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBalance.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtBalance_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtBalance.KeyDown
        ' Entry continues to the salary period dates and then to the leave balance boxes.
        If e.KeyCode = Keys.Enter Then DtpSalaryFrDate.Focus()
    End Sub

    Private Sub TxtBalance_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBalance.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtBalance_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtBalance.TextChanged

    End Sub

    Private Sub DtpSalaryFrDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpSalaryFrDate.KeyDown
        If e.KeyCode = Keys.Enter Then DtpSalaryToDate.Focus()
    End Sub

    Private Sub SKTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SKTimer.Tick
        ' When MainForm's from-date passes its to-date, the timer is stopped so the message shows
        ' once, and End then terminates the whole application.
        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then SKTimer.Enabled = False : MsgBox("License Expired") : End
    End Sub

    Private Sub DtpSalaryToDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpSalaryToDate.KeyDown
        ' After the to-date, focus goes to CL, then SL, EL and ML, which differs from the field
        ' order the record loader uses.
        If e.KeyCode = Keys.Enter Then TxtBCL.Focus()
    End Sub

    Private Sub DtpSalaryToDate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DtpSalaryToDate.ValueChanged

    End Sub

    Private Sub TxtBCL_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBCL.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtBCL_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtBCL.KeyDown
        If e.KeyCode = Keys.Enter Then TxtBSL.Focus()
    End Sub

    Private Sub TxtBCL_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBCL.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtBCL_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtBCL.TextChanged

    End Sub

    Private Sub TxtBSL_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBSL.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtBSL_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtBSL.KeyDown
        If e.KeyCode = Keys.Enter Then TxtBEL.Focus()
    End Sub

    Private Sub TxtBEL_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBEL.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtBEL_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtBEL.KeyDown
        If e.KeyCode = Keys.Enter Then TxtBML.Focus()
    End Sub

    Private Sub TxtBML_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBML.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtBML_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtBML.KeyDown
        ' The chain ends through leave month and leave bonus at the cash/bank check box.
        If e.KeyCode = Keys.Enter Then TxtLeaveMonth.Focus()
    End Sub

    Private Sub DataGrid_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGrid.CellContentClick

    End Sub

    Private Sub DataGrid_KeyDown1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataGrid.KeyDown
        If e.KeyCode = Keys.Escape Then
            ' Escape only hides the grid. No data changes.
            DataGrid.Visible = False
        ElseIf e.KeyCode = Keys.Delete Then
            ' Delete needs a current cell, because the record's Rno is read from that cell's row.
            If DataGrid.CurrentCell Is Nothing Then Exit Sub
            ' Deletion only sets De='Y' on the row with that Rno. The loader's De filter then
            ' hides it, while the row itself stays in SalaryMaster. The message depends on
            ' SKCREATE's result.
            If SKCREATE("Update SalaryMaster set De='Y' where Rno=" & Val(DataGrid.Item("Rno", DataGrid.CurrentCell.RowIndex).Value & "") & "", MainCon) Then
                MsgBox("Delete Sucees")
            Else
                MsgBox("Failed Kindly Retry")
            End If
        End If
    End Sub

    Private Sub TxtBML_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtBML.TextChanged

    End Sub

    Private Sub TxtLeaveMonth_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtLeaveMonth.KeyDown
        If e.KeyCode = Keys.Enter Then TxtLeaveBonus.Focus()
    End Sub

    Private Sub TxtLeaveBonus_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtLeaveBonus.KeyDown
        If e.KeyCode = Keys.Enter Then chkCashBank.Focus()
    End Sub

    Private Sub TxtBML_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBML.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub cboPost_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboPost.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtBasic_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBasic.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtPF_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPF.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtDA_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDA.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtHRA_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtHRA.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtEmployerPF_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtEmployerPF.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtEmployerESI_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtEmployerESI.Leave
        BackColorSk(sender, 0)
    End Sub
End Class
