' Loads and fills the on-duty staff part of the attendance form from SQL Server lookups, with
' combo boxes whose text carries a numeric code after a backtick. Pressing Enter on the department
' combo reloads the staff list, filtered by that department and by the branch chosen in
' CboBranch1. Pressing Enter on the on-duty staff combo looks up the operator and then fills, in
' order, the department, week-off flag, designation, shift, the linked party's address list and
' the entry date. Each lookup uses the shared MainCon connection and MainForm.StrSql and
' MainForm.RSS, so the connection is closed and reopened before each reader.
Imports System.Data.SqlClient
Partial Public Class FrmAttendanceTran
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' BackColorSk is called with 1 here and with 0 in the matching Leave handler, so each
    ''' Enter/Leave pair should stay together.
    ''' </summary>
    Private Sub CboDepartment_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboDepartment.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboDepartment_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboDepartment.KeyDown
        If e.KeyCode = Keys.Enter Then
            Dim DeptFilter As String = ""
            ' Combo text is expected as "Name`Code": InStr finds the backtick and Mid takes the
            ' text after it, so "ABC`15" gives Val 15. With no backtick InStr returns 0, Mid
            ' starts at 1 and Val reads the whole text, which is normally 0 for a name, so no
            ' department filter is added.
            If Val(Trim(Mid(cboDepartment.Text, InStr(Trim(cboDepartment.Text), "`") + 1))) > 0 Then
                DeptFilter = " and DepartmentCode=" & Val(Trim(Mid(cboDepartment.Text, InStr(Trim(cboDepartment.Text), "`") + 1)))
            End If
            ' A blank or "ALL" branch lists every operator that is not deleted (de) or retired
            ' (Retd). Otherwise only operators with an OperDepartMent row in that branch are
            ' listed, where the row has no EndDate and is not deleted.
            If Trim(CboBranch1.Text) = "" Or Trim(CboBranch1.Text) = "ALL" Then
                CboStaff1 = FillComboBox1(CboStaff1, "select OperName Name,Oper_Code Code from Operator where isnull(de,'')<>'Y' and isnull(Retd,'')<>'Y' " & DeptFilter & " order by OperName", MainCon, "", 1)
            Else
                CboStaff1 = FillComboBox1(CboStaff1, "select OperName Name,Oper_Code Code from Operator where isnull(de,'')<>'Y'  and isnull(Retd,'')<>'Y'  " & DeptFilter & " and Oper_Code in(Select Oper_Code from OperDepartMent where Branch in(" & Val(Trim(Mid(CboBranch1.Text, InStr(Trim(CboBranch1.Text), "`") + 1))) & ")  and isnull(EndDate,'')='' and isnull(De,'')<>'Y' )  order by OperName", MainCon, "", 1)
            End If
            ' The first loaded operator is preselected so Enter can go straight on to the staff
            ' combo.
            If CboStaff1.Items.Count > 0 Then CboStaff1.Text = CboStaff1.Items.Item(0)
            CboStaff1.Focus()
        End If
        ' F1 reloads the department list, showing only departments whose active flag is not 'N'.
        If e.KeyCode = Keys.F1 Then cboDepartment = FillComboBox(cboDepartment, "select Department Name,DepartmentCode Code from Department where isnull(active,'')<>'N' order by Department", MainCon, "")
    End Sub

    Private Sub CboDepartment_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboDepartment.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub cboDepartment_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboDepartment.SelectedIndexChanged
    End Sub

    Private Sub CmdMaster_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdMaster.Click
        FrameAttnd.Visible = False
    End Sub

    Private Sub CboStaffOn_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboStaffOn.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboStaffOn_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboStaffOn.KeyDown
        ' F1 loads the same operator list as the department combo's Enter handler, with the same
        ' branch rule, but with no department filter.
        If e.KeyCode = Keys.F1 Then
            If Trim(CboBranch1.Text) = "" Or Trim(CboBranch1.Text) = "ALL" Then
                CboStaffOn = FillComboBox1(CboStaffOn, "select OperName Name,Oper_Code Code from Operator where isnull(de,'')<>'Y' and isnull(Retd,'')<>'Y'  order by OperName", MainCon, "", 1)
            Else
                CboStaffOn = FillComboBox1(CboStaffOn, "select OperName Name,Oper_Code Code from Operator where isnull(de,'')<>'Y'  and isnull(Retd,'')<>'Y' and Oper_Code in(Select Oper_Code from OperDepartMent where Branch in(" & Val(Trim(Mid(CboBranch1.Text, InStr(Trim(CboBranch1.Text), "`") + 1))) & ")  and isnull(EndDate,'')='' and isnull(De,'')<>'Y' )  order by OperName", MainCon, "", 1)
            End If
            If CboStaffOn.Items.Count > 0 Then CboStaffOn.Text = CboStaffOn.Items.Item(0)
        ElseIf e.KeyCode = Keys.Enter Then
            ' WeekOff is cleared before the lookup so the flag from the previous operator cannot
            ' carry over when this one is invalid or has no week-off match.
            WeekOff = False
            ' A code of 0 means the text had no usable code after the backtick, so nothing is
            ' queried.
            If Val(Trim(Mid(CboStaffOn.Text, InStr(Trim(CboStaffOn.Text), "`") + 1))) = 0 Then
                MsgBox("Operator Name Invalid")
                CboStaffOn.Focus()
            Else
                ' WOff is 1 when the weekday number of the on-duty date equals the operator's
                ' weekoff column. SQL Server's datepart(weekday) depends on the server's DATEFIRST
                ' setting, so the stored weekoff numbers must use the same numbering.
                MainForm.StrSql = New SqlCommand("select (case when datepart(weekday,'" & Format(DtpOnDate.Value, "dd/MMM/yyyy") & "')=weekoff then 1 else 0 end) WOff,(select top 1 Department from Department where Departmentcode=M.DepartmentCode) Department,* from Operator M where Oper_Code=" & Val(Trim(Mid(CboStaffOn.Text, InStr(Trim(CboStaffOn.Text), "`") + 1))), MainCon)
                ' State is an enum, and any non-zero value counts as true here, so a connection
                ' left open by an earlier reader is closed before Open is called again.
                If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open()
                MainForm.StrSql.ExecuteNonQuery()
                MainForm.RSS = MainForm.StrSql.ExecuteReader
                ' A code that parses but matches no Operator row is reported the same way as a bad
                ' code.
                If MainForm.RSS.Read = False Then
                    MsgBox("Operator Name Invalid")
                    CboStaffOn.Focus()
                Else
                    CboDepartOn.Text = Trim(MainForm.RSS!Department & "")
                    If Val(MainForm.RSS!WOff & "") = 1 Then WeekOff = True
                    ' Designation is resolved in up to three steps. It tries the operator's own
                    ' DesignationCode first. If that gives nothing, it tries the designation on
                    ' the operator's most recently updated active SalaryMaster row. If that also
                    ' gives nothing, it lists all active designations and selects the first.
                    If Val(Mid(Trim(CboStaffOn.Text), InStr(Trim(CboStaffOn.Text), "`") + 1)) > 0 Then
                        CboDesignationOn = FillComboBox1(CboDesignationOn, "Select top 1 Designation Name,DesignationCode Code from Designation where isnull(Active,'')<>'N' and DesignationCode=(select top 1 DesignationCode from Operator where Oper_Code=" & Val(Mid(Trim(CboStaffOn.Text), InStr(Trim(CboStaffOn.Text), "`") + 1)) & ")", MainCon, "", 1)
                        If CboDesignationOn.Items.Count > 0 Then CboDesignationOn.Text = CboDesignationOn.Items.Item(0)
                    End If
                    If CboDesignationOn.Items.Count = 0 Then
                        ' SalaryMaster is reached through the operator's Cuscode. "order by
                        ' UpDated Desc,UpTime desc" makes top 1 the latest salary entry.
                        CboDesignationOn = FillComboBox1(CboDesignationOn, "select DISTINCT Designation Name,DesignationCode Code from Designation where isnull(active,'')<>'N' and DesignationCode=(select Top 1 Designationcode from SalaryMaster where Cuscode=(select top 1 Cuscode From Operator where Oper_Code=" & Val(Trim(Mid(CboStaffOn.Text, InStr(Trim(CboStaffOn.Text), "`") + 1))) & ")and isnull(de,'')<>'Y' and isnull(Active,'')<>'N' order by UpDated Desc,UpTime desc) order by Designation", MainCon, "", 1)
                        If CboDesignationOn.Items.Count > 0 Then
                            CboDesignationOn.Text = CboDesignationOn.Items.Item(0)
                        Else
                            CboDesignationOn = FillComboBox1(CboDesignationOn, "select DISTINCT Designation Name,DesignationCode Code from Designation where isnull(active,'')<>'N' order by Designation", MainCon, "", 1)
                            If CboDesignationOn.Items.Count > 0 Then CboDesignationOn.Text = CboDesignationOn.Items.Item(0)
                        End If
                    End If
                    Dim Rs As SqlDataReader
                    ' An active, non-deleted SalaryMaster row marked Fixed='Y' forces the shift
                    ' combo to shift code 6. Without such a row the shift combo is left as it was.
                    Rs = SKDATA("select * from SalaryMaster where Cuscode=(select top 1 Cuscode From Operator where Oper_Code=" & Val(Trim(Mid(CboStaffOn.Text, InStr(Trim(CboStaffOn.Text), "`") + 1))) & ") and isnull(de,'')<>'Y' and isnull(Active,'')<>'N' and isnull(Fixed,'')='Y' ", MainCon)
                    If Rs.Read = True Then
                        ' The reader is closed on both branches before FillComboBox1 or the next
                        ' query uses MainCon.
                        Rs.Close()
                        CboShift = FillComboBox1(CboShift, "Select ShiftName Name,ShiftCode Code from Shifts where shiftcode=6 Order by ShiftCode", MainCon, "", 1)
                        If CboShift.Items.Count > 0 Then CboShift.Text = CboShift.Items.Item(0)
                    Else
                        Rs.Close()
                    End If
                    ' The party (Customer row) linked to the operator's Cuscode supplies the
                    ' address lines shown in LstAdd.
                    MainForm.StrSql = New SqlCommand("select * from Customer where cuscode=(select top 1 Cuscode From Operator where Oper_Code=" & Val(Trim(Mid(CboStaffOn.Text, InStr(Trim(CboStaffOn.Text), "`") + 1))) & ") ", MainCon)
                    If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
                    MainForm.StrSql.Connection.Open()
                    MainForm.StrSql.ExecuteNonQuery()
                    MainForm.RSS = MainForm.StrSql.ExecuteReader
                    With LstAdd
                        .Items.Clear()
                        ' Clear removes the columns as well as the items, so the name column added
                        ' inside the loop is the only header.
                        .Clear()
                        R = 0
                        While MainForm.RSS.Read
                            ' Each row clears the list first, so if several rows came back, the
                            ' last row read is the one left on screen.
                            .Clear()
                            ' The party name becomes the single 500-pixel column header, and the
                            ' address parts below become its rows.
                            .Columns.Add(IIf(MainForm.RSS!cusname & "" = "", "", MainForm.RSS!cusname), 500, HorizontalAlignment.Left)
                            Dim Add As String = ""
                            ' Each part is added only when it is non-blank after Trim, so empty
                            ' address fields leave no gaps in the list.
                            Add = IIf(MainForm.RSS!sof & "" = "", "", MainForm.RSS!sof)
                            If Trim(Add) <> "" Then .Items.Add(Trim(Add))
                            Add = ""
                            Add = IIf(MainForm.RSS!cof & "" = "", "", MainForm.RSS!cof)
                            If Trim(Add) <> "" Then .Items.Add(Trim(Add))
                            Add = ""
                            Add = IIf(MainForm.RSS!doorno & "" = "", "", MainForm.RSS!doorno)
                            If Trim(Add) <> "" Then .Items.Add(Trim(Add))
                            Add = ""
                            Add = IIf(MainForm.RSS!add1 & "" = "", "", MainForm.RSS!add1)
                            If Trim(Add) <> "" Then .Items.Add(Trim(Add))
                            Add = ""
                            Add = IIf(MainForm.RSS!add2 & "" = "", "", MainForm.RSS!add2)
                            If Trim(Add) <> "" Then .Items.Add(Trim(Add))
                            Add = ""
                            Add = IIf(MainForm.RSS!add3 & "" = "", "", MainForm.RSS!add3)
                            If Trim(Add) <> "" Then .Items.Add(Trim(Add))
                            Add = ""
                            Add = IIf(MainForm.RSS!area & "" = "", "", MainForm.RSS!area)
                            If Trim(Add) <> "" Then .Items.Add(Trim(Add))
                            Add = ""
                            ' City and pincode share one line with three spaces between them. With
                            ' only one of them present, Trim drops the spacing. With both empty,
                            ' the line is skipped.
                            Add = IIf(MainForm.RSS!city & "" = "", "", MainForm.RSS!city) & "   " & IIf(MainForm.RSS!pincode & "" = "", "", MainForm.RSS!pincode)
                            If Trim(Add) <> "" Then .Items.Add(Trim(Add))
                            Add = ""
                            Add = IIf(MainForm.RSS!phone & "" = "", "", MainForm.RSS!phone)
                            If Trim(Add) <> "" Then .Items.Add(Trim(Add))
                            Add = ""
                            Add = IIf(MainForm.RSS!cell & "" = "", "", MainForm.RSS!cell)
                            If Trim(Add) <> "" Then .Items.Add(Trim(Add))
                            Add = ""
                            Add = IIf(MainForm.RSS!PanNo & "" = "", "", MainForm.RSS!PanNo)
                            If Trim(Add) <> "" Then .Items.Add(Trim(Add))
                            Add = ""
                            Add = IIf(MainForm.RSS!TinNo & "" = "", "", MainForm.RSS!TinNo)
                            If Trim(Add) <> "" Then .Items.Add(Trim(Add))
                            ' R counts the Customer rows read, so the "Party Name Invalid" message
                            ' appears only when no row came back.
                            R = R + 1
                        End While
                        If R = 0 Then MsgBox("Party Name Invalid")
                    End With
                    ' For these three company codes the entry date is left as the user set it. For
                    ' all others it is reset to the database server's current time.
                    If UCase(Trim(compcode)) = "SRR34" Or UCase(Trim(compcode)) = "SRRM0" Or UCase(Trim(compcode)) = "SRRD2" Then

                    Else
                        Dim Rs1 As SqlDataReader
                        ' getdate() is read through the Code table, so this date comes from the
                        ' server clock and not the client machine.
                        Rs1 = SKDATA("select getdate() Dates from Code", MainCon)
                        If Rs1.Read Then
                            DtpDate.Value = Format(Rs1!Dates, "dd/MMM/yyyy hh:mm tt")
                        End If
                        Rs1.Close()
                    End If
                    ' Focus moves to the on-duty date only after a valid operator; the invalid
                    ' paths return focus to the staff combo instead.
                    DtpOnDate.Focus()
                End If
            End If
        End If
    End Sub

    Private Sub CboStaffOn_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboStaffOn.Leave
        BackColorSk(sender, 0)
    End Sub

End Class
