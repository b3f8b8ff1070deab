Imports System.Data.SqlClient
Partial Public Class FrmOperDepartMent
    Inherits System.Windows.Forms.Form

    Dim SkCon, StrInsert, StrColumn As String
    Public g As Short
    Dim ad As Integer
    Dim MAINS As SqlTransaction
    Dim upstaff As String
    Dim EndDate As String
    Dim R As Integer

    Friend WithEvents TxtUser_Pass As System.Windows.Forms.TextBox
    Friend WithEvents TxtOper_Name As System.Windows.Forms.TextBox
    Friend WithEvents TxtOper_Code As System.Windows.Forms.TextBox
    Friend WithEvents CboDesignation As System.Windows.Forms.ComboBox

    Private Sub SAVE()

        ' The combo text holds a label, a backtick, then the numeric code, and only the part after
        ' the backtick is read. For example, "North`12" gives 12. A missing code or a zero code
        ' rejects the save.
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
        adapter = New SqlDataAdapter("Select * from branch Order by BranchCode", cn)
        cmdBuilder = New SqlCommandBuilder(adapter)
        adapter.Fill(dt)
        R = 0
        ' Each nonzero branch code adds an item such as "BR3=''," to a list. Codes 1 and 3 give
        ' "BR1='',BR3=''," and this is spliced before Edi in both UPDATEs, so the trailing comma
        ' is required. Rows whose code is zero or not numeric are skipped.
        Do While R < dt.Rows.Count
            If Val(dt.Rows(R)("BranchCode") & "") = 0 Then
                GoTo Lx6x
            End If
            branch = branch & "BR" & Val(dt.Rows(R)("BranchCode") & "") & "='',"
Lx6x:
            R = R + 1
        Loop
        SkCon = MsgBox("Do You Want Add Record", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Lantalor Question?")
        If SkCon = vbYes Then
            EndDate = Format(Me.DtpEndDate.Value, "dd/MMM/yyyy")
            ' From here on, any error jumps to Hell. There, a non-empty Err.Description rolls the
            ' transaction back. Otherwise the code falls through to the commit.
            On Error GoTo Hell
            If MainForm.RSS.IsClosed = False Then MainForm.RSS.Close()
            MainForm.StrSql = New SqlCommand("Select * from Operator O where Oper_code=" & Val(TxtOper_Code.Text), HeadMainCon)
            MainForm.RSS = MainForm.StrSql.ExecuteReader
            ' The transfer only goes ahead when the operator code exists in Operator.
            If MainForm.RSS.Read = True Then
                If MainForm.RSS.IsClosed = False Then MainForm.RSS.Close()
                MainForm.StrSqlT = New SqlCommand("Select * from Operator", HeadMainCon)
                MainForm.RSS = MainForm.StrSql.ExecuteReader
                If MainForm.RSS.IsClosed = False Then MainForm.RSS.Close()
                ' The readers on HeadMainCon are closed before the transaction begins and its
                ' commands run on that connection.
                MAINS = HeadMainCon.BeginTransaction
                MainForm.StrSqlT.Transaction = MAINS
                If MainForm.RSS.IsClosed = False Then MainForm.RSS.Close()
                MainForm.StrSqlT.Transaction = MAINS
                ' Only the open period, whose EndDate is null or empty, gets the end date. Periods
                ' that were closed earlier keep their own end dates.
                MainForm.StrSqlT.CommandText = "update OperDepartment set EndDate='" & Format(Me.DtpEndDate.Value, "dd/MMM/yyyy") & "',Transfered=''," & branch & "Edi='Y',EdiStaff=" & Val(upstaff) & ",Edidated='" & Now.ToString("dd/MMM/yyyy") & "',EdiTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where oper_code=" & Val(TxtOper_Code.Text) & " and isnull(EndDate,'')=''"
                MainForm.StrSqlT.ExecuteNonQuery()
                MainForm.StrSqlT.CommandText = "update Operator set DesignationCode=" & Val(Trim(Mid(CboDesignation.Text, InStr(Trim(CboDesignation.Text), "`") + 1))) & ",DepartmentCode=" & Val(Trim(Mid(CboDepartment.Text, InStr(Trim(CboDepartment.Text), "`") + 1))) & ",Branch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ",Transfered='',"
                MainForm.StrSqlT.CommandText = MainForm.StrSqlT.CommandText & branch & "Edi='Y',EdiStaff=" & Val(upstaff) & ",Edidated='" & Now.ToString("dd/MMM/yyyy") & "',EdiTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where oper_code=" & Val(TxtOper_Code.Text) & " "
                MainForm.StrSqlT.ExecuteNonQuery()
                StrColumn = "OperLevel,"
                ' OperLevel takes the first character of CboActive.
                MainForm.StrSqlT.Parameters.AddWithValue("@OperLevel", Mid(Trim(Me.CboActive.Text), 1, 1))
                StrInsert = "@OperLevel,"
                StrColumn = StrColumn & "Jdate,"
                ' The new row's Jdate is the same date that closes the previous period, so the old
                ' assignment ends on the day the new one starts.
                StrInsert = StrInsert & "'" & Format(Me.DtpEndDate.Value, "dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "Branch,"
                StrInsert = StrInsert & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
                StrColumn = StrColumn & "DepartmentCode,"
                StrInsert = StrInsert & Val(Trim(Mid(CboDepartment.Text, InStr(Trim(CboDepartment.Text), "`") + 1))) & ","
                StrColumn = StrColumn & "DesignationCode,"
                StrInsert = StrInsert & Val(Trim(Mid(CboDesignation.Text, InStr(Trim(CboDesignation.Text), "`") + 1))) & ","
                ' Both paths leave EndDate Null, which makes this row the next open period. Only
                ' Retd differs: it is 'Y' when the first character of CboRetd is y or Y, and 'N'
                ' for anything else.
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
                ' The time parts are not padded, so 9:05:03 is stored as 9:5:3.
                StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                StrColumn = StrColumn & "edi,"
                StrInsert = StrInsert & "'N',"
                StrColumn = StrColumn & "de,"
                StrInsert = StrInsert & "'N',"
                ' Oper_Code comes last and has no trailing comma, so the column list and the value
                ' list both close cleanly.
                StrColumn = StrColumn & "Oper_Code"
                StrInsert = StrInsert & Val(TxtOper_Code.Text) & ""
                MainForm.StrSqlT.CommandText = "insert into OperDepartment(" & StrColumn & ") values (" & StrInsert & ")"
                MainForm.StrSqlT.ExecuteNonQuery()
Hell:
ENDOFF:
                If Trim(Err.Description) <> "" Then
                    MsgBox(Err.Description, MsgBoxStyle.OkOnly)
                    MAINS.Rollback()
                    Err.Clear()
                Else
                    MAINS.Commit()
                    MsgBox("Edit Sucess", MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground, "LantaLor Message")
                End If
                TxtUser_Pass.Text = ""
                ' The list is refreshed whether the save committed or rolled back.
                Call CmdView_Click(CmdView, SKClick)
            Else
                MsgBox("No Record Found", MsgBoxStyle.OkOnly, Nothing)
            End If
        End If

    End Sub

    Private Sub CmdSave_Click(sender As System.Object, e As System.EventArgs) Handles CmdSave.Click

    End Sub

    Private Sub CmdView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdView.Click
        ' The list is cleared before allp reloads it.
        Me.cusflx.Clear()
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

    Public Function GetEmbeddedImage(ByVal strName As String) As Image
        Try
            Dim _assembly As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly
            ' The resource name is the assembly name, a dot, then strName.
            Dim _stream As IO.Stream = _assembly.GetManifestResourceStream(_assembly.GetName.Name + "." + strName)
            Return Image.FromStream(_stream)
        Catch exp As Exception
            Throw exp
        End Try
    End Function

End Class
