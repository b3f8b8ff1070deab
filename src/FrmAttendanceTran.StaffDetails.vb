' Fills the attendance form's staff details when a staff entry is picked, using the numeric code
' after the backtick in the combo text. The handler fills the department, designation, shift and
' address controls from the Operator, Designation, SalaryMaster and Customer tables. Queries go
' over MainCon and share MainForm.StrSql and MainForm.RSS, so the connection is closed and
' reopened before each command. The post combo reloads its list on F1 and checks the entry on
' Enter. A timer ends the application once MainForm's from date is later than its to date.
Imports System.Data.SqlClient
Imports System.Object
Imports System.Drawing.Color

Partial Public Class FrmAttendanceTran
    Inherits System.Windows.Forms.Form

    Private Sub cboStaff_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboStaff.SelectedIndexChanged
        Dim DbRs As SqlDataReader
        ' Combo text is expected as "Name`Code". For "Ravi`12", InStr gives 5, Mid from 6 gives
        ' "12" and Val gives 12. Without a backtick InStr returns 0, so Mid starts at 1 and Val of
        ' "Ravi" is 0, and the handler exits here.
        If Val(Trim(Mid(cboStaff.Text, InStr(Trim(cboStaff.Text), "`") + 1))) = 0 Then Exit Sub
        MainForm.StrSql = New SqlCommand("select (select top 1 Department from Department where Departmentcode=M.DepartmentCode) Department,* from Operator M where Oper_Code=" & Val(Trim(Mid(cboStaff.Text, InStr(Trim(cboStaff.Text), "`") + 1))) & "", MainCon)
        ' State is nonzero for any state but Closed, so an open connection is closed first and the
        ' Open below does not fail on it.
        If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
        MainForm.StrSql.Connection.Open()
        MainForm.StrSql.ExecuteNonQuery()
        MainForm.RSS = MainForm.StrSql.ExecuteReader
        ' If no operator matches, every detail control keeps its previous value.
        If MainForm.RSS.Read = False Then
        Else
            ' Appending "" turns a DBNull department into an empty string before Trim.
            CboDepart.Text = Trim(MainForm.RSS("Department") & "")
            ' The designation is tried in three steps. First comes the operator's own active
            ' DesignationCode. If that yields no items, the next step uses the latest SalaryMaster
            ' designation. The last step lists every active designation.
            cboPost = FillComboBox1(cboPost, "Select top 1 Designation Name,DesignationCode Code from Designation where isnull(Active,'')<>'N' and DesignationCode=(select top 1 DesignationCode from Operator where Oper_Code=" & Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1)) & ")", MainCon, "", 1)
            If cboPost.Items.Count > 0 Then cboPost.Text = cboPost.Items.Item(0)
            If cboPost.Items.Count <= 0 Then
                ' The latest row is chosen by UpDated, then UpTime, both descending. Rows with de
                ' = 'Y' or Active = 'N' are skipped.
                cboPost = FillComboBox1(cboPost, "select DISTINCT Designation Name,DesignationCode Code from Designation where isnull(active,'')<>'N' and DesignationCode=(select Top 1 Designationcode from SalaryMaster where Cuscode=(select top 1 Cuscode From Operator where Oper_Code=" & Val(Trim(Mid(cboStaff.Text, InStr(Trim(cboStaff.Text), "`") + 1))) & ")and isnull(de,'')<>'Y' and isnull(Active,'')<>'N' order by UpDated Desc,UpTime desc) order by Designation", MainCon, "", 1)
                If cboPost.Items.Count > 0 Then
                    cboPost.Text = cboPost.Items.Item(0)
                Else
                    cboPost = FillComboBox1(cboPost, "select DISTINCT Designation Name,DesignationCode Code from Designation where isnull(active,'')<>'N' order by Designation", MainCon, "", 1)
                    If cboPost.Items.Count > 0 Then cboPost.Text = cboPost.Items.Item(0)
                End If


            End If
            ' An active SalaryMaster row with Fixed = 'Y' forces the shift combo to shift code 6.
            ' Otherwise the shift combo is left as it was. The reader is closed in both branches.
            DbRs = SKDATA("select * from SalaryMaster where Cuscode=(select top 1 Cuscode From Operator where Oper_Code=" & Val(Trim(Mid(cboStaff.Text, InStr(Trim(cboStaff.Text), "`") + 1))) & ") and isnull(de,'')<>'Y' and isnull(Active,'')<>'N' and isnull(Fixed,'')='Y' ", MainCon)
            If DbRs.Read = True Then
                DbRs.Close()
                CboShift = FillComboBox1(CboShift, "Select ShiftName Name,ShiftCode Code from Shifts where shiftcode=6 Order by ShiftCode", MainCon, "", 1)
                If CboShift.Items.Count > 0 Then CboShift.Text = CboShift.Items.Item(0)
            Else
                DbRs.Close()
            End If
            MainForm.StrSql = New SqlCommand("select * from Customer where cuscode=(select top 1 Cuscode From Operator where Oper_Code=" & Val(Trim(Mid(cboStaff.Text, InStr(Trim(cboStaff.Text), "`") + 1))) & ") ", MainCon)
            If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
            MainForm.StrSql.Connection.Open()
            MainForm.StrSql.ExecuteNonQuery()
            MainForm.RSS = MainForm.StrSql.ExecuteReader
            ' LstAdd gets one 500-wide column headed by the customer name, then one item per
            ' non-blank field in a fixed order. Because .Clear runs on every pass, only the last
            ' matching customer row stays shown. R counts the rows read.
            With LstAdd
                .Items.Clear()
                .Clear()
                Dim ad As String




                R = 0
                While MainForm.RSS.Read
                    .Clear()
                    .Columns.Add(IIf(MainForm.RSS("cusname") & "" = "", "", MainForm.RSS("cusname")), 500, HorizontalAlignment.Left)

                    ad = ""
                    ad = IIf(MainForm.RSS("sof") & "" = "", "", MainForm.RSS("sof"))
                    If Not Trim(ad) = "" Then .Items.Add(Trim(ad))
                    ad = ""
                    ad = IIf(MainForm.RSS("cof") & "" = "", "", MainForm.RSS("cof"))
                    If Not Trim(ad) = "" Then .Items.Add(Trim(ad))
                    ad = ""
                    ad = IIf(MainForm.RSS("doorno") & "" = "", "", MainForm.RSS("doorno"))
                    If Not Trim(ad) = "" Then .Items.Add(Trim(ad))
                    ad = ""
                    ad = IIf(MainForm.RSS("add1") & "" = "", "", MainForm.RSS("add1"))
                    If Not Trim(ad) = "" Then .Items.Add(Trim(ad))
                    ad = ""
                    ad = IIf(MainForm.RSS("add2") & "" = "", "", MainForm.RSS("add2"))
                    If Not Trim(ad) = "" Then .Items.Add(Trim(ad))
                    ad = ""
                    ad = IIf(MainForm.RSS("add3") & "" = "", "", MainForm.RSS("add3"))
                    If Not Trim(ad) = "" Then .Items.Add(Trim(ad))
                    ad = ""
                    ad = IIf(MainForm.RSS("area") & "" = "", "", MainForm.RSS("area"))
                    If Not Trim(ad) = "" Then .Items.Add(Trim(ad))
                    ad = ""
                    ' City and pincode share one line with three spaces between them. If only one
                    ' is present, Trim drops the padding; if both are blank, the line is skipped.
                    ad = IIf(MainForm.RSS("city") & "" = "", "", MainForm.RSS("city")) & "   " & IIf(MainForm.RSS("pincode") & "" = "", "", MainForm.RSS("pincode"))
                    If Not Trim(ad) = "" Then .Items.Add(Trim(ad))
                    ad = ""
                    ad = IIf(MainForm.RSS("phone") & "" = "", "", MainForm.RSS("phone"))
                    If Not Trim(ad) = "" Then .Items.Add(Trim(ad))
                    ad = ""
                    ad = IIf(MainForm.RSS("cell") & "" = "", "", MainForm.RSS("cell"))
                    If Not Trim(ad) = "" Then .Items.Add(Trim(ad))
                    ad = ""
                    ad = IIf(MainForm.RSS("PanNo") & "" = "", "", MainForm.RSS("PanNo"))
                    If Not Trim(ad) = "" Then .Items.Add(Trim(ad))
                    ad = ""
                    ad = IIf(MainForm.RSS("TinNo") & "" = "", "", MainForm.RSS("TinNo"))
                    If Not Trim(ad) = "" Then .Items.Add(Trim(ad))
                    R = R + 1
                End While
            End With
            ' For these three company codes the date picker keeps its value. Any other code sets
            ' it from the server's getdate, read through the Code table.
            If Trim(UCase(compcode)) = "SRR34" Or Trim(UCase(compcode)) = "SRRM0" Or Trim(UCase(compcode)) = "SRRD2" Then
            Else
                DbRs = SKDATA("select getdate() Dates from Code", MainCon)
                If DbRs.Read = True Then DtpDate.Value = Format(DbRs("Dates"), "dd/MMM/yyyy hh:mm tt")
            End If
        End If
    End Sub

    Private Sub cboPost_Enter(sender As Object, e As System.EventArgs) Handles cboPost.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' F1 replaces the list with every active designation and drops the staff-specific narrowing.
    ''' Enter moves to CboInOut only when the part after the backtick gives a nonzero Val, so a
    ''' plain name with no code is refused.
    ''' </summary>
    Private Sub cboPost_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles cboPost.KeyDown
        If e.KeyCode = Keys.F1 Then
            cboPost = FillComboBox1(cboPost, "select DISTINCT Designation Name,DesignationCode Code from Designation where isnull(active,'')<>'N' order by Designation", MainCon, "", 1)
            If cboPost.Items.Count > 0 Then cboPost.Text = cboPost.Items.Item(0)
            Exit Sub
        ElseIf e.KeyCode = Keys.Enter Then
            If Val(Trim(Mid(cboPost.Text, InStr(Trim(cboPost.Text), "`") + 1))) = 0 Then
                MsgBox("Invalid Post")
                Exit Sub
            Else
                CboInOut.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' The timer is disabled before the message box. This stops later ticks from raising more boxes
    ''' while it waits. End then ends the whole application, not only this form.
    ''' </summary>
    Private Sub SKTimer_Tick(sender As System.Object, e As System.EventArgs) Handles SKTimer.Tick
        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then
            SKTimer.Enabled = False
            MsgBox("License Expired")
            End
        End If
    End Sub

End Class
