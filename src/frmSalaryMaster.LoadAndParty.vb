' Sets up a salary master window and shows the address of a chosen party. On load it sizes the
' form, sets tooltips, reads settings through SKPARAMCONTROL, picks the default for CboFixed from
' the company code, and fills cboStaff with operators. When a party is chosen in CmbParty, it
' reads the numeric code after the backtick, runs a query through MainForm's shared StrSql command
' and RSS reader on MainCon, and lists that customer's details in LstAdd. Closing the form shows
' MainForm's picture again, clears VfrmSalaryMaster and calls MainForm.ViewSet.
Imports BasicFunctions.ClsBasic
Imports BasicFunctions.conset
Imports System.Data.OleDb

Partial Public Class frmSalaryMaster
    Inherits System.Windows.Forms.Form

    Public WithEvents cmdReport As System.Windows.Forms.Button
    Public WithEvents Label31 As System.Windows.Forms.Label

    Public Con As New OleDb.OleDbConnection
    Public Ada1 As New OleDb.OleDbDataAdapter
    Public cmd1 As New OleDb.OleDbCommandBuilder
    Public Dt1 As New DataTable

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' This runs on every activation, not only the first, so the 1024 by 768 size is applied again
    ''' whenever the user returns to the form; KeyPreview sends keystrokes to the form before its
    ''' controls.
    ''' </summary>
    Private Sub frmSalaryMaster_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Width = 1024
        Me.Height = 768
        Me.KeyPreview = True

    End Sub
    ''' <summary>
    ''' VfrmSalaryMaster is set to False before ViewSet is called, so ViewSet already sees the form
    ''' as closed.
    ''' </summary>
    Private Sub frmSalaryMaster_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        MainForm.Picture1.Visible = True
        VfrmSalaryMaster = False
        MainForm.ViewSet()

    End Sub

    Private Sub frmSalaryMaster_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Leave

    End Sub
    Private Sub frmSalaryMaster_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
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
        ' SchemeSelect stays False unless the SCHEMESELECT parameter text is exactly "Y".
        SchemeSelect = False

        If SKPARAMCONTROL("SCHEMESELECT", "PARAMTEXT") = "Y" Then SchemeSelect = True
        With LstAdd
            .Items.Clear()
        End With
        With CboFixed
            .Items.Clear()
            .Items.Add("YES")
            .Items.Add("NO")
        End With
        ' The company code is trimmed and upper-cased before the test, so " srr74" also matches;
        ' those two codes default CboFixed to NO and every other code defaults it to YES.
        If UCase(Trim(compcode)) = "SRR55" Or UCase(Trim(compcode)) = "SRR74" Then
            CboFixed.Text = "NO"

        Else
            CboFixed.Text = "YES"

        End If

        PICTPATH = SKPARAMCONTROL("PICTUREPATH", "PARAMTEXT")
        ' The image is read from the current-directory path in SKCurDir, so the form's load
        ' depends on that file being present.
        PhotoPictureEmp.Load(SKCurDir + "\lantalor.jpg")
        TxtPictPath.Text = SKPARAMCONTROL("OPERPICTPATH", "PARAMTEXT")

        ' isnull treats a NULL de or Retd as not flagged, so only operators marked 'Y' in either
        ' column are left out; the list is sorted by name.
        cboStaff = FillComboBox(cboStaff, "select OperName Name,Oper_Code Code from Operator where isnull(de,'')<>'Y'  and isnull(Retd,'')<>'Y' order by OperName", MainCon, "")
        If cboStaff.Items.Count > 0 Then cboStaff.Text = cboStaff.Items(0)


    End Sub
    Private Sub TxtOper_Pass_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtOper_Pass.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtOper_Pass_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtOper_Pass.GotFocus
        b = ""
    End Sub

    Private Sub CmbParty_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub CmbParty_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.SelectedIndexChanged
        Dim Temp As String = ""
        ' The code is taken from the text after the first backtick, for example "Ravi Traders
        ' `125" gives 125; with no backtick, InStr returns 0 and the whole text goes to Val. A
        ' result of 0 means no usable code, so focus goes back to the combo.
        If Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) = 0 Then
            CmbParty.Focus()
        Else
            Dim Rec As Double
            Rec = 1
            Dim LI As ListView
            MainForm.StrSql = New SqlClient.SqlCommand("select * from Customer where cuscode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & " ", MainCon)
            ' The shared connection is closed first if it is open in any state, so Open starts
            ' from a known state.
            If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
            MainForm.StrSql.Connection.Open()
            MainForm.StrSql.ExecuteNonQuery()
            MainForm.RSS = MainForm.StrSql.ExecuteReader
            LI = LstAdd
            LI.Items.Clear()
            ' Clear removes the columns as well as the items, so each row read below rebuilds the
            ' single header column.
            LI.Clear()

            R = 0

            Do While MainForm.RSS.Read
                ' The list is cleared for each row, so if several customers share the code only
                ' the last one stays shown.
                LI.Clear()
                ' The customer name becomes the column header, 500 pixels wide; appending "" turns
                ' a DBNull into an empty string.
                LI.Columns.Add(IIf(MainForm.RSS.Item("cusname") & "" = "", "", MainForm.RSS.Item("cusname")), 500, HorizontalAlignment.Left)
                Temp = ""
                ' Each field below is added as its own line only when it is not blank after
                ' trimming, so empty address parts leave no gaps.
                Temp = IIf(MainForm.RSS.Item("sof") & "" = "", "", MainForm.RSS.Item("sof"))
                If Trim(Temp) <> "" Then LI.Items.Add(Trim(Temp))
                Temp = ""
                Temp = IIf(MainForm.RSS.Item("cof") & "" = "", "", MainForm.RSS.Item("cof"))
                If Trim(Temp) <> "" Then LI.Items.Add(Trim(Temp))

                Temp = ""
                Temp = IIf(MainForm.RSS.Item("doorno") & "" = "", "", MainForm.RSS.Item("doorno"))
                If Trim(Temp) <> "" Then LI.Items.Add(Trim(Temp))
                Temp = ""
                Temp = IIf(MainForm.RSS.Item("add1") & "" = "", "", MainForm.RSS.Item("add1"))
                If Trim(Temp) <> "" Then LI.Items.Add(Trim(Temp))
                Temp = ""
                Temp = IIf(MainForm.RSS.Item("add2") & "" = "", "", MainForm.RSS.Item("add2"))
                If Trim(Temp) <> "" Then LI.Items.Add(Trim(Temp))
                Temp = ""
                Temp = IIf(MainForm.RSS.Item("add3") & "" = "", "", MainForm.RSS.Item("add3"))
                If Trim(Temp) <> "" Then LI.Items.Add(Trim(Temp))
                Temp = ""
                Temp = IIf(MainForm.RSS.Item("area") & "" = "", "", MainForm.RSS.Item("area"))
                If Trim(Temp) <> "" Then LI.Items.Add(Trim(Temp))
                Temp = ""
                ' City and pincode share one line, joined by three spaces; trimming drops the
                ' padding when only one of them is present.
                Temp = IIf(MainForm.RSS.Item("city") & "" = "", "", MainForm.RSS.Item("city")) & "   " & IIf(MainForm.RSS.Item("pincode") & "" = "", "", MainForm.RSS.Item("pincode"))
                If Trim(Temp) <> "" Then LI.Items.Add(Trim(Temp))
                Temp = ""
                Temp = IIf(MainForm.RSS.Item("phone") & "" = "", "", MainForm.RSS.Item("phone"))
                If Trim(Temp) <> "" Then LI.Items.Add(Trim(Temp))
                Temp = ""
                Temp = IIf(MainForm.RSS.Item("cell") & "" = "", "", MainForm.RSS.Item("cell"))
                If Trim(Temp) <> "" Then LI.Items.Add(Trim(Temp))
                Temp = ""
                Temp = IIf(MainForm.RSS.Item("PanNo") & "" = "", "", MainForm.RSS.Item("PanNo"))
                If Trim(Temp) <> "" Then LI.Items.Add(Trim(Temp))
                Temp = ""
                Temp = IIf(MainForm.RSS.Item("TinNo") & "" = "", "", MainForm.RSS.Item("TinNo"))
                If Trim(Temp) <> "" Then LI.Items.Add(Trim(Temp))
                ' R counts the rows read; a count of zero after the loop means no customer has
                ' that code.
                R = R + 1
            Loop
            MainForm.RSS.Close()
            If R = 0 Then
                MsgBox("Party Name Invalid")
            End If
            LI = Nothing

        End If
    End Sub

End Class
