' Moves an existing operator to a new branch, department and designation once an authoriser's
' password is accepted. The operator is found by typing in the name box, which fills the cusflx
' list, and Enter on a row loads the record and sets ad to 7 so further typing stops re-querying.
' Save only readies the password box, whose KeyDown gathers keys in b; Enter runs ENT, which looks
' up an authorising operator, sets upstaff and calls SAVE. SAVE closes the open OperDepartment
' row, updates Operator and inserts a new OperDepartment row in one transaction on the shared
' HeadMainCon, then resets the form through CmdView_Click.
Imports System.Data.SqlClient
Partial Public Class FrmOperDepartMent
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' SkCon keeps the Yes/No answer from the confirmation box, while StrColumn and StrInsert grow
    ''' in step so that the n-th column name lines up with the n-th value in the insert.
    ''' </summary>
    Dim SkCon, StrInsert, StrColumn As String
    Public g As Short
    ''' <summary>
    ''' CmdView_Click sets this to 4, and it becomes 7 once an operator is loaded from the list;
    ''' while it is 7 the name box's TextChanged does no search.
    ''' </summary>
    Dim ad As Integer
    ''' <summary>
    ''' SAVE opens this transaction on HeadMainCon, and the code at the Hell label commits it or
    ''' rolls it back.
    ''' </summary>
    Dim MAINS As SqlTransaction
    ''' <summary>
    ''' Holds the Oper_code of the authoriser found by ENT, and SAVE writes it as EdiStaff and
    ''' upstaff; Val of an empty value gives 0.
    ''' </summary>
    Dim upstaff As String
    Dim EndDate As String
    ''' <summary>
    ''' Row index for the branch loop in SAVE.
    ''' </summary>
    Dim R As Integer

    Friend WithEvents TxtUser_Pass As System.Windows.Forms.TextBox
    Friend WithEvents TxtOper_Name As System.Windows.Forms.TextBox
    Friend WithEvents TxtOper_Code As System.Windows.Forms.TextBox
    Friend WithEvents CboDesignation As System.Windows.Forms.ComboBox

    Private Sub SAVE()

        ' Codes come after the backtick in each combo entry: in "Sales`12" the backtick is at 6,
        ' so Mid from 7 gives "12" and Val gives 12. With no backtick InStr is 0, so Mid takes the
        ' whole text, Val of a name is 0 and the save stops here.
        If Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) = 0 Then
            MsgBox("Invalid Branch", MsgBoxStyle.OkOnly, Nothing)
            Exit Sub
        End If

        If Val(Trim(Mid(CboDepartment.Text, InStr(Trim(CboDepartment.Text), "`") + 1))) = 0 Then
            MsgBox("Invalid Department", MsgBoxStyle.OkOnly, Nothing)
            Exit Sub
        End If

        If Val(Trim(Mid(CboDesignation.Text, InStr(Trim(CboDesignation.Text), "`") + 1))) = 0 Then
            MsgBox("Invalid Designation", MsgBoxStyle.OkOnly, Nothing)
            Exit Sub
        End If

        Dim cmdBuilder As New SqlCommandBuilder
        Dim adapter As New SqlDataAdapter
        Dim dt As New DataTable
        Dim cn As New SqlConnection
        cn.ConnectionString = HeadMainStr
        cn.Open()
        Dim branch As String = ""
        dt = New DataTable
        ' All branches are read on a connection of its own, built from HeadMainStr and closed
        ' straight after the fill, before the shared connection is touched.
        adapter = New SqlDataAdapter("Select * from branch Order by BranchCode", cn)
        cmdBuilder = New SqlCommandBuilder(adapter)
        adapter.Fill(dt)
        cn.Close()
        R = 0
        ' Builds one SET fragment for each branch with a nonzero code: codes 0, 1 and 3 give
        ' "BR1='',BR3=''," which both updates below splice in before Edi, blanking those
        ' per-branch columns.
        Do While R < dt.Rows.Count
            If Val(dt.Rows(R)("BranchCode") & "") = 0 Then
                GoTo NextBranch
            End If
            branch = branch & "BR" & Val(dt.Rows(R)("BranchCode") & "") & "='',"
NextBranch:
            R = R + 1
        Loop
        SkCon = MsgBox("Do You Want Add Record", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Lantalor Question?")
        If SkCon = vbYes Then
            EndDate = Format(Me.DtpEndDate.Value, "dd/MMM/yyyy")
            ' From here any runtime error jumps to the Hell label, where a non-empty
            ' Err.Description rolls back; a clean run falls through to the same label and commits.
            On Error GoTo Hell
            If MainForm.RSS.IsClosed = False Then MainForm.RSS.Close()
            ' Checks that the code in TxtOper_Code exists before anything is written; with no row
            ' the user only sees No Record Found.
            MainForm.StrSql = New SqlCommand("Select * from Operator O where Oper_code=" & Val(TxtOper_Code.Text), HeadMainCon)
            MainForm.RSS = MainForm.StrSql.ExecuteReader
            If MainForm.RSS.Read = True Then
                If MainForm.RSS.IsClosed = False Then MainForm.RSS.Close()
                MainForm.StrSqlT = New SqlCommand("Select * from Operator", HeadMainCon)
                MainForm.RSS = MainForm.StrSql.ExecuteReader
                If MainForm.RSS.IsClosed = False Then MainForm.RSS.Close()
                ' StrSqlT carries this transaction for the three statements that follow, so they
                ' commit or roll back together.
                MAINS = HeadMainCon.BeginTransaction
                MainForm.StrSqlT.Transaction = MAINS
                If MainForm.RSS.IsClosed = False Then MainForm.RSS.Close()
                MainForm.StrSqlT.Transaction = MAINS
                ' Ends the operator's current posting: only rows whose EndDate is null or blank
                ' get the end date, so history rows that are already closed stay as they are.
                MainForm.StrSqlT.CommandText = "update OperDepartment set EndDate='" & Format(Me.DtpEndDate.Value, "dd/MMM/yyyy") & "',Transfered=''," & branch & "Edi='Y',EdiStaff=" & Val(upstaff) & ",Edidated='" & Now.ToString("dd/MMM/yyyy") & "',EdiTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where oper_code=" & Val(TxtOper_Code.Text) & " and isnull(EndDate,'')=''"
                MainForm.StrSqlT.ExecuteNonQuery()
                ' Points the operator at the new designation, department and branch, using the
                ' same after-backtick codes that were checked at the top.
                MainForm.StrSqlT.CommandText = "update Operator set DesignationCode=" & Val(Trim(Mid(CboDesignation.Text, InStr(Trim(CboDesignation.Text), "`") + 1))) & ",DepartmentCode=" & Val(Trim(Mid(CboDepartment.Text, InStr(Trim(CboDepartment.Text), "`") + 1))) & ",Branch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ",Transfered='',"
                MainForm.StrSqlT.CommandText = MainForm.StrSqlT.CommandText & branch & "Edi='Y',EdiStaff=" & Val(upstaff) & ",Edidated='" & Now.ToString("dd/MMM/yyyy") & "',EdiTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where oper_code=" & Val(TxtOper_Code.Text) & " "
                MainForm.StrSqlT.ExecuteNonQuery()
                StrColumn = "OperLevel,"
                ' OperLevel is the one parameterised value: the first letter of CboActive, so YES
                ' gives Y and NO gives N.
                MainForm.StrSqlT.Parameters.AddWithValue("@OperLevel", Mid(Trim(Me.CboActive.Text), 1, 1))
                StrInsert = "@OperLevel,"
                StrColumn = StrColumn & "Jdate,"
                ' The new posting starts on the same date the old one was ended with, so the
                ' history rows join without a gap.
                StrInsert = StrInsert & "'" & Format(Me.DtpEndDate.Value, "dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "Branch,"
                StrInsert = StrInsert & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
                StrColumn = StrColumn & "DepartmentCode,"
                StrInsert = StrInsert & Val(Trim(Mid(CboDepartment.Text, InStr(Trim(CboDepartment.Text), "`") + 1))) & ","
                StrColumn = StrColumn & "DesignationCode,"
                StrInsert = StrInsert & Val(Trim(Mid(CboDesignation.Text, InStr(Trim(CboDesignation.Text), "`") + 1))) & ","
                ' Retd is Y only when CboRetd starts with y or Y; either way the new row's EndDate
                ' is Null, which marks it as the open posting that the next transfer will close.
                If UCase(Trim(Mid(Trim(Me.CboRetd.Text), 1, 1))) = "Y" Then
                    StrColumn = StrColumn & "Retd,"
                    StrInsert = StrInsert & "'Y',"
                    StrColumn = StrColumn & "EndDate,"
                    StrInsert = StrInsert & "Null,"
                Else
                    StrColumn = StrColumn & "Retd,"
                    StrInsert = StrInsert & "'N',"
                    StrColumn = StrColumn & "EndDate,"
                    StrInsert = StrInsert & "Null,"
                End If
                StrColumn = StrColumn & "upstaff,"
                StrInsert = StrInsert & Val(upstaff) & ","
                StrColumn = StrColumn & "updated,"
                StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "uptime,"
                ' Hour, minute and second are joined without padding, so 9:05:07 is stored as
                ' "9:5:7".
                StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                StrColumn = StrColumn & "edi,"
                StrInsert = StrInsert & "'N',"
                StrColumn = StrColumn & "de,"
                StrInsert = StrInsert & "'N',"
                StrColumn = StrColumn & "Oper_Code"
                StrInsert = StrInsert & Val(TxtOper_Code.Text) & ""
                MainForm.StrSqlT.CommandText = "insert into OperDepartment(" & StrColumn & ") values (" & StrInsert & ")"
                MainForm.StrSqlT.ExecuteNonQuery()
' Both the success path and the error jump arrive here, and Err.Description tells them apart.
Hell:
ENDOFF:
                If Trim(Err.Description) <> "" Then
                    MsgBox(Err.Description, MsgBoxStyle.OkOnly)
                    ' A transaction that has already been committed or rolled back has no
                    ' Connection, so the check skips it as well as Nothing.
                    If MAINS IsNot Nothing AndAlso MAINS.Connection IsNot Nothing Then MAINS.Rollback()
                    Err.Clear()
                Else
                    MAINS.Commit()
                    MsgBox("Edit Sucess", MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground, "LantaLor Message")
                End If
                TxtUser_Pass.Text = ""
                ' Resets the form so that the next transfer starts from a fresh search.
                Call CmdView_Click(CmdView, SKClick)
            Else
                MsgBox("No Record Found", MsgBoxStyle.OkOnly, Nothing)
            End If
        End If

    End Sub

    Private Sub CmdSave_Click(sender As System.Object, e As System.EventArgs) Handles CmdSave.Click
        ' Save does not write yet: it resets the gathered keys and waits for the password, whose
        ' Enter key leads through ENT to SAVE.
        b = "" : TxtUser_Pass.Text = "" : TxtUser_Pass.Focus()
    End Sub

    Private Sub CmdView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdView.Click
        Me.cusflx.Clear()
        ' Setting ad back to 4 turns the name search on again.
        ad = 4
        g = 1
        Call allp()
    End Sub

    Private Sub allp()
        empt()
        Call area1(g)
        Call city1(g)
        Call cate(g)
        Me.TxtOper_Name.Focus()
    End Sub

    Dim b As String

    Sub BackColorSk(ByVal Ctl As Object, ByVal Pattern As Integer)
        ' The call is late-bound, so it works for any control with a backcolor property; 1 sets
        ' the focus colour and any other value restores white.
        If Pattern = 1 Then Ctl.backcolor = Color.Aqua Else Ctl.backcolor = Color.White
    End Sub

    ''' <summary>
    ''' Blanks the operator's fields; the name box then lists no one until something is typed.
    ''' </summary>
    Private Sub empt()
        For Each C As Control In GroupBox1.Controls
            ' Only direct children of GroupBox1 are blanked; controls nested in other containers
            ' keep their text.
            If TypeOf C Is TextBox Or TypeOf C Is ComboBox Then C.Text = ""
        Next
        cusflx.Visible = False : DtpEndDate.Enabled = False
    End Sub

    Private Sub CmdAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdAdd.Click
        CmdView_Click(CmdView, e) : EntMode = 1
    End Sub

    Private Sub CmdExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        TxtUser_Pass.Text = "" : MainForm.Picture1.Visible = True
        ' The form is minimised rather than closed, so the form object and its fields are kept.
        Me.WindowState = FormWindowState.Minimized
        MainForm.ViewSet()
    End Sub

    Private Sub lblnew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblnew.Click
        CmdAdd_Click(CmdAdd, e)
    End Sub

    Private Sub lblSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblSave.Click
        CmdSave_Click(CmdSave, e)
    End Sub

    Private Sub lblView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblView.Click
        CmdView_Click(CmdView, e)
    End Sub

    Private Sub lblExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblExit.Click
        CmdExit_Click(CmdExit, e)
    End Sub

    Private Sub TxtAddress_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAddress1.Enter, TxtAddress2.Enter, TxtAddress3.Enter, TxtPhone.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtAddress_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAddress1.Leave, TxtAddress2.Leave, TxtAddress3.Leave, TxtPhone.Leave
        BackColorSk(sender, 0)
    End Sub

    ''' <summary>
    ''' Enter walks address 1, 2, 3, area, city; phone goes on to active.
    ''' </summary>
    Private Sub TxtAddress_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtAddress1.KeyDown, TxtAddress2.KeyDown, TxtAddress3.KeyDown, TxtPhone.KeyDown
        If e.KeyCode <> Keys.Enter Then Exit Sub
        If sender Is TxtAddress1 Then TxtAddress2.Focus() Else If sender Is TxtAddress2 Then TxtAddress3.Focus() Else If sender Is TxtAddress3 Then CboArea.Focus() Else CboActive.Focus()
    End Sub

    Private Sub CboArea_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboArea.KeyDown
        ' F1 swaps in the combo that AreaBox returns, and sending F4 once it has focus opens its
        ' drop-down.
        If e.KeyCode = Keys.F1 Then CboArea = AreaBox(CboArea) : CboArea.Focus() : SendKeys.Send("{f4}")
        If e.KeyCode = Keys.Enter Then CboCity.Focus()
    End Sub

    Private Sub CboCity_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboCity.KeyDown
        If e.KeyCode = Keys.F1 Then CboCity = CityBox(CboCity) : CboCity.Focus() : SendKeys.Send("{f4}")
        If e.KeyCode = Keys.Enter Then TxtPincode.Focus()
    End Sub

    ''' <summary>
    ''' Lists the operators whose name or short name starts with the typed text.
    ''' </summary>
    Private Sub TxtOper_Name_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtOper_Name.TextChanged
        ' A blank name also skips the search, so clearing the box (as empt does) leaves the list
        ' as it was.
        If ad = 7 Or Trim(TxtOper_Name.Text) = "" Then Exit Sub
        Dim T As New DataTable, Cmd As New SqlCommand("select OperName,doorno,add1,area,city,Oper_Code from Operator where isnull(de,'')<>'Y' and (OperName like @Name + '%' or isnull(Oper_ShName,'') like @Name + '%') order by OperName", HeadMainCon)
        Cmd.Parameters.AddWithValue("@Name", Trim(TxtOper_Name.Text))
        ' The shared connection is closed and reopened before each lookup, which drops any reader
        ' still open on it.
        If HeadMainCon.State <> ConnectionState.Closed Then HeadMainCon.Close()
        HeadMainCon.Open() : T.Load(Cmd.ExecuteReader)
        With cusflx
            .Clear() : .Visible = True : .Width = 560 : .Height = 400 : .Left = 20 : .Top = 50
            ' A blank first column of width 1 hides the item text, and the five 100-wide columns
            ' follow, so the code lands in SubItems(5), which cusflx_KeyDown reads.
            For Each H As String In New String() {"", "Operator Name", "Address", "Area", "City", "Code"}
                .Columns.Add(H, IIf(H = "", 1, 100))
            Next
            For Each O As DataRow In T.Rows
                .Items.Add("").SubItems.AddRange(New String() {O!OperName & "", O!doorno & " " & O!add1, O!area & "", O!city & "", O!Oper_Code & ""})
            Next
        End With
    End Sub

    Private Sub TxtOper_Name_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtOper_Name.KeyDown
        If e.KeyCode = Keys.Down And cusflx.Visible Then cusflx.Focus()
    End Sub

    ''' <summary>
    ''' Enter on a listed operator shows his status; Escape hides the list.
    ''' </summary>
    Private Sub cusflx_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cusflx.KeyDown
        If e.KeyCode = Keys.Escape Then cusflx.Visible = False : TxtOper_Name.Focus()
        ' Needs Enter and a selected row; Escape has already hidden the list above.
        If e.KeyCode <> Keys.Enter Or cusflx.SelectedItems.Count = 0 Then Exit Sub
        Dim T As New DataTable, Cmd As New SqlCommand("select * from Operator where Oper_Code=@Code", HeadMainCon)
        Cmd.Parameters.AddWithValue("@Code", Val(cusflx.SelectedItems(0).SubItems(5).Text))
        If HeadMainCon.State <> ConnectionState.Closed Then HeadMainCon.Close()
        HeadMainCon.Open() : T.Load(Cmd.ExecuteReader)
        If T.Rows.Count = 0 Then Exit Sub
        Dim O As DataRow = T.Rows(0)
        ' ad goes to 7 before the fields are filled, so setting TxtOper_Name below does not start
        ' the search again.
        ad = 7 : empt()
        TxtOper_Name.Text = O!OperName & "" : TxtOper_Code.Text = O!Oper_Code : TxtSo.Text = O!sof & "" : TxtCo.Text = O!cof & "" : TxtDoorNo.Text = O!doorno & ""
        TxtAddress1.Text = O!add1 & "" : TxtAddress2.Text = O!add2 & "" : TxtAddress3.Text = O!add3 & "" : CboArea.Text = O!area & "" : CboCity.Text = O!city & ""
        TxtPincode.Text = O!pincode & "" : TxtPhone.Text = O!phone & "" : TxtCellNo.Text = O!cell & "" : TxtEmail.Text = O!email & "" : TxtQualify.Text = O!Qualy & "" : TxtIntroducer.Text = O!Introducer & ""
        CboActive.Text = IIf(O!Active & "" = "N", "NO", "YES") : CboRetd.Text = IIf(O!Retd & "" = "Y", "YES", "NO")
        If Not IsDBNull(O!Jdate) Then DtpJoinDate.Value = O!Jdate
        If Not IsDBNull(O!Bdate) Then DtpBirthDate.Value = O!Bdate
        If Not IsDBNull(O!RDate) Then DtpRetdDate.Value = O!RDate
        CboDepartment = FillComboBox(CboDepartment, "select Department Name,DepartmentCode Code from Department where isnull(active,'')<>'N' order by Department", HeadMainCon, "")
        CboDesignation = FillComboBox(CboDesignation, "select Designation Name,DesignationCode Code from Designation where isnull(active,'')<>'N' order by Designation", HeadMainCon, "")
        CboBranch = FillComboBox(CboBranch, "select Branch Name,BranchCode Code from Branch where isnull(active,'')<>'N' order by Branch", HeadMainCon, "")
        ' Each pair holds a combo and its stored code; every entry whose after-backtick number
        ' equals the code becomes the combo's text, so the last match wins.
        For Each P As Object() In New Object() {New Object() {CboDepartment, O!DepartmentCode}, New Object() {CboDesignation, O!DesignationCode}, New Object() {CboBranch, O!Branch}}
            For Each S As String In P(0).Items
                If Val(Mid(S, InStr(S, "`") + 1)) = Val(P(1) & "") Then P(0).Text = S
            Next
        Next
        ' The photo path is TxtPictPath joined to the stored file name; Dir returns empty for a
        ' missing file, so an absent photo clears the picture instead of failing.
        Dim Pict As String = Trim(TxtPictPath.Text) & "\" & Trim(O!Pictpath & "")
        If Trim(O!Pictpath & "") <> "" AndAlso Dir(Pict) <> "" Then PhotoPicture.Load(Pict) Else PhotoPicture.Image = Nothing
        CboDepartment.Focus()
    End Sub

    Private Sub cusflx_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cusflx.SelectedIndexChanged
    End Sub

    ''' <summary>
    ''' Keys are gathered in b (coded as frmOperator does, Backspace taking off the last) and Enter checks them as the authoriser's password.
    ''' </summary>
    Private Sub TxtUser_Pass_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtUser_Pass.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The gathered string, not what the box shows, becomes the password that ENT checks,
            ' and b is then cleared.
            TxtUser_Pass.Text = b : b = Nothing : ENT()
        ElseIf e.KeyCode = Keys.Back Then
            If Len(b) > 0 Then b = b.Substring(0, Len(b) - 1)
        ElseIf e.KeyCode > 47 And e.KeyCode < 58 Then
            ' Digit keys (codes 48 to 57) are shifted by 186, so 5 (code 53) becomes Chr(239);
            ' other keys are shifted by 138, using ChrW once past 255.
            b = b + Chr(e.KeyCode + 138 + 48)
        Else
            If e.KeyCode + 138 > 255 Then b = b + ChrW(e.KeyCode + 138) Else b = b + Chr(e.KeyCode + 138)
        End If
    End Sub

    ''' <summary>
    ''' An operator with AUser or OperLevel 'Y' and this password authorises the change (upstaff) and SAVE runs.
    ''' </summary>
    Private Sub ENT()
        upstaff = ""
        Dim T As New DataTable, Cmd As New SqlCommand("SELECT * FROM operator WHERE operpass=@operpass and (isnull(AUser,'')='Y' or isnull(OperLevel,'')='Y')", HeadMainCon)
        Cmd.Parameters.AddWithValue("@operpass", Trim(TxtUser_Pass.Text))
        If HeadMainCon.State <> ConnectionState.Closed Then HeadMainCon.Close()
        HeadMainCon.Open() : T.Load(Cmd.ExecuteReader)
        ' Both a non-empty password and a matching authoriser are needed, and the first match's
        ' Oper_code becomes upstaff.
        If Trim(TxtUser_Pass.Text) <> "" And T.Rows.Count > 0 Then upstaff = T.Rows(0)!Oper_code & "" : SAVE() : Exit Sub
        MsgBox("Sorry Invalid Password/User ", MsgBoxStyle.Information Or MsgBoxStyle.MsgBoxSetForeground, "Payroll Support")
        TxtUser_Pass.Text = Nothing : TxtUser_Pass.Focus()
    End Sub

    Public Function GetEmbeddedImage(ByVal strName As String) As Image
        Try
            Dim _assembly As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly
            ' A resource's name is the assembly name, a dot and strName, so for an assembly App a
            ' file logo.png is looked up as App.logo.png.
            Dim _stream As IO.Stream = _assembly.GetManifestResourceStream(_assembly.GetName.Name + "." + strName)
            Return Image.FromStream(_stream)
        Catch exp As Exception
            ' Any failure, including a missing resource, reaches the caller.
            Throw exp
        End Try
    End Function

End Class
