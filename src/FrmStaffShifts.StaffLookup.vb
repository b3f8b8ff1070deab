' Handles the staff combo box on a shift form: F1 fills it with active operators, optionally
' limited to the chosen branch, and Enter loads the picked operator's details. Each combo item is
' read as a name, a backtick, then a numeric code, and the code after the backtick is what every
' query uses. Enter fills the photo, department, designation, shift, address list and date in
' turn, then moves focus to the designation combo. MainForm.StrSql, MainForm.RSS and MainCon are
' reused for each query, so each lookup closes the connection before reopening it.
Imports System.Data.SqlClient
Partial Public Class FrmStaffShifts
    Inherits System.Windows.Forms.Form

    Private Sub cboStaff_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboStaff.KeyDown
        Dim RSal As SqlDataReader
        Dim LstAdd As ListView

        If (e.KeyCode = Keys.F1) Then
            ' A blank branch or "ALL" lists every operator not flagged deleted or retired. Any
            ' other branch keeps only operators with a current department row, meaning no EndDate
            ' and not deleted, at the branch code parsed from after the backtick.
            If Trim(CboBranch1.Text) = "" Or Trim(CboBranch1.Text) = "ALL" Then
                cboStaff = FillComboBox1(cboStaff, "select OperName Name,Oper_Code Code from Operator where isnull(de,'')<>'Y' and isnull(Retd,'')<>'Y'  order by OperName", MainCon, "", 1)
            Else
                cboStaff = FillComboBox1(cboStaff, "select OperName Name,Oper_Code Code from Operator where isnull(de,'')<>'Y'  and isnull(Retd,'')<>'Y' and Oper_Code in(Select Oper_Code from OperDepartMent where Branch in(" & (Val(Trim(Mid(Trim(CboBranch1.Text), InStr(Trim(CboBranch1.Text), "`") + 1)))) & ")  and isnull(EndDate,'')='' and isnull(De,'')<>'Y' )  order by OperName", MainCon, "", 1)
            End If
            ' The first operator is preselected so Enter can follow at once.
            If (cboStaff.Items.Count > 0) Then cboStaff.Text = cboStaff.Items.Item(0)
        ElseIf e.KeyCode = Keys.Enter Then
            ' The default picture is loaded before any check, so an invalid operator still clears
            ' the previous operator's photo.
            PhotoPictureEmp.Load(SKCurDir & "\sksun.jpg")
            PictPath = SKPARAMCONTROL("OPERPICTPATH", "PARAMTEXT")

            ' With "RAVI`12", InStr finds the backtick and Mid returns "12", so Val gives 12. Text
            ' with no backtick gives InStr 0, so Mid returns the whole name and Val is 0, which is
            ' rejected here.
            If Val(Trim(Mid(cboStaff.Text, InStr(Trim(cboStaff.Text), "`") + 1))) = 0 Then
                MsgBox("Operator Name Invalid")
                cboStaff.Focus()
                Exit Sub
            End If
            MainForm.StrSql = New SqlCommand("select (select top 1 Department from Department where Departmentcode=M.DepartmentCode) Department,* from Operator M  where Oper_Code=" & (Val(Trim(Mid(cboStaff.Text, InStr(Trim(cboStaff.Text), "`") + 1)))), MainCon)
            ' SqlConnection.Open throws if the connection is already open, and the connection is
            ' shared, so it is closed first whatever state it is in.
            If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
            MainForm.StrSql.Connection.Open()
            MainForm.StrSql.ExecuteNonQuery()
            MainForm.RSS = MainForm.StrSql.ExecuteReader
            If MainForm.RSS.Read() = False Then
                MsgBox("Operator Name Invalid")
                cboStaff.Focus()
                Exit Sub
            Else
                ' A null pictpath, or a file Dir cannot find in the configured folder, falls back
                ' to the default picture.
                If MainForm.RSS.Item("pictpath") IsNot DBNull.Value Then
                    PictSavname = CStr(MainForm.RSS.Item("pictpath"))
                    If Dir(Trim(PictPath) & "\" & PictSavname) <> "" Then
                        PhotoPictureEmp.Load(Trim(PictPath) & "\" & PictSavname)
                    Else
                        PhotoPictureEmp.Load(SKCurDir & "\sksun.jpg")
                    End If
                Else
                    PhotoPictureEmp.Load(SKCurDir & "\sksun.jpg")
                End If
            End If

            ' The name is padded to 100 characters before the backtick and code, keeping the same
            ' name`code layout as the other combos.
            CboDepart.Text = LSet(Trim(MainForm.RSS.Item("Department") & ""), 100) & "`" & Trim(MainForm.RSS.Item("DepartmentCode") & "")
            If (Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1)) > 0) Then
                ' Designation is resolved in three steps: the operator's own active designation;
                ' then, if that gives none, the one on the newest active salary row (latest
                ' UpDated, then UpTime); and finally the full list of active designations.
                cboPost = FillComboBox1(cboPost, "Select top 1 Designation Name,DesignationCode Code from Designation where isnull(Active,'')<>'N' and DesignationCode=(select top 1 DesignationCode from Operator where Oper_Code=" & (Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1))) & ")", MainCon, "", 1)
                If cboPost.Items.Count > 0 Then cboPost.Text = cboPost.Items.Item(0)
            End If
            If cboPost.Items.Count = 0 Then
                cboPost = FillComboBox1(cboPost, "select DISTINCT Designation Name,DesignationCode Code from Designation where isnull(active,'')<>'N' and DesignationCode=(select Top 1 Designationcode from SalaryMaster where Cuscode=(select top 1 Cuscode From Operator where Oper_Code=" & (Val(Trim(Mid(cboStaff.Text, InStr(Trim(cboStaff.Text), "`") + 1)))) & ")and isnull(de,'')<>'Y' and isnull(Active,'')<>'N' order by UpDated Desc,UpTime desc) order by Designation", MainCon, "", 1)
                If cboPost.Items.Count > 0 Then
                    cboPost.Text = cboPost.Items.Item(0)
                Else
                    cboPost = FillComboBox1(cboPost, "select DISTINCT Designation Name,DesignationCode Code from Designation where isnull(active,'')<>'N' order by Designation", MainCon, "", 1)
                    If cboPost.Items.Count > 0 Then
                        cboPost.Text = cboPost.Items.Item(0)
                    End If
                End If
            End If

            ' An active, non-deleted salary row marked Fixed makes the shift combo show only the
            ' shift with code 6. Without such a row the shift combo is left as it was.
            RSal = SKDATA("select * from SalaryMaster where Cuscode=(select top 1 Cuscode From Operator where Oper_Code=" & (Val(Trim(Mid(cboStaff.Text, InStr(Trim(cboStaff.Text), "`") + 1)))) & ") and isnull(de,'')<>'Y' and isnull(Active,'')<>'N' and isnull(Fixed,'')='Y' ", MainCon)
            If RSal.Read Then
                RSal.Close()
                CboShift = FillComboBox1(CboShift, "Select ShiftName Name,ShiftCode Code from Shifts where shiftcode=6 Order by ShiftCode", MainCon, "", 1)
                If CboShift.Items.Count > 0 Then
                    CboShift.Text = CboShift.Items.Item(0)
                End If
            Else
                RSal.Close()
            End If

            MainForm.StrSql = New SqlCommand("select * from Customer where cuscode=(select top 1 Cuscode From Operator where Oper_Code=" & (Val(Trim(Mid(cboStaff.Text, InStr(Trim(cboStaff.Text), "`") + 1)))) & ") ", MainCon)
            If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
            MainForm.StrSql.Connection.Open()
            MainForm.StrSql.ExecuteNonQuery()
            MainForm.RSS = MainForm.StrSql.ExecuteReader
            LstAdd = Me.LstAdd
            ' Both the items and the columns are cleared, so nothing from the previous operator
            ' remains even when no customer row is found.
            LstAdd.Items.Clear()
            LstAdd.Clear()
            R = 0
            While (MainForm.RSS.Read())
                With LstAdd
                    ' The list is cleared again for each row, so if more than one customer
                    ' matched, only the last one would be shown.
                    .Clear()
                    ' The customer name becomes the column header, and each later field is added
                    ' as an item only when it is not blank after trimming.
                    .Columns.Add(IIf((MainForm.RSS.Item("cusname") & "") = "", "", MainForm.RSS.Item("cusname")), 500, HorizontalAlignment.Left)
                    Dim A As String = ""
                    A = IIf((MainForm.RSS.Item("sof") & "") = "", "", MainForm.RSS.Item("sof"))
                    If Trim(A) <> "" Then .Items.Add(Trim(A))
                    A = ""
                    A = IIf((MainForm.RSS.Item("cof") & "") = "", "", MainForm.RSS.Item("cof"))
                    If Trim(A) <> "" Then .Items.Add(Trim(A))
                    A = ""
                    A = IIf((MainForm.RSS.Item("doorno") & "") = "", "", MainForm.RSS.Item("doorno"))
                    If Trim(A) <> "" Then .Items.Add(Trim(A))
                    A = ""
                    A = IIf((MainForm.RSS.Item("add1") & "") = "", "", MainForm.RSS.Item("add1"))
                    If Trim(A) <> "" Then .Items.Add(Trim(A))
                    A = ""
                    A = IIf((MainForm.RSS.Item("add2") & "") = "", "", MainForm.RSS.Item("add2"))
                    If Trim(A) <> "" Then .Items.Add(Trim(A))
                    A = ""
                    A = IIf((MainForm.RSS.Item("add3") & "") = "", "", MainForm.RSS.Item("add3"))
                    If Trim(A) <> "" Then .Items.Add(Trim(A))
                    A = ""
                    A = IIf((MainForm.RSS.Item("area") & "") = "", "", MainForm.RSS.Item("area"))
                    If Trim(A) <> "" Then .Items.Add(Trim(A))
                    A = ""
                    ' City and pincode share one line separated by three spaces. With a blank city
                    ' and pincode "600001", the line is "   600001", which Trim turns into
                    ' "600001".
                    A = IIf((MainForm.RSS.Item("city") & "") = "", "", MainForm.RSS.Item("city")) & "   " & IIf((MainForm.RSS.Item("pincode") & "") = "", "", MainForm.RSS.Item("pincode"))
                    If Trim(A) <> "" Then .Items.Add(Trim(A))
                    A = ""
                    A = IIf((MainForm.RSS.Item("phone") & "") = "", "", MainForm.RSS.Item("phone"))
                    If Trim(A) <> "" Then .Items.Add(Trim(A))
                    A = ""
                    A = IIf((MainForm.RSS.Item("cell") & "") = "", "", MainForm.RSS.Item("cell"))
                    If Trim(A) <> "" Then .Items.Add(Trim(A))
                    A = ""
                    A = IIf((MainForm.RSS.Item("PanNo") & "") = "", "", MainForm.RSS.Item("PanNo"))
                    If Trim(A) <> "" Then .Items.Add(Trim(A))
                    A = ""
                    A = IIf((MainForm.RSS.Item("TinNo") & "") = "", "", MainForm.RSS.Item("TinNo"))
                    If Trim(A) <> "" Then .Items.Add(Trim(A))
                    ' R counts customer rows read, so zero means the operator's Cuscode matched no
                    ' customer.
                    R = R + 1
                End With
            End While
            If R = 0 Then
                MsgBox("Party Name Invalid")
            End If
            LstAdd = Nothing
            ' Company code is compared trimmed and upper-cased. For every code except this one,
            ' the date picker is set to the database server's current time rather than the local
            ' clock.
            If UCase(Trim(compcode)) <> "SRR34" Then
                RSal = SKDATA("select getdate() Dates from Code", MainCon)
                If RSal.Read Then DtpDate.Value = Format(RSal.Item("Dates"), "dd/MMM/yyyy hh:mm tt")
                RSal.Close()
            End If
            cboPost.Focus()
        End If
    End Sub

    Private Sub cboStaff_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboStaff.Leave
        ' When focus leaves the combo, BackColorSk is called with the sender and 0.
        BackColorSk(sender, 0)
    End Sub
End Class
