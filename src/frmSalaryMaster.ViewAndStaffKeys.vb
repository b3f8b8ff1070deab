' Shows the salary master list, switches toolbar button images and loads one staff member's salary
' details into the form. CmdView reads every SalaryMaster row not flagged 'Y' in de into the grid,
' with each staff name looked up from Operator. The toolbar buttons change between the cmdfocus
' and cmdlostfocus images through SKimage on click, hover and leave, and the staff combo changes
' colour through BackColorSk on enter and leave. Pressing Enter in the staff combo takes the
' operator code from its text, then loads the photo, party, designation and the newest salary row
' for that operator. Those lookups share MainCon and MainForm's StrSql and RSS, so each query
' closes and reopens the connection before it runs.
Imports System.Data.SqlClient
Partial Public Class frmSalaryMaster
    Inherits System.Windows.Forms.Form

    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        ' Marks View as the selected button and resets the other toolbar buttons to the
        ' cmdlostfocus image.
        SKimage(CmdAdd, 0)
        SKimage(CmdSave, 0)
        SKimage(CmdExit, 0)
        SKimage(CmdEdit, 0)
        SKimage(CmdDelete, 0)
        SKimage(CmdView, 1)

        Dim SqlConn As SqlConnection
        Dim CmdGrid As SqlClient.SqlDataAdapter
        Dim ds As DataSet

        Dim vname As String = ""

        SqlConn = New SqlConnection
        SqlConn.ConnectionString = MainStr
        SqlConn.Open()
        ' The correlated subquery puts StaffName first, so the grid's column 0 is the name and
        ' sorting follows it; rows with a null de are kept because isnull turns them into ''
        ' before the comparison.
        CmdGrid = New SqlClient.SqlDataAdapter("select (select OperName from Operator where Oper_Code=S.Oper_Code) StaffName,* from SalaryMaster S where isnull(de,'')<>'Y' Order By StaffName ", SqlConn)
        ds = New DataSet()
        ' The table name built here must match the one read back when the grid is bound below, or
        ' Tables() finds nothing.
        CmdGrid.Fill(ds, "SalaryMaster" & Node_Id)
        SqlConn.Close()

        ' ColumnHeadersDefaultCellStyle returns the grid's own style object, so these edits change
        ' the header directly; clearing mystyle afterwards only drops the local reference.
        Dim mystyle As DataGridViewCellStyle = DataGrid.ColumnHeadersDefaultCellStyle
        mystyle.Alignment = DataGridViewContentAlignment.TopLeft
        mystyle.BackColor = Color.Yellow
        mystyle.ForeColor = Color.Red
        mystyle.Font = New Font(mystyle.Font.FontFamily, 10, mystyle.Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
        mystyle = Nothing
        With DataGrid
            .Visible = True
            .Left = 6
            .Top = 50
            .Height = 600
            .Width = 1000

            ' Clearing DataSource first makes the grid drop its old columns before the new table
            ' is bound.
            .DataSource = Nothing

            .RowsDefaultCellStyle.BackColor = Color.PowderBlue
            .AlternatingRowsDefaultCellStyle.BackColor = Color.Beige

            .DataSource = ds.Tables("SalaryMaster" & Node_Id)

            .Refresh()
            ' Column 0 is StaffName from the query; column 1 is the first SalaryMaster column
            ' after it and is hidden.
            .Columns(0).Width = 250
            .Columns(1).Visible = False
            .Focus()
        End With

    End Sub

    Private Sub DataGrid_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        With Me
            ' Escape returns at once, before the D key test.
            If (e.KeyCode = Keys.Escape) Then
                Exit Sub
            End If

            If e.KeyCode = Keys.D Then
                If MsgBox("Do You Print", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Called with late binding, so Ctl must expose a BackColor property or the call fails at run
    ''' time. Pattern 1 gives aqua, 2 transparent, and anything else white.
    ''' </summary>
    Public Sub BackColorSk(ByVal Ctl As Object, ByVal Pattern As Integer)

        If Pattern = 1 Then
            Ctl.backcolor = Color.Aqua
        ElseIf Pattern = 2 Then
            Ctl.backcolor = Color.Transparent
        Else
            Ctl.BackColor = Color.White
        End If
    End Sub

    ''' <summary>
    ''' Late bound like BackColorSk, so Str must expose an Image property; pattern 1 copies
    ''' cmdfocus.Image and any other value copies cmdlostfocus.Image.
    ''' </summary>
    Public Sub SKimage(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.image = cmdfocus.Image
        Else
            Str.image = cmdlostfocus.Image
        End If
    End Sub
    ''' <summary>
    ''' When Add loses focus it keeps the cmdfocus image while every other toolbar button,
    ''' cmdPwdClear included, goes back to cmdlostfocus.
    ''' </summary>
    Private Sub CmdAdd_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdAdd.LostFocus
        SKimage(CmdAdd, 1)
        SKimage(CmdSave, 0)
        SKimage(CmdExit, 0)
        SKimage(CmdEdit, 0)
        SKimage(CmdDelete, 0)
        SKimage(CmdView, 0)
        SKimage(cmdPwdClear, 0)
    End Sub

    Private Sub CmdAdd_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdAdd.MouseHover
        ' The hover and leave handlers act on sender, so moving the mouse off a button resets its
        ' image to cmdlostfocus even if a click had just selected it.
        SKimage(sender, 1)
    End Sub


    Private Sub CmdAdd_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdAdd.MouseLeave
        SKimage(sender, 0)
    End Sub

    ''' <summary>
    ''' The Delete, Edit and Save click handlers only change the toolbar images: the clicked button
    ''' gets pattern 1 and the other six get pattern 0.
    ''' </summary>
    Private Sub CmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdDelete.Click
        SKimage(CmdAdd, 0)
        SKimage(CmdSave, 0)
        SKimage(CmdExit, 0)
        SKimage(CmdEdit, 0)
        SKimage(CmdDelete, 1)
        SKimage(CmdView, 0)
        SKimage(cmdPwdClear, 0)

    End Sub

    Private Sub CmdEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdEdit.Click
        SKimage(CmdAdd, 0)
        SKimage(CmdSave, 0)
        SKimage(CmdExit, 0)
        SKimage(CmdEdit, 1)
        SKimage(CmdDelete, 0)
        SKimage(CmdView, 0)
        SKimage(cmdPwdClear, 0)
    End Sub

    Private Sub CmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        SKimage(CmdAdd, 0)
        SKimage(CmdSave, 1)
        SKimage(CmdExit, 0)
        SKimage(CmdEdit, 0)
        SKimage(CmdDelete, 0)
        SKimage(CmdView, 0)
        SKimage(cmdPwdClear, 0)
    End Sub

    Private Sub CmdDelete_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdDelete.MouseHover
        SKimage(sender, 1)
    End Sub

    Private Sub CmdEdit_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdEdit.MouseHover
        SKimage(sender, 1)
    End Sub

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

    Private Sub cboStaff_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboStaff.Enter
        ' Entering the combo paints it aqua; cboStaff_Leave passes 0, which BackColorSk turns into
        ' white.
        BackColorSk(sender, 1)
    End Sub

    Private Sub cboStaff_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboStaff.KeyDown
        With Me
            Dim vname As String
            ' F1 reloads the staff list. DefaultButton2 makes No the default, so pressing Enter at
            ' the prompt leaves retired staff out; operators flagged 'Y' in de are left out either
            ' way.
            If (e.KeyCode = Keys.F1) Then
                If MsgBox("With Retd Staff", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "R.Prakash") = MsgBoxResult.Yes Then
                    cboStaff = FillComboBox(cboStaff, "select OperName Name,Oper_Code Code from Operator where isnull(de,'')<>'Y' order by OperName", MainCon, "")
                Else
                    cboStaff = FillComboBox(cboStaff, "select OperName Name,Oper_Code Code from Operator where isnull(de,'')<>'Y'  and isnull(Retd,'')<>'Y' order by OperName", MainCon, "")
                End If
                ' Selects the first loaded entry so the combo never shows a stale name after
                ' reloading.
                If cboStaff.Items.Count > 0 Then cboStaff.Text = cboStaff.Items(0)

            ElseIf (e.KeyCode = Keys.Enter) Then

                ' The operator code is the text after the backtick. For "Ravi `12", InStr finds
                ' the backtick, Mid takes " 12", and Val gives 12. With no backtick, InStr returns
                ' 0 and Val reads the whole text, which gives 0 for a plain name and so this
                ' message.
                If Val(Trim(Mid(cboStaff.Text, InStr(Trim(cboStaff.Text), "`") + 1))) = 0 Then
                    MsgBox("Operator Name Invalid")
                    cboStaff.Focus()
                Else
                    ' Loads the default picture before any lookup so the box is not left showing
                    ' the previous operator's photo.
                    PhotoPictureEmp.Load(SKCurDir + "\sksun.jpg")
                    ' An empty picture folder clears VfrmSalaryMaster and closes the form, so no
                    ' operator data is loaded.
                    If Trim(TxtPictPath.Text) = "" Then
                        MsgBox("Operator Picture Path Set in Controls")
                        VfrmSalaryMaster = False
                        Me.Close()
                        Exit Sub
                    End If

                    MainForm.StrSql = New SqlClient.SqlCommand("select * from Operator where Oper_Code=" & Val(Trim(Mid(cboStaff.Text, InStr(Trim(cboStaff.Text), "`") + 1))), MainCon)
                    ' State is an enum with Closed = 0, so any other state closes the shared
                    ' connection before it is opened again.
                    If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
                    MainForm.StrSql.Connection.Open()
                    MainForm.StrSql.ExecuteNonQuery()
                    MainForm.RSS = MainForm.StrSql.ExecuteReader
                    If Not MainForm.RSS.Read Then
                        MsgBox("Operator Name Invalid")
                        cboStaff.Focus()
                    Else
                        PhotoPictureEmp.Load(SKCurDir + "\sksun.jpg")
                        ' A null pictpath, or a file that Dir cannot find in the TxtPictPath
                        ' folder (Dir returns ""), keeps the default sksun.jpg image.
                        If Not (MainForm.RSS("pictpath") Is DBNull.Value) Then
                            vname = MainForm.RSS("pictpath")
                            If Not Dir(Trim(TxtPictPath.Text) + "\" + vname, vbNormal) = "" Then
                                PhotoPictureEmp.Load(Trim(TxtPictPath.Text) + "\" + vname)
                            Else
                                PhotoPictureEmp.Load(SKCurDir + "\sksun.jpg")
                            End If
                        Else
                            PhotoPictureEmp.Load(SKCurDir + "\sksun.jpg")
                        End If

                        ' CusCode comes from the Operator row still held in RSS; appending ""
                        ' turns a DBNull into an empty string, which Val reads as 0.
                        CmbParty = FillComboBox1(CmbParty, "Select CusName Name,CusCode Code from Customer where CusCode=" & Val(Trim(MainForm.RSS("CusCode") & "")) & " ", MainCon, "", 1)
                        If CmbParty.Items.Count > 0 Then CmbParty.Text = CmbParty.Items(0)

                        ' Sorting by Rno descending and reading only the first row means the form
                        ' shows the highest-numbered active salary row for this operator.
                        MainForm.StrSql = New SqlClient.SqlCommand("select * from SalaryMaster where Oper_Code=" & Val(Trim(Mid(cboStaff.Text, InStr(Trim(cboStaff.Text), "`") + 1))) & " and isnull(De,'')<>'Y'  order by Rno desc", MainCon)
                        ' Closing the connection here also ends the Operator reader, which is why
                        ' CusCode had to be read above first.
                        If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
                        MainForm.StrSql.Connection.Open()
                        MainForm.StrSql.ExecuteNonQuery()
                        MainForm.RSS = MainForm.StrSql.ExecuteReader
                        If Not MainForm.RSS.Read Then

                            ' With no salary row, only the designation is filled. The subquery
                            ' takes one Designationcode from Operator, so more than one row
                            ' appears only if that code has several designation names; in that
                            ' case the list is cleared so nothing is picked by chance.
                            cboPost = FillComboBox1(cboPost, "select DISTINCT Designation Name,DesignationCode Code from Designation where isnull(active,'')<>'N' and DesignationCode=(select Top 1 Designationcode from Operator where Oper_Code=" & Val(Trim(Mid(cboStaff.Text, InStr(Trim(cboStaff.Text), "`") + 1))) & ") order by Designation", MainCon, "", 1)
                            If cboPost.Items.Count > 1 Then
                                MsgBox("Multy Designation found")
                                cboPost.Items.Clear()
                            ElseIf cboPost.Items.Count = 1 Then
                                cboPost.Text = cboPost.Items(0)
                            Else
                                MsgBox("Invalid Designation")
                            End If

                        Else
                            If CmbParty.Items.Count > 0 Then CmbParty.Text = CmbParty.Items(0)
                            ' Each field has "" appended before Trim, so a null column gives an
                            ' empty box instead of an error.
                            TxtBasic.Text = Trim(MainForm.RSS("Basic") & "")
                            TxtBank.Text = Trim(MainForm.RSS("BankAmt") & "")
                            TxtLeaveBonus.Text = Trim(MainForm.RSS("LeaveBonusPerDay") & "")
                            TxtLeaveMonth.Text = Trim(MainForm.RSS("LeavePerMonth") & "")
                            TxtPF.Text = Trim(MainForm.RSS("PFDEDUCT") & "")
                            TxtESI.Text = Trim(MainForm.RSS("ESIDEDUCT") & "")
                            TxtEmployerESI.Text = Trim(MainForm.RSS("ESI") & "")
                            TxtEmployerPF.Text = Trim(MainForm.RSS("PF") & "")

                            TxtDA.Text = Trim(MainForm.RSS("DA") & "")
                            TxtHRA.Text = Trim(MainForm.RSS("Hra") & "")
                            TxtBCL.Text = Trim(MainForm.RSS("LEAVECL") & "")
                            TxtBEL.Text = Trim(MainForm.RSS("LEAVEEL") & "")
                            TxtBML.Text = Trim(MainForm.RSS("LEAVEML") & "")
                            TxtBSL.Text = Trim(MainForm.RSS("LEAVESL") & "")
                            TxtConveyance.Text = Trim(MainForm.RSS("CONVEYANCE") & "")
                            TxtOthDeductions.Text = Trim(MainForm.RSS("OtherDuDuct") & "")
                            TxtOthers.Text = Trim(MainForm.RSS("Others") & "")
                            TxtTotal.Text = Trim(MainForm.RSS("Total") & "")
                            TxtBalance.Text = Trim(MainForm.RSS("NetAmt") & "")
                            ' Only "N" in any letter case unchecks the box; a null, empty or any
                            ' other value leaves it checked.
                            If UCase(Trim(MainForm.RSS("CashPayment") & "")) = "N" Then
                                chkCashBank.Checked = False
                            Else
                                chkCashBank.Checked = True
                            End If

                            ' The same designation lookup as the no-row branch, run after the
                            ' salary fields are filled.
                            cboPost = FillComboBox1(cboPost, "select DISTINCT Designation Name,DesignationCode Code from Designation where isnull(active,'')<>'N' and DesignationCode=(select Top 1 Designationcode from Operator where Oper_Code=" & Val(Trim(Mid(cboStaff.Text, InStr(Trim(cboStaff.Text), "`") + 1))) & ") order by Designation", MainCon, "", 1)
                            If cboPost.Items.Count > 1 Then
                                MsgBox("Multy Designation found")
                                cboPost.Items.Clear()
                            ElseIf cboPost.Items.Count = 1 Then
                                cboPost.Text = cboPost.Items(0)
                            Else
                                MsgBox("Invalid Designation")

                            End If
                        End If
                        ' Focus moves to the designation combo after both branches, including
                        ' after the two designation error messages.
                        cboPost.Focus()
                    End If
                End If
            End If
        End With
    End Sub
    Private Sub cboStaff_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboStaff.Leave
        ' Pattern 0 falls to BackColorSk's else branch, so the combo goes back to white.
        BackColorSk(sender, 0)

    End Sub
End Class
