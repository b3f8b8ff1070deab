' Drives the staff picker on the attendance form. Hover and leave events on the command buttons
' call SKimage with state 1 or 0, and the staff combo calls BackColorSk with 1 on enter and 0 on
' leave. F1 in the staff combo fills it with operators that are not deleted or retired. Return
' reads the operator code from the staff text and fills the department, designation, shift,
' address list and date. Every query runs on MainCon through the shared MainForm.StrSql and
' MainForm.RSS, and the connection is closed and reopened before each command.
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid

Partial Public Class FrmAttendanceTran
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Hover passes state 1 and the matching MouseLeave handler passes 0, so each button's image
    ''' follows the pointer in and out.
    ''' </summary>
    Private Sub CmdExit_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdExit.MouseHover
        SKimage(sender, 1)
    End Sub

    Private Sub CmdSave_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdSave.MouseHover
        SKimage(sender, 1)
    End Sub

    Private Sub CmdView_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdView.MouseHover
        SKimage(sender, 1)
    End Sub

    Private Sub CmdDelete_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdDelete.MouseLeave
        SKimage(sender, 0)
    End Sub

    Private Sub CmdEdit_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdEdit.MouseLeave
        SKimage(sender, 0)
    End Sub

    Private Sub CmdExit_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdExit.MouseLeave
        SKimage(sender, 0)
    End Sub

    Private Sub CmdSave_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdSave.MouseLeave
        SKimage(sender, 0)
    End Sub

    Private Sub CmdView_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdView.MouseLeave
        SKimage(sender, 0)
    End Sub

    ''' <summary>
    ''' Paired with cboStaff_Leave, which passes 0 to undo this highlight.
    ''' </summary>
    Private Sub cboStaff_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboStaff.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub cboStaff_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboStaff.KeyDown
        If e.KeyCode = Keys.F1 Then
            ' A blank or "ALL" branch lists every operator. Otherwise the branch code is the
            ' number after the first backtick, for example "Main`3" gives 3. Text with no backtick
            ' makes InStr return 0, so Mid reads the whole text and Val of a name is usually 0.
            If Trim(CboBranch1.Text) = "" Or Trim(CboBranch1.Text) = "ALL" Then
                cboStaff = conset.FillComboBox1(cboStaff, "select OperName Name,Oper_Code Code from Operator where isnull(de,'')<>'Y' and isnull(Retd,'')<>'Y'  order by OperName", MainCon, "", 1)
            Else
                ' Limits the list to operators with a posting in that branch that has no EndDate
                ' and is not deleted.
                cboStaff = conset.FillComboBox1(cboStaff, "select OperName Name,Oper_Code Code from Operator where isnull(de,'')<>'Y'  and isnull(Retd,'')<>'Y' and Oper_Code in(Select Oper_Code from OperDepartMent where Branch in(" & Val(Trim(Mid(CboBranch1.Text, InStr(Trim(CboBranch1.Text), "`") + 1))) & ")  and isnull(EndDate,'')='' and isnull(De,'')<>'Y' )  order by OperName", MainCon, "", 1)
            End If
            If cboStaff.Items.Count > 0 Then cboStaff.Text = cboStaff.Items(0)
        ElseIf e.KeyCode = Keys.Return Then
            ' Uses the same backtick rule as the branch: "Ravi`12" resolves to operator 12. A zero
            ' result stops the lookup before any query runs.
            If Val(Trim(Mid(cboStaff.Text, InStr(Trim(cboStaff.Text), "`") + 1))) = 0 Then MsgBox("Operator Name Invalid") : cboStaff.Focus() : Exit Sub
            MainForm.StrSql = New SqlCommand("select (select top 1 Department from Department where Departmentcode=M.DepartmentCode) Department,* from Operator M  where Oper_Code=" & Val(Trim(Mid(cboStaff.Text, InStr(Trim(cboStaff.Text), "`") + 1))), MainCon)
            ' State is nonzero when the connection is open and counts as True, so an open
            ' connection is closed before Open is called again.
            If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
            MainForm.StrSql.Connection.Open()
            MainForm.StrSql.ExecuteNonQuery()
            MainForm.RSS = MainForm.StrSql.ExecuteReader
            If MainForm.RSS.Read = False Then MsgBox("Operator Name Invalid") : cboStaff.Focus() : Exit Sub
            ' The department name comes from a subquery. A null name is concatenated with "" so
            ' the combo gets an empty string.
            CboDepart.Text = Trim(MainForm.RSS("Department") & "")
            If Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1)) > 0 Then
                ' Designation is tried in this order: the operator's own active designation first.
                cboPost = conset.FillComboBox1(cboPost, "Select top 1 Designation Name,DesignationCode Code from Designation where isnull(Active,'')<>'N' and DesignationCode=(select top 1 DesignationCode from Operator where Oper_Code=" & Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1)) & ")", MainCon, "", 1)
                If cboPost.Items.Count > 0 Then cboPost.Text = cboPost.Items(0)

            End If
            ' Second choice is the designation on the operator's most recent active salary record,
            ' ordered by UpDated and then UpTime. The last fallback lists every active
            ' designation.
            If cboPost.Items.Count = 0 Then
                cboPost = conset.FillComboBox1(cboPost, "select DISTINCT Designation Name,DesignationCode Code from Designation where isnull(active,'')<>'N' and DesignationCode=(select Top 1 Designationcode from SalaryMaster where Cuscode=(select top 1 Cuscode From Operator where Oper_Code=" & Val(Trim(Mid(cboStaff.Text, InStr(Trim(cboStaff.Text), "`") + 1))) & ")and isnull(de,'')<>'Y' and isnull(Active,'')<>'N' order by UpDated Desc,UpTime desc) order by Designation", MainCon, "", 1)
                If cboPost.Items.Count > 0 Then
                    cboPost.Text = cboPost.Items(0)
                Else
                    cboPost = conset.FillComboBox1(cboPost, "select DISTINCT Designation Name,DesignationCode Code from Designation where isnull(active,'')<>'N' order by Designation", MainCon, "", 1)
                    If cboPost.Items.Count > 0 Then cboPost.Text = cboPost.Items(0)
                End If
            End If
            ' An active, non-deleted salary record marked Fixed='Y' for the operator's Cuscode
            ' forces the shift combo to shift code 6. Otherwise the shift is left as it was. Rs is
            ' closed on both paths because it is reused below.
            Dim Rs As SqlClient.SqlDataReader = conset.SKDATA("select * from SalaryMaster where Cuscode=(select top 1 Cuscode From Operator where Oper_Code=" & Val(Trim(Mid(cboStaff.Text, InStr(Trim(cboStaff.Text), "`") + 1))) & ") and isnull(de,'')<>'Y' and isnull(Active,'')<>'N' and isnull(Fixed,'')='Y' ", MainCon)
            If Rs.Read = True Then
                Rs.Close()
                CboShift = conset.FillComboBox1(CboShift, "Select ShiftName Name,ShiftCode Code from Shifts where shiftcode=6 Order by ShiftCode", MainCon, "", 1)
                If CboShift.Items.Count > 0 Then CboShift.Text = CboShift.Items(0)
            Else
                Rs.Close()
            End If
            ' Looks up the Customer row linked through Operator.Cuscode to build the address list.
            MainForm.StrSql = New SqlCommand("select * from Customer where cuscode=(select top 1 Cuscode From Operator where Oper_Code=" & Val(Trim(Mid(cboStaff.Text, InStr(Trim(cboStaff.Text), "`") + 1))) & ") ", MainCon)
            If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
            MainForm.StrSql.Connection.Open()
            MainForm.StrSql.ExecuteNonQuery()
            MainForm.RSS = MainForm.StrSql.ExecuteReader
            Dim objList As ListView
            objList = LstAdd
            objList.Items.Clear()
            ' Clear removes the columns as well as the items, so the list is rebuilt from scratch.
            objList.Clear()

            R = 0
            Dim S As String
            Do While MainForm.RSS.Read = True
                ' The list is cleared again on each row, so if several rows match only the last
                ' one is shown. Its cusname becomes the single 500-pixel column header.
                objList.Clear()
                objList.Columns.Add(IIf(MainForm.RSS("cusname") & "" = "", "", MainForm.RSS("cusname")), 500, HorizontalAlignment.Left)

                ' Each field is added only if it is non-blank after trimming, so null and empty
                ' columns leave no gaps.
                S = "" : S = IIf(MainForm.RSS("sof") & "" = "", "", MainForm.RSS("sof"))
                If Trim(S) <> "" Then objList.Items.Add(Trim(S))

                S = "" : S = IIf(MainForm.RSS("cof") & "" = "", "", MainForm.RSS("cof"))
                If Trim(S) <> "" Then objList.Items.Add(Trim(S))

                S = "" : S = IIf(MainForm.RSS("doorno") & "" = "", "", MainForm.RSS("doorno"))
                If Trim(S) <> "" Then objList.Items.Add(Trim(S))

                S = "" : S = IIf(MainForm.RSS("add1") & "" = "", "", MainForm.RSS("add1"))
                If Trim(S) <> "" Then objList.Items.Add(Trim(S))

                S = "" : S = IIf(MainForm.RSS("add2") & "" = "", "", MainForm.RSS("add2"))
                If Trim(S) <> "" Then objList.Items.Add(Trim(S))

                S = "" : S = IIf(MainForm.RSS("add3") & "" = "", "", MainForm.RSS("add3"))
                If Trim(S) <> "" Then objList.Items.Add(Trim(S))

                S = "" : S = IIf(MainForm.RSS("area") & "" = "", "", MainForm.RSS("area"))
                If Trim(S) <> "" Then objList.Items.Add(Trim(S))

                ' City and pincode share one line separated by three spaces. If both are empty the
                ' trimmed text is "" and the line is skipped; if only one is present the spaces
                ' are trimmed away.
                S = "" : S = IIf(MainForm.RSS("city") & "" = "", "", MainForm.RSS("city")) & "   " & IIf(MainForm.RSS("pincode") & "" = "", "", MainForm.RSS("pincode"))
                If Trim(S) <> "" Then objList.Items.Add(Trim(S))

                S = "" : S = IIf(MainForm.RSS("phone") & "" = "", "", MainForm.RSS("phone"))
                If Trim(S) <> "" Then objList.Items.Add(Trim(S))

                S = "" : S = IIf(MainForm.RSS("cell") & "" = "", "", MainForm.RSS("cell"))
                If Trim(S) <> "" Then objList.Items.Add(Trim(S))

                S = "" : S = IIf(MainForm.RSS("PanNo") & "" = "", "", MainForm.RSS("PanNo"))
                If Trim(S) <> "" Then objList.Items.Add(Trim(S))

                S = "" : S = IIf(MainForm.RSS("TinNo") & "" = "", "", MainForm.RSS("TinNo"))
                If Trim(S) <> "" Then objList.Items.Add(Trim(S))

                ' R counts the matched customer rows. A count of zero reports an invalid party,
                ' but the department, post and shift filled above stay in place.
                R += 1
            Loop
            If R = 0 Then MsgBox("Party Name Invalid")
            objList = Nothing

            ' For these three company codes the date is left untouched. For any other code DtpDate
            ' is set to the server's getdate(). The value is formatted to minutes before it is
            ' assigned, so the seconds are dropped.
            If UCase(Trim(compcode)) = "SRR34" Or UCase(Trim(compcode)) = "SRRM0" Or UCase(Trim(compcode)) = "SRRD2" Then
            Else
                Rs = conset.SKDATA("select getdate() Dates from Code", MainCon)
                If Rs.Read = True Then DtpDate.Value = Format(Rs("Dates"), "dd/MMM/yyyy hh:mm tt")
            End If
            ' Focus moves to the designation combo for the next entry.
            cboPost.Focus()
        End If
    End Sub

    Private Sub cboStaff_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboStaff.Leave
        BackColorSk(sender, 0)
    End Sub

End Class
