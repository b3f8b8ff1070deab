Partial Public Class FrmStaffPermission
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' TxtStartHrs and TxtEndHrs are read by the bulk attendance save, which writes their values
    ''' with two decimals into every StaffAttnd row it inserts. CboVehicle supplies the SUBCode from
    ''' the number after its backtick.
    ''' </summary>
    Public WithEvents CmdExit As System.Windows.Forms.Button
    Public WithEvents CmdSave As System.Windows.Forms.Button
    Public WithEvents CmdView As System.Windows.Forms.Button
    Public WithEvents CmdEdit As System.Windows.Forms.Button
    Public WithEvents CmdDelete As System.Windows.Forms.Button
    Public WithEvents CmdAdd As System.Windows.Forms.Button
    Public WithEvents cmdfocus As System.Windows.Forms.Button
    Public WithEvents cmdCloseCamara As System.Windows.Forms.Button
    Public WithEvents CboVehicle As System.Windows.Forms.ComboBox
    Public WithEvents Label17 As System.Windows.Forms.Label
    Public WithEvents Label19 As System.Windows.Forms.Label
    Public WithEvents TxtStartHrs As System.Windows.Forms.TextBox
    Public WithEvents TxtEndHrs As System.Windows.Forms.TextBox
    Public WithEvents TxtDays As System.Windows.Forms.TextBox

    ''' <summary>
    ''' InitializeComponent creates the controls, and every handler on the form assumes they already
    ''' exist.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' The size and KeyPreview are set again on each activation, so the form returns to 1024 by 768
    ''' whenever it is brought forward. KeyPreview lets the form see keys before the focused control
    ''' does.
    ''' </summary>
    Private Sub FrmStaffPermission_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        Me.Width = 1024
        Me.Height = 768
        Me.KeyPreview = True
    End Sub

    ''' <summary>
    ''' Closing shows MainForm's picture again and clears VFrmStaffPermission before ViewSet
    ''' refreshes the main form.
    ''' </summary>
    Private Sub FrmStaffPermission_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        MainForm.Picture1.Visible = True
        VFrmStaffPermission = False
        MainForm.ViewSet()
    End Sub

    Private Sub FrmStaffPermission_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = 1024
        Me.Height = 768
        Me.KeyPreview = True
        SKTimer.Enabled = True
        StrToolTip.SetToolTip(CmdAdd, "New Entry")
        StrToolTip.SetToolTip(CmdSave, "Entry Save")
        StrToolTip.SetToolTip(CmdEdit, "Entry Edit")
        StrToolTip.SetToolTip(CmdDelete, "Entry Delete")
        StrToolTip.SetToolTip(CmdView, "Entry View")
        StrToolTip.SetToolTip(CmdExit, "Exit The Window")
        SchemeSelect = False
        LstAdd.Items.Clear()
        CboInOut.Items.Clear()
        CboInOut.Items.Add("IN")
        CboInOut.Items.Add("OUT")
        ' Quotes in compcode are doubled so they cannot end the SQL string literal. Inactive
        ' branches are left out, and the first branch is preselected.
        CboBranch1 = FillComboBox1(CboBranch1, "select Branch Name,Branchcode Code from Branch where isnull(active,'')<>'N' AND COMPCODE='" & Replace(Trim(compcode), "'", "''") & "' order by Name", MainCon, "", 1)
        If CboBranch1.Items.Count > 0 Then CboBranch1.Text = CboBranch1.Items(0)
        ' The bulk save reads the shift code as the number after a backtick in CboType's text, and
        ' it refuses to save when that number is zero.
        CboType = FillComboBoxNormal(CboType, "Select Distinct AttndType Name from StaffAttnds Order by Name", MainCon, "")
        PictPath = SKPARAMCONTROL("PICTUREPATH", "PARAMTEXT")
        PhotoPictureEmp.Load(SKCurDir & "\sksun.jpg")
        Dim Dr As SqlClient.SqlDataReader
        ' The entry date comes from the database server's getdate, not the local clock.
        Dr = SKDATA("select getdate() Dates from Code", MainCon)
        If Dr.Read Then
            Me.DtpDate.Value = Format(Dr.Item("Dates"), "dd/MMM/yyyy hh:mm tt")
        End If
        Dr.Close()
        cboStaff = FillComboBox1(cboStaff, "select OperName Name,Oper_Code Code from Operator where isnull(de,'')<>'Y'  and isnull(Retd,'')<>'Y' order by OperName", MainCon, "", 1)
        If cboStaff.Items.Count > 0 Then cboStaff.Text = cboStaff.Items(0)
    End Sub

    Dim Con As New OleDb.OleDbConnection
    Dim Ada1 As New OleDb.OleDbDataAdapter
    Dim cmd1 As New OleDb.OleDbCommandBuilder
    Dim Dt1 As New DataTable

    Private Sub TxtOper_Pass_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtOper_Pass.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' b collects the typed password. It is reset on each focus, so a partial entry from earlier is
    ''' dropped.
    ''' </summary>
    Private Sub TxtOper_Pass_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtOper_Pass.GotFocus
        b = ""
    End Sub

    Private Sub TxtOper_Pass_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtOper_Pass.KeyDown
        StrPass = True
        If e.KeyCode = Keys.Enter Then
            ' On Enter the box text is replaced by the collected string b, and b is then cleared.
            ' The password reaches SQL only as the @operpass parameter.
            TxtOper_Pass.Text = b
            b = Nothing
            MainForm.StrSql = New SqlClient.SqlCommand("SELECT * FROM operator WHERE operpass=@operpass", MainCon)
            MainForm.StrSql.Parameters.AddWithValue("@operpass", Trim(TxtOper_Pass.Text))
            ' The shared connection is closed first because opening a SqlConnection that is
            ' already open throws.
            If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
            MainForm.StrSql.Connection.Open()
            MainForm.StrSql.ExecuteNonQuery()
            MainForm.RSS = MainForm.StrSql.ExecuteReader()
            ' The first matching operator supplies the user's name and code. lblUserCode later
            ' becomes UpStaff in the bulk save, which refuses to save when the code is zero.
            If MainForm.RSS.Read Then
                PanelSavMast.Enabled = True
                lblUserName.Text = MainForm.RSS("OperName")
                lblUserCode.Text = MainForm.RSS("Oper_Code")
                MainForm.RSS.Close()

                ' SKAccess and SKVisible must both return True for "SK2". If either one fails,
                ' AccessDenied runs and focus does not move on to the branch.
                If SKAccess("SK2", Val(lblUserCode.Text)) = True Then
                Else
                    AccessDenied()
                    Exit Sub
                End If
                If SKVisible("SK2", Val(lblUserCode.Text)) = True Then
                Else
                    AccessDenied()
                    Exit Sub
                End If
                CboBranch1.Focus()
            Else
                ' A failed lookup clears the user labels and disables the panel, so no save can
                ' pass the user check until a valid password is entered.
                MainForm.RSS.Close()
                MsgBox("Invalid Password")
                lblUserName.Text = ""
                lblUserCode.Text = ""
                PanelSavMast.Enabled = False
                TxtOper_Pass.Focus()
            End If
        ElseIf e.KeyCode = Keys.Escape Then
            StrPass = False
            TxtOper_Pass.Text = ""
            lblUserCode.Text = ""
            lblUserName.Text = ""
            PanelSavMast.Enabled = False
            CmdAdd.Focus()
        ElseIf e.KeyCode = Keys.Back Then
            ' Backspace removes the last character of the collected string b, not of the visible
            ' text.
            If Len(b) > 0 Then b = Mid(b, 1, Len(b) - 1)
        Else
            Dim v As String
            ' Digit keys get an extra offset of 48 beyond other keys. A resulting code above 255
            ' goes through ChrW, and anything lower goes through Chr.
            If e.KeyCode >= Keys.D0 And e.KeyCode <= Keys.D9 Then
                v = e.KeyCode + 138 + 48
            Else
                v = e.KeyCode + 138
            End If
            If Val(v) > 255 Then b = b & ChrW(CInt(v)) Else b = b & Chr(CInt(v))
        End If
    End Sub

    ''' <summary>
    ''' EntMode 1 makes the bulk save ask "Add Record". This handler is also called after each
    ''' successful save, which resets the form for the next entry.
    ''' </summary>
    Private Sub CmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAdd.Click
        EntMode = 1
        TxtDays.Text = ""
        MsfBulk.Visible = False
        SKimage(CmdAdd, 1)
        SKimage(CmdSave, 0)
        SKimage(CmdExit, 0)
        SKimage(CmdEdit, 0)
        SKimage(CmdDelete, 0)
        SKimage(CmdView, 0)
        SKimage(cmdPwdClear, 0)
        PanelSavMast.Enabled = False
        Dim Dr As SqlClient.SqlDataReader
        Dr = SKDATA("select getdate() RDate", MainCon)
        ' The local date is set first so DtpRecDate has a value even if getdate returns no row.
        ' The bulk save refuses dates later than DtpRecDate.
        DtpRecDate.Value = Now.ToString("dd/MMM/yyyy")
        If Dr.Read Then
            DtpRecDate.Value = Format(Dr.Item("RDate"), "dd/MMM/yyyy")
        End If
        Dr.Close()
        emp()
    End Sub


    Private Sub CboType_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboType.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' An empty type stops Enter from moving on to the date.
    ''' </summary>
    Private Sub CboType_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboType.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(CboType.Text) = "" Then
                MsgBox("Type is not Proper")
                Exit Sub
            End If
            DtpDate.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            CboType = FillComboBoxNormal(CboType, "Select Distinct AttndType Name from StaffAttnds Order by Name", MainCon, "")
        End If
    End Sub


    ''' <summary>
    ''' Without a password, focus goes to the password box. With one, the panel is enabled and focus
    ''' goes to the staff list.
    ''' </summary>
    Private Sub emp()
        If Trim(TxtOper_Pass.Text) = "" Then
            TxtOper_Pass.Focus()
        Else
            PanelSavMast.Enabled = True
            cboStaff.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Clearing the password logs the user out and stops SKTimer. The next Add then sends focus
    ''' back to the password box through emp.
    ''' </summary>
    Private Sub cmdPwdClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPwdClear.Click
        SKimage(CmdAdd, 0)
        SKimage(CmdSave, 0)
        SKimage(CmdExit, 0)
        SKimage(CmdEdit, 0)
        SKimage(CmdDelete, 0)
        SKimage(CmdView, 0)
        SKimage(cmdPwdClear, 1)
        TxtOper_Pass.Text = ""
        lblUserName.Text = ""
        lblUserCode.Text = ""
        PanelSavMast.Enabled = False
        SKTimer.Enabled = False
    End Sub
End Class
