' Maintains customer records from a child window of MainForm through Add, Edit and Delete buttons.
' Each button stores a mode in the shared flags ad and adfun: 1 for add, 2 for edit and 3 for
' delete. Add resets the form and reloads its lookup lists, and Edit keeps the loaded record and
' only changes the mode. Delete marks the customer held in Ecuscode as deleted inside a
' transaction on the shared MainCon connection, using MainForm's shared command.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient

Partial Public Class frmCustomerForm
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
    Public WithEvents CmdAdd As System.Windows.Forms.Button
    Public WithEvents CmdEdit As System.Windows.Forms.Button
    Public WithEvents CmdDelete As System.Windows.Forms.Button
    Public WithEvents CmdExit As System.Windows.Forms.Button
    Public WithEvents cmdMain As System.Windows.Forms.Button
    Public WithEvents CboReligion As System.Windows.Forms.ComboBox
    Public WithEvents LblReligion As System.Windows.Forms.Label
    Public WithEvents TxtEmail As System.Windows.Forms.TextBox
    Public WithEvents TxtAddress3 As System.Windows.Forms.TextBox
    Public WithEvents TxtPincode As System.Windows.Forms.TextBox
    Public WithEvents TxtPhone As System.Windows.Forms.TextBox
    Public WithEvents TxtCellNo As System.Windows.Forms.TextBox
    Public WithEvents CboCategory As System.Windows.Forms.ComboBox
    Public WithEvents LblPhone As System.Windows.Forms.Label
    Public WithEvents LblCellNo As System.Windows.Forms.Label
    Public WithEvents LblPincode As System.Windows.Forms.Label
    Public WithEvents LblCity As System.Windows.Forms.Label
    Public WithEvents LblArea As System.Windows.Forms.Label
    Public WithEvents LblDoorNo As System.Windows.Forms.Label
    Public WithEvents LblAddress As System.Windows.Forms.Label
    Public WithEvents LblSo As System.Windows.Forms.Label
    Public WithEvents LblName As System.Windows.Forms.Label
    Public WithEvents LblCategory As System.Windows.Forms.Label
    Public WithEvents Label15 As System.Windows.Forms.Label
    Public WithEvents LblCo As System.Windows.Forms.Label
    Public WithEvents TxtPanNo As System.Windows.Forms.TextBox
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents CboAreaMaster As System.Windows.Forms.ComboBox
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents CboState As System.Windows.Forms.ComboBox
    Public WithEvents Label34 As System.Windows.Forms.Label
#End Region

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' Attaching to MainForm as MDI parent and showing it makes this form open inside the main
        ' window.
        Me.MdiParent = MainForm
        MainForm.Show()

    End Sub

    ''' <summary>
    ''' Blanks the entry fields and disables Edit and Delete, since no stored record is on screen
    ''' afterwards.
    ''' </summary>
    Private Sub empt()
        TxtName.Text = Nothing
        CboSalutation.Text = Nothing
        TxtSo.Text = Nothing
        TxtCo.Text = Nothing
        TxtDoorNo.Text = Nothing
        TxtAddress1.Text = Nothing
        TxtAddress2.Text = Nothing
        TxtAddress3.Text = Nothing
        TxtPincode.Text = Nothing
        TxtPhone.Text = Nothing
        TxtCellNo.Text = Nothing
        TxtEmail.Text = Nothing
        TxtPanNo.Text = ""
        CmdEdit.Enabled = False
        CmdDelete.Enabled = False
    End Sub
    ''' <summary>
    ''' Pressing Enter clears the occupation combo and moves focus to it. This method has no Handles
    ''' clause, so it runs only where it is wired up elsewhere.
    ''' </summary>
    Private Sub Combo4_KeyDown(ByVal eventSender As System.Object, _
                                    ByVal eventArgs As System.Windows.Forms.KeyEventArgs)
        Dim KeyCode As Short = eventArgs.KeyCode

        If KeyCode = Keys.Enter Then
            CboOccupation.Text = Nothing
            CboOccupation.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Sets g to 1 before allp, which passes g to every lookup loader.
    ''' </summary>
    Public Sub CmdAdd_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdAdd.Click

        ad = 1
        adfun = 1
        g = 1
        chkBadDebts.Checked = False
        With cbowholesalerate

            .Items.Clear()
            ' Each item is padded by LSet to 100 characters and followed by a backtick and its
            ' index. For example, "CASH" becomes 100 characters then "`1", which pushes the index
            ' out of view while keeping it in the text.
            .Items.Add(LSet("0", 100) & "`" & 0)
            .Items.Add(LSet("CASH", 100) & "`" & 1)
            .Items.Add(LSet("CREDIT", 100) & "`" & 2)
            .Items.Add(LSet("FUNCTION", 100) & "`" & 3)
            .Items.Add(LSet("STAFF", 100) & "`" & 4)
            .Items.Add(LSet("COMMISSION", 100) & "`" & 5)
            .Text = .Items(0)
        End With
        ChkCredit.Checked = False
        Call allp()
    End Sub

    ''' <summary>
    ''' Clears the form, reloads each lookup through g, and rebuilds the ChildBirth list view. The
    ''' "No" column is 1 pixel wide, so it holds a value that stays almost hidden.
    ''' </summary>
    Private Sub allp()
        cboAgent.Text = ""
        Call empt()
        Call area1(g)
        Call city1(g)
        Call cate(g)
        Call occupation(g)
        Call religion(g)
        Call bloodgroup(g)
        Call Member(g)
        With ChildBirth
            .Clear()
            .Columns.Add("No", 1, HorizontalAlignment.Center)
            .Columns.Add("           Member's Name", 205, HorizontalAlignment.Left)
            .Columns.Add(" BirthDate", 90, HorizontalAlignment.Left)
            .Columns.Add(" Member   ", 90, HorizontalAlignment.Left)
            .Columns.Add(" BloodGroup", 90, HorizontalAlignment.Left)
            .Columns.Add(" Occupation", 90, HorizontalAlignment.Left)
            .Columns.Add("  Wed_Date", 90, HorizontalAlignment.Left)

        End With
        ' A new customer starts with the personal group hidden and SMS enabled.
        GBPersonal.Visible = False
        chkSms.Checked = True
        CboSalutation.Focus()
    End Sub
    ''' <summary>
    ''' Leaves the current record's fields in place so they can be changed. Disabling Edit and
    ''' Delete stops a second action from starting during the edit.
    ''' </summary>
    Private Sub CmdEdit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdEdit.Click
        adfun = 2
        ad = 2
        CmdEdit.Enabled = False
        CmdDelete.Enabled = False
        CboSalutation.Focus()
    End Sub

    Private Sub CmdDelete_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdDelete.Click
        adfun = 3
        ad = 3
        If MsgBox("DO YOU WANT CONFIRM DELETE", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "J.Doe Warning Message") = MsgBoxResult.Yes Then
            ' The row is flagged with de='Y' and stamped with the date, time and staff code
            ' instead of being removed. The time is not zero-padded, so 09:05:07 is written as
            ' "9:5:7".
            StrColumn = "dedated='" & Now.ToString("dd/MMM/yyyy") & "',"
            StrColumn = StrColumn & "Transfered='',BckUp='',"
            StrColumn = StrColumn & "detime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
            ' Val gives 0 when the user code label is not numeric.
            StrColumn = StrColumn & "destaff=" & Val(Trim(frmRENVARA.lblusercode.Text)) & ","
            StrColumn = StrColumn & "de='Y'"
            TRANS = Nothing
            On Error GoTo L0
            ' A data reader that is still open on the shared connection would stop the update from
            ' running, so it is closed first.
            If MainForm.RSS.IsClosed = False Then
                MainForm.RSS.Close()
            End If
            TRANS = MainCon.BeginTransaction()
            MainForm.StrSql.Transaction = TRANS
            MainForm.StrSql.CommandText = "update Customer set " & StrColumn & " where cuscode=" & Ecuscode
            MainForm.StrSql.ExecuteNonQuery()
L0:
            If Trim(Err.Description) <> "" Then
                MsgBox(Err.Description)
                If TRANS IsNot Nothing Then TRANS.Rollback()
                Exit Sub
            Else
                TRANS.Commit()
                MsgBox("Delete Sucess", MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground, "J.Doe")
                CmdEdit.Enabled = False
                CmdDelete.Enabled = False
                CmdAdd.Focus()
            End If

        End If
    End Sub


End Class
