' Looks up a staff member on the holidays form. F1 in the staff combo fills it with active
' operators, either all of them or only those of the selected branch. Enter takes the numeric code
' after the backtick in the chosen entry and loads the operator's details: the photo, the
' department, a designation with fallbacks, a fixed-salary shift, the party address lines and, for
' most company codes, the server date. Most queries run on the shared MainCon connection through
' MainForm.StrSql and MainForm.RSS, so each step closes or reopens that connection before the next
' query.
Partial Public Class FrmHolidays
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' F1 loads the combo and Enter loads the details. Any other key is ignored.
    ''' </summary>
    Private Sub cboStaff_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboStaff.KeyDown
        If e.KeyCode = Keys.F1 Then
            ' A blank or "ALL" branch lists every operator who is not deleted or retired. Any
            ' other branch limits the list to operators with an open OperDepartMent row for that
            ' branch code.
            If Trim(CboBranch1.Text) = "" Or Trim(CboBranch1.Text) = "ALL" Then
                cboStaff = conset.FillComboBox1(cboStaff, "select OperName Name,Oper_Code Code from Operator where isnull(de,'')<>'Y' and isnull(Retd,'')<>'Y'  order by OperName", MainCon, "", 1)
            Else
                ' The branch code is the number after the backtick in the branch text. "North`3"
                ' gives 3.
                cboStaff = conset.FillComboBox1(cboStaff, "select OperName Name,Oper_Code Code from Operator where isnull(de,'')<>'Y'  and isnull(Retd,'')<>'Y' and Oper_Code in(Select Oper_Code from OperDepartMent where Branch in(" & Val(Trim(Mid(CboBranch1.Text, InStr(Trim(CboBranch1.Text), "`") + 1))) & ")  and isnull(EndDate,'')='' and isnull(De,'')<>'Y' )  order by OperName", MainCon, "", 1)
            End If
            ' The first entry is preselected, so pressing Enter straight away loads that operator.
            If cboStaff.Items.Count > 0 Then cboStaff.Text = cboStaff.Items.Item(0)
        ElseIf e.KeyCode = Keys.Enter Then
            ' The placeholder photo is shown first, so a rejected or unmatched operator never
            ' keeps the previous person's picture.
            PhotoPictureEmp.Load(SKCurdir & "\sksun.jpg")
            PictPath = SKPARAMCONTROL("OPERPICTPATH", "PARAMTEXT")
            ' The code is the text after the backtick, read by Val. "ABC`42" gives 42. Without a
            ' backtick InStr returns 0, Mid returns the whole name, Val gives 0, and the entry is
            ' rejected.
            If Val(Trim(Mid(cboStaff.Text, InStr(Trim(cboStaff.Text), "`") + 1))) = 0 Then
                MsgBox("Operator Name Invalid")
                cboStaff.Focus()
            Else
                MainForm.StrSql = New SqlClient.SqlCommand("select (select top 1 Department from Department where Departmentcode=M.DepartmentCode) Department,* from Operator M  where Oper_Code=" & Val(Trim(Mid(cboStaff.Text, InStr(Trim(cboStaff.Text), "`") + 1))) & "", MainCon)
                ' The shared connection may still be open from earlier work. Closing it first
                ' keeps Open from failing on an already-open connection.
                If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open()
                MainForm.StrSql.ExecuteNonQuery()
                MainForm.RSS = MainForm.StrSql.ExecuteReader
                ' A well-formed code that matches no Operator row is rejected like a malformed
                ' one.
                If MainForm.RSS.Read = False Then
                    MsgBox("Operator Name Invalid")
                    cboStaff.Focus()
                Else
                    ' pictpath holds a file name relative to the OPERPICTPATH folder. A null
                    ' column or a missing file, where Dir returns "", falls back to the
                    ' placeholder.
                    If Not MainForm.RSS.Item("pictpath") Is System.DBNull.Value Then
                        PictSavname = MainForm.RSS.Item("pictpath")
                        If Dir(Trim(PictPath) & "\" & PictSavname, FileAttribute.Normal) <> "" Then
                            PhotoPictureEmp.Load(Trim(PictPath) & "\" & PictSavname)
                        Else
                            PhotoPictureEmp.Load(SKCurdir & "\sksun.jpg")
                        End If
                    Else
                        PhotoPictureEmp.Load(SKCurdir & "\sksun.jpg")
                    End If
                    ' Appending "" turns a null Department into an empty string before Trim.
                    CboDepart.Text = Trim(MainForm.RSS.Item("Department") & "")
                    ' The designation is resolved in three tiers. The first is the operator's own
                    ' DesignationCode.
                    If Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1)) > 0 Then
                        cboPost = conset.FillComboBox1(cboPost, "Select top 1 Designation Name,DesignationCode Code from Designation where isnull(Active,'')<>'N' and DesignationCode=(select top 1 DesignationCode from Operator where Oper_Code=" & Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1)) & ")", MainCon, "", 1)
                        If cboPost.Items.Count > 0 Then cboPost.Text = cboPost.Items.Item(0)
                    End If
                    ' If the first tier found nothing, the next tier takes the most recently
                    ' updated active SalaryMaster row for the operator's Cuscode. If that also
                    ' fails, every active designation is listed alphabetically and the first is
                    ' selected.
                    If cboPost.Items.Count = 0 Then
                        cboPost = conset.FillComboBox1(cboPost, "select DISTINCT Designation Name,DesignationCode Code from Designation where isnull(active,'')<>'N' and DesignationCode=(select Top 1 Designationcode from SalaryMaster where Cuscode=(select top 1 Cuscode From Operator where Oper_Code=" & Val(Trim(Mid(Me.cboStaff.Text, InStr(Trim(cboStaff.Text), "`") + 1))) & ")and isnull(de,'')<>'Y' and isnull(Active,'')<>'N' order by UpDated Desc,UpTime desc) order by Designation", MainCon, "", 1)
                        If cboPost.Items.Count > 0 Then
                            cboPost.Text = cboPost.Items.Item(0)
                        Else
                            cboPost = conset.FillComboBox1(cboPost, "select DISTINCT Designation Name,DesignationCode Code from Designation where isnull(active,'')<>'N' order by Designation", MainCon, "", 1)
                            If cboPost.Items.Count > 0 Then cboPost.Text = cboPost.Items.Item(0)
                        End If
                    End If
                    Dim RSFix As SqlClient.SqlDataReader
                    ' A live, fixed-salary SalaryMaster row for the operator's Cuscode makes the
                    ' form preselect the shift with code 6 in CboType.
                    RSFix = SKDATA("select * from SalaryMaster where Cuscode=(select top 1 Cuscode From Operator where Oper_Code=" & Val(Trim(Mid(Me.cboStaff.Text, InStr(Trim(cboStaff.Text), "`") + 1))) & ") and isnull(de,'')<>'Y' and isnull(Active,'')<>'N' and isnull(Fixed,'')='Y' ", MainCon)
                    If RSFix.Read = True Then
                        ' The reader is closed in both branches before any other command runs on
                        ' MainCon, because an open reader holds the connection.
                        RSFix.Close()
                        CboType = conset.FillComboBox1(CboType, "Select ShiftName Name,ShiftCode Code from Shifts where shiftcode=6 Order by ShiftCode", MainCon, "", 1)
                        If CboType.Items.Count > 0 Then CboType.Text = CboType.Items.Item(0)
                    Else
                        RSFix.Close()
                    End If
                    MainForm.StrSql = New SqlClient.SqlCommand("select * from Customer where cuscode=(select top 1 Cuscode From Operator where Oper_Code=" & Val(Trim(Mid(cboStaff.Text, InStr(Trim(cboStaff.Text), "`") + 1))) & ") ", MainCon)
                    If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
                    MainForm.StrSql.Connection.Open()
                    MainForm.StrSql.ExecuteNonQuery()
                    MainForm.RSS = MainForm.StrSql.ExecuteReader
                    ' Every row from Customer calls .Clear(), which drops both columns and items.
                    ' Only the last matching row's details stay visible, under a 500-wide column
                    ' headed by cusname.
                    With Me.LstAdd
                        .Items.Clear()
                        .Clear()
                        R = 0
                        While MainForm.RSS.Read
                            .Clear()
                            .Columns.Add(IIf(MainForm.RSS.Item("cusname") & "" = "", "", MainForm.RSS.Item("cusname")), 500, HorizontalAlignment.Left)
                            Dim Addr As String = ""
                            ' Appending "" turns a DBNull field into "", so null and blank fields
                            ' are both skipped. The list therefore shows only the address parts
                            ' that have content.
                            Addr = IIf(MainForm.RSS.Item("sof") & "" = "", "", MainForm.RSS.Item("sof"))
                            If Trim(Addr) <> "" Then .Items.Add(Trim(Addr))
                            Addr = ""
                            Addr = IIf(MainForm.RSS.Item("cof") & "" = "", "", MainForm.RSS.Item("cof"))
                            If Trim(Addr) <> "" Then .Items.Add(Trim(Addr))
                            Addr = ""
                            Addr = IIf(MainForm.RSS.Item("doorno") & "" = "", "", MainForm.RSS.Item("doorno"))
                            If Trim(Addr) <> "" Then .Items.Add(Trim(Addr))
                            Addr = ""
                            Addr = IIf(MainForm.RSS.Item("add1") & "" = "", "", MainForm.RSS.Item("add1"))
                            If Trim(Addr) <> "" Then .Items.Add(Trim(Addr))
                            Addr = ""
                            Addr = IIf(MainForm.RSS.Item("add2") & "" = "", "", MainForm.RSS.Item("add2"))
                            If Trim(Addr) <> "" Then .Items.Add(Trim(Addr))
                            Addr = ""
                            Addr = IIf(MainForm.RSS.Item("add3") & "" = "", "", MainForm.RSS.Item("add3"))
                            If Trim(Addr) <> "" Then .Items.Add(Trim(Addr))
                            Addr = ""
                            Addr = IIf(MainForm.RSS.Item("area") & "" = "", "", MainForm.RSS.Item("area"))
                            If Trim(Addr) <> "" Then .Items.Add(Trim(Addr))
                            Addr = ""
                            ' City and pincode share one line, separated by three spaces. Trim
                            ' drops the line when both are empty, and strips the padding when only
                            ' one is present.
                            Addr = IIf(MainForm.RSS.Item("city") & "" = "", "", MainForm.RSS.Item("city")) & "   " & IIf(MainForm.RSS.Item("pincode") & "" = "", "", MainForm.RSS.Item("pincode"))
                            If Trim(Addr) <> "" Then .Items.Add(Trim(Addr))
                            Addr = ""
                            Addr = IIf(MainForm.RSS.Item("phone") & "" = "", "", MainForm.RSS.Item("phone"))
                            If Trim(Addr) <> "" Then .Items.Add(Trim(Addr))
                            Addr = ""
                            Addr = IIf(MainForm.RSS.Item("cell") & "" = "", "", MainForm.RSS.Item("cell"))
                            If Trim(Addr) <> "" Then .Items.Add(Trim(Addr))
                            Addr = ""
                            Addr = IIf(MainForm.RSS.Item("PanNo") & "" = "", "", MainForm.RSS.Item("PanNo"))
                            If Trim(Addr) <> "" Then .Items.Add(Trim(Addr))
                            Addr = ""
                            Addr = IIf(MainForm.RSS.Item("TinNo") & "" = "", "", MainForm.RSS.Item("TinNo"))
                            If Trim(Addr) <> "" Then .Items.Add(Trim(Addr))
                            ' R counts the Customer rows read. If it stays 0, the operator has no
                            ' linked party.
                            R = R + 1
                        End While
                        If R = 0 Then MsgBox("Party Name Invalid")
                    End With
                    ' Every company code except SRR34 gets the date picker set from the server
                    ' clock. The Code table only supplies a row for getdate().
                    If UCase(Trim(compcode)) <> "SRR34" Then
                        Dim RSS As SqlClient.SqlDataReader
                        RSS = SKDATA("select getdate() Dates from Code", MainCon)
                        If RSS.Read = True Then
                            ' The server time is formatted to a string and then assigned back to
                            ' the DateTimePicker's Value.
                            DtpDate.Value = Format(RSS.Item("Dates"), "dd/MMM/yyyy hh:mm tt")
                        End If
                    End If
                    ' Focus moves to the designation combo only after a successful load. Both
                    ' invalid paths return focus to the staff combo instead.
                    cboPost.Focus()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' This runs whenever focus leaves the staff combo, whether or not Enter was pressed.
    ''' </summary>
    Private Sub cboStaff_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboStaff.Leave
        BackColorSk(sender, 0)
    End Sub
End Class
