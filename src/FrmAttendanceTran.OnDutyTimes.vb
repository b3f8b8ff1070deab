' Fills the on-duty entry fields of the attendance form from the database once a staff member is
' picked, and saves an entry when Enter is pressed in the remarks box. The staff code is the
' number after the backtick in CboStaffOn's text, and every handler reads it again from there.
' Picking a staff member loads the department, the week-off flag, the designation, possibly a
' fixed shift, the customer address list and the server date. Pressing Enter on the on-duty date
' loads the four stored in/out times. Enter then moves focus through the time pickers to the
' remarks box, which checks the staff code and remarks before calling SaveOn.
Imports System.Data.SqlClient
Partial Public Class FrmAttendanceTran
    Inherits System.Windows.Forms.Form

    Private Sub CboStaffOn_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboStaffOn.SelectedIndexChanged
        Dim RSS As SqlDataReader
        Dim AddrLine As String
        Dim Lst As ListView
        ' The code is parsed as the value after the backtick, so "ABC `42" gives InStr 5, Mid from
        ' 6, "42" and then 42. Text with no backtick makes InStr return 0, so Mid takes the whole
        ' text, and a name starting with a letter gives Val 0 and skips all loading.
        If Val(Trim(Mid(CboStaffOn.Text, InStr(Trim(CboStaffOn.Text), "`") + 1))) = 0 Then GoTo Finish

        ' WOff is 1 only when the weekday number of the chosen on-duty date equals the operator's
        ' weekoff column. Department is looked up by the operator's DepartmentCode.
        MainForm.StrSql = New SqlClient.SqlCommand("select (case when datepart(weekday,'" & Format(DtpOnDate.Value, "dd/MMM/yyyy") & "')=weekoff then 1 else 0 end) WOff,(select top 1 Department from Department where Departmentcode=M.DepartmentCode) Department,* from Operator M where Oper_Code=" & Val(Trim(Mid(CboStaffOn.Text, InStr(Trim(CboStaffOn.Text), "`") + 1))), MainCon)
        If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
        MainForm.StrSql.Connection.Open()
        MainForm.StrSql.ExecuteNonQuery()
        MainForm.RSS = MainForm.StrSql.ExecuteReader
        ' WeekOff is reset before the read, so if no operator row is found it stays False and
        ' nothing else is loaded.
        WeekOff = False
        If Not MainForm.RSS.Read Then GoTo Finish
        CboDepartOn.Text = Trim(MainForm.RSS("Department") & "")
        If Val(MainForm.RSS("WOff") & "") = 1 Then WeekOff = True


        ' Designation is chosen in up to three steps. The first is the designation stored on the
        ' operator, if it is active.
        If Val(Mid(Trim(CboStaffOn.Text), InStr(Trim(CboStaffOn.Text), "`") + 1)) > 0 Then
            CboDesignationOn = FillComboBox1(CboDesignationOn, "Select top 1 Designation Name,DesignationCode Code from Designation where isnull(Active,'')<>'N' and DesignationCode=(select top 1 DesignationCode from Operator where Oper_Code=" & Val(Mid(Trim(CboStaffOn.Text), InStr(Trim(CboStaffOn.Text), "`") + 1)) & ")", MainCon, "", 1)
            If CboDesignationOn.Items.Count > 0 Then CboDesignationOn.Text = CboDesignationOn.Items(0)
        End If
        ' If the operator has no active designation, the second step uses the designation on the
        ' customer's most recently updated SalaryMaster row that is not marked deleted and is
        ' active.
        If CboDesignationOn.Items.Count = 0 Then
            CboDesignationOn = FillComboBox1(CboDesignationOn, "select DISTINCT Designation Name,DesignationCode Code from Designation where isnull(active,'')<>'N' and DesignationCode=(select Top 1 Designationcode from SalaryMaster where Cuscode=(select top 1 Cuscode From Operator where Oper_Code=" & Val(Trim(Mid(CboStaffOn.Text, InStr(Trim(CboStaffOn.Text), "`") + 1))) & ")and isnull(de,'')<>'Y' and isnull(Active,'')<>'N' order by UpDated Desc,UpTime desc) order by Designation", MainCon, "", 1)
            If CboDesignationOn.Items.Count > 0 Then
                CboDesignationOn.Text = CboDesignationOn.Items(0)
            Else
                ' The last step lists every active designation in name order and selects the
                ' first, so the combo is filled whenever any active designation exists.
                CboDesignationOn = FillComboBox1(CboDesignationOn, "select DISTINCT Designation Name,DesignationCode Code from Designation where isnull(active,'')<>'N' order by Designation", MainCon, "", 1)
                If CboDesignationOn.Items.Count > 0 Then CboDesignationOn.Text = CboDesignationOn.Items(0)
            End If
        End If
        ' An active, non-deleted SalaryMaster row with Fixed = 'Y' for the operator's customer
        ' sets the shift to the one whose code is 6. Otherwise CboShift is left as it was.
        RSS = SKDATA("select * from SalaryMaster where Cuscode=(select top 1 Cuscode From Operator where Oper_Code=" & Val(Trim(Mid(CboStaffOn.Text, InStr(Trim(CboStaffOn.Text), "`") + 1))) & ") and isnull(de,'')<>'Y' and isnull(Active,'')<>'N' and isnull(Fixed,'')='Y' ", MainCon)
        If RSS.Read Then
            RSS.Close()
            CboShift = FillComboBox1(CboShift, "Select ShiftName Name,ShiftCode Code from Shifts where shiftcode=6 Order by ShiftCode", MainCon, "", 1)
            If CboShift.Items.Count > 0 Then CboShift.Text = CboShift.Items(0)
        Else
            RSS.Close()
        End If
        ' The customer linked to the operator supplies the address lines shown in LstAdd.
        MainForm.StrSql = New SqlClient.SqlCommand("select * from Customer where cuscode=(select top 1 Cuscode From Operator where Oper_Code=" & Val(Trim(Mid(CboStaffOn.Text, InStr(Trim(CboStaffOn.Text), "`") + 1))) & ") ", MainCon)
        If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
        MainForm.StrSql.Connection.Open()
        MainForm.StrSql.ExecuteNonQuery()
        MainForm.RSS = MainForm.StrSql.ExecuteReader
        Lst = LstAdd
        Lst.Items.Clear()
        ' Clear removes both columns and items, so the list is rebuilt from scratch for each staff
        ' selection.
        Lst.Clear()
        R = 0
        While MainForm.RSS.Read
            ' Clearing inside the loop means only the last customer row read stays on screen. The
            ' customer name becomes the single 500-pixel column header.
            Lst.Clear()
            Lst.Columns.Add(IIf(MainForm.RSS("cusname") & "" = "", "", MainForm.RSS("cusname")), 500, HorizontalAlignment.Left)

            AddrLine = ""
            ' Each field below is added as its own line, in this fixed order, only when its
            ' trimmed value is non-blank. Null columns become "" through the & "" concatenation.
            AddrLine = IIf(MainForm.RSS("sof") & "" = "", "", MainForm.RSS("sof"))
            If Not Trim(AddrLine) = "" Then Lst.Items.Add(Trim(AddrLine))

            AddrLine = ""
            AddrLine = IIf(MainForm.RSS("cof") & "" = "", "", MainForm.RSS("cof"))
            If Not Trim(AddrLine) = "" Then Lst.Items.Add(Trim(AddrLine))

            AddrLine = ""
            AddrLine = IIf(MainForm.RSS("doorno") & "" = "", "", MainForm.RSS("doorno"))
            If Not Trim(AddrLine) = "" Then Lst.Items.Add(Trim(AddrLine))

            AddrLine = ""
            AddrLine = IIf(MainForm.RSS("add1") & "" = "", "", MainForm.RSS("add1"))
            If Not Trim(AddrLine) = "" Then Lst.Items.Add(Trim(AddrLine))

            AddrLine = ""
            AddrLine = IIf(MainForm.RSS("add2") & "" = "", "", MainForm.RSS("add2"))
            If Not Trim(AddrLine) = "" Then Lst.Items.Add(Trim(AddrLine))

            AddrLine = ""
            AddrLine = IIf(MainForm.RSS("add3") & "" = "", "", MainForm.RSS("add3"))
            If Not Trim(AddrLine) = "" Then Lst.Items.Add(Trim(AddrLine))

            AddrLine = ""
            AddrLine = IIf(MainForm.RSS("area") & "" = "", "", MainForm.RSS("area"))
            If Not Trim(AddrLine) = "" Then Lst.Items.Add(Trim(AddrLine))

            AddrLine = ""
            ' City and pincode share one line separated by three spaces. If both are blank, Trim
            ' reduces the line to "" and it is skipped.
            AddrLine = IIf(MainForm.RSS("city") & "" = "", "", MainForm.RSS("city")) & "   " & IIf(MainForm.RSS("pincode") & "" = "", "", MainForm.RSS("pincode"))
            If Not Trim(AddrLine) = "" Then Lst.Items.Add(Trim(AddrLine))

            AddrLine = ""
            AddrLine = IIf(MainForm.RSS("phone") & "" = "", "", MainForm.RSS("phone"))
            If Not Trim(AddrLine) = "" Then Lst.Items.Add(Trim(AddrLine))

            AddrLine = ""
            AddrLine = IIf(MainForm.RSS("cell") & "" = "", "", MainForm.RSS("cell"))
            If Not Trim(AddrLine) = "" Then Lst.Items.Add(Trim(AddrLine))

            AddrLine = ""
            AddrLine = IIf(MainForm.RSS("PanNo") & "" = "", "", MainForm.RSS("PanNo"))
            If Not Trim(AddrLine) = "" Then Lst.Items.Add(Trim(AddrLine))

            AddrLine = ""
            AddrLine = IIf(MainForm.RSS("TinNo") & "" = "", "", MainForm.RSS("TinNo"))
            If Not Trim(AddrLine) = "" Then Lst.Items.Add(Trim(AddrLine))
            ' R counts the customer rows read.
            R = R + 1
        End While
        Lst = Nothing
        ' For these three company codes the transaction date is left untouched. For all others it
        ' is reset to the database server's current time.
        If UCase(Trim(compcode)) = "SRR34" Or UCase(Trim(compcode)) = "SRRM0" Or UCase(Trim(compcode)) = "SRRD2" Then GoTo Finish

        RSS = SKDATA("select getdate() Dates from Code", MainCon)
        If RSS.Read Then
            ' The value comes from getdate() on the server rather than the client clock, formatted
            ' to the minute with AM/PM.
            DtpDate.Value = Format(RSS("Dates"), "dd/MMM/yyyy hh:mm tt")
        End If
Finish:
    End Sub
    Private Sub DtpOnDate_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpOnDate.KeyDown
        Dim RSS As SqlDataReader
        ' Only Enter triggers the load. The operator row supplies first-in, first-out, second-in
        ' and second-out times.
        If e.KeyCode = Keys.Enter Then
            RSS = SKDATA("Select * from Operator where Oper_Code=" & Val(Trim(Mid(CboStaffOn.Text, InStr(Trim(CboStaffOn.Text), "`") + 1))), MainCon)
            If RSS.Read Then
                ' A picker is checked and set only when its column is non-blank. Otherwise it is
                ' unchecked and its previous value stays.
                If Not RSS("FInTime") & "" = "" Then DtpFInTime.Value = Format(RSS("FInTime"), "dd/MMM/yyyy hh:mm tt") : DtpFInTime.Checked = True Else DtpFInTime.Checked = False
                If Not RSS("FOutTime") & "" = "" Then DtpFOutTime.Value = Format(RSS("FOutTime"), "dd/MMM/yyyy hh:mm tt") : DtpFOutTime.Checked = True Else DtpFOutTime.Checked = False
                If Not RSS("SInTime") & "" = "" Then DtpSInTime.Value = Format(RSS("SInTime"), "dd/MMM/yyyy hh:mm tt") : DtpSInTime.Checked = True Else DtpSInTime.Checked = False
                If Not RSS("SOutTime") & "" = "" Then DtpSOutTime.Value = Format(RSS("SOutTime"), "dd/MMM/yyyy hh:mm tt") : DtpSOutTime.Checked = True Else DtpSOutTime.Checked = False
                ' Focus moves to remarks only when the operator row exists. With an invalid code,
                ' focus stays on the date.
                TxtRemarksOn.Focus()
            End If
        End If
    End Sub

    Private Sub DtpOnDate_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtpOnDate.ValueChanged

    End Sub

    Private Sub DtpFInTime_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpFInTime.KeyDown
        ' Enter moves focus first-in to first-out to second-in to second-out to remarks, matching
        ' the order the times are entered.
        If e.KeyCode = Keys.Enter Then DtpFOutTime.Focus()
    End Sub

    Private Sub DtpFInTime_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtpFInTime.ValueChanged

    End Sub

    Private Sub DtpFOutTime_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpFOutTime.KeyDown
        If e.KeyCode = Keys.Enter Then DtpSInTime.Focus()
    End Sub

    Private Sub DtpFOutTime_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtpFOutTime.ValueChanged

    End Sub

    Private Sub DtpSInTime_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpSInTime.KeyDown
        If e.KeyCode = Keys.Enter Then DtpSOutTime.Focus()
    End Sub

    Private Sub DtpSInTime_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtpSInTime.ValueChanged

    End Sub

    Private Sub DtpSOutTime_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpSOutTime.KeyDown
        If e.KeyCode = Keys.Enter Then TxtRemarksOn.Focus()
    End Sub

    Private Sub DtpSOutTime_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtpSOutTime.ValueChanged

    End Sub

    Private Sub TxtRemarksOn_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRemarksOn.Enter
        ' BackColorSk is called with 1 whenever the remarks box gains focus.
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtRemarksOn_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRemarksOn.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Saving requires a staff code above zero parsed from the combo, and non-blank
            ' remarks. Either failure shows a message and stops before SaveOn.
            If Val(Trim(Mid(CboStaffOn.Text, InStr(Trim(CboStaffOn.Text), "`") + 1))) <= 0 Then MsgBox("Invalid Staff") : Exit Sub
            If Trim(TxtRemarksOn.Text) = "" Then MsgBox("Invalid Remarks") : Exit Sub
            SaveOn()
        End If
    End Sub

End Class
