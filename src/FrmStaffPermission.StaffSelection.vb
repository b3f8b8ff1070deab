' When a staff entry is picked, looks up the operator by the number after the backtick in the
' combo text and fills the form: photo, department, post, shift type, an address list from the
' linked customer record, and the date. Every query runs on the shared MainCon connection through
' MainForm's StrSql and RSS fields, so the connection is closed and reopened before each one. The
' post combo has its own F1 reload and Enter check. A timer ends the program once MainForm's
' from-date passes its to-date.
Imports System.Data.SqlClient
Imports System.Management
Partial Public Class FrmStaffPermission
    Inherits System.Windows.Forms.Form

    Private Sub cboStaff_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboStaff.SelectedIndexChanged
        Dim drS As SqlDataReader
        Dim Str1 As String

        ' The code is the text after the first backtick, read with Val, so "ABC `12" gives 12.
        ' Text with no backtick is read whole by Val and usually gives 0, so nothing is loaded.
        If Val(Trim(Mid(cboStaff.Text, InStr(Trim(cboStaff.Text), "`") + 1))) = 0 Then Exit Sub

        ' The default image is shown first so the previous staff's photo never stays on screen,
        ' even when no operator row is found below.
        PhotoPictureEmp.Load(SKCurDir & "\sksun.jpg")
        PictPath = SKPARAMCONTROL("OPERPICTPATH", "PARAMTEXT")

        MainForm.StrSql = New SqlCommand("select (select top 1 Department from Department where Departmentcode=M.DepartmentCode) Department,* from Operator M where Oper_Code=" & Val(Trim(Mid(cboStaff.Text, InStr(Trim(cboStaff.Text), "`") + 1))) & "", MainCon)
        ' MainCon may already be open from an earlier query, and SqlConnection.Open throws on an
        ' open connection, so it is closed first.
        If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
        MainForm.StrSql.Connection.Open()
        MainForm.StrSql.ExecuteNonQuery()
        MainForm.RSS = MainForm.StrSql.ExecuteReader
        If MainForm.RSS.Read = True Then
            ' A null pictpath and a file missing from the OPERPICTPATH folder both fall back to
            ' the default image.
            If MainForm.RSS("pictpath") IsNot System.DBNull.Value Then
                PictSavname = MainForm.RSS("pictpath")
                If Dir(Trim(PictPath) & "\" & PictSavname) <> "" Then
                    PhotoPictureEmp.Load(Trim(PictPath) & "\" & PictSavname)
                Else
                    PhotoPictureEmp.Load(SKCurDir & "\sksun.jpg")
                End If
            Else
                PhotoPictureEmp.Load(SKCurDir & "\sksun.jpg")
            End If
            CboDepart.Text = Trim(MainForm.RSS("Department") & "")
            ' The post is chosen in three steps: first the operator's own designation, then the
            ' designation on the most recently updated active salary row for the operator's
            ' Cuscode, and finally the full active list. Each step takes the first item it finds.
            cboPost = FillComboBox1(cboPost, "Select top 1 Designation Name,DesignationCode Code from Designation where isnull(Active,'')<>'N' and DesignationCode=(select top 1 DesignationCode from Operator where Oper_Code=" & Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1)) & ")", MainCon, "", 1)
            If cboPost.Items.Count > 0 Then cboPost.Text = cboPost.Items(0)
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
            ' If the operator has an active, non-deleted salary row flagged Fixed, the type combo
            ' is narrowed to shift code 6. Otherwise it keeps its current contents.
            drS = SKDATA("select * from SalaryMaster where Cuscode=(select top 1 Cuscode From Operator where Oper_Code=" & Val(Trim(Mid(cboStaff.Text, InStr(Trim(cboStaff.Text), "`") + 1))) & ") and isnull(de,'')<>'Y' and isnull(Active,'')<>'N' and isnull(Fixed,'')='Y' ", MainCon)
            If drS.Read = True Then
                drS.Close()
                CboType = FillComboBox1(CboType, "Select ShiftName Name,ShiftCode Code from Shifts where shiftcode=6 Order by ShiftCode", MainCon, "", 1)
                If CboType.Items.Count > 0 Then CboType.Text = CboType.Items(0)
            Else
                drS.Close()
            End If
        Else
            ' With no operator row, the department, post and address fields keep whatever the
            ' previous selection put there.
            Exit Sub
        End If
        MainForm.StrSql = New SqlCommand("select * from Customer where cuscode=(select top 1 Cuscode From Operator where Oper_Code=" & Val(Trim(Mid(cboStaff.Text, InStr(Trim(cboStaff.Text), "`") + 1))) & ") ", MainCon)
        If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
        MainForm.StrSql.Connection.Open()
        MainForm.StrSql.ExecuteNonQuery()
        MainForm.RSS = MainForm.StrSql.ExecuteReader
        ' The address list is rebuilt from the Customer row linked through the operator's Cuscode.
        Dim X As ListView
        X = LstAdd
        X.Items.Clear()
        X.Clear()
        R = 0
        While MainForm.RSS.Read = True
            ' The list is cleared inside the loop, so if several rows match only the last one
            ' stays on screen. R still counts every row.
            X.Clear()
            ' The customer name becomes the single 500-wide column header. Each non-blank field
            ' becomes one item line.
            X.Columns.Add(IIf(MainForm.RSS("cusname") & "" = "", "", MainForm.RSS("cusname")), 500, HorizontalAlignment.Left)
            Str1 = ""
            Str1 = IIf(MainForm.RSS("sof") & "" = "", "", MainForm.RSS("sof"))
            If Trim(Str1) <> "" Then X.Items.Add(Trim(Str1))

            Str1 = ""
            Str1 = IIf(MainForm.RSS("cof") & "" = "", "", MainForm.RSS("cof"))
            If Trim(Str1) <> "" Then X.Items.Add(Trim(Str1))

            Str1 = ""
            Str1 = IIf(MainForm.RSS("doorno") & "" = "", "", MainForm.RSS("doorno"))
            If Trim(Str1) <> "" Then X.Items.Add(Trim(Str1))

            Str1 = ""
            Str1 = IIf(MainForm.RSS("add1") & "" = "", "", MainForm.RSS("add1"))
            If Trim(Str1) <> "" Then X.Items.Add(Trim(Str1))

            Str1 = ""
            Str1 = IIf(MainForm.RSS("add2") & "" = "", "", MainForm.RSS("add2"))
            If Trim(Str1) <> "" Then X.Items.Add(Trim(Str1))

            Str1 = ""
            Str1 = IIf(MainForm.RSS("add3") & "" = "", "", MainForm.RSS("add3"))
            If Trim(Str1) <> "" Then X.Items.Add(Trim(Str1))

            Str1 = ""
            Str1 = IIf(MainForm.RSS("area") & "" = "", "", MainForm.RSS("area"))
            If Trim(Str1) <> "" Then X.Items.Add(Trim(Str1))

            Str1 = ""
            ' City and pincode share one line, joined by three spaces. If both are blank the
            ' string is only spaces, so Trim drops the line.
            Str1 = IIf(MainForm.RSS("city") & "" = "", "", MainForm.RSS("city")) & "   " & IIf(MainForm.RSS("pincode") & "" = "", "", MainForm.RSS("pincode"))
            If Trim(Str1) <> "" Then X.Items.Add(Trim(Str1))

            Str1 = ""
            Str1 = IIf(MainForm.RSS("phone") & "" = "", "", MainForm.RSS("phone"))
            If Trim(Str1) <> "" Then X.Items.Add(Trim(Str1))

            Str1 = ""
            Str1 = IIf(MainForm.RSS("cell") & "" = "", "", MainForm.RSS("cell"))
            If Trim(Str1) <> "" Then X.Items.Add(Trim(Str1))

            Str1 = ""
            Str1 = IIf(MainForm.RSS("PanNo") & "" = "", "", MainForm.RSS("PanNo"))
            If Trim(Str1) <> "" Then X.Items.Add(Trim(Str1))

            Str1 = ""
            Str1 = IIf(MainForm.RSS("TinNo") & "" = "", "", MainForm.RSS("TinNo"))
            If Trim(Str1) <> "" Then X.Items.Add(Trim(Str1))
            R = R + 1
        End While
        X = Nothing
        ' For every company code except SRR34, DtpDate takes the database server's clock rather
        ' than the local machine's.
        If UCase(Trim(compcode)) <> "SRR34" Then
            drS = SKDATA("select getdate() Dates from Code", MainCon)
            If drS.Read = True Then DtpDate.Value = Format(drS("Dates"), "dd/MMM/yyyy hh:mm tt")
            drS.Close()
        End If
    End Sub
    Private Sub cboPost_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboPost.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub cboPost_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboPost.KeyDown
        ' F1 replaces any narrowed post list with all active designations.
        If e.KeyCode = Keys.F1 Then
            cboPost = FillComboBox1(cboPost, "select DISTINCT Designation Name,DesignationCode Code from Designation where isnull(active,'')<>'N' order by Designation", MainCon, "", 1)
            If cboPost.Items.Count > 0 Then cboPost.Text = cboPost.Items(0)
        ElseIf e.KeyCode = Keys.Enter Then
            ' Enter accepts the post only when a nonzero code follows the backtick, then moves
            ' focus on to the type combo.
            If Val(Trim(Mid(cboPost.Text, InStr(Trim(cboPost.Text), "`") + 1))) = 0 Then
                MsgBox("Invalid Post")
                Exit Sub
            End If
            CboType.Focus()
        End If
    End Sub
    Private Sub SKTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SKTimer.Tick
        ' Once MainForm's from-date is later than its to-date, the timer is stopped so the message
        ' appears only once, and End then closes the whole program.
        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then
            SKTimer.Enabled = False
            MsgBox("License Expired")
            End
        End If
    End Sub
End Class
