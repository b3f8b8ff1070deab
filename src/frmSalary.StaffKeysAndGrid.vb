' Handles the salary form's staff combo and its grid. Pressing Enter on the staff combo turns the
' combo text into an operator code and loads that operator's photo. It then copies the highest-Rno
' salary row into the form's text boxes and fills the party and designation combos from related
' tables. The grid handlers keep TxtCredit equal to the sum of column 6 over the data rows, and
' clicking a row shows the customer name for the code in column 8. Every query runs through
' MainCon and the shared StrSql/RSS members on MainForm, so each step replaces the previous
' command and reader.
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.SqlClient.SqlConnection

Partial Public Class frmSalary
    Inherits System.Windows.Forms.Form

    Private Sub cboStaff_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboStaff.KeyDown
        Dim FileName As String
        ' F1 reloads the combo with operators whose de and Retd flags are not 'Y', sorted by name,
        ' and selects the first one.
        If e.KeyCode = Keys.F1 Then
            cboStaff = FillComboBox1(cboStaff, "select OperName Name,Oper_Code Code from Operator where isnull(de,'')<>'Y' and isnull(Retd,'')<>'Y' order by OperName", MainCon, "", 1)
            If cboStaff.Items.Count > 0 Then cboStaff.Text = cboStaff.Items(0)
        ElseIf e.KeyCode = Keys.Return Then
            ' The operator code is the text after the backtick, e.g. "Ravi `12" gives Val("12") =
            ' 12. Without a backtick InStr returns 0, so Mid reads the whole text and Val of a
            ' name gives 0, which is rejected here.
            If Val(Trim(Mid(cboStaff.Text, InStr(Trim(cboStaff.Text), "`") + 1))) = 0 Then
                MsgBox("Operator Name Invalid") : cboStaff.Focus() : Exit Sub
            End If
            ' The default picture is shown before any lookup, so a failed lookup never leaves the
            ' previous operator's photo on screen.
            PhotoPictureEmp.Load(SKCurDir & "\lantalor.jpg")
            ' No operator data is read unless a picture folder is set; otherwise VfrmSalary is set
            ' to False and the form closes.
            If Trim(TxtPictPath.Text) = "" Then MsgBox("Operator Picture Path Set in Controls") : VfrmSalary = False : Me.Close() : Exit Sub
            My.Forms.MainForm.StrSql = New SqlCommand("select * from Operator where Oper_Code=" & Val(Trim(Mid(cboStaff.Text, InStr(Trim(cboStaff.Text), "`") + 1))), MainCon)
            ' A connection that is not Closed is closed first, because
            ' SqlConnection.Open throws on a connection that is already open.
            If My.Forms.MainForm.StrSql.Connection.State <> ConnectionState.Closed Then My.Forms.MainForm.StrSql.Connection.Close()
            My.Forms.MainForm.StrSql.Connection.Open()
            My.Forms.MainForm.StrSql.ExecuteNonQuery()
            My.Forms.MainForm.RSS = My.Forms.MainForm.StrSql.ExecuteReader
            If Not My.Forms.MainForm.RSS.Read Then MsgBox("Operator Name Invalid") : cboStaff.Focus() : Exit Sub
            PhotoPictureEmp.Load(SKCurDir & "\lantalor.jpg")
            ' pictpath is checked for DBNull before it goes into a String, which would fail on a
            ' null value.
            If My.Forms.MainForm.RSS("pictpath") IsNot DBNull.Value Then
                FileName = My.Forms.MainForm.RSS("pictpath")
                ' Dir returns an empty string when the file is missing, so the default picture is
                ' used instead.
                If Dir(Trim(TxtPictPath.Text) + "\" + FileName) <> "" Then
                    PhotoPictureEmp.Load(Trim(TxtPictPath.Text) + "\" + FileName)
                Else
                    PhotoPictureEmp.Load(SKCurDir & "\lantalor.jpg")
                End If
            Else
                PhotoPictureEmp.Load(SKCurDir & "\lantalor.jpg")
            End If
            ' Sorting by Rno descending makes the first Read return the salary row with the
            ' highest Rno that is not flagged De = 'Y'.
            My.Forms.MainForm.StrSql = New SqlCommand("select * from SalaryMaster where Oper_Code=" & Val(Trim(Mid(cboStaff.Text, InStr(Trim(cboStaff.Text), "`") + 1))) & " and isnull(De,'')<>'Y' order by Rno desc", MainCon)
            If My.Forms.MainForm.StrSql.Connection.State <> ConnectionState.Closed Then My.Forms.MainForm.StrSql.Connection.Close()
            My.Forms.MainForm.StrSql.Connection.Open()
            My.Forms.MainForm.StrSql.ExecuteNonQuery()
            My.Forms.MainForm.RSS = My.Forms.MainForm.StrSql.ExecuteReader
            If Not My.Forms.MainForm.RSS.Read Then MsgBox("Operator Name Invalid") : cboStaff.Focus() : Exit Sub
            CmbParty.Text = ""
            ' Appending "" turns a DBNull field into an empty string before Trim.
            TxtBasic.Text = Trim(My.Forms.MainForm.RSS("Basic") & "")
            TxtLeaveBonus.Text = Trim(My.Forms.MainForm.RSS("LeaveBonusPerDay") & "")
            TxtLeaveMonth.Text = Trim(My.Forms.MainForm.RSS("LeavePerMonth") & "")
            ' The gross salary is Basic + DA + Hra, e.g. 10000 + 2000 + 1500 = 13500; a null or
            ' empty field adds 0 through Val.
            TxtSalary.Text = (Val(Trim(My.Forms.MainForm.RSS("Basic") & "")) + Val(Trim(My.Forms.MainForm.RSS("DA") & "")) + Val(Trim(My.Forms.MainForm.RSS("Hra") & "")))
            TxtPF.Text = Trim(My.Forms.MainForm.RSS("PFDEDUCT") & "")
            TxtESI.Text = Trim(My.Forms.MainForm.RSS("ESIDEDUCT") & "")
            TxtEmployerESI.Text = Trim(My.Forms.MainForm.RSS("ESI") & "")
            TxtEmployerPF.Text = Trim(My.Forms.MainForm.RSS("PF") & "")
            TxtDA.Text = Trim(My.Forms.MainForm.RSS("DA") & "")
            TxtHRA.Text = Trim(My.Forms.MainForm.RSS("Hra") & "")
            TxtBCL.Text = Trim(My.Forms.MainForm.RSS("LEAVECL") & "")
            TxtBEL.Text = Trim(My.Forms.MainForm.RSS("LEAVEEL") & "")
            TxtBML.Text = Trim(My.Forms.MainForm.RSS("LEAVEML") & "")
            TxtBSL.Text = Trim(My.Forms.MainForm.RSS("LEAVESL") & "")
            TxtConveyDay.Text = Trim(My.Forms.MainForm.RSS("CONVEYANCE") & "")
            TxtOthDeductions.Text = Trim(My.Forms.MainForm.RSS("OtherDuDuct") & "")
            TxtOthers.Text = Trim(My.Forms.MainForm.RSS("Others") & "")
            TxtTotal.Text = Trim(My.Forms.MainForm.RSS("Total") & "")
            TxtBalance.Text = Trim(My.Forms.MainForm.RSS("NetAmt") & "")
            ' The party combo is filtered to the single customer whose code is stored in the
            ' salary row.
            CmbParty = FillComboBox1(CmbParty, "Select CusName Name,CusCode Code from Customer where CusCode=" & Val(Trim(My.Forms.MainForm.RSS("CusCode") & "")) & " ", MainCon, "", 1)
            If CmbParty.Items.Count > 0 Then CmbParty.Text = CmbParty.Items(0)
            CmbParty_KeyDown(CmbParty, E1)
            ' The designation comes from the most recently updated active SalaryMaster row of the
            ' customer linked to this operator, ordered by UpDated and then UpTime.
            cboPost = FillComboBox1(cboPost, "select DISTINCT Designation Name,DesignationCode Code from Designation where isnull(active,'')<>'N' and DesignationCode=(select Top 1 Designationcode from SalaryMaster where Cuscode=(select top 1 Cuscode From Operator where Oper_Code=" & Val(Trim(Mid(cboStaff.Text, InStr(Trim(cboStaff.Text), "`") + 1))) & ")and isnull(de,'')<>'Y' and isnull(Active,'')<>'N' order by UpDated Desc,UpTime desc) order by Designation", MainCon, "", 1)
            If cboPost.Items.Count > 0 Then cboPost.Text = cboPost.Items(0) Else MsgBox("Invalid Designation")
            cboPost.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Row 0 is the grid header, so the sum starts at row 1; non-numeric cells add 0 through Val.
    ''' </summary>
    Private Sub calc2()
        TxtCredit.Text = 0
        Dim R As Integer
        With Msf
            For R = 1 To .Rows.Count - 1
                TxtCredit.Text = Val(TxtCredit.Text) + Val(.Item(R, 6))
            Next
        End With
    End Sub

    Private Sub Msf_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.Click
        Dim RS As SqlDataReader
        With Msf
            ' Column 8 holds the customer code; the label stays empty when no customer row
            ' matches.
            LblAcName.Text = "" : RS = SKDATA("Select CusName from Customer where cuscode=" & Val(Trim(Msf.Item(Msf.Row, 8))) & "", MainCon)
            If RS.Read Then LblAcName.Text = UCase(Trim(RS("cusname") & ""))
            RS.Close()
        End With
    End Sub

    Private Sub Msf_EnterCell(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.EnterCell
        With Msf
            calc2()
        End With
    End Sub

    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        Dim R As Integer
        With Msf
            If e.KeyCode = Keys.Enter Then
                ' When the grid has only its header row there is nothing to edit, so focus returns
                ' to TxtBasic.
                If .Rows.Count = 1 Then
                    TxtBasic.Focus() : Exit Sub
                End If
                ' Column 6 gets the negated column 5 value, e.g. 250 becomes "-250.00", and the
                ' credit total is then recalculated.
                .Item(.Row, 6) = Format(Val(.Item(.Row, 5)) * -1, "0.00")
                calc2()
            ElseIf e.KeyCode = Keys.R Then
                ' R blanks column 6 in every data row, which brings the total back to 0.
                e.Handled = True : For R = 1 To .Rows.Count - 1
                    .Item(R, 6) = ""
                Next R : calc2()
            ElseIf e.KeyCode = Keys.Escape Then
                calc2() : TxtBasic.Focus()
            ElseIf e.KeyCode = Keys.Multiply Then
                calc2() : TxtBasic.Focus()
            End If
        End With
    End Sub

    Private Sub cboStaff_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboStaff.Leave
        BackColorSk(sender, 0)
    End Sub
End Class
