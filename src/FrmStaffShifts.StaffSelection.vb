' Fills the staff-shift form with the details of the operator chosen in cboStaff: photo,
' department, designation, a shift preset and an address list built from the linked Customer row.
' The combo boxes hold text as a name, a backtick and a numeric code, and each handler reads the
' code back with Val on the text after the backtick. The selection handler runs its queries
' through the shared MainForm.StrSql command, the MainForm.RSS reader and MainCon, closing and
' reopening the connection before each query. A key handler lets the user reload or validate the
' designation, and a timer ends the program when MainForm's date range is reversed.
Imports System.Data.SqlClient

Partial Public Class FrmStaffShifts
    Inherits System.Windows.Forms.Form

    Private Sub cboStaff_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboStaff.SelectedIndexChanged
        Dim RSD As SqlDataReader
        Dim Txt As String
        Dim Lst As ListView
        ' The code comes from the text after the backtick, so "Ravi`12" gives 12. Text with no
        ' backtick, or a code of zero, gives 0, and the handler then changes nothing.
        If Val(Trim(Mid(cboStaff.Text, InStr(Trim(cboStaff.Text), "`") + 1))) = 0 Then Exit Sub

        ' The default image is shown first, so it stays in place if the handler exits early or no
        ' photo is found.
        PhotoPictureEmp.Load(SKCurDir & "\sksun.jpg")
        PictPath = SKPARAMCONTROL("OPERPICTPATH", "PARAMTEXT")
        MainForm.StrSql = New SqlCommand("select (select top 1 Department from Department where Departmentcode=M.DepartmentCode) Department,* from Operator M where Oper_Code=" & Val(Trim(Mid(cboStaff.Text, InStr(Trim(cboStaff.Text), "`") + 1))), MainCon)
        ' A non-zero State means the connection is not Closed. It is closed and reopened so that
        ' MainForm.StrSql starts with a fresh open connection.
        If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
        MainForm.StrSql.Connection.Open()
        MainForm.StrSql.ExecuteNonQuery()
        MainForm.RSS = MainForm.StrSql.ExecuteReader
        ' With no Operator row, only the default photo has changed and every other field keeps its
        ' old value.
        If MainForm.RSS.Read = False Then Exit Sub
        If MainForm.RSS.Item("pictpath") IsNot DBNull.Value Then
            PictSavname = MainForm.RSS.Item("pictpath")
            ' Dir returns an empty string when the file is absent, so the default image is used
            ' for a missing file as well as for a null pictpath.
            If Dir(Trim(PictPath) & "\" & PictSavname) <> "" Then
                PhotoPictureEmp.Load(Trim(PictPath) & "\" & PictSavname)
            Else
                PhotoPictureEmp.Load(SKCurDir & "\sksun.jpg")
            End If
        Else
            PhotoPictureEmp.Load(SKCurDir & "\sksun.jpg")
        End If
        ' LSet pads the department name to 100 characters before the backtick and code. This keeps
        ' the same name`code shape that the other combos are parsed with.
        CboDepart.Text = LSet(Trim(MainForm.RSS.Item("Department") & ""), 100) & "`" & Trim(MainForm.RSS.Item("DepartmentCode") & "")

        cboPost = FillComboBox1(cboPost, "Select top 1 Designation Name,DesignationCode Code from Designation where isnull(Active,'')<>'N' and DesignationCode=(select top 1 DesignationCode from Operator where Oper_Code=" & Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1)) & ")", MainCon, "", 1)
        If cboPost.Items.Count > 0 Then
            cboPost.Text = cboPost.Items(0)
        End If
        ' The designation is chosen from three sources in turn. The first is the operator's own
        ' DesignationCode, then the most recently updated active SalaryMaster row for the
        ' operator's Cuscode, and finally every active designation. In each case the first item is
        ' selected.
        If cboPost.Items.Count = 0 Then
            cboPost = FillComboBox1(cboPost, "select DISTINCT Designation Name,DesignationCode Code from Designation where isnull(active,'')<>'N' and DesignationCode=(select Top 1 Designationcode from SalaryMaster where Cuscode=(select top 1 Cuscode From Operator where Oper_Code=" & Val(Trim(Mid(cboStaff.Text, InStr(Trim(cboStaff.Text), "`") + 1))) & ")and isnull(de,'')<>'Y' and isnull(Active,'')<>'N' order by UpDated Desc,UpTime desc) order by Designation", MainCon, "", 1)
            If cboPost.Items.Count > 0 Then
                cboPost.Text = cboPost.Items(0)
            Else
                cboPost = FillComboBox1(cboPost, "select DISTINCT Designation Name,DesignationCode Code from Designation where isnull(active,'')<>'N' order by Designation", MainCon, "", 1)
                If cboPost.Items.Count > 0 Then
                    cboPost.Text = cboPost.Items(0)
                End If
            End If

        End If
        RSD = SKDATA("select * from SalaryMaster where Cuscode=(select top 1 Cuscode From Operator where Oper_Code=" & Val(Trim(Mid(cboStaff.Text, InStr(Trim(cboStaff.Text), "`") + 1))) & ") and isnull(de,'')<>'Y' and isnull(Active,'')<>'N' and isnull(Fixed,'')='Y' ", MainCon)
        ' When the operator has an active, non-deleted salary row marked Fixed, the shift combo is
        ' loaded with only ShiftCode 6 and that shift is selected. Otherwise the shift is left
        ' unchanged.
        If RSD.Read = True Then
            RSD.Close()
            CboShift = FillComboBox1(CboShift, "Select ShiftName Name,ShiftCode Code from Shifts where shiftcode=6 Order by ShiftCode", MainCon, "", 1)
            If CboShift.Items.Count > 0 Then
                CboShift.Text = CboShift.Items(0)
            End If
        Else
            RSD.Close()
        End If


        MainForm.StrSql = New SqlCommand("select * from Customer where cuscode=(select top 1 Cuscode From Operator where Oper_Code=" & Val(Trim(Mid(cboStaff.Text, InStr(Trim(cboStaff.Text), "`") + 1))) & ") ", MainCon)
        If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
        MainForm.StrSql.Connection.Open()
        MainForm.StrSql.ExecuteNonQuery()
        MainForm.RSS = MainForm.StrSql.ExecuteReader
        Lst = LstAdd
        ' The list is used as a one-column card: its header is the customer name and each
        ' non-blank field below becomes one row.
        Lst.Items.Clear()
        Lst.Clear()
        R = 0
        While MainForm.RSS.Read = True
            ' Clear removes both columns and items on each pass, so only the last Customer row
            ' read remains on screen.
            Lst.Clear()
            Lst.Columns.Add(IIf(MainForm.RSS.Item("cusname") & "" = "", "", MainForm.RSS.Item("cusname")), 500, HorizontalAlignment.Left)
            Txt = ""
            Txt = IIf(MainForm.RSS.Item("sof") & "" = "", "", MainForm.RSS.Item("sof"))
            If Trim(Txt) <> "" Then Lst.Items.Add(Trim(Txt))
            Txt = ""
            Txt = IIf(MainForm.RSS.Item("cof") & "" = "", "", MainForm.RSS.Item("cof"))
            If Trim(Txt) <> "" Then Lst.Items.Add(Trim(Txt))
            Txt = ""
            Txt = IIf(MainForm.RSS.Item("doorno") & "" = "", "", MainForm.RSS.Item("doorno"))
            If Trim(Txt) <> "" Then Lst.Items.Add(Trim(Txt))

            Txt = ""
            Txt = IIf(MainForm.RSS.Item("add1") & "" = "", "", MainForm.RSS.Item("add1"))
            If Trim(Txt) <> "" Then Lst.Items.Add(Trim(Txt))
            Txt = ""
            Txt = IIf(MainForm.RSS.Item("add2") & "" = "", "", MainForm.RSS.Item("add2"))
            If Trim(Txt) <> "" Then Lst.Items.Add(Trim(Txt))
            Txt = ""
            Txt = IIf(MainForm.RSS.Item("add3") & "" = "", "", MainForm.RSS.Item("add3"))
            If Trim(Txt) <> "" Then Lst.Items.Add(Trim(Txt))

            Txt = ""
            Txt = IIf(MainForm.RSS.Item("area") & "" = "", "", MainForm.RSS.Item("area"))
            If Trim(Txt) <> "" Then Lst.Items.Add(Trim(Txt))
            Txt = ""
            ' City and pincode share a row, joined by three spaces. When both are blank, Trim
            ' empties the text and no row is added.
            Txt = (IIf(MainForm.RSS.Item("city") & "" = "", "", MainForm.RSS.Item("city")) & "   " & IIf(MainForm.RSS.Item("pincode") & "" = "", "", MainForm.RSS.Item("pincode")))
            If Trim(Txt) <> "" Then Lst.Items.Add(Trim(Txt))
            Txt = ""
            Txt = IIf(MainForm.RSS.Item("phone") & "" = "", "", MainForm.RSS.Item("phone"))
            If Trim(Txt) <> "" Then Lst.Items.Add(Trim(Txt))
            Txt = ""
            Txt = IIf(MainForm.RSS.Item("cell") & "" = "", "", MainForm.RSS.Item("cell"))
            If Trim(Txt) <> "" Then Lst.Items.Add(Trim(Txt))

            Txt = ""
            Txt = IIf(MainForm.RSS.Item("PanNo") & "" = "", "", MainForm.RSS.Item("PanNo"))
            If Trim(Txt) <> "" Then Lst.Items.Add(Trim(Txt))
            Txt = ""
            Txt = IIf(MainForm.RSS.Item("TinNo") & "" = "", "", MainForm.RSS.Item("TinNo"))
            If Trim(Txt) <> "" Then Lst.Items.Add(Trim(Txt))

            ' After the loop, R holds the number of Customer rows read.
            R += 1
        End While
        Lst = Nothing
        ' For every company code except this one, the date picker is reset to the database
        ' server's current time from getdate().
        If UCase(Trim(compcode)) <> "SRR34" Then
            RSD = SKDATA("select getdate() Dates from Code", MainCon)
            If RSD.Read = True Then DtpDate.Value = Format(RSD.Item("Dates"), "dd/MMM/yyyy hh:mm tt")
            RSD.Close()
        End If
    End Sub

    Private Sub cboPost_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboPost.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub cboPost_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboPost.KeyDown
        If e.KeyCode = Keys.F1 Then
            ' F1 discards the operator-specific choice and lists every active designation,
            ' selecting the first one.
            cboPost = FillComboBox1(cboPost, "select DISTINCT Designation Name,DesignationCode Code from Designation where isnull(active,'')<>'N' order by Designation", MainCon, "", 1)
            If cboPost.Items.Count > 0 Then
                cboPost.Text = cboPost.Items(0)
            End If
        ElseIf e.KeyCode = Keys.Enter Then
            ' Enter moves on to the shift only when the post text carries a non-zero code after
            ' the backtick.
            If Val(Trim(Mid(cboPost.Text, InStr(Trim(cboPost.Text), "`") + 1))) = 0 Then MsgBox("Invalid Post") : Exit Sub
            CboShift.Focus()
        End If
    End Sub

    Private Sub SKTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SKTimer.Tick
        ' A from date later than the to date disables the timer first, so that later ticks cannot
        ' show the message again before End stops the application.
        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then
            SKTimer.Enabled = False
            MsgBox("License Expired")
            End
        End If
    End Sub

End Class
