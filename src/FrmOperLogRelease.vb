''' <summary>
''' Releases the lock flag on a chosen operator once a second operator whose OperLevel is 'Y'
''' supplies a password. The handlers expect each combo entry to be a name, a backquote and then the
''' numeric Oper_Code, and they parse these parts back out of the text. Pressing Enter in the combo
''' checks that the code exists and moves to the password box. Keystrokes there build the hidden
''' buffer b. Enter then looks up the authorising operator, fills lblUserName and lblUserCode, and
''' calls cmdOperLogRelease_Click. That routine writes an OperatorLog row and only then clears Lok.
''' </summary>
Public Class FrmOperLogRelease
    Dim ErrDesc As String
    Dim ScanMenu As Boolean
    Dim StrsqlN, StrsqlTN As SqlClient.SqlCommand
    Dim StrMnuName, StrSubMenuText, StrMnuText As String
    Dim R As Integer
    Dim SkChk As Boolean
    Dim DefaultWt As Double
    Dim StrColumn, StrInsert As String
    Dim TRANS, MAINS As SqlClient.SqlTransaction
    ''' <summary>
    ''' Every key press in the password box sets this True and only Escape sets it False, which
    ''' stops TxtOper_Pass_Leave from checking the password again.
    ''' </summary>
    Dim StrPass As Boolean
    ''' <summary>
    ''' Holds the password typed so far. It is reset on focus and on Escape, and moved into
    ''' TxtOper_Pass on Enter or Leave.
    ''' </summary>
    Dim b As String
    Dim EntMode As Integer
    Dim SkCon As String
    Dim lblEOperCode As Double
    Dim lblEControlCode As String
    Dim j As Integer
    Private Sub FrmOperLogRelease_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.KeyPreview = True
    End Sub
    Private Sub FrmOperLogRelease_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
    End Sub

    Private Sub FrmOperLogRelease_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.KeyPreview = True
        ' isnull makes a null active value count as active, so only operators marked 'N' are left
        ' out. The first item is preselected.
        CboOperator = FillComboBox1(CboOperator, "select OperName Name,Oper_Code Code from Operator where isnull(active,'')<>'N' order by OperName", MainCon, "", 1)
        If CboOperator.Items.Count > 0 Then
            CboOperator.Text = CboOperator.Items.Item(0)
            CboOperator.Focus()
        Else
            MsgBox("Operator Name Empty")
            CboOperator.Focus()
        End If

    End Sub
    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub CboOperator_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboOperator.Enter
        Call BackColorSk(sender, 1)
        ' Sending F4 drops the combo list open as soon as the combo gets focus.
        SendKeys.Send("{f4}")
    End Sub

    Private Sub CboOperator_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboOperator.KeyDown
        If e.KeyCode = Keys.F1 Then
            ' F1 reloads the list so operators added or deactivated since the form opened are
            ' picked up.
            CboOperator = FillComboBox1(CboOperator, "select OperName Name,Oper_Code Code from Operator where isnull(active,'')<>'N' order by OperName", MainCon, "", 1)
            If CboOperator.Items.Count > 0 Then
                CboOperator.Text = CboOperator.Items.Item(0)
                CboOperator.Focus()
            Else
                MsgBox("Operator Name Empty")
                CboOperator.Focus()
            End If
        End If

        If e.KeyCode = Keys.Enter Then
            ' For the text "ABC`12", InStr returns 4, Mid from 5 gives "12" and Val gives 12.
            ' Without a backquote InStr is 0, so the whole text is read, and a name with no
            ' leading digits yields 0 and is rejected.
            If Val(Trim(Mid(CboOperator.Text, InStr(Trim(CboOperator.Text), "`") + 1))) = 0 Then
                MsgBox("Operator Name Invalid")
                CboOperator.Focus()
                Exit Sub
            End If
            MainForm.StrSql = New SqlClient.SqlCommand("select * from Operator where Oper_code=" & Val(Trim(Mid(CboOperator.Text, InStr(Trim(CboOperator.Text), "`") + 1))), MainCon)
            ' State is 0 when closed and nonzero when open, so a connection left open by an
            ' earlier command is closed before it is reopened.
            If MainForm.StrSql.Connection.State Then
                MainForm.StrSql.Connection.Close()
            End If
            MainForm.StrSql.Connection.Open()
            MainForm.StrSql.ExecuteNonQuery()
            MainForm.RSS = MainForm.StrSql.ExecuteReader
            If MainForm.RSS.Read = False Then
                MsgBox("Operator Name Invalid")
                CboOperator.Focus()
            Else
                TxtOper_Pass.Text = ""
                TxtOper_Pass.Focus()
            End If
        End If

    End Sub

    Private Sub TxtOper_Pass_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtOper_Pass.Enter
        Call BackColorSk(sender, 1)

    End Sub

    Private Sub TxtOper_Pass_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtOper_Pass.GotFocus
        b = ""

    End Sub

    Private Sub TxtOper_Pass_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtOper_Pass.KeyDown
        Dim Sk As String

        StrPass = True
        If e.KeyCode = Keys.Enter Then
            ' The password is taken from b, not from what the text box displays.
            TxtOper_Pass.Text = b
            b = Nothing
            ' Only an operator with OperLevel 'Y' can authorise a release, so a matching password
            ' from any other operator counts as invalid.
            MainForm.StrSql = New SqlClient.SqlCommand("SELECT * FROM operator WHERE operpass=@OperPass and isnull(OperLevel,'')='Y' ", MainCon)
            MainForm.StrSql.Parameters.AddWithValue("@OperPass", Trim(TxtOper_Pass.Text))
            If MainForm.StrSql.Connection.State Then
                MainForm.StrSql.Connection.Close()
            End If
            MainForm.StrSql.Connection.Open()
            MainForm.StrSql.ExecuteNonQuery()
            MainForm.RSS = MainForm.StrSql.ExecuteReader
            If MainForm.RSS.Read Then
                lblUserName.Text = MainForm.RSS("OperName")
                lblUserCode.Text = MainForm.RSS("Oper_Code")
                ' The release runs at once after a valid password, with SKClick passed as the
                ' event arguments.
                Call cmdOperLogRelease_Click(cmdOperLogRelease, SKClick)
                CboOperator.Focus()
            Else
                MsgBox("Invalid Password", MsgBoxStyle.OkOnly)
                lblUserName.Text = ""
                lblUserCode.Text = ""
                TxtOper_Pass.Focus()
            End If
        ElseIf e.KeyCode = Keys.Escape Then
            StrPass = False
            b = ""
            TxtOper_Pass.Text = ""
            lblUserCode.Text = ""
            lblUserName.Text = ""
        ElseIf e.KeyCode = Keys.Back Then
            ' Backspace removes the last character from b. On an empty buffer it does nothing.
            If Len(b) > 0 Then b = b.Substring(0, Len(b) - 1)
        Else
            ' Key codes 48 to 57 (the top-row digits) get an extra 48 on top of the fixed offset
            ' of 138. For example, key code 65 gives 203 and key code 49 gives 235.
            If e.KeyCode > 47 And e.KeyCode < 58 Then
                Sk = e.KeyCode + 138 + 48
            Else
                Sk = e.KeyCode + 138
            End If
            ' Sk holds the number as a string. Values above 255 go through ChrW and smaller ones
            ' through Chr.
            If Val(Sk) > 255 Then b = b & ChrW(Sk) Else b = b & Chr(Sk)
        End If
    End Sub

    Private Sub TxtOper_Pass_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtOper_Pass.Leave
        Call BackColorSk(sender, 0)
        ' Leaving the box re-checks the password unless Escape cleared it, so the user labels
        ' reflect whatever password is in place when focus moves on.
        If StrPass = True Then
            ' An empty b keeps the text already in the box, such as a password that Enter moved
            ' there.
            If b <> "" Then TxtOper_Pass.Text = b
            b = Nothing
            MainForm.StrSql = New SqlClient.SqlCommand("SELECT * FROM operator WHERE operpass=@OperPass  and isnull(OperLevel,'')='Y' ", MainCon)
            MainForm.StrSql.Parameters.AddWithValue("@OperPass", Trim(TxtOper_Pass.Text))
            If MainForm.StrSql.Connection.State Then
                MainForm.StrSql.Connection.Close()
            End If
            MainForm.StrSql.Connection.Open()
            MainForm.StrSql.ExecuteNonQuery()
            MainForm.RSS = MainForm.StrSql.ExecuteReader
            If MainForm.RSS.Read Then
                lblUserName.Text = MainForm.RSS("OperName")
                lblUserCode.Text = MainForm.RSS("Oper_Code")
            Else
                MsgBox("Invalid Password", MsgBoxStyle.OkOnly)
                lblUserName.Text = ""
                lblUserCode.Text = ""
                TxtOper_Pass.Focus()
            End If

        End If
    End Sub

    Public Sub BackColorSk(ByVal Ctl As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            ' Ctl is late-bound, so any control with a backcolor property works. Aqua marks the
            ' focused field and white restores it on Leave.
            Ctl.backcolor = Color.Aqua
        Else
            Ctl.backcolor = Color.White
        End If
    End Sub


    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        Me.Close()
    End Sub


    Private Sub cmdOperLogRelease_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOperLogRelease.Click
        Dim RSS As SqlClient.SqlDataReader

        ' lblUserCode is filled only by a successful password lookup and is cleared by Escape or a
        ' failed lookup. Clicking the button without one is refused.
        If Val(lblUserCode.Text) = 0 Then
            MsgBox("Invalid User")
            Exit Sub
        End If
        ' Only an operator whose Lok is 'Y' is released. Any other operator gets the "Not Exist in
        ' Log" message.
        RSS = SKDATA("Select * from Operator where Oper_Code=" & Val(Trim(Mid(CboOperator.Text, InStr(Trim(CboOperator.Text), "`") + 1))) & " and Lok='Y'", MainCon)
        If RSS.Read Then
            ' The name is the text before the backquote, with single quotes doubled. INOUT is 'O',
            ' Remarks is LOGRELEASE and ReleaseOper_Code is the authorising operator. UpTime is
            ' unpadded, so 9:05:03 is stored as "9:5:3".
            If SKCREATE("Insert into OperatorLog (OperName,Oper_Code,ServerDate,UpDated,UpTime,Node_ID,INOUT,Remarks,ReleaseOper_Code) values ('" & Replace(Trim(Mid(CboOperator.Text, 1, InStr(Trim(CboOperator.Text), "`") - 1)), "'", "''") & "'," & Val(Trim(Mid(CboOperator.Text, InStr(Trim(CboOperator.Text), "`") + 1))) & ",'" & Format(ServerDate, "dd/MMM/yyyy") & "','" & Now.ToString("dd/MMM/yyyy") & "','" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "','" & Trim(Node_Id) & "','O','LOGRELEASE'," & Val(lblUserCode.Text) & ")", MainCon) = False Then
                MsgBox("Log Clear Failure Kindly Retry")
                Exit Sub
            End If
            ' Lok is cleared only after the log insert succeeds. If this update fails, the log row
            ' already written stays in place.
            If SKCREATE("Update Operator set Lok='' where Oper_Code=" & Val(Trim(Mid(CboOperator.Text, InStr(Trim(CboOperator.Text), "`") + 1))), MainCon) = False Then
                MsgBox("Log Clear Failure Kindly Retry")
                Exit Sub
            End If
            MsgBox("Log Released")
        Else
            MsgBox("This User [ " & Trim(Mid(CboOperator.Text, 1, InStr(Trim(CboOperator.Text), "`") - 1)) & " ] Not Exist in Log")
        End If
    End Sub


    Private Sub CboOperator_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboOperator.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub imgFish_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub imgFish_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub


    Private Sub CboOperator_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboOperator.SelectedIndexChanged

    End Sub
End Class
