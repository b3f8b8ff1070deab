Imports System.Data.OleDb
Imports Microsoft.VisualBasic
Imports System.Math
Imports System.Data.SqlClient
Imports System.Data
Imports C1.Win.C1FlexGrid

Partial Public Class FrmHolidays
    Inherits System.Windows.Forms.Form

    Public WithEvents TxtRemarks As System.Windows.Forms.TextBox
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Label23 As System.Windows.Forms.Label
    Public WithEvents cmdPwdClear As System.Windows.Forms.Button
    Public WithEvents TxtDays As System.Windows.Forms.TextBox
    Public WithEvents cmdfocus As System.Windows.Forms.Button
    Public WithEvents cmdCloseCamara As System.Windows.Forms.Button
    Public WithEvents TxtEndHrs As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Runs on every activation, so the 1024 by 768 size is reapplied each time the form regains
    ''' focus, and KeyPreview lets the form see keys before its controls do.
    ''' </summary>
    Private Sub FrmHolidays_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Width = 1024
        Me.Height = 768
        Me.KeyPreview = True
    End Sub

    ''' <summary>
    ''' On close, the main form's picture is shown again, VFrmHolidays is cleared and
    ''' MainForm.ViewSet refreshes the main window.
    ''' </summary>
    Private Sub FrmHolidays_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        MainForm.Picture1.Visible = True
        VFrmHolidays = False
        MainForm.ViewSet()
    End Sub

    Private Sub FrmHolidays_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Width = 1024
        Me.Height = 768
        Me.KeyPreview = True
        SKTimer.Enabled = True
        Dim SKReader As SqlDataReader
        StrToolTip.SetToolTip(CmdAdd, "New Entry")
        StrToolTip.SetToolTip(CmdSave, "Entry Save")
        StrToolTip.SetToolTip(CmdEdit, "Entry Edit")
        StrToolTip.SetToolTip(CmdDelete, "Entry Delete")
        StrToolTip.SetToolTip(CmdView, "Entry View")
        StrToolTip.SetToolTip(CmdExit, "Exit The Window")
        SchemeSelect = False
        With LstAdd
            .Items.Clear()
        End With
        With CboInOut
            .Items.Clear()
            .Items.Add("IN")
            .Items.Add("OUT")
        End With
        ' Unlike the F1 reload on the branch combo, this first fill lists only branches of the
        ' current compcode.
        CboBranch1 = FillComboBox1(CboBranch1, "select Branch Name,Branchcode Code from Branch where isnull(active,'')<>'N' AND COMPCODE='" & Trim(compcode) & "' order by Name", MainCon, "", 1)
        If CboBranch1.Items.Count > 0 Then
            CboBranch1.Text = CboBranch1.Items(0)
        End If
        ' The type list is built from the distinct Types already stored in HoliDays, so it offers
        ' only types that have been used before.
        CboType = FillComboBoxNormal(CboType, "Select Distinct Types Name from HoliDays Order by Name", MainCon, "")
        PhotoPictureEmp.Load(SKCurDir + "\sksun.jpg")
        ' The entry date comes from the server's getdate, and if no row is read the picker keeps
        ' its designer value.
        SKReader = SKDATA("select getdate() Dates from Code", MainCon) : If SKReader.Read = True Then DtpDate.Value = Format(SKReader.Item("Dates"), "dd/MMM/yyyy hh:mm tt")
    End Sub

    Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
    End Sub

    Private Sub TxtOper_Pass_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtOper_Pass.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' The typed password is buffered in b, so clearing it on each focus makes every attempt start
    ''' empty.
    ''' </summary>
    Private Sub TxtOper_Pass_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtOper_Pass.GotFocus
        b = ""
    End Sub
    ''' <summary>
    ''' Keystrokes are not used as typed: each one is turned into a shifted character in b, and only
    ''' on Enter is b copied into the box and matched against operpass.
    ''' </summary>
    Private Sub TxtOper_Pass_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtOper_Pass.KeyDown
        Dim G As String
        StrPass = True
        If e.KeyCode = Keys.Enter Then
            TxtOper_Pass.Text = b
            b = Nothing
            MainForm.StrSql = New SqlClient.SqlCommand("SELECT * FROM operator WHERE operpass=@OperPass", MainCon)
            MainForm.StrSql.Parameters.AddWithValue("@OperPass", Trim(TxtOper_Pass.Text))
            ' The connection is shared with other commands, so it is closed if open before being
            ' reopened here.
            If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
            MainForm.StrSql.Connection.Open()
            MainForm.StrSql.ExecuteNonQuery()
            MainForm.RSS = MainForm.StrSql.ExecuteReader
            If MainForm.RSS.Read = True Then
                PanelSavMast.Enabled = True
                lblUserName.Text = MainForm.RSS("OperName")
                lblUserCode.Text = MainForm.RSS("Oper_Code")
                MainForm.RSS.Close()
                ' The operator must pass both SKAccess and SKVisible for "SK2", or AccessDenied
                ' runs and focus never reaches the branch combo.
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
            ' Backspace drops the last buffered character, and an empty buffer is left unchanged.
            If Len(b) > 0 Then b = Mid(b, 1, Len(b) - 1)
        Else
            ' Digit keys, codes 48 to 57, get 48 more added than other keys before the shift of
            ' 138.
            If (e.KeyCode > 47 And e.KeyCode < 58) Then 'Number '0-9'
                G = e.KeyCode + 138 + 48
            Else
                G = e.KeyCode + 138
            End If
            ' Values above 255 are converted with ChrW and the rest with Chr.
            If Val(G) > 255 Then b = b & ChrW(G) Else b = b & Chr(G)
        End If
    End Sub
    ''' <summary>
    ''' EntMode 1 marks a new entry, and only the Add button gets the highlighted image.
    ''' </summary>
    Private Sub CmdAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdAdd.Click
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
        Dim Rscode As SqlDataReader
        Rscode = SKDATA("select getdate() RDate", MainCon)
        ' The workstation date is set first, so it remains as the record date if the server query
        ' returns no row.
        DtpRecDate.Value = Now.ToString("dd/MMM/yyyy")
        If Rscode.Read = True Then
            DtpRecDate.Value = Format(Rscode.Item("RDate"), "dd/MMM/yyyy")
        End If
        ' The panel is enabled again only when a password is already present.
        emp()
    End Sub
    Private Sub CboType_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboType.Enter
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' A blank type keeps focus here, and F1 reloads the types from HoliDays.
    ''' </summary>
    Private Sub CboType_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboType.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(CboType.Text) = "" Then MsgBox("Type is not Proper") : Exit Sub
            DtpDate.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            CboType = FillComboBoxNormal(CboType, "Select Distinct Types Name from HoliDays Order by Name", MainCon, "")
        End If
    End Sub
    Private Sub emp()
        ' Without a password, focus goes to the password box and the panel stays disabled.
        If Trim(TxtOper_Pass.Text) = "" Then TxtOper_Pass.Focus() : Exit Sub
        PanelSavMast.Enabled = True
        CboBranch1.Focus()
    End Sub
    ''' <summary>
    ''' Clears the logged-in operator, disables the entry panel and stops SKTimer, so a password is
    ''' needed again before editing.
    ''' </summary>
    Private Sub cmdPwdClear_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPwdClear.Click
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
