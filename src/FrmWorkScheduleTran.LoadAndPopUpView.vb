' Lists a user's open work items from WorkTran, filtered by branch, department and person. Load
' fills the branch, department and person combo boxes first, because ViewPopUP reads its filters
' from their text. ViewPopUP then builds one SQL query and binds the result to DataGridTran. The
' form relies on shared values: DepartMentcode, UserCode, MainCon, TranCon, MAINDB and Node_Id.
' Closing the form or pressing Exit shows MainForm.Picture1 again and calls MainForm.ViewSet.
Imports System.Data.SqlClient
Imports System.Management
Imports System.Security
Imports System.Runtime.InteropServices
Imports Microsoft
Imports Microsoft.SqlServer
Imports Microsoft.SqlServer.Management
Imports Microsoft.SqlServer.Management.Smo
Partial Public Class FrmWorkScheduleTran
    Inherits System.Windows.Forms.Form

    Public WithEvents CmdSave As System.Windows.Forms.Button
    Public WithEvents CmdView As System.Windows.Forms.Button
    Public WithEvents CmdAdd As System.Windows.Forms.Button
    Public WithEvents CmdEdit As System.Windows.Forms.Button
    Public WithEvents CmdDueDate As System.Windows.Forms.Button
    Public WithEvents CmdExit As System.Windows.Forms.Button
    Public WithEvents cmdMain As System.Windows.Forms.Button
    Public WithEvents Button1 As System.Windows.Forms.Button

    ''' <summary>
    ''' Each activation sets the size back to 1020 by 685 and turns KeyPreview on again, so the form
    ''' gets key events before the focused control does.
    ''' </summary>
    Private Sub FrmWorkScheduleTran_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        Dim LStr$, LstrType$, LStrFilter$
        LStrFilter = ""
        LstrType = ""
        LStr = ""
        Me.Width = 1020
        Me.Height = 685
        KeyPreview = True
    End Sub

    ''' <summary>
    ''' Besides restoring MainForm, closing sets VFrmWorkScheduleTran to False; the Exit button does
    ''' not do this.
    ''' </summary>
    Private Sub FrmWorkScheduleTran_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        MainForm.Picture1.Visible = True
        VFrmWorkScheduleTran = False
        MainForm.ViewSet()
    End Sub

    Private Sub FrmWorkScheduleTran_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = 1020
        Me.Height = 685
        KeyPreview = True
        ' Both defaults come from the PARAMTEXT column of the named parameters.
        TxtDeaultMailID.Text = SKPARAMCONTROL("DEFAULTWORKMAILID", "PARAMTEXT")
        TxtDefaultSMS.Text = SKPARAMCONTROL("DEFAULTWORKSMS", "PARAMTEXT")


        ' ViewPopUP treats a combo text of "ALL" as no filter. For a real entry it reads the code
        ' as the number after a backtick.
        CboBranchR = FillComboBox(CboBranchR, "select Branch Name,BranchCode Code from Branch where isnull(active,'')<>'" & ("N") & "' order by Branch", MainCon, "ALL")
        If CboBranchR.Items.Count > 0 Then
            CboBranchR.Text = CboBranchR.Items(0)
        Else
            MsgBox("Branch Name Empty")
        End If


        ' A positive DepartMentcode loads only that department, with "" instead of "ALL" as the
        ' last argument, so the department filter stays fixed. The list then opens at once.
        If Val(DepartMentcode) > 0 Then
            CboDepartmentR = FillComboBox(CboDepartmentR, "select DepartMent Name,DepartmentCode Code from DepartMent where departmentcode=" & Val(DepartMentcode) & " Order By DepartMent", conset.MainCon, "")
            If CboDepartmentR.Items.Count > 0 Then
                CboDepartmentR.Text = CboDepartmentR.Items(0)
            Else
                MsgBox("Department Name Empty")
            End If
        Else
            CboDepartmentR = FillComboBox(CboDepartmentR, "select DepartMent Name,DepartmentCode Code from DepartMent  Order By DepartMent", conset.MainCon, "ALL")
            If CboDepartmentR.Items.Count > 0 Then
                CboDepartmentR.Text = CboDepartmentR.Items(0)
            Else
                MsgBox("Department Name Empty")
            End If
        End If

        CboPersonR = FillComboBox(CboPersonR, "select OperName Name,Oper_Code Code from Operator  Order By OperName", conset.MainCon, "ALL")
        If CboPersonR.Items.Count > 0 Then
            CboPersonR.Text = CboPersonR.Items(0)
        Else
            MsgBox("Person Name Empty Please Create in Master --> General --> Operator")
        End If

        If Val(DepartMentcode) > 0 Then ViewPopUP()
        SkTimer.Enabled = True

    End Sub
    ''' <summary>
    ''' Shows Panel2 and fills DataGridTran with open items, meaning those whose de and status are
    ''' not 'Y'. It stops with a message if no department text is set.
    ''' </summary>
    Sub ViewPopUP()

        If Trim(CboDepartmentR.Text) = "" Then
            MsgBox("Department Empty") : Exit Sub
        End If

        With Panel2
            .Visible = True
            .Height = 669
            .Width = 1015
            .Left = 0
            .Top = 4
            .Refresh()
        End With
        ' Open throws if MainStr cannot connect, which ends the method before any query runs.
        Dim CON As New SqlConnection
        If CON.State Then CON.Close()
        CON.ConnectionString = conset.MainStr
        CON.Open()
        CON.Close()

        Dim LstrSql As String
        Dim LblnAllItems As Boolean = False
        ' An Operator row for UserCode with operlevel 'Y' sets LblnAllItems, which drops the
        ' per-user restriction below.
        MainForm.RSS = (SKDATA("select * from Operator where oper_code=" & Val(UserCode) & " and isnull(operlevel,'')='Y' ", MainCon))
        If MainForm.RSS.Read = True Then
            LblnAllItems = True

            MainForm.RSS.Close()
            LstrSql = "select * from WorkTran where isnull(de,'')<>'Y' and isnull(status,'')<>'Y' order by TranDate,TranID "
        Else
            MainForm.RSS.Close()
            LstrSql = "select * from WorkTran where isnull(de,'')<>'Y' and isnull(status,'')<>'Y' and (upstaff=" & UserCode & " or Person=" & UserCode & ") order by TranDate,TranID "
        End If
        ' This reader is closed straight away. The grid is filled from LstrGrid instead.
        MainForm.RSS = (SKDATA(LstrSql, TranCon))
        MainForm.RSS.Close()

        Dim LstrGrid As String
        ' Unless the operlevel check passed, this query limits rows to items where UserCode is the
        ' upstaff or the Person. The left join keeps items whose Person has no
        ' Operator row in MAINDB; OperName is then null.
        LstrGrid = "select OperName,W.TranDate,W.TranId,W.WorkDetail,W.DueDate,W.Branch,W.Department,W.RefNo,W.Yearcontrol,W.Person,W.Node_Id,W.ProjectCode from WorkTran W left join " & MAINDB & ".Dbo.Operator O on O.Oper_Code=W.person where isnull(W.de,'')<>'Y' and isnull(W.status,'')<>'Y' "
        If Not LblnAllItems Then
            LstrGrid = LstrGrid & " and (W.upstaff=" & UserCode & " or W.Person=" & UserCode & ") "
        End If
        If (Trim(CboPersonR.Text) <> "") And (Trim(CboPersonR.Text) <> "ALL") Then
            ' Example: the text "Smith`12" has its backtick at position 6, so Mid from 7 gives
            ' "12" and Val gives 12, adding " and W.Person=12 ". With no backtick, InStr returns
            ' 0, so Mid keeps the whole text and Val of a name is 0.
            LstrGrid = LstrGrid & " and W.Person=" & Val(Trim(Mid(CboPersonR.Text, InStr(Trim(CboPersonR.Text), "`") + 1))) & " "
        End If
        If (Trim(CboBranchR.Text) <> "") And (Trim(CboBranchR.Text) <> "ALL") Then
            LstrGrid = LstrGrid & " and W.Branch=" & Val(Trim(Mid(CboBranchR.Text, InStr(Trim(CboBranchR.Text), "`") + 1))) & " "
        End If
        If (Trim(CboDepartmentR.Text) <> "") And (Trim(CboDepartmentR.Text) <> "ALL") Then
            LstrGrid = LstrGrid & " and W.Department=" & Val(Trim(Mid(CboDepartmentR.Text, InStr(Trim(CboDepartmentR.Text), "`") + 1))) & " "
        End If
        LstrGrid = LstrGrid & " order by W.TranDate,W.TranID "
        Dim CmdResultsGrid As New SqlDataAdapter(LstrGrid, TranCon)
        Dim DsResultsGrid As New DataSet()
        ' The table name "SKWorkTran" plus Node_Id must match the name used when binding at 145.
        CmdResultsGrid.Fill(DsResultsGrid, "SKWorkTran" & Node_Id)

        With DataGrid
            ' This styles DataGrid's headers, while the rows are bound to DataGridTran.
            Dim ColumnHeadersDefaultCellStyle As System.Windows.Forms.DataGridViewCellStyle = DataGrid.ColumnHeadersDefaultCellStyle
            ColumnHeadersDefaultCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
            ColumnHeadersDefaultCellStyle.BackColor = System.Drawing.Color.Yellow
            ColumnHeadersDefaultCellStyle.ForeColor = System.Drawing.Color.Red
            ColumnHeadersDefaultCellStyle.Font = New System.Drawing.Font(ColumnHeadersDefaultCellStyle.Font.FontFamily, 10, ColumnHeadersDefaultCellStyle.Font.Style Or System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)

            DataGridTran.DataSource = DsResultsGrid.Tables("SKWorkTran" & Node_Id)
            DataGridTran.Refresh()
            ' These widths go by position and follow the column order of the select list in
            ' LstrGrid. Reordering that list changes which column gets which width.
            DataGridTran.Columns(0).Width = 250
            DataGridTran.Columns(1).Width = 75
            DataGridTran.Columns(2).Width = 75
            DataGridTran.Columns(3).Width = 500
            DataGridTran.Columns(4).Width = 75
            DataGridTran.Columns(5).Width = 50
            DataGridTran.Columns(6).Width = 50
            DataGridTran.Columns(7).Width = 0
            DataGridTran.Columns(8).Width = 50
            DataGridTran.Columns(9).Width = 50
            DataGridTran.Columns(10).Width = 50
            DataGridTran.Columns(11).Width = 50

            DataGridTran.Focus()
        End With
    End Sub
    ''' <summary>
    ''' MainForm becomes this form's MDI parent and is shown before this form.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        MdiParent = MainForm
        MainForm.Show()
    End Sub

    ''' <summary>
    ''' Exit only minimizes the form, so FormClosed does not run; this repeats its MainForm steps.
    ''' </summary>
    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        MainForm.Picture1.Visible = True
        Me.WindowState = FormWindowState.Minimized
        Call MainForm.ViewSet()
    End Sub


End Class
