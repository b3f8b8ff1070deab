Imports System.Data.SqlClient
Partial Public Class frmOperator
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Keystroke buffer shared by both password boxes. Each key is appended as a transformed
    ''' character. On Enter the buffer replaces the box's text, and it is cleared whenever a
    ''' password box gains focus or is entered.
    ''' </summary>
    Dim b As String
    ''' <summary>
    ''' Oper_code of the user whose password ENT accepted, or blank. ENT sets it just before calling
    ''' SAVE.
    ''' </summary>
    Dim upstaff As String
    Dim HoCon  As Boolean

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub frmOperator_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = 1024
        Me.Height = 768
        With Me.cboWeekOff
            .Items.Clear()
            .Items.Add("NO")
            .Items.Add("SUNDAY    `1")
            .Items.Add("MONDAY    `2")
            .Items.Add("TUESDAY   `3")
            .Items.Add("WEDNESDAY `4")
            .Items.Add("THURSDAY  `5")
            .Items.Add("FRIDAY    `6")
            .Items.Add("SATURDAY  `7")
            ' Starts on "NO", the first item.
            .Text = .Items.Item(0)
        End With
        ' FrameAttnd is shown only for the company codes listed in these three branches.
        ' FrameTimeSoftware, below, is shown only for the last four of them.
        If UCase(Trim(compcode)) = "GIRIS" Or UCase(Trim(compcode)) = "HEADS" Or UCase(Trim(compcode)) = "YERCD" Or UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR99" Or UCase(Trim(compcode)) = "SRR13" Or UCase(Trim(compcode)) = "SRR14" Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR16" Or UCase(Trim(compcode)) = "SRR17" Or UCase(Trim(compcode)) = "SRR18" Or UCase(Trim(compcode)) = "SRR19" Or UCase(Trim(compcode)) = "SRR20" Then
            FrameAttnd.Visible = True
        ElseIf UCase(Trim(compcode)) = "SRR34" Or UCase(Trim(compcode)) = "SRRM0" Or UCase(Trim(compcode)) = "SRRD2" Or UCase(Trim(compcode)) = "SRR50" Or UCase(Trim(compcode)) = "SRRA2" Or UCase(Trim(compcode)) = "SRR76" Or UCase(Trim(compcode)) = "SRR55" Or UCase(Trim(compcode)) = "SRR74" Or UCase(Trim(compcode)) = "SRR54" Or UCase(Trim(compcode)) = "KPAYR" Then
            FrameAttnd.Visible = True
        ElseIf UCase(Trim(compcode)) = "ANNAI" Or UCase(Trim(compcode)) = "ANNA0" Or UCase(Trim(compcode)) = "HOANN" Or UCase(Trim(compcode)) = "KOVIL" Then
            FrameAttnd.Visible = True
        Else
            FrameAttnd.Visible = False
        End If
        If UCase(Trim(compcode)) = "ANNAI" Or UCase(Trim(compcode)) = "ANNA0" Or UCase(Trim(compcode)) = "HOANN" Or UCase(Trim(compcode)) = "KOVIL" Then
            FrameTimeSoftware.Visible = True
        Else
            FrameTimeSoftware.Visible = False
        End If
        KeyPreview = True
        ' HoCon is read right after HoConChk. When it is False, the rest of the setup is skipped,
        ' Timer1 included, and only the message appears.
        HoConChk()
        If HoCon = False Then
            MsgBox("Head Office Not Set")

        Else
            ' Each label is made a child of its image so it draws over it, and the Left values
            ' below are then measured from the image's left edge.
            lblnew.Parent = imgadd
            lblSave.Parent = imgsave
            lblView.Parent = imgview
            lblExit.Parent = imgexit
        lblnew.Left = 16
        lblSave.Left = 14
        lblView.Left = 15
        lblExit.Left = 18
            With Me.CboActive
                .Items.Clear()
                .Items.Add("YES")
                .Items.Add("NO")
            End With
            With Me.cboGender
                .Items.Clear()
                ' The blank first item is selected, so no gender is chosen by default.
                .Items.Add("")
                .Items.Add("MALE")
                .Items.Add("FEMALE")
                .Text = .Items.Item(0)
            End With
            With Me.CboSuperUser
                .Items.Clear()
                .Items.Add("YES")
                .Items.Add("NO")
            End With
            With Me.CboRetd
                .Items.Clear()
                .Items.Add("YES")
                .Items.Add("NO")
            End With
            Me.TxtPictPath.Text = SKPARAMCONTROL("OPERPICTPATH", "PARAMTEXT")
            Timer1.Enabled = True
        End If
    End Sub
    Private Sub TxtOper_Pass_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtOper_Pass.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtOper_Pass_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtOper_Pass.GotFocus
        b = ""
    End Sub

    Private Sub TxtOper_Pass_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtOper_Pass.KeyDown
        Dim a As String
        If e.KeyCode = Keys.Enter Then
            ' The box's text is replaced by the buffer. The transformed password is what gets
            ' checked and kept, not what was typed.
            Me.TxtOper_Pass.Text = b
            b = Nothing
            MainForm.StrSql = New SqlCommand("SELECT * FROM operator WHERE operpass=@operpass", HeadMainCon)
            MainForm.StrSql.Parameters.Add("@operpass", SqlDbType.VarChar).Value = Trim(TxtOper_Pass.Text)
            ' State is read as a Boolean, so the connection is closed whenever it is not in the
            ' Closed state, then reopened.
            If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
            MainForm.StrSql.Connection.Open()
            MainForm.RSS = MainForm.StrSql.ExecuteReader
            ' Only whether a row exists matters. The reader is closed before any branching.
            Dim found As Boolean = MainForm.RSS.Read
            MainForm.RSS.Close()
            ' A password that already belongs to an operator row is refused, and the box is
            ' cleared for retyping.
            If found Then
                MsgBox("Password is Too Weak")
                Me.TxtOper_Pass.Text = ""
                Me.TxtOper_Pass.Focus()
                Exit Sub
            End If

            DtpBirthDate.Focus()
        Else
            If e.KeyCode = Keys.Back Then
                ' Backspace drops the last buffered character and returns before anything is
                ' appended.
                If Len(b) > 0 Then b = b.Substring(0, b.Length - 1)
                Exit Sub
            End If
            ' Digit keys add 186 and other keys add 138. For example, key code 49 gives 235 and
            ' key code 65 gives 203.
            If e.KeyCode > 47 And e.KeyCode < 58 Then 'this for numbers
                a = CStr(e.KeyCode + 138 + 48)
            Else
                a = CStr(e.KeyCode + 138) 'this for letters
            End If
            ' Results above 255, which come from key codes of 118 or more, go through ChrW, and
            ' all others go through Chr.
            If Val(a) > 255 Then b = b + ChrW(a) Else b = b + Chr(a)
        End If
    End Sub
    ''' <summary>
    ''' Ctl is late-bound, so any control with a BackColor works. Pattern 1 gives aqua, and any
    ''' other value gives white.
    ''' </summary>
    Sub BackColorSk(ByVal Ctl As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Ctl.backcolor = Color.Aqua   'In Focus Form Text Background
        Else
            Ctl.backcolor = Color.White ' Exit Focus Form Text White Color
        End If
    End Sub
    Private Sub TxtOper_Pass_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtOper_Pass.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtOper_Pass_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtOper_Pass.TextChanged

    End Sub

    Private Sub CmbOper_Level_KeyDown1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.Enter Then
            Me.TxtUser_Pass.Text = ""
            Me.TxtUser_Pass.Focus()
        End If


    End Sub

    Private Sub TxtUser_Pass_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtUser_Pass.Enter
        BackColorSk(sender, 1)
        ' Entering the box clears both the buffer and the text, so a password is always typed
        ' afresh.
        b = "" : TxtUser_Pass.Text = ""
    End Sub

    Private Sub TxtUser_Pass_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtUser_Pass.KeyDown
        Dim a As String
        If e.KeyCode = Keys.Enter Then
            ' The text must hold the buffer before ENT runs, because ENT reads TxtUser_Pass.Text.
            ' The buffer is cleared only after ENT returns.
            Me.TxtUser_Pass.Text = b
            ENT()
            b = Nothing


        ElseIf e.KeyCode = Keys.Back Then
            If Len(b) > 0 Then b = b.Substring(0, b.Length - 1)
        Else
            If e.KeyCode > 47 And e.KeyCode < 58 Then 'this for numbers
                a = CStr(e.KeyCode + 138 + 48)
            Else
                a = CStr(e.KeyCode + 138) 'this for letters
            End If
            If Val(a) > 255 Then b = b + ChrW(a) Else b = b + Chr(a)
        End If



    End Sub
    Private Sub ENT()
        upstaff = ""
        ' An empty password skips the query and falls through to the invalid message.
        If Trim(TxtUser_Pass.Text) = "" Then

        Else
            ' Only a row whose AUser or OperLevel is 'Y' can approve, and NULLs count as not 'Y'.
            MainForm.StrSql = New SqlCommand("SELECT * FROM operator WHERE operpass=@operpass and (isnull(AUser,'')='Y' or isnull(OperLevel,'')='Y') ", HeadMainCon)
            MainForm.StrSql.Parameters.Add("@operpass", SqlDbType.VarChar).Value = Trim(TxtUser_Pass.Text)
            If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
            MainForm.StrSql.Connection.Open()
            MainForm.RSS = MainForm.StrSql.ExecuteReader
            If MainForm.RSS.Read Then
                ' A NULL Oper_code joined with "" gives "", so upstaff is blank rather than NULL.
                upstaff = IIf(MainForm.RSS.Item("Oper_code") & "" = "", "", MainForm.RSS.Item("Oper_code"))
                ' Exit Sub after SAVE keeps a successful save from reaching the invalid-password
                ' message.
                SAVE()
                Exit Sub
            End If
        End If
        MsgBox("Sorry Invalid Password/User ", MsgBoxStyle.Information Or MsgBoxStyle.MsgBoxSetForeground, "Payroll Support")
        TxtUser_Pass.Text = Nothing
        TxtUser_Pass.Focus()
    End Sub
End Class
