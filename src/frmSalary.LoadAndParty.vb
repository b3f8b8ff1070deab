' Sets up a 1024x768 form whose load handler reads parameter values and fills the branch, cash
' counter, project and staff combo boxes from MainCon, showing the first entry of each. Closing
' the form shows MainForm's picture again, clears VfrmSalary and calls MainForm.ViewSet. Choosing
' a party in CmbParty reads the numeric code after the backtick in its text, looks that code up in
' Customer and lists the record's non-blank fields in LstName. The party lookup uses MainForm's
' shared StrSql command and RSS reader, and it opens and closes MainCon itself.
Imports System.Data.SqlClient
Imports System.Data.OleDb
Partial Public Class frmSalary
    Inherits System.Windows.Forms.Form

    Public Con As New OleDbConnection
    Public Ada1 As New OleDbDataAdapter
    Public cmd1 As New OleDbCommandBuilder
    Public Dt1 As New DataTable

    ''' <summary>
    ''' Runs on every activation, so the size and KeyPreview are set again each time the form
    ''' regains focus. With KeyPreview on, the form sees key events before the focused control does.
    ''' </summary>
    Private Sub frmSalary_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        Me.Width = 1024
        Me.Height = 768
        KeyPreview = True
    End Sub

    Private Sub frmSalary_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        MainForm.Picture1.Visible = True
        VfrmSalary = False
        MainForm.ViewSet()
    End Sub

    Private Sub frmSalary_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Leave

    End Sub

    Private Sub frmSalary_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Width = 1024
        Me.Height = 768
        KeyPreview = True
        SKTimer.Enabled = True
        ' Formatting Now and parsing it back with CDate drops the time of day, so the picker holds
        ' midnight of today. The parse depends on the current culture reading the month
        ' abbreviation.
        DtpTranDate.Value = CDate(Now.ToString("dd/MMM/yyyy"))

        StrToolTip.SetToolTip(CmdAdd, "New Entry")
        StrToolTip.SetToolTip(CmdSave, "Entry Save")
        StrToolTip.SetToolTip(CmdEdit, "Entry Edit")
        StrToolTip.SetToolTip(CmdDelete, "Entry Delete")
        StrToolTip.SetToolTip(CmdView, "Entry View")
        StrToolTip.SetToolTip(CmdExit, "Exit The Window")

        SchemeSelect = False
        ' Only the exact text "Y" turns SchemeSelect on. Any other value, including an empty one,
        ' leaves it False.
        If SKPARAMCONTROL("SCHEMESELECT", "PARAMTEXT") = "Y" Then
            SchemeSelect = True
        End If

        With LstName
            .Items.Clear()
        End With

        PICTPATH = SKPARAMCONTROL("PICTUREPATH", "PARAMTEXT")
        PhotoPicture.Load(SKCurDir & "\sksun.jpg")

        ' Lists only active branches that have an active cash counter on this node. Node_Id is
        ' trimmed and placed directly into the query text.
        CboBranch = FillComboBox(CboBranch, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' and branchcode in(select branchcode from cashcounter where node_id='" & Trim(Node_Id) & "' and isnull(active,'')<>'N')", MainCon, "")
        CboCashCounter = FillComboBox(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' and node_id='" & Trim(Node_Id) & "'", MainCon, "")
        cboProject = FillComboBox(cboProject, "select ProjectName Name,ProjectCode Code from Project where isnull(active,'')<>'N' Order By ProjectCode", MainCon, "")

        ' An empty project list only shows a warning and loading goes on. An empty branch or cash
        ' counter list focuses that box and ends the load, so the picture path and staff list are
        ' then not filled.
        If cboProject.Items.Count > 0 Then
            cboProject.Text = CStr(cboProject.Items(0))
        Else
            MsgBox("Project Name Empty")
        End If

        If CboBranch.Items.Count > 0 Then
            CboBranch.Text = CStr(CboBranch.Items(0))
        Else
            MsgBox("Branch Name Empty")
            CboBranch.Focus()
            Exit Sub
        End If

        If CboCashCounter.Items.Count > 0 Then
            CboCashCounter.Text = CStr(CboCashCounter.Items(0))
        Else
            MsgBox("CashCounter Empty")
            CboCashCounter.Focus()
            Exit Sub
        End If
        TxtPictPath.Text = SKPARAMCONTROL("OPERPICTPATH", "PARAMTEXT")

        ' Staff with de or Retd set to 'Y' are left out. isnull makes NULL flags count as not set.
        cboStaff = FillComboBox1(cboStaff, "select OperName Name,Oper_Code Code from Operator where isnull(de,'')<>'Y'  and isnull(Retd,'')<>'Y' order by OperName", MainCon, "", 1)

        If cboStaff.Items.Count > 0 Then
            cboStaff.Text = CStr(cboStaff.Items(0))
        End If

    End Sub

    Public Sub New()


        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub TxtOper_Pass_Enter(sender As Object, e As EventArgs) Handles TxtOper_Pass.Enter

        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtOper_Pass_GotFocus(sender As Object, e As EventArgs) Handles TxtOper_Pass.GotFocus
        ' Writes to a b declared outside this method; the party handler below has its own local b.
        b = ""

    End Sub

    Private Sub CmbParty_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbParty.SelectedIndexChanged
        Dim A As Double
        Dim b As String = ""

        ' InStr returns 0 when there is no backtick, so Mid then starts at 1 and Val reads the
        ' whole text. For "ABC`25", InStr gives 4, Mid from 5 gives "25" and Val gives 25. A
        ' result of 0 returns focus to the box and stops.
        If Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) = 0 Then
            CmbParty.Focus()
            Exit Sub
        End If

        A = 1

        MainForm.StrSql = New SqlCommand("select * from Customer where cuscode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & " ", MainCon)
        ' Closes the shared connection first so that Open does not fail on a connection left open.
        If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
        MainForm.StrSql.Connection.Open()
        MainForm.StrSql.ExecuteNonQuery()
        MainForm.RSS = MainForm.StrSql.ExecuteReader
        With LstName

            .Items.Clear()
            ' On a ListView, Clear removes both the columns and the items.
            .Clear()
            R = 0
            Do While MainForm.RSS.Read = True
                ' Clearing on each row means only the last matching customer stays shown, while R
                ' still counts every row read.
                .Clear()

                ' The customer name becomes the one 500-pixel column header, and each field below
                ' is added as an item under it.
                .Columns.Add(IIf((MainForm.RSS!cusname & "") = "", "", MainForm.RSS!cusname), 500, HorizontalAlignment.Left)

                b = ""
                ' Appending "" turns a DBNull into an empty string before the test. A field that
                ' is blank after trimming is skipped, so LstName shows only the fields that have
                ' values.
                b = IIf((MainForm.RSS!sof & "") = "", "", MainForm.RSS!sof)
                If Trim(b) <> "" Then
                    .Items.Add(Trim(b))
                End If
                b = ""
                b = IIf((MainForm.RSS!cof & "") = "", "", MainForm.RSS!cof)
                If Trim(b) <> "" Then
                    .Items.Add(Trim(b))
                End If
                b = ""
                b = IIf((MainForm.RSS!doorno & "") = "", "", MainForm.RSS!doorno)
                If Trim(b) <> "" Then
                    .Items.Add(Trim(b))
                End If
                b = ""
                b = IIf((MainForm.RSS!add1 & "") = "", "", MainForm.RSS!add1)
                If Trim(b) <> "" Then
                    .Items.Add(Trim(b))
                End If
                b = ""
                b = IIf((MainForm.RSS!add2 & "") = "", "", MainForm.RSS!add2)
                If Trim(b) <> "" Then
                    .Items.Add(Trim(b))
                End If
                b = ""
                b = IIf((MainForm.RSS!add3 & "") = "", "", MainForm.RSS!add3)
                If Trim(b) <> "" Then
                    .Items.Add(Trim(b))
                End If
                b = ""
                b = IIf((MainForm.RSS!area & "") = "", "", MainForm.RSS!area)
                If Trim(b) <> "" Then
                    .Items.Add(Trim(b))
                End If
                b = ""
                ' City and pincode share one item, joined by three spaces. Trim removes the spaces
                ' when either part is empty, and the item is skipped when both are empty.
                b = IIf((MainForm.RSS!city & "") = "", "", MainForm.RSS!city) & "   " & IIf((MainForm.RSS!pincode & "") = "", "", MainForm.RSS!pincode)
                If Trim(b) <> "" Then
                    .Items.Add(Trim(b))
                End If
                b = ""
                b = IIf((MainForm.RSS!phone & "") = "", "", MainForm.RSS!phone)
                If Trim(b) <> "" Then
                    .Items.Add(Trim(b))
                End If
                b = ""
                b = IIf((MainForm.RSS!cell & "") = "", "", MainForm.RSS!cell)
                If Trim(b) <> "" Then
                    .Items.Add(Trim(b))
                End If
                b = ""
                b = IIf((MainForm.RSS!PanNo & "") = "", "", MainForm.RSS!PanNo)
                If Trim(b) <> "" Then
                    .Items.Add(Trim(b))
                End If
                b = ""
                b = IIf((MainForm.RSS!TinNo & "") = "", "", MainForm.RSS!TinNo)
                If Trim(b) <> "" Then
                    .Items.Add(Trim(b))
                End If
                R = R + 1
            Loop
            MainForm.RSS.Close()
            MainForm.StrSql.Connection.Close()
            ' R stays 0 only when no Customer row has that code.
            If R = 0 Then MsgBox("Party Name Invalid")
        End With
    End Sub

End Class
