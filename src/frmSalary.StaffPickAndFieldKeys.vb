' Loads a chosen staff member's photo and latest salary record into the salary form, and drives
' the Enter-key walk through its entry fields. A staff entry's numeric code is the text after its
' backtick. Selecting a staff entry runs two queries: one on Operator for the photo file name,
' then one on SalaryMaster for the pay, leave and deduction fields. Both queries reuse the shared
' MainForm.StrSql command, the MainForm.RSS reader and the conset.MainCon connection. The KeyDown
' handlers move focus to a fixed next field. Enter handlers call BackColorSk with 1 and Leave
' handlers call it with 0, and the balance is recomputed as total minus deductions.
Imports System.Data.SqlClient
Partial Public Class frmSalary
    Inherits System.Windows.Forms.Form

    Private Sub cboStaff_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboStaff.SelectedIndexChanged
        ' The code is the text after the first backtick, read by Val: "Ravi `12" gives "12", so
        ' 12. With no backtick InStr returns 0, Mid starts at 1 and Val("Ravi") is 0, so the grid
        ' is cleared and nothing loads.
        If Val(Trim(Mid(cboStaff.Text, InStr(Trim(cboStaff.Text), "`") + 1))) = 0 Then
            Msf.Clear()
            cboStaff.Focus()
            Exit Sub
        End If

        ' Shows the default picture first, so the previous staff member's photo is gone even if a
        ' later step exits early.
        PhotoPictureEmp.Load(SKCurDir & "\sksun.jpg")

        ' A picture folder is required; without one the form flags conset.VfrmSalary as False and
        ' closes itself.
        If Trim(TxtPictPath.Text) = "" Then
            MsgBox("Operator Picture Path Set in Controls")
            conset.VfrmSalary = False
            Me.Close()
            Exit Sub
        End If


        Msf.Clear()


        ' Only the Val result is concatenated into the SQL, so the query can contain only a
        ' number.
        MainForm.StrSql = New SqlCommand("select * from Operator where Oper_Code=" & Val(Trim(Mid(cboStaff.Text, InStr(Trim(cboStaff.Text), "`") + 1))), conset.MainCon)
        ' The shared connection is closed if it is in any state but Closed, because
        ' SqlConnection.Open throws when the connection is already open.
        If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
        MainForm.StrSql.Connection.Open()
        MainForm.StrSql.ExecuteNonQuery()


        MainForm.RSS = MainForm.StrSql.ExecuteReader
        ' With no Operator row the handler stops here, so the salary text boxes keep whatever they
        ' already held.
        If MainForm.RSS.Read = False Then
            Exit Sub
        Else


            PhotoPictureEmp.Load(SKCurDir & "\sksun.jpg")


            ' The DBNull test must come first, because assigning DBNull to a String throws.
            If MainForm.RSS("pictpath") IsNot DBNull.Value Then

                Dim ldpic As String
                ldpic = MainForm.RSS("pictpath")
                ' Dir returns an empty string when the file is missing, so the stored photo loads
                ' only if it exists in the TxtPictPath folder; otherwise the default stays.
                If Trim(ldpic) <> "" AndAlso Dir(Trim(TxtPictPath.Text) & "\" & ldpic) <> "" Then
                    PhotoPictureEmp.Load(Trim(TxtPictPath.Text) & "\" & ldpic)
                Else
                    PhotoPictureEmp.Load(SKCurDir & "\sksun.jpg")
                End If

            Else
                PhotoPictureEmp.Load(SKCurDir & "\sksun.jpg")
            End If


        End If

        ' Rows with De = 'Y' are excluded, and isnull makes a NULL De count as not 'Y'. Sorting on
        ' Rno descending puts the highest Rno first, and only that first row is read below.
        MainForm.StrSql = New SqlCommand("select * from SalaryMaster where Oper_Code=" & Val(Trim(Mid(cboStaff.Text, InStr(Trim(cboStaff.Text), "`") + 1))) & " and isnull(De,'')<>'Y'  order by Rno desc", conset.MainCon)
        If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
        MainForm.StrSql.Connection.Open()
        MainForm.StrSql.ExecuteNonQuery()


        MainForm.RSS = MainForm.StrSql.ExecuteReader
        If MainForm.RSS.Read = False Then
            Exit Sub
        Else
            CmbParty.Text = ""
            ' Appending "" turns a DBNull column into an empty string before Trim, so null fields
            ' show blank instead of throwing.
            TxtBasic.Text = Trim(MainForm.RSS("Basic") & "")
            TxtLeaveBonus.Text = Trim(MainForm.RSS("LeaveBonusPerDay") & "")
            TxtLeaveMonth.Text = Trim(MainForm.RSS("LeavePerMonth") & "")
            ' Gross salary is Basic + DA + Hra, with Val turning blanks into 0: 10000, 2000 and
            ' 1500 give 13500.
            TxtSalary.Text = Val(Trim(MainForm.RSS("Basic") & "")) + Val(Trim(MainForm.RSS("DA") & "")) + Val(Trim(MainForm.RSS("Hra") & ""))
            TxtPF.Text = Trim(MainForm.RSS("PFDEDUCT") & "")
            TxtESI.Text = Trim(MainForm.RSS("ESIDEDUCT") & "")
            TxtEmployerESI.Text = Trim(MainForm.RSS("ESI") & "")
            TxtEmployerPF.Text = Trim(MainForm.RSS("PF") & "")
            TxtDA.Text = Trim(MainForm.RSS("DA") & "")
            TxtHRA.Text = Trim(MainForm.RSS("Hra") & "")
            TxtBCL.Text = Trim(MainForm.RSS("LEAVECL") & "")
            TxtBEL.Text = Trim(MainForm.RSS("LEAVEEL") & "")
            TxtBML.Text = Trim(MainForm.RSS("LEAVEML") & "")
            TxtBSL.Text = Trim(MainForm.RSS("LEAVESL") & "")
            TxtConveyDay.Text = Trim(MainForm.RSS("CONVEYANCE") & "")
            TxtOthDeductions.Text = Trim(MainForm.RSS("OtherDuDuct") & "")
            TxtOthers.Text = Trim(MainForm.RSS("Others") & "")
            TxtTotal.Text = Trim(MainForm.RSS("Total") & "")
            TxtBalance.Text = Trim(MainForm.RSS("NetAmt") & "")
            ' FillComboBox1 returns the combo, which is assigned back. The customer code comes
            ' from the salary row, and the first returned name is then selected.
            CmbParty = FillComboBox1(CmbParty, "Select CusName Name,CusCode Code from Customer where CusCode=" & Val(Trim(MainForm.RSS("CusCode") & "")) & " ", MainCon, "", 1)
            If CmbParty.Items.Count > 0 Then : CmbParty.Text = CmbParty.Items.Item(0) : End If
            ' Calls the party combo's KeyDown handler directly with E1, so whatever it does for
            ' that key runs without the user pressing anything.
            CmbParty_KeyDown(CmbParty, E1)
            ' The designation is found in steps. First the operator's customer code. Then that
            ' customer's most recent active, non-deleted SalaryMaster row, by UpDated then UpTime.
            ' Then that row's designation, if it is still active.
            cboPost = FillComboBox1(cboPost, "select DISTINCT Designation Name,DesignationCode Code from Designation where isnull(active,'')<>'N' and DesignationCode=(select Top 1 Designationcode from SalaryMaster where Cuscode=(select top 1 Cuscode From Operator where Oper_Code=" & Val(Trim(Mid(cboStaff.Text, InStr(Trim(cboStaff.Text), "`") + 1))) & ")and isnull(de,'')<>'Y' and isnull(Active,'')<>'N' order by UpDated Desc,UpTime desc) order by Designation", MainCon, "", 1)
            If cboPost.Items.Count > 0 Then
                cboPost.Text = cboPost.Items.Item(0)
            Else
                ' If no designation came back, the combo falls back to every active designation,
                ' sorted by name, and the first is selected.
                cboPost = FillComboBox1(cboPost, "select DISTINCT Designation Name,DesignationCode Code from Designation where isnull(active,'')<>'N' order by Designation", MainCon, "", 1)
                If cboPost.Items.Count > 0 Then : cboPost.Text = cboPost.Items.Item(0) : End If
            End If

        End If
    End Sub


    Private Sub cboPost_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboPost.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub cboPost_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboPost.KeyDown
        ' F1 is ignored here.
        If e.KeyCode = Keys.F1 Then
            Exit Sub
        End If
        If e.KeyCode = Keys.Enter Then
            ' The post must carry a nonzero code after its backtick: "Manager `3" passes and moves
            ' on to the grid. Anything else shows a message and leaves focus on the post.
            If Val(Trim(Mid(cboPost.Text, InStr(Trim(cboPost.Text), "`") + 1))) = 0 Then
                MsgBox("Invalid Post")
                Exit Sub
            Else
                Msf.Focus()
            End If
        End If
    End Sub

    Private Sub TxtBasic_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBasic.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' The earnings and deductions chain runs Basic, DA, HRA, PF, ESI, other deductions, then the
    ''' deduction reason.
    ''' </summary>
    Private Sub TxtBasic_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtBasic.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtDA.Focus()
        End If
    End Sub

    Private Sub TxtDA_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDA.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtDA_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtDA.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtHRA.Focus()
        End If
    End Sub

    Private Sub TxtHRA_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtHRA.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtHRA_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtHRA.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtPF.Focus()
        End If
    End Sub

    Private Sub TxtPF_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPF.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtPF_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtPF.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtESI.Focus()
        End If
    End Sub

    Private Sub TxtESI_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtESI.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtESI_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtESI.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' From employee ESI the chain goes to other deductions; the employer PF and ESI fields
            ' have their own chain.
            TxtOthDeductions.Focus()
        End If
    End Sub

    Private Sub TxtEmployerPF_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtEmployerPF.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' The employer chain runs employer PF, employer ESI, conveyance, leave salary, others, then
    ''' the addition reason.
    ''' </summary>
    Private Sub TxtEmployerPF_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtEmployerPF.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtEmployerESI.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Leave uses 0 to undo the highlight that Enter set with 1.
    ''' </summary>
    Private Sub TxtESI_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtESI.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtESI_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtESI.TextChanged

    End Sub

    Private Sub TxtOthDeductions_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtOthDeductions.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtOthDeductions_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtOthDeductions.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtReasonDeduct.Focus()
        End If
    End Sub

    Private Sub TxtEmployerESI_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtEmployerESI.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtEmployerESI_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtEmployerESI.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtConveyance.Focus()
        End If
    End Sub

    Private Sub TxtConveyance_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtConveyance.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtConveyance_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtConveyance.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtLeaveSalary.Focus()
        End If
    End Sub

    Private Sub TxtLeaveSalary_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtLeaveSalary.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtLeaveSalary_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtLeaveSalary.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtOthers.Focus()
        End If
    End Sub

    Private Sub TxtOthers_ControlRemoved(ByVal sender As Object, ByVal e As System.Windows.Forms.ControlEventArgs) Handles TxtOthers.ControlRemoved

    End Sub

    Private Sub TxtOthers_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtOthers.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtOthers_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtOthers.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtReasonAdd.Focus()
        End If
    End Sub

    Private Sub TxtTotal_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotal.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtTotal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTotal.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The balance is computed after calc2 returns, from the values the boxes hold at that
            ' point.
            Call calc2()
            ' Balance is Total minus (PF + ESI + other deductions + credit), with blanks as 0:
            ' 13500 - (1200 + 300 + 500 + 1000) gives 10500.
            TxtBalance.Text = Val(TxtTotal.Text) - (Val(TxtPF.Text) + Val(TxtESI.Text) + Val(TxtOthDeductions.Text) + Val(TxtCredit.Text))
            TxtBalance.Focus()
        End If
    End Sub

    Private Sub TxtBalance_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBalance.Enter
        ' The same recalculation runs on entering the balance box, so reaching it by mouse or Tab
        ' also refreshes the balance.
        Call calc2()
        TxtBalance.Text = Val(TxtTotal.Text) - (Val(TxtPF.Text) + Val(TxtESI.Text) + Val(TxtOthDeductions.Text) + Val(TxtCredit.Text))
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtBalance_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtBalance.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' After the balance, Enter moves on to the cash account combo.
            CboCashAc.Focus()
        End If
    End Sub

    Private Sub TxtBalance_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBalance.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub DtpSalaryFrDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpSalaryFrDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Sets the to-date to the last day of the from-date's month. It builds day 1 of that
            ' month, strips the time, adds one month, then subtracts one day. A from-date on day
            ' 15 of a 30-day month gives day 1, then day 1 of the next month, then day 30.
            DtpSalaryToDate.Value = CDate("01" & "/" & Format(DtpSalaryFrDate.Value, "MMM") & "/" & Year(DtpSalaryFrDate.Value))
            ' Formatting to "dd/MMM/yyyy" and parsing back drops any time-of-day part.
            DtpSalaryToDate.Value = CDate(Format(DtpSalaryToDate.Value, "dd/MMM/yyyy"))
            DtpSalaryToDate.Value = DateAdd(DateInterval.Month, 1, DtpSalaryToDate.Value)
            DtpSalaryToDate.Value = CDate(Format(DateAdd(DateInterval.Day, -1, DtpSalaryToDate.Value), "dd/MMM/yyyy"))
            DtpSalaryToDate.Focus()
        End If
    End Sub

    Private Sub SKTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SKTimer.Tick
        ' The check compares the two date pickers on MainForm. Disabling the timer first keeps
        ' later ticks from stacking more message boxes while this one is open, and End then
        ' terminates the whole application.
        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then
            SKTimer.Enabled = False
            MsgBox("License Expired")
            End
        End If
    End Sub

    Private Sub DtpSalaryToDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpSalaryToDate.KeyDown
        If e.KeyCode = Keys.Enter Then

            ' From the to-date, Enter starts the leave-taken chain: LCL, LSL, LEL, then LML.
            TxtLCL.Focus()
        End If
    End Sub

    Private Sub DtpSalaryToDate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DtpSalaryToDate.ValueChanged

    End Sub

    Private Sub TxtBCL_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBCL.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' The leave-balance chain runs BCL, BSL, BEL, BML, then the party combo. These fields are
    ''' filled from the LEAVECL, LEAVESL, LEAVEEL and LEAVEML columns on staff selection.
    ''' </summary>
    Private Sub TxtBCL_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtBCL.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtBSL.Focus()
        End If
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
        If e.KeyCode = Keys.Enter Then
            TxtBEL.Focus()
        End If
    End Sub

    Private Sub TxtBEL_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBEL.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtBEL_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtBEL.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtBML.Focus()
        End If
    End Sub

    Private Sub TxtBML_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBML.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtBML_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtBML.KeyDown
        If e.KeyCode = Keys.Enter Then
            CmbParty.Focus()
        End If
    End Sub

    Private Sub TxtLCL_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtLCL.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtLCL_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtLCL.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtLSL.Focus()
        End If
    End Sub

    Private Sub TxtLEL_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtLEL.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtLEL_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtLEL.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtLML.Focus()
        End If
    End Sub

    Private Sub TxtLSL_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtLSL.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtLSL_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtLSL.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtLEL.Focus()
        End If
    End Sub

    ''' <summary>
    ''' TxtLML ends the leave-taken chain; only its entry highlight is handled here.
    ''' </summary>
    Private Sub TxtLML_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtLML.Enter
        BackColorSk(sender, 1)
    End Sub

End Class
