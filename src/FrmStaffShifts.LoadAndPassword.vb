Partial Public Class FrmStaffShifts
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Public control fields declared WithEvents, so handlers elsewhere in the class can attach to
    ''' their events with Handles clauses.
    ''' </summary>
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents cmdfocus As System.Windows.Forms.Button
    Public WithEvents cmdphotoclear As System.Windows.Forms.Button
    Public WithEvents cmdSnap As System.Windows.Forms.Button
    Public WithEvents cmdCamara As System.Windows.Forms.Button
    Public WithEvents cmdFile As System.Windows.Forms.Button
    Public WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents cmdlostfocus As System.Windows.Forms.Button
    Public WithEvents CmdMulty As System.Windows.Forms.Button

    Dim Con As New OleDb.OleDbConnection
    Dim Ada1 As New OleDb.OleDbDataAdapter
    Dim cmd1 As New OleDb.OleDbCommandBuilder
    Dim Dt1 As New DataTable

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' The fixed 1024 by 768 size and KeyPreview are set again on every activation as well as in
    ''' Load, so the form reasserts them each time it comes to the front. With KeyPreview on, the
    ''' form sees key events before the focused control does.
    ''' </summary>
    Private Sub FrmStaffShifts_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        Me.Width = 1024
        Me.Height = 768
        Me.KeyPreview = True
    End Sub
    ''' <summary>
    ''' Closing shows MainForm.Picture1 again and clears conset.VFrmStaffShifts before
    ''' MainForm.ViewSet runs.
    ''' </summary>
    Private Sub FrmStaffShifts_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        MainForm.Picture1.Visible = True
        conset.VFrmStaffShifts = False
        MainForm.ViewSet()
    End Sub
    ''' <summary>
    ''' Load fills the branch, shift and staff combos and selects the first entry of each only when
    ''' its list is not empty. It also sets DtpDate from the database server's clock rather than the
    ''' workstation's.
    ''' </summary>
    Private Sub FrmStaffShifts_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = 1024
        Me.Height = 768
        Me.KeyPreview = True
        SKTimer.Enabled = True
        conset.StrToolTip.SetToolTip(Me.CmdAdd, "New Entry")
        conset.StrToolTip.SetToolTip(Me.CmdSave, "Entry Save")
        conset.StrToolTip.SetToolTip(Me.CmdEdit, "Entry Edit")
        conset.StrToolTip.SetToolTip(Me.CmdDelete, "Entry Delete")
        conset.StrToolTip.SetToolTip(Me.CmdView, "Entry View")
        conset.StrToolTip.SetToolTip(Me.CmdExit, "Exit The Window")
        Dim DtRed As SqlClient.SqlDataReader
        conset.SchemeSelect = False
        With LstAdd
            .Items.Clear()
        End With
        With CboInOut
            .Items.Clear()
            .Items.Add("IN")
            .Items.Add("OUT")
        End With
        ' Only active branches whose COMPCODE equals the trimmed compcode are listed.
        CboBranch1 = conset.FillComboBox1(CboBranch1, "select Branch Name,Branchcode Code from Branch where isnull(active,'')<>'N' AND COMPCODE='" & Trim(compcode) & "' order by Name", MainCon, "", 1)
        If CboBranch1.Items.Count > 0 Then
            CboBranch1.Text = CboBranch1.Items(0)
        End If
        CboShift = conset.FillComboBox1(CboShift, "Select ShiftName Name,ShiftCode Code from Shifts Order by ShiftCode", MainCon, "", 1)
        If CboShift.Items.Count > 0 Then
            CboShift.Text = CboShift.Items(0)
        End If
        PictPath = conset.SKPARAMCONTROL("PICTUREPATH", "PARAMTEXT")
        PhotoPictureEmp.Load(SKCurDir & "\" & "sksun.jpg")
        ' If the query returns no row, DtpDate keeps its designer value.
        DtRed = SKDATA("select getdate() Dates from Code", MainCon)
        If DtRed.Read = True Then
            DtpDate.Value = (Format(DtRed.Item("Dates"), "dd/MMM/yyyy hh:mm tt"))
        End If
        DtRed.Close()
        cboStaff = conset.FillComboBox1(cboStaff, "select OperName Name,Oper_Code Code from Operator where isnull(de,'')<>'Y'  and isnull(Retd,'')<>'Y' order by OperName", MainCon, "", 1)
        If cboStaff.Items.Count > 0 Then
            cboStaff.Text = cboStaff.Items(0)
        End If
    End Sub

    Private Sub TxtOper_Pass_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtOper_Pass.Enter
        ' Set Backcolor of TextBox on Got Focus
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtOper_Pass_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtOper_Pass.GotFocus
        ' Each time the box gains focus the password buffer restarts. The KeyDown handler builds
        ' the password in StrPassword from key codes, not from the box's own text.
        StrPassword = ""
    End Sub

    Private Sub TxtOper_Pass_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtOper_Pass.KeyDown
        StrPass = True
        Dim StrCTemp As String
        ' On Enter, the buffered StrPassword is copied into the box and then cleared. The trimmed
        ' text is then the only lookup key, and the first operator row returned becomes the
        ' current user.
        If e.KeyCode = Keys.Enter Then
            TxtOper_Pass.Text = StrPassword
            StrPassword = Nothing
            MainForm.StrSql = New SqlClient.SqlCommand("SELECT * FROM operator WHERE operpass=@operpass", MainCon)
            MainForm.StrSql.Parameters.AddWithValue("@operpass", Trim(TxtOper_Pass.Text))
            If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
            MainForm.StrSql.Connection.Open()
            MainForm.StrSql.ExecuteNonQuery()
            MainForm.RSS = MainForm.StrSql.ExecuteReader()
            If MainForm.RSS.Read Then
                ' lblUserCode set here is later read as upstaff by the bulk attendance save, which
                ' refuses to save while it is zero.
                PanelSavMast.Enabled = True
                lblUserName.Text = MainForm.RSS.Item("OperName")
                lblUserCode.Text = MainForm.RSS.Item("Oper_Code")
                MainForm.RSS.Close()
                ' Both SKAccess and SKVisible must pass for "SK2". If either fails, AccessDenied
                ' runs and the handler exits before focus moves to CboBranch1.
                If conset.SKAccess("SK2", Val(lblUserCode.Text)) Then

                Else
                    AccessDenied()
                    Exit Sub
                End If
                If conset.SKVisible("SK2", Val(lblUserCode.Text)) Then

                Else
                    AccessDenied()
                    Exit Sub
                End If
                CboBranch1.Focus()
            Else
                ' With no matching row, the user labels are cleared and the panel is disabled, so
                ' the save controls stay locked until a valid password is given.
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
            ' On an empty buffer nothing is removed.
            If Len(StrPassword) > 0 Then StrPassword = Mid(StrPassword, 1, Len(StrPassword) - 1)
        Else
            ' Key codes 48 to 57 get 48 added on top of the common offset of 138. A result above
            ' 255 is appended with ChrW and anything lower with Chr.
            If (e.KeyCode > 47 And e.KeyCode < 58) Then
                StrCTemp = CInt(e.KeyCode) + 138 + 48
            Else
                StrCTemp = CInt(e.KeyCode) + 138
            End If
            If Val(StrCTemp) > 255 Then StrPassword = StrPassword & ChrW(StrCTemp) Else StrPassword = StrPassword & Chr(StrCTemp)
        End If

    End Sub

    ''' <summary>
    ''' Sets EntMode to 1, which the bulk grid's Escape save needs before it will offer to add
    ''' records. Both grids are hidden and the panel is locked again. The bulk save also calls this
    ''' method to reset the form after a commit.
    ''' </summary>
    Private Sub CmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAdd.Click
        Dim DtReader1 As SqlClient.SqlDataReader
        EntMode = 1
        MsfStaff.Visible = False
        MsfBulk.Visible = False
        SKimage(CmdAdd, 1)
        SKimage(CmdSave, 0)
        SKimage(CmdExit, 0)
        SKimage(CmdEdit, 0)
        SKimage(CmdDelete, 0)
        SKimage(CmdView, 0)
        SKimage(cmdPwdClear, 0)
        PanelSavMast.Enabled = False
        DtReader1 = conset.SKDATA("select getdate() RDate", conset.MainCon)
        ' The local date is set first as a fallback for when the server query returns no row.
        ' DtpRecDate later caps the bulk attendance date and sets the two-day check date.
        DtpRecDate.Value = (Now.ToString("dd/MMM/yyyy"))
        If DtReader1.Read = True Then
            DtpRecDate.Value = (Format(DtReader1.Item("RDate"), "dd/MMM/yyyy"))
        End If
        DtReader1.Close()
        emp()

    End Sub

    Private Sub CboShift_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboShift.Enter
        ' Set Backcolor of TextBox on Got Focus
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter accepts the shift only when the code after the backtick is non-zero, then moves focus
    ''' to DtpDate. F1 reloads every shift and reselects the first one.
    ''' </summary>
    Private Sub CboShift_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboShift.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Val(Trim(Mid(CboShift.Text, InStr(Trim(CboShift.Text), "`") + 1))) = 0 Then
                MsgBox("Shift is not Proper")
                Exit Sub
            End If
            DtpDate.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            CboShift = conset.FillComboBox1(CboShift, "Select ShiftName Name,ShiftCode Code from Shifts Order by ShiftCode", MainCon, "", 1)
            If CboShift.Items.Count > 0 Then
                CboShift.Text = CboShift.Items(0)
            End If
        End If
    End Sub

End Class
