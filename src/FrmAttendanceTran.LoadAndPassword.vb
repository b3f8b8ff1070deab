' Sets up the attendance entry form and keeps its entry panel locked until an operator password is
' checked. Load fills the shift, branch, staff and comparison combos and shows extra buttons
' depending on the company code. Add resets the record date and sends focus to the password box or
' the staff combo. The password box builds a shifted copy of the keys in the shared string b, and
' both Enter and leaving the box look it up in the operator table and check SK2 rights, enabling
' PanelSavMast only when both pass. StrPass links the two handlers: every key sets it, while
' Escape and a refusal clear it so that leaving the box skips the lookup.
Option Strict Off
Imports VB = Microsoft.VisualBasic
Imports System.IO.File
Imports C1.Win.C1FlexGrid

Partial Public Class FrmAttendanceTran
    Inherits System.Windows.Forms.Form

    Public Con As New OleDb.OleDbConnection
    Public Ada1 As New OleDb.OleDbDataAdapter
    Public cmd1 As New OleDb.OleDbCommandBuilder
    Public Dt1 As New DataTable

    Public cmd2 As New SqlClient.SqlCommandBuilder
    Public ada2 As New SqlClient.SqlDataAdapter
    Public rs2 As New DataTable

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Runs on every activation, so any size the user set is put back to 1024 by 768 whenever the
    ''' form regains focus; KeyPreview lets the form see key events before the focused control does.
    ''' </summary>
    Private Sub FrmAttendanceTran_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Width = 1024
        Me.Height = 768
        KeyPreview = True
    End Sub

    ''' <summary>
    ''' Closing hands the screen back to the main form: its picture is shown again and
    ''' VFrmAttendanceTran is cleared before MainForm.ViewSet runs.
    ''' </summary>
    Private Sub FrmAttendanceTran_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        MainForm.Picture1.Visible = True
        VFrmAttendanceTran = False
        MainForm.ViewSet()
    End Sub

    Private Sub FrmAttendanceTran_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Width = 1024
        Me.Height = 768
        KeyPreview = True
        SKTimer.Enabled = True
        Dim rs As SqlClient.SqlDataReader
        Dim ComF As ComboBox
        Dim CB As ComboBox

        ' Button visibility depends on the trimmed, upper-cased company code. GIRIS, HEADS and
        ' YERCD get cmdBulkAttnd with its designer caption, and the codes in the inner list get
        ' CmdImport.
        If UCase(Trim(compcode)) = "GIRIS" Or UCase(Trim(compcode)) = "HEADS" Or UCase(Trim(compcode)) = "YERCD" Then
            cmdBulkAttnd.Visible = True
        Else
            If UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR99" Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR20" Or UCase(Trim(compcode)) = "SRR34" Or UCase(Trim(compcode)) = "SRRM0" Or UCase(Trim(compcode)) = "SRRD2" Or UCase(Trim(compcode)) = "SRR50" Or UCase(Trim(compcode)) = "SRRA2" Or UCase(Trim(compcode)) = "SRR76" Or UCase(Trim(compcode)) = "SRR55" Or UCase(Trim(compcode)) = "SRR74" Then
                CmdImport.Visible = True


            End If
        End If
        ' Checked separately from the block above, so a code in both lists, such as SRR34, ends
        ' with CmdImport shown and cmdBulkAttnd shown under the ON DUTY caption.
        If UCase(Trim(compcode)) = "SRR34" Or UCase(Trim(compcode)) = "SRRM0" Or UCase(Trim(compcode)) = "SRRD2" Or UCase(Trim(compcode)) = "SRR50" Or UCase(Trim(compcode)) = "SRRA2" Or UCase(Trim(compcode)) = "SRR76" Or UCase(Trim(compcode)) = "SRR55" Or UCase(Trim(compcode)) = "SRR74" Or UCase(Trim(compcode)) = "SRR54" Or UCase(Trim(compcode)) = "KPAYR" Or UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR99" Then
            cmdBulkAttnd.Text = "ON DUTY"
            cmdBulkAttnd.Visible = True
            cmdBulkAttnd.Refresh()
        End If
        StrToolTip.SetToolTip(CmdAdd, "New Entry")
        StrToolTip.SetToolTip(CmdSave, "Entry Save")
        StrToolTip.SetToolTip(CmdEdit, "Entry Edit")
        StrToolTip.SetToolTip(CmdDelete, "Entry Delete")
        StrToolTip.SetToolTip(CmdView, "Entry View")
        StrToolTip.SetToolTip(CmdExit, "Exit The Window")
        ' Reset first, so SchemeSelect is True only when the SCHEMESELECT parameter text is
        ' exactly Y.
        SchemeSelect = False
        If SKPARAMCONTROL("SCHEMESELECT", "PARAMTEXT") = "Y" Then
            SchemeSelect = True
        End If
        With LstAdd
            .Items.Clear()
        End With

        ComF = CboInOut
        With ComF
            .Items.Clear()
            .Items.Add("IN")
            .Items.Add("OUT")
        End With

        ComF = CboEqual
        With ComF
            .Items.Clear()
            .Items.Add("=")
            .Items.Add(">")
            .Items.Add(">=")
            .Items.Add("<")
            .Items.Add("<=")
            .Items.Add("<>")
            ' The comparison combo starts on =.
            .Text = .Items.Item(0)
        End With

        ' FillComboBox1 returns the filled combo, which replaces the field. The first entry is
        ' selected only when the query returned rows.
        CboBranch1 = FillComboBox1(CboBranch1, "select Branch Name,Branchcode Code from Branch where isnull(active,'')<>'N' AND COMPCODE='" & Trim(compcode) & "' order by Name", MainCon, "", 1)
        If CboBranch1.Items.Count > 0 Then CboBranch1.Text = CboBranch1.Items.Item(0)


        CboShift = FillComboBox1(CboShift, "Select ShiftName Name,ShiftCode Code from Shifts Order by ShiftCode", MainCon, "", 1)
        If CboShift.Items.Count > 0 Then CboShift.Text = CboShift.Items.Item(0)

        PICTPATH = SKPARAMCONTROL("PICTUREPATH", "PARAMTEXT")
        PhotoPictureEmp.Load(SKCurDir & "\sksun.jpg")
        ' The date comes from the database server's getdate rather than the local clock. If Code
        ' has no rows nothing is read and DtpDate keeps its current value; the formatted string is
        ' converted back implicitly under Option Strict Off.
        rs = SKDATA("select getdate() Dates from Code", MainCon)
        If rs.Read Then
            DtpDate.Value = Format(rs.Item("Dates"), "dd/MMM/yyyy hh:mm tt")
        End If
        cboStaff = FillComboBox1(cboStaff, "select OperName Name,Oper_Code Code from Operator where isnull(de,'')<>'Y'  and isnull(Retd,'')<>'Y' order by OperName", MainCon, "", 1)
        If cboStaff.Items.Count > 0 Then cboStaff.Text = cboStaff.Items.Item(0)
    End Sub

    Private Sub TxtOper_Pass_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtOper_Pass.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtOper_Pass_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtOper_Pass.GotFocus
        b = ""
    End Sub

    ''' <summary>
    ''' Each key other than Enter, Escape or Backspace is appended to b as a shifted character, and
    ''' Backspace takes the last one off. On Enter, b replaces the box text, so the value matched
    ''' against operpass is this shifted string and not what the operator saw typed.
    ''' </summary>
    Private Sub TxtOper_Pass_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtOper_Pass.KeyDown
        Dim Cno As String
        ' Any key marks the box as touched, so TxtOper_Pass_Leave will check the password; Escape
        ' below clears the mark again.
        StrPass = True
        If e.KeyCode = Keys.Enter Then
            ' The shifted string replaces what was typed before the lookup. b is cleared so that
            ' Leave, which fires when focus moves on to CboBranch1, uses the box text instead of
            ' reapplying b.
            TxtOper_Pass.Text = b
            b = Nothing
            MainForm.StrSql = New SqlClient.SqlCommand("SELECT * FROM operator WHERE operpass=@OperPass", MainCon)
            MainForm.StrSql.Parameters.AddWithValue("@OperPass", Trim(TxtOper_Pass.Text))
            ' The shared connection is closed first if open, because opening an already open
            ' connection throws.
            If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
            MainForm.StrSql.Connection.Open()
            MainForm.StrSql.ExecuteNonQuery()
            MainForm.RSS = MainForm.StrSql.ExecuteReader()
            If MainForm.RSS.Read() Then
                PanelSavMast.Enabled = True
                lblUserName.Text = MainForm.RSS.Item("OperName")
                lblUserCode.Text = MainForm.RSS.Item("Oper_Code")
                MainForm.RSS.Close()

                ' Both SK2 checks must pass. Either failure goes through AccessDenied, which
                ' clears the user labels and disables PanelSavMast again.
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
            ' Escape abandons the login. StrPass is cleared so the Leave handler, fired as focus
            ' moves to CmdAdd, does no lookup.
            StrPass = False
            TxtOper_Pass.Text = ""
            lblUserCode.Text = ""
            lblUserName.Text = ""
            PanelSavMast.Enabled = False
            CmdAdd.Focus()
        ElseIf e.KeyCode = Keys.Back Then
            ' Keeps b in step with an erased character; an empty b is left alone.
            If Len(b) > 0 Then b = VB.Mid(b, 1, Len(b) - 1)
        Else
            ' Digit keys, codes 48 to 57, get an extra 48. For example, key 5 (code 53) gives
            ' 53+138+48 = 239, and A (code 65) gives 203. Cno is a String, so the sum is stored as
            ' text and read back with Val.
            If e.KeyCode > 47 And e.KeyCode < 58 Then
                Cno = e.KeyCode + 138 + 48
            Else
                Cno = e.KeyCode + 138
            End If

            ' Values up to 255 go through Chr and larger ones through ChrW; F9 (code 120) gives
            ' 258 and is appended with ChrW.
            If Val(Cno) > 255 Then b = b + ChrW(Cno) Else b = b + Chr(Cno)
        End If
    End Sub

    Private Sub CmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAdd.Click
        ' EntMode 1 marks a new entry. The bulk grid is hidden and only CmdAdd gets image state 1.
        EntMode = 1
        MsfBulk.Visible = False
        SKimage(CmdAdd, 1)
        SKimage(CmdSave, 0)
        SKimage(CmdExit, 0)
        SKimage(CmdEdit, 0)
        SKimage(CmdDelete, 0)
        SKimage(CmdView, 0)
        SKimage(cmdPwdClear, 0)
        PanelSavMast.Enabled = False
        Dim rs As SqlClient.SqlDataReader
        ' The local date is set first as a fallback and replaced by the server date when the query
        ' returns a row.
        rs = SKDATA("select getdate() RDate", MainCon)
        DtpRecDate.Value = Now.ToString("dd/MMM/yyyy")
        If rs.Read Then
            DtpRecDate.Value = Format(rs.Item("RDate"), "dd/MMM/yyyy")
        End If

        Call emp()
    End Sub

    Private Sub CboShift_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboShift.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboShift_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboShift.KeyDown
        Dim rs As SqlClient.SqlDataReader
        If e.KeyCode = Keys.Enter Then
            ' The shift code is read from the text after the first backtick. For example,
            ' General`3 gives 3 and passes, while a code of 0, or text with no number, fails and
            ' keeps focus here.
            If Val(Trim(VB.Mid(CboShift.Text, InStr(Trim(CboShift.Text), "`") + 1))) = 0 Then
                MsgBox("Shift is not Proper")
                Exit Sub
            End If
            TxtRemarks.Text = ""
            TxtRemarks.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 reloads all shifts, then narrows the list to shift code 6 when the selected staff
            ' member's Cuscode has a SalaryMaster row marked Fixed, active and not deleted. The
            ' staff code is taken after the backtick, as for shifts.
            CboShift = FillComboBox1(CboShift, "Select ShiftName Name,ShiftCode Code from Shifts Order by ShiftCode", MainCon, "", 1)
            If CboShift.Items.Count > 0 Then CboShift.Text = CboShift.Items.Item(0)
            rs = SKDATA("select * from SalaryMaster where Cuscode=(select top 1 Cuscode From Operator where Oper_Code=" & Val(Trim(VB.Mid(cboStaff.Text, InStr(Trim(cboStaff.Text), "`") + 1))) & ") and isnull(de,'')<>'Y' and isnull(Active,'')<>'N' and isnull(Fixed,'')='Y' ", MainCon)
            If rs.Read Then
                rs.Close()
                CboShift = FillComboBox1(CboShift, "Select ShiftName Name,ShiftCode Code from Shifts where shiftcode=6 Order by ShiftCode", MainCon, "", 1)
                If CboShift.Items.Count > 0 Then CboShift.Text = CboShift.Items.Item(0)
            Else
                rs.Close()
            End If
        End If
    End Sub

    Private Sub emp()
        ' Sends focus to the password box while it is empty. Once it holds text, the panel is
        ' enabled and entry starts at the staff combo.
        If Trim(TxtOper_Pass.Text) = "" Then
            TxtOper_Pass.Focus()
        Else
            PanelSavMast.Enabled = True
            cboStaff.Focus()
        End If
    End Sub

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
        ' Besides logging out, this stops SKTimer, which Load started.
        SKTimer.Enabled = False
    End Sub

    ''' <summary>
    ''' Refuses an operator without the SK2 rights: the password is asked for again and the entry
    ''' panel stays shut.
    ''' </summary>
    Private Sub AccessDenied()
        MsgBox("Access Denied")
        StrPass = False
        TxtOper_Pass.Text = ""
        lblUserName.Text = ""
        lblUserCode.Text = ""
        PanelSavMast.Enabled = False
        TxtOper_Pass.Focus()
    End Sub

    ''' <summary>
    ''' Repeats the Enter lookup when focus leaves the box, but only while StrPass is set. b is
    ''' applied only if it holds keys that Enter has not already used.
    ''' </summary>
    Private Sub TxtOper_Pass_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtOper_Pass.Leave
        BackColorSk(sender, 0)
        If StrPass = True Then
            If b <> "" Then TxtOper_Pass.Text = b
            b = Nothing
            MainForm.StrSql = New SqlClient.SqlCommand("SELECT * FROM operator WHERE operpass=@OperPass", MainCon)
            MainForm.StrSql.Parameters.AddWithValue("@OperPass", Trim(TxtOper_Pass.Text))
            If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
            MainForm.StrSql.Connection.Open()
            MainForm.StrSql.ExecuteNonQuery()
            MainForm.RSS = MainForm.StrSql.ExecuteReader()
            If MainForm.RSS.Read() Then
                PanelSavMast.Enabled = True
                lblUserName.Text = MainForm.RSS.Item("OperName")
                lblUserCode.Text = MainForm.RSS.Item("Oper_Code")
                MainForm.RSS.Close()
                ' Unlike the Enter path, a single AccessDenied call covers a failure of either
                ' check.
                If SKAccess("SK2", Val(lblUserCode.Text)) = False Or SKVisible("SK2", Val(lblUserCode.Text)) = False Then
                    AccessDenied()
                End If
            Else
                MainForm.RSS.Close()
                MsgBox("Invalid Password")
                lblUserName.Text = ""
                lblUserCode.Text = ""
                PanelSavMast.Enabled = False
                TxtOper_Pass.Focus()
            End If
        End If
    End Sub

    Private Sub cls()
    End Sub

    Private Sub LstAdd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstAdd.KeyDown
        With LstAdd
            If e.KeyCode = Keys.Delete And .Items.Count > 0 And .SelectedItems.Count > 0 Then
                .SelectedItems(0).Remove()
                ' Renumbers the first column from 1 after a removal, so items 1, 2, 3 with 2
                ' deleted read 1, 2.
                For cnt As Integer = 1 To .Items.Count
                    .Items.Item(cnt - 1).Text = cnt
                Next
            End If
        End With
    End Sub

    ''' <summary>
    ''' Exit minimizes the form instead of closing it, so FormClosed does not run and the form keeps
    ''' its state. The main picture and view are restored here instead.
    ''' </summary>
    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        SKimage(CmdAdd, 0)
        SKimage(CmdSave, 0)
        SKimage(CmdExit, 1)
        SKimage(CmdEdit, 0)
        SKimage(CmdDelete, 0)
        SKimage(CmdView, 0)
        SKimage(cmdPwdClear, 0)
        TxtOper_Pass.Text = ""
        PanelSavMast.Enabled = False
        MainForm.Picture1.Visible = True
        WindowState = FormWindowState.Minimized
        MainForm.ViewSet()
    End Sub
End Class
