' Handles keys on the staff combo box: F1 fills it with operators that are not deleted or retired,
' limited to one branch when a branch is chosen. Enter reads the operator code that follows the
' backtick in the combo text and uses it to load the photo, department, designation, a fixed shift
' when one applies, and the address lines into the form. Operator and customer rows go through the
' shared command and reader on MainForm, so the connection is closed and reopened before each of
' those queries. Leaving the combo box resets its colour through BackColorSk.
Imports System.Data.sqlclient
Imports C1.Win.C1FlexGrid
Imports System.IO
Partial Public Class FrmStaffPermission
    Inherits System.Windows.Forms.Form

    Private Sub cboStaff_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboStaff.KeyDown
        If e.KeyCode = Keys.F1 Then
            ' A blank branch or "ALL" means no branch filter.
            If Trim(CboBranch1.Text) = "" Or Trim(CboBranch1.Text) = "ALL" Then
                cboStaff = FillComboBox1(cboStaff, "select OperName Name,Oper_Code Code from Operator where isnull(de,'')<>'Y' and isnull(Retd,'')<>'Y'  order by OperName", MainCon, "", 1)
            Else
                ' The branch code is the number after the backtick, so "MAIN`3" gives 3. Only
                ' operators with a department assignment in that branch that has no EndDate and is
                ' not deleted are listed.
                cboStaff = FillComboBox1(cboStaff, "select OperName Name,Oper_Code Code from Operator where isnull(de,'')<>'Y'  and isnull(Retd,'')<>'Y' and Oper_Code in(Select Oper_Code from OperDepartMent where Branch in(" & Val(Trim(Mid(Trim(CboBranch1.Text), InStr(Trim(CboBranch1.Text), "`") + 1))) & ")  and isnull(EndDate,'')='' and isnull(De,'')<>'Y' )  order by OperName", MainCon, "", 1)
            End If
            ' Selects the first operator so the combo box never shows stale text after a reload.
            If cboStaff.Items.Count > 0 Then cboStaff.Text = (cboStaff.Items.Item(0))
            Exit Sub
        ElseIf e.KeyCode = Keys.Enter Then
            ' Shows the default picture first so an earlier operator's photo never stays on screen
            ' if the checks below stop early.
            PhotoPictureEmp.Load(SKCurDir & "\sksun.jpg")
            PictPath = SKPARAMCONTROL("OPERPICTPATH", "PARAMTEXT")
            ' Text such as "RAVI`12" gives code 12. Text without a numeric part after a backtick
            ' gives 0 and is rejected.
            If Val(Trim(Mid(cboStaff.Text, InStr(Trim(cboStaff.Text), "`") + 1))) = 0 Then
                MsgBox("Operator Name Invalid")
                cboStaff.Focus()
                Exit Sub
            End If
            '*********To fetch Operator Information
            MainForm.StrSql = New SqlCommand("select (select top 1 Department from Department where Departmentcode=M.DepartmentCode) Department,* from Operator M  where Oper_Code=" & Val(Trim(Mid(cboStaff.Text, InStr(Trim(cboStaff.Text), "`") + 1))), MainCon)
            ' A State other than Closed converts to True, so an open connection is closed before
            ' Open is called again.
            If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
            MainForm.StrSql.Connection.Open()
            MainForm.StrSql.ExecuteNonQuery()
            MainForm.RSS = MainForm.StrSql.ExecuteReader
            ' No Operator row for the code means the selection is rejected before any field is
            ' filled.
            If MainForm.RSS.Read = False Then
                MsgBox("Operator Name Invalid")
                cboStaff.Focus()
                Exit Sub
            End If

            '*******To Display the image from the respective Path
            If MainForm.RSS.Item("pictpath") IsNot DBNull.Value Then
                ' The pictpath column holds only a file name. It is joined to the folder stored in
                ' the OPERPICTPATH parameter.
                PictSavname = MainForm.RSS.Item("pictpath")
                ' Dir returns an empty string when the file is missing, so the default picture is
                ' used instead.
                If Dir(Trim(PictPath) + "\" + PictSavname) <> "" Then
                    PhotoPictureEmp.Load(Trim(PictPath) + "\" + PictSavname)
                Else
                    PhotoPictureEmp.Load(SKCurDir & "\sksun.jpg")
                End If
            Else
                PhotoPictureEmp.Load(SKCurDir & "\sksun.jpg")
            End If

            '**********To show the Department Assigned To The OPerator
            CboDepart.Text = Trim(MainForm.RSS.Item("Department") & "")
            If Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1)) > 0 Then
                ' The first choice is the active designation stored on the Operator row itself.
                cboPost = FillComboBox1(cboPost, "Select top 1 Designation Name,DesignationCode Code from Designation where isnull(Active,'')<>'N' and DesignationCode=(select top 1 DesignationCode from Operator where Oper_Code=" & Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1)) & ")", MainCon, "", 1)
                If cboPost.Items.Count > 0 Then cboPost.Text = (cboPost.Items.Item(0))
            End If
            ' Fallbacks in order: the designation on the latest active salary record (newest
            ' UpDated, then UpTime), then the full list of active designations.
            If cboPost.Items.Count = 0 Then
                cboPost = FillComboBox1(cboPost, "select DISTINCT Designation Name,DesignationCode Code from Designation where isnull(active,'')<>'N' and DesignationCode=(select Top 1 Designationcode from SalaryMaster where Cuscode=(select top 1 Cuscode From Operator where Oper_Code=" & Val(Trim(Mid(cboStaff.Text, InStr(Trim(cboStaff.Text), "`") + 1))) & ")and isnull(de,'')<>'Y' and isnull(Active,'')<>'N' order by UpDated Desc,UpTime desc) order by Designation", MainCon, "", 1)
                If cboPost.Items.Count > 0 Then
                    cboPost.Text = (cboPost.Items.Item(0))
                Else
                    cboPost = FillComboBox1(cboPost, "select DISTINCT Designation Name,DesignationCode Code from Designation where isnull(active,'')<>'N' order by Designation", MainCon, "", 1)
                    If cboPost.Items.Count > 0 Then cboPost.Text = (cboPost.Items.Item(0))
                End If
            End If
            ' An active, undeleted salary record marked Fixed='Y' means the shift combo box is set
            ' to the shift with code 6.
            Dim RSFix As SqlDataReader = SKDATA("select * from SalaryMaster where Cuscode=(select top 1 Cuscode From Operator where Oper_Code=" & Val(Trim(Mid(cboStaff.Text, InStr(Trim(cboStaff.Text), "`") + 1))) & ") and isnull(de,'')<>'Y' and isnull(Active,'')<>'N' and isnull(Fixed,'')='Y' ", MainCon)
            If RSFix.Read Then
                ' The reader is closed in both branches so it is not left open on the connection.
                RSFix.Close()
                CboType = FillComboBox1(CboType, "Select ShiftName Name,ShiftCode Code from Shifts where shiftcode=6 Order by ShiftCode", MainCon, "", 1)
                If CboType.Items.Count > 0 Then CboType.Text = (CboType.Items.Item(0))
            Else
                RSFix.Close()
            End If


            '******To Display the respective details  Information
            MainForm.StrSql = New SqlCommand("select * from Customer where cuscode=(select top 1 Cuscode From Operator where Oper_Code=" & Val(Trim(Mid(cboStaff.Text, InStr(Trim(cboStaff.Text), "`") + 1))) & ") ", MainCon)
            ' The customer row is found through the Cuscode on the operator's record.
            If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
            MainForm.StrSql.Connection.Open()
            MainForm.StrSql.ExecuteNonQuery()
            MainForm.RSS = MainForm.StrSql.ExecuteReader
            With LstAdd
                .Items.Clear()
                ' Clear removes the columns as well as the items, so the header is rebuilt from
                ' the row that is read.
                .Clear()
                R = 0
                Do While MainForm.RSS.Read = True
                    ' Clearing again on each row means that if more than one row comes back, only
                    ' the last one stays in the list.
                    .Clear()
                    ' The customer name becomes the single column header, 500 pixels wide.
                    .Columns.Add(IIf(MainForm.RSS.Item("cusname") & "" = "", "", MainForm.RSS.Item("cusname")), 500, HorizontalAlignment.Left)
                    Dim STR As String

                    STR = ""
                    ' Each field is added as its own line only when it is not blank after
                    ' trimming, so missing parts of the address leave no empty lines.
                    STR = (IIf((MainForm.RSS.Item("sof") & "") = "", "", MainForm.RSS.Item("sof")))
                    If Trim(STR) <> "" Then .Items.Add(Trim(STR))

                    STR = ""
                    STR = (IIf((MainForm.RSS.Item("cof") & "") = "", "", MainForm.RSS.Item("cof")))
                    If Trim(STR) <> "" Then .Items.Add(Trim(STR))

                    STR = ""
                    STR = (IIf((MainForm.RSS.Item("doorno") & "") = "", "", MainForm.RSS.Item("doorno")))
                    If Trim(STR) <> "" Then .Items.Add(Trim(STR))

                    STR = ""
                    STR = (IIf((MainForm.RSS.Item("add1") & "") = "", "", MainForm.RSS.Item("add1")))
                    If Trim(STR) <> "" Then .Items.Add(Trim(STR))

                    STR = ""
                    STR = (IIf((MainForm.RSS.Item("add2") & "") = "", "", MainForm.RSS.Item("add2")))
                    If Trim(STR) <> "" Then .Items.Add(Trim(STR))

                    STR = ""
                    STR = (IIf((MainForm.RSS.Item("add3") & "") = "", "", MainForm.RSS.Item("add3")))
                    If Trim(STR) <> "" Then .Items.Add(Trim(STR))

                    STR = ""
                    STR = (IIf((MainForm.RSS.Item("area") & "") = "", "", MainForm.RSS.Item("area")))
                    If Trim(STR) <> "" Then .Items.Add(Trim(STR))

                    STR = ""
                    ' City and pincode share one line. When both are empty the three spaces trim
                    ' to nothing and the line is skipped.
                    STR = ((IIf((MainForm.RSS.Item("city") & "") = "", "", MainForm.RSS.Item("city"))) & "   " & (IIf((MainForm.RSS.Item("pincode") & "") = "", "", MainForm.RSS.Item("pincode"))))
                    If Trim(STR) <> "" Then .Items.Add(Trim(STR))

                    STR = ""
                    STR = (IIf((MainForm.RSS.Item("phone") & "") = "", "", MainForm.RSS.Item("phone")))
                    If Trim(STR) <> "" Then .Items.Add(Trim(STR))

                    STR = ""
                    STR = (IIf((MainForm.RSS.Item("cell") & "") = "", "", MainForm.RSS.Item("cell")))
                    If Trim(STR) <> "" Then .Items.Add(Trim(STR))

                    STR = ""
                    STR = (IIf((MainForm.RSS.Item("PanNo") & "") = "", "", MainForm.RSS.Item("PanNo")))
                    If Trim(STR) <> "" Then .Items.Add(Trim(STR))

                    STR = ""
                    STR = (IIf((MainForm.RSS.Item("TinNo") & "") = "", "", MainForm.RSS.Item("TinNo")))
                    If Trim(STR) <> "" Then .Items.Add(Trim(STR))

                    R = R + 1
                Loop
                ' R counts the rows read. Zero means the operator has no matching customer record.
                If R = 0 Then MsgBox("Party Name Invalid")
            End With
            ' For company code SRR34 the date is left as it is. For any other company it is set to
            ' the database server's current time.
            If UCase(Trim(compcode)) <> "SRR34" Then
                Dim RS As SqlDataReader = SKDATA("select getdate() Dates from Code", MainCon)
                If RS.Read Then
                    DtpDate.Value = Format(RS.Item("Dates"), "dd/MMM/yyyy hh:mm tt")
                End If
                RS.Close()
            End If


            ' Focus moves on to the designation combo box once the operator's details are loaded.
            cboPost.Focus()
        End If
    End Sub


    Private Sub cboStaff_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboStaff.Leave
        ' Resets the combo box colour when focus leaves it.
        BackColorSk(sender, 0)
    End Sub

End Class
