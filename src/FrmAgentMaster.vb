' Maintains agent records in the AgentMaster table over the shared HeadMainCon connection, as an
' MDI child of MainForm. Typing two or more characters into TxtName lists matching live agents
' (de='N') in cusflx, and pressing Enter on a row loads that record into the fields and keeps its
' code in EAgentcode. Add or Edit sets the mode field ad, Enter then walks the fields in a fixed
' order, and Enter on CboReligion runs Save. Save either inserts a new agent under the next number
' from the code table or updates the loaded one inside a transaction, while Delete only flags the
' loaded row with de='Y'. The queries reuse MainForm.StrSql and the reader MainForm.RSS, so an
' open reader is closed, directly or by closing the connection, before the next command runs on
' HeadMainCon.
Option Explicit On
Imports System.Data.SqlClient
Public Class FrmAgentMaster
    Inherits System.Windows.Forms.Form
    Dim adfun As Int16
    ''' <summary>
    ''' Transaction begun on HeadMainCon by Save and the delete handler; each commits or rolls it
    ''' back at its error label.
    ''' </summary>
    Dim TRANS As SqlTransaction
    ''' <summary>
    ''' Passed to every areacitycate call in allp; Add and View set it to 1 first.
    ''' </summary>
    Public g As Int16
    ''' <summary>
    ''' ad is the form mode: 1 add, 2 edit, 3 delete, 4 view, and 7 while a row picked from cusflx
    ''' is being loaded, which stops TxtName_TextChanged from reopening the list. R is the counter
    ''' shared by the loops that fill cusflx and build the branch column list.
    ''' </summary>
    Dim R As Int32, CUSNO As Int16, ad As Int32
    ''' <summary>
    ''' SkCon keeps the Yes/No answer from Save's prompt as text; StrColumn and StrInsert collect
    ''' the column list and values, or the SET list, of the statement being built.
    ''' </summary>
    Dim SkCon, StrInsert, StrColumn, PStrInsert, PStrColumn As String
    ''' <summary>
    ''' EAgentcode is the code of the record last loaded from cusflx and the WHERE key of both edit
    ''' and delete; it stays 0 until a row has been loaded. Agentcode holds the code allocated by an
    ''' insert.
    ''' </summary>
    Dim edno, Agentcode, EAgentcode As Double
    ''' <summary>
    ''' True only after HoConChk has opened HeadMainCon.
    ''' </summary>
    Dim HoCon As Boolean
    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Setting MdiParent before the form is shown makes it open inside MainForm, and MainForm
        ' is shown so the child has a visible parent.
        Me.MdiParent = MainForm
        MainForm.Show()
    End Sub
    ''' <summary>
    ''' Blanks the salutation and the free-text fields; the area, city, state, agent, category and
    ''' religion combos and the bad-debts box keep their values.
    ''' </summary>
    Private Sub empt()
        TxtName.Text = vbNullString
        CboSalutation.Text = vbNullString
        TxtSo.Text = vbNullString
        TxtCo.Text = vbNullString
        TxtDoorNo.Text = vbNullString
        TxtAddress1.Text = vbNullString
        TxtAddress2.Text = vbNullString
        TxtAddress3.Text = vbNullString
        TxtPincode.Text = vbNullString
        TxtPhone.Text = vbNullString
        TxtCellNo.Text = vbNullString
        TxtEmail.Text = vbNullString
    End Sub
    Sub CmdAdd_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdAdd.Click
        ' Add mode: ad=1 is what makes Save take the insert branch.
        ad = 1
        adfun = 1
        g = 1
        allp()
    End Sub
    ''' <summary>
    ''' Shared by Add and View: clears the fields, calls the areacitycate routines in turn with the
    ''' current g, then starts data entry at the salutation.
    ''' </summary>
    Private Sub allp()
        empt()
        areacitycate.area1((g))
        areacitycate.city1(g)
        areacitycate.cate(g)
        areacitycate.occupation(g)
        areacitycate.religion(g)
        areacitycate.bloodgroup(g)
        areacitycate.Member(g)
        CboSalutation.Focus()
    End Sub
    Private Sub CmdEdit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdEdit.Click
        ' Edit only switches ad to 2 and starts the Enter chain; the update happens when Enter on
        ' CboReligion calls Save, and it targets EAgentcode, so a row must have been loaded from
        ' cusflx first.
        adfun = 2
        ad = 2
        CboSalutation.Focus()
    End Sub
    Private Sub CmdDelete_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdDelete.Click
        adfun = 3
        ad = 3
        Dim CmdSql As SqlCommandBuilder
        Dim myDA As SqlDataAdapter
        Dim myDT As DataTable
        Dim myDR As DataRow
        Dim CmdCon As SqlConnection
        ' DefaultButton2 makes No the default, so pressing Enter on the prompt does not delete.
        If MsgBox("DO YOU WANT CONFIRM DELETE", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "J.Doe Warning Message") = MsgBoxResult.Yes Then
            CmdSql = New SqlCommandBuilder
            myDA = New SqlDataAdapter
            myDT = New DataTable
            CmdCon = New SqlConnection
            Dim TableStr As String
            ' The branch list is read on a separate connection opened from HeadMainStr and closed
            ' right after Fill, leaving HeadMainCon free for the transaction.
            CmdCon.ConnectionString = HeadMainStr
            CmdCon.Open()
            TableStr = ""
            myDT = New DataTable
            myDA = New SqlDataAdapter("Select * from branch Order by BranchCode", CmdCon)
            CmdSql = New SqlCommandBuilder(myDA)
            myDA.Fill(myDT)
            CmdCon.Close()
            ' Builds one clearing assignment per branch with a nonzero code: branches 0, 2 and 5
            ' give "BR2='',BR5=''," and the trailing comma is followed by the assignments appended
            ' after it.
            R = 0
            While R < myDT.Rows.Count
                If Val(myDT.Rows(R)("BranchCode") & "") <> 0 Then
                    TableStr = TableStr & "BR" & Val(myDT.Rows(R)("BranchCode") & "") & "='',"
                End If
                R = R + 1
            End While
            ' A soft delete: the row stays in AgentMaster with de='Y', stamped with date and time,
            ' Transfered emptied and the branch columns cleared; the name lookups filter on
            ' de='N', so it no longer appears there.
            StrColumn = "dedated='" & Now.ToString("dd/MMM/yyyy") & "',"
            StrColumn = StrColumn & "Transfered='',"
            StrColumn = StrColumn & TableStr
            ' Hour, minute and second are not zero-padded, so 9:05:07 is stored as 9:5:7.
            StrColumn = StrColumn & "detime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
            StrColumn = StrColumn & "de='Y'"
            'Trans Block
            On Error GoTo ERR1
            ' HeadMainCon cannot run another command while a reader from an earlier lookup is
            ' still open on it.
            If MainForm.RSS.IsClosed = False Then
                MainForm.RSS.Close()
            End If
            TRANS = HeadMainCon.BeginTransaction
            ' MainForm.StrSql is reused as this form last created it, on HeadMainCon, and is given
            ' the new transaction, because SqlClient requires a command on a connection with a
            ' pending local transaction to carry that transaction.
            MainForm.StrSql.Transaction = TRANS
            ' The WHERE key is the code remembered when a row was loaded from cusflx.
            MainForm.StrSql.CommandText = "update AgentMaster set " & StrColumn & " where Agentcode=" & EAgentcode
            MainForm.StrSql.ExecuteNonQuery()
ERR1:
            If Trim(Err.Description) <> "" Then
                MsgBox(Err.Description)
                TRANS.Rollback()
            Else
                TRANS.Commit()
                MsgBox("Delete Sucess", MsgBoxStyle.MsgBoxSetForeground + MsgBoxStyle.Information, "J.Doe")
                CmdAdd.Focus()
            End If
        End If
    End Sub
    Private Sub CmdExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdExit.Click
        ' Exit minimizes the form rather than closing it, so its fields and mode survive until it
        ' is restored.
        MainForm.Picture1.Visible = True
        Me.WindowState = FormWindowState.Minimized
        MainForm.ViewSet()
        MainForm.ViewSet()
    End Sub
    Private Sub CmdView_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdView.Click
        ' View clears the result list, columns included, which TxtName_TextChanged re-adds, and
        ' reuses the Add preparation with ad=4, for which Save neither inserts nor updates.
        adfun = 4
        cusflx.Clear()
        ad = 4
        g = 1
        allp()
    End Sub
    Private Sub FrmAgentMaster_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Size and key preview are reapplied on every activation, so a size set by the user does
        ' not persist between activations.
        Me.Width = 1020
        Me.Height = 685
        Me.KeyPreview = True
    End Sub
    Private Sub TxtName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtName.KeyDown
        ' Enter checks for a live agent with exactly this name; with a match the user must accept
        ' the duplicate before moving on, otherwise the suggestion list is hidden and focus goes
        ' straight to CboAgent.
        If e.KeyCode = Keys.Enter Then
            If Not Trim(TxtName.Text) = "" Then
                MainForm.rs = New DataTable
                MainForm.StrSql = New SqlCommand("select distinct rno,AgentName,doorno,add1,area,city,Agentcode " & _
                        "from AgentMaster where de='N' and AgentName =@AgentName " & _
        "order by AgentName", HeadMainCon)
                MainForm.StrSql.Parameters.AddWithValue("@AgentName", Trim(TxtName.Text))
                ' Closing the connection also closes any reader still open on it, which would
                ' otherwise block this command; the connection is then reopened.
                If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then
                    MainForm.StrSql.Connection.Close()
                End If
                MainForm.StrSql.Connection.Open()
                MainForm.StrSql.ExecuteNonQuery()
                MainForm.RSS = MainForm.StrSql.ExecuteReader
                ' Read returns True when at least one live agent has this exact trimmed name.
                If MainForm.RSS.Read = True Then
                    If MsgBox("AgentMaster Name Already Exists Do You Accept", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "J.Doe") = MsgBoxResult.Yes Then
                        cusflx.Visible = False
                        CboAgent.Focus()
                    End If
                Else
                    cusflx.Visible = False
                    CboAgent.Focus()
                End If
            End If
        ElseIf e.KeyCode = Keys.Down Then
            ' Down arrow moves into the suggestion list so a row can be chosen with the keyboard.
            cusflx.Focus()
        End If
    End Sub
    Private Sub TxtName_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtName.TextChanged
        ' ad is 7 while cusflx_KeyDown writes a loaded record into TxtName, so that write does not
        ' reopen and refill the list.
        If Not ad = 7 Then
            With cusflx
                ' The list is shown and positioned on every change, but only refilled once the
                ' trimmed name has at least two characters.
                .Visible = True
                .Left = 35
                .Top = 105
                .Width = 550
                .Height = 460
                If Len(Trim(TxtName.Text)) > 1 Then
                    ' Clear drops columns as well as items, so the columns are rebuilt each time;
                    ' the first column is 1 pixel wide, keeping rno out of sight.
                    .Clear()
                    .Columns.Add("CusNo", 1, HorizontalAlignment.Center)
                    .Columns.Add("     AgentMaster Name", 150, HorizontalAlignment.Left)
                    .Columns.Add("     Address", 145, HorizontalAlignment.Left)
                    .Columns.Add("  Area", 145, HorizontalAlignment.Left)
                    .Columns.Add("     City", 145, HorizontalAlignment.Left)
                    .Columns.Add("Agentcode", 65, HorizontalAlignment.Left)
                    MainForm.StrSql = New SqlCommand("select distinct rno,AgentName,doorno,add1,area,city,Agentcode " & _
                    "from AgentMaster where de='N' and AgentName like @AgentName " & _
                    "order by AgentName", HeadMainCon)
                    ' The trailing % makes this a prefix match: "ABC" finds "ABCD" and "ABC
                    ' TRADERS" but not "XABC".
                    MainForm.StrSql.Parameters.AddWithValue("@AgentName", Trim(TxtName.Text) & "%")
                    If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then
                        MainForm.StrSql.Connection.Close()
                    End If
                    MainForm.StrSql.Connection.Open()
                    MainForm.StrSql.ExecuteNonQuery()
                    MainForm.RSS = MainForm.StrSql.ExecuteReader
                    ' R mirrors the item index, which holds because the list was just cleared;
                    ' each item's text is rno followed by five subitems, so SubItems(1) is the
                    ' name and SubItems(5) the agent code read by cusflx_KeyDown.
                    R = 0
                    While MainForm.RSS.Read = True
                        ' Appending an empty string turns DBNull into "", so null columns show as
                        ' blank instead of failing the conversion.
                        .Items.Add(IIf((MainForm.RSS("Rno") & "") = "", "", MainForm.RSS("Rno")))
                        .Items(R).SubItems.Add(0).Text = IIf((MainForm.RSS("AgentName") & "") = "", "", MainForm.RSS("AgentName"))
                        ' Door number and first address line share a column: door number "12" with
                        ' add1 "MAIN ROAD" shows "12, MAIN ROAD", and a missing door number drops
                        ' the comma.
                        .Items(R).SubItems.Add(1).Text = IIf((MainForm.RSS("DoorNo") & "") = "", "", MainForm.RSS("DoorNo") & ", ") _
                        & IIf((MainForm.RSS("Add1") & "") = "", "", MainForm.RSS("Add1"))
                        .Items(R).SubItems.Add(2).Text = IIf((MainForm.RSS("Area") & "") = "", "", MainForm.RSS("Area"))
                        .Items(R).SubItems.Add(3).Text = IIf((MainForm.RSS("City") & "") = "", "", MainForm.RSS("City"))
                        .Items(R).SubItems.Add(4).Text = IIf((MainForm.RSS("Agentcode") & "") = "", "", MainForm.RSS("Agentcode"))
                        R = R + 1
                    End While
                End If
            End With
        End If
    End Sub
    Private Sub TxtName_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtName.Leave
        BackColorSk(eventSender, 0)
    End Sub
    Private Sub TxtName_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtName.Enter
        BackColorSk(eventSender, 1)
    End Sub
    ''' <summary>
    ''' Enter moves focus along a fixed order: salutation, name, agent, so, co, door number, three
    ''' address lines, area, city, state, pincode, phone, cell, email, category and religion, where
    ''' Enter saves.
    ''' </summary>
    Private Sub TxtSo_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtSo.KeyDown
        If eventArgs.KeyCode = Keys.Enter Then
            TxtCo.Focus()
        End If
    End Sub
    Private Sub TxtCo_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtCo.KeyDown
        If eventArgs.KeyCode = Keys.Enter Then
            TxtDoorNo.Focus()
        End If
    End Sub
    Private Sub TxtDoorNo_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtDoorNo.KeyDown
        If eventArgs.KeyCode = Keys.Enter Then
            TxtAddress1.Focus()
        End If
    End Sub
    Private Sub TxtAddress1_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtAddress1.KeyDown
        If eventArgs.KeyCode = Keys.Enter Then
            TxtAddress2.Focus()
        End If
    End Sub
    Private Sub TxtAddress2_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtAddress2.KeyDown
        If eventArgs.KeyCode = Keys.Enter Then
            TxtAddress3.Focus()
        End If
    End Sub
    Private Sub TxtAddress3_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtAddress3.KeyDown
        If eventArgs.KeyCode = Keys.Enter Then
            CboArea.Focus()
        End If
    End Sub
    Private Sub CboArea_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles CboArea.KeyDown
        Dim KeyCode As Integer = eventArgs.KeyCode
        ' F1 refills the area list through AreaBox, then F4 drops the list open.
        If KeyCode = Keys.F1 Then
            CboArea = AreaBox(CboArea)
            CboArea.Focus()
            SendKeys.Send("{f4}")
        End If
        If KeyCode = Keys.Enter Then
            CboCity.Focus()
        End If
    End Sub
    Private Sub CboCity_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles CboCity.KeyDown
        Dim KeyCode As Integer = eventArgs.KeyCode
        ' F1 replaces the city box with the one CityBox returns and reopens its list.
        If KeyCode = Keys.F1 Then
            CboCity = CityBox(CboCity)
            CboCity.Focus()
            SendKeys.Send("{f4}")
        End If
        If KeyCode = Keys.Enter Then
            CboState.Focus()
        End If
    End Sub
    Private Sub txtPincode_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtPincode.KeyDown
        If eventArgs.KeyCode = Keys.Enter Then
            TxtPhone.Focus()
        End If
    End Sub
    Private Sub TxtcellNo_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtCellNo.KeyDown
        If eventArgs.KeyCode = Keys.Enter Then
            TxtEmail.Focus()
        End If
    End Sub
    Private Sub TxtPhone_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtPhone.KeyDown
        If eventArgs.KeyCode = Keys.Enter Then
            TxtCellNo.Focus()
        End If
    End Sub

    Private Sub TxtSo_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtSo.Leave
        BackColorSk(eventSender, 0)
    End Sub
    Private Sub TxtSo_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtSo.Enter
        BackColorSk(eventSender, 1)
    End Sub
    Private Sub TxtCo_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtCo.Leave
        BackColorSk(eventSender, 0)
    End Sub
    Private Sub TxtCo_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtCo.Enter
        BackColorSk(eventSender, 1)
    End Sub
    Private Sub TxtDoorNo_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtDoorNo.Leave
        BackColorSk(eventSender, 0)
    End Sub
    Private Sub TxtDoorNo_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtDoorNo.Enter
        BackColorSk(eventSender, 1)
    End Sub
    Private Sub TxtAddress1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtAddress1.Leave
        BackColorSk(eventSender, 0)
    End Sub
    Private Sub TxtAddress1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtAddress1.Enter
        BackColorSk(eventSender, 1)
    End Sub
    Private Sub TxtAddress2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtAddress2.Leave
        BackColorSk(eventSender, 0)
    End Sub
    Private Sub TxtAddress2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtAddress2.Enter
        BackColorSk(eventSender, 1)
    End Sub
    Private Sub TxtAddress3_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtAddress3.Leave
        BackColorSk(eventSender, 0)
    End Sub
    Private Sub TxtAddress3_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtAddress3.Enter
        BackColorSk(eventSender, 1)
    End Sub
    Private Sub TxtPincode_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtPincode.Leave
        BackColorSk(eventSender, 0)
    End Sub
    Private Sub TxtPincode_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtPincode.Enter
        BackColorSk(eventSender, 1)
    End Sub
    Private Sub TxtPhone_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtPhone.Leave
        BackColorSk(eventSender, 0)
    End Sub
    Private Sub TxtPhone_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtPhone.Enter
        BackColorSk(eventSender, 1)
    End Sub
    Private Sub TxtCellNo_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtCellNo.Leave
        BackColorSk(eventSender, 0)
    End Sub
    Private Sub TxtCellNo_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtCellNo.Enter
        BackColorSk(eventSender, 1)
    End Sub
    Private Sub CboArea_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CboArea.Leave
        BackColorSk(eventSender, 0)
    End Sub
    Private Sub CboArea_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CboArea.Enter
        BackColorSk(eventSender, 1)
        ' Sending F4 to a focused combo box drops its list open, so entering the box shows the
        ' choices at once.
        SendKeys.Send("{f4}")
    End Sub
    Private Sub CboCity_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CboCity.Leave
        BackColorSk(eventSender, 0)
    End Sub
    Private Sub CboCity_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CboCity.Enter
        BackColorSk(eventSender, 1)
        SendKeys.Send("{f4}")
    End Sub
    Private Sub CboCategory_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboCategory.KeyDown
        If e.KeyCode = Keys.F1 Then
            ' F1 replaces the category box with the one CategoryBox returns and reopens its list.
            CboCategory = CategoryBox(CboCategory)
            CboCategory.Focus()
            SendKeys.Send("{f4}")
        End If
        If e.KeyCode = Keys.Enter Then
            CboReligion.Focus()
        End If
    End Sub
    Private Sub CboCategory_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CboCategory.Leave
        BackColorSk(eventSender, 0)
    End Sub
    Private Sub CboCategory_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CboCategory.Enter
        BackColorSk(eventSender, 1)
        SendKeys.Send("{f4}")
    End Sub
    Private Sub TxtSo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtSo.KeyPress
        ' Uppercasing each key as it is typed keeps the box in capitals; Save uppercases again,
        ' which also covers pasted text.
        e.KeyChar = UCase(e.KeyChar)
    End Sub
    Private Sub TxtName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtName.KeyPress
        e.KeyChar = UCase(e.KeyChar)
    End Sub
    Private Sub TxtCo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCo.KeyPress
        e.KeyChar = UCase(e.KeyChar)
    End Sub
    Private Sub TxtDoorNo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtDoorNo.KeyPress
        e.KeyChar = UCase(e.KeyChar)
    End Sub
    Private Sub TxtAddress1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtAddress1.KeyPress
        e.KeyChar = UCase(e.KeyChar)
    End Sub
    Private Sub TxtAddress2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtAddress2.KeyPress
        e.KeyChar = UCase(e.KeyChar)
    End Sub
    Private Sub TxtAddress3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtAddress3.KeyPress
        e.KeyChar = UCase(e.KeyChar)
    End Sub
    Private Sub TxtPincode_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtPincode.KeyPress
        ' Unlike the other text boxes the pincode is not uppercased here; the Asc and Chr round
        ' trip gives back the typed character for ASCII keys.
        e.KeyChar = Chr(Asc(e.KeyChar))
    End Sub
    Private Sub CboReligion_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboReligion.Enter
        BackColorSk(sender, 1)
        SendKeys.Send("{f4}")
    End Sub
    Private Sub CboReligion_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboReligion.KeyDown
        If e.KeyCode = Keys.F1 Then
            CboReligion = ReligionBox(CboReligion)
            CboReligion.Focus()
            SendKeys.Send("{f4}")
        End If
        ' Enter here is the only path to Save in this form; the Save button's click handler is
        ' empty.
        If e.KeyCode = Keys.Enter Then
            Save()
        End If
    End Sub
    Private Sub TxtEmail_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtEmail.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboCategory.Focus()
        End If
    End Sub
    Private Sub Txtemail_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtEmail.Leave
        BackColorSk(eventSender, 0)
    End Sub
    Private Sub Txtemail_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtEmail.Enter
        BackColorSk(eventSender, 1)
    End Sub
    ''' <summary>
    ''' Late-bound, since Ctl is Object, so it works for any control with a BackColor property: 1
    ''' paints the focused control aqua and any other value restores white. The input Enter and
    ''' Leave handlers call it with 1 and 0.
    ''' </summary>
    Sub BackColorSk(ByVal Ctl As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Ctl.backcolor = System.Drawing.Color.Aqua
        Else
            Ctl.backcolor = System.Drawing.Color.White
        End If
    End Sub
    Private Sub CboReligion_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboReligion.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSave.Click
    End Sub
    ''' <summary>
    ''' Clears first so each call leaves one value per name; the placeholder names must match those
    ''' Save writes into the INSERT and the SET list. All text is trimmed and, apart from salutation
    ''' and email, uppercased.
    ''' </summary>
    Private Sub AddAgentParameters(ByVal Cmd As SqlCommand)
        Cmd.Parameters.Clear()
        Cmd.Parameters.AddWithValue("@AgentName", UCase(Trim(TxtName.Text)))
        Cmd.Parameters.AddWithValue("@Salutation", Trim(CboSalutation.Text))
        Cmd.Parameters.AddWithValue("@sof", UCase(Trim(TxtSo.Text)))
        Cmd.Parameters.AddWithValue("@cof", UCase(Trim(TxtCo.Text)))
        Cmd.Parameters.AddWithValue("@doorno", UCase(Trim(TxtDoorNo.Text)))
        Cmd.Parameters.AddWithValue("@add1", UCase(Trim(TxtAddress1.Text)))
        Cmd.Parameters.AddWithValue("@add2", UCase(Trim(TxtAddress2.Text)))
        Cmd.Parameters.AddWithValue("@add3", UCase(Trim(TxtAddress3.Text)))
        Cmd.Parameters.AddWithValue("@area", UCase(Trim(CboArea.Text)))
        Cmd.Parameters.AddWithValue("@city", UCase(Trim(CboCity.Text)))
        Cmd.Parameters.AddWithValue("@State", UCase(Trim(CboState.Text)))
        Cmd.Parameters.AddWithValue("@pincode", UCase(Trim(TxtPincode.Text)))
        Cmd.Parameters.AddWithValue("@phone", UCase(Trim(TxtPhone.Text)))
        Cmd.Parameters.AddWithValue("@cell", UCase(Trim(TxtCellNo.Text)))
        Cmd.Parameters.AddWithValue("@email", Trim(TxtEmail.Text))
        Cmd.Parameters.AddWithValue("@category", UCase(Trim(CboCategory.Text)))
        Cmd.Parameters.AddWithValue("@Religion", UCase(Trim(CboReligion.Text)))
    End Sub
    Private Sub Save()
        ReturnText = 0
        ' CboAgent holds a customer as name, backtick, code: for "SHOP`25" InStr finds the
        ' backtick at 5, Mid takes from 6 and Val gives 25. Text with no backtick makes InStr 0,
        ' so Mid returns the whole text, Val of a name is 0, and the save is refused.
        If Val(Trim(Mid(CboAgent.Text, InStr(Trim(CboAgent.Text), "`") + 1))) = 0 Then
            MsgBox("Invalid Customer Name")
        Else
            If ad = 1 Then
                SkCon = MsgBox("Do You Want Add Record", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Examplesoft Question?")
            End If
            If ad = 2 Then
                SkCon = MsgBox("Do You Want Edit Record", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Examplesoft Question?")
            End If
            ' The prompt is shown only when ad is 1 or 2.
            If SkCon = MsgBoxResult.Yes Then
                Dim CmdSql As SqlCommandBuilder
                Dim myDA As SqlDataAdapter
                Dim myDT As DataTable
                Dim myDR As DataRow
                Dim CmdCon As SqlConnection
                CmdSql = New SqlCommandBuilder
                myDA = New SqlDataAdapter
                myDT = New DataTable
                CmdCon = New SqlConnection
                Dim TableStr As String
                ' The branch table is read on its own connection, closed before any transaction
                ' starts on HeadMainCon; the resulting BR list goes into the edit statement.
                CmdCon.ConnectionString = HeadMainStr
                CmdCon.Open()
                TableStr = ""
                myDT = New DataTable
                myDA = New SqlDataAdapter("Select * from branch Order by BranchCode", CmdCon)
                CmdSql = New SqlCommandBuilder(myDA)
                myDA.Fill(myDT)
                CmdCon.Close()
                R = 0
                While R < myDT.Rows.Count
                    If Val(myDT.Rows(R)("BranchCode") & "") <> 0 Then
                        TableStr = TableStr & "BR" & Val(myDT.Rows(R)("BranchCode") & "") & "='',"
                    End If
                    R = R + 1
                End While
                ' Insert: column names and value expressions are appended in matching order, so a
                ' new column needs an entry in both strings and, if it is a parameter, in
                ' AddAgentParameters.
                If ad = 1 Then
                    StrColumn = "AgentName,"
                    StrInsert = "@AgentName,"
                    StrColumn = StrColumn & "Salutation,"
                    StrInsert = StrInsert & "@Salutation,"
                    StrColumn = StrColumn & "sof,"
                    StrInsert = StrInsert & "@sof,"
                    StrColumn = StrColumn & "cof,"
                    StrInsert = StrInsert & "@cof,"
                    StrColumn = StrColumn & "doorno,"
                    StrInsert = StrInsert & "@doorno,"
                    StrColumn = StrColumn & "add1,"
                    StrInsert = StrInsert & "@add1,"
                    StrColumn = StrColumn & "add2,"
                    StrInsert = StrInsert & "@add2,"
                    StrColumn = StrColumn & "add3,"
                    StrInsert = StrInsert & "@add3,"
                    StrColumn = StrColumn & "area,"
                    StrInsert = StrInsert & "@area,"
                    StrColumn = StrColumn & "city,"
                    StrInsert = StrInsert & "@city,"
                    StrColumn = StrColumn & "State,"
                    StrInsert = StrInsert & "@State,"
                    StrColumn = StrColumn & "pincode,"
                    StrInsert = StrInsert & "@pincode,"
                    StrColumn = StrColumn & "phone,"
                    StrInsert = StrInsert & "@phone,"
                    StrColumn = StrColumn & "cell,"
                    StrInsert = StrInsert & "@cell,"
                    StrColumn = StrColumn & "email,"
                    StrInsert = StrInsert & "@email,"
                    StrColumn = StrColumn & "category,"
                    StrInsert = StrInsert & "@category,"
                    StrColumn = StrColumn & "Religion,"
                    StrInsert = StrInsert & "@Religion,"
                    ' Customer code, bad-debts flag, date and time go in as literals, and edi and
                    ' de start as 'N' so the row is live and unedited.
                    StrColumn = StrColumn & "CusCode,"
                    StrInsert = StrInsert & "" & Val(Trim(Mid(CboAgent.Text, InStr(Trim(CboAgent.Text), "`") + 1))) & ","
                    StrColumn = StrColumn & "baddebts,"
                    StrInsert = StrInsert & "'" & IIf(chkBadDebts.Checked = True, "Y", "N") & "',"
                    StrColumn = StrColumn & "updated,"
                    StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn & "uptime,"
                    StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                    StrColumn = StrColumn & "edi,"
                    StrInsert = StrInsert & "'N',"
                    StrColumn = StrColumn & "de,"
                    StrInsert = StrInsert & "'N',"
                    ' Agentcode comes last in the column list with no value yet; its number is
                    ' appended to StrInsert only after it has been allocated.
                    StrColumn = StrColumn & "Agentcode"
                    'Trans Block
                    On Error GoTo ERR0
                    TRANS = Nothing
                    MainForm.StrSql = New SqlCommand("Select * from code", HeadMainCon)
                    MainForm.RSS = SKDATA("select * from code", HeadMainCon)
                    ' The next code is the stored counter plus one: a stored 41 gives 42, while no
                    ' row, a null or an empty value gives 1.
                    Agentcode = 1
                    If MainForm.RSS.Read = True Then
                        If MainForm.RSS("Agentcode") Is DBNull.Value = False Then
                            Agentcode = IIf((MainForm.RSS("Agentcode") & "") = "", 1, MainForm.RSS("Agentcode") + 1)
                        End If
                    End If
                    ' The reader must be closed before HeadMainCon can begin the transaction and
                    ' run the update.
                    If MainForm.RSS.IsClosed = False Then
                        MainForm.RSS.Close()
                    End If
                    TRANS = HeadMainCon.BeginTransaction
                    MainForm.StrSql.Transaction = TRANS
                    ' Bumping the counter and inserting the row share one transaction, so a failed
                    ' insert rolls the counter back too and the number is not used up.
                    MainForm.StrSql.CommandText = "Update Code set Agentcode=" & Agentcode
                    MainForm.StrSql.ExecuteNonQuery()
                    StrInsert = StrInsert & Agentcode
                    MainForm.StrSql.CommandText = "insert into AgentMaster(" & StrColumn & ") values (" & StrInsert & ")"
                    AddAgentParameters(MainForm.StrSql)
                    MainForm.StrSql.ExecuteNonQuery()
ERR0:
                    ' Reached after an error or by falling through; TRANS is still Nothing when
                    ' the error came before BeginTransaction, hence the guard.
                    If Trim(Err.Description) <> "" Then
                        MsgBox(Err.Description)
                        If Not TRANS Is Nothing Then TRANS.Rollback()
                    Else
                        TRANS.Commit()
                        MsgBox("Saved AgentMaster code " & Agentcode, MsgBoxStyle.MsgBoxSetForeground + MsgBoxStyle.Information, "J.Doe")
                    End If
                    CmdAdd.Focus()
                    ' This hand-off runs whether the save committed or rolled back: for the
                    ' NEWSAVINGS or NEWLOAN marker it clears the marker, hides Picture1, calls
                    ' MainForm.VISIBLES and raises the matching flag.
                    If ReturnSet = "NEWSAVINGS" Then
                        ReturnSet = ""
                        MainForm.Picture1.Visible = False
                        MainForm.VISIBLES()
                        VfrmNewSavings = True
                    ElseIf ReturnSet = "NEWLOAN" Then
                        ReturnSet = ""
                        MainForm.Picture1.Visible = False
                        MainForm.VISIBLES()
                        VfrmLoanNew = True
                    End If
                ElseIf ad = 2 Then
                    ' Edit builds a SET list with the insert's parameter names, marks the row
                    ' edited with edi='Y' plus date and time, empties Transfered and every branch
                    ' column, and keeps de='N'.
                    StrColumn = "AgentName=@AgentName,"
                    StrColumn = StrColumn & "Salutation=@Salutation,"
                    StrColumn = StrColumn & "sof=@sof,"
                    StrColumn = StrColumn & "cof=@cof,"
                    StrColumn = StrColumn & "doorno=@doorno,"
                    StrColumn = StrColumn & "add1=@add1,"
                    StrColumn = StrColumn & "add2=@add2,"
                    StrColumn = StrColumn & "add3=@add3,"
                    StrColumn = StrColumn & "area=@area,"
                    StrColumn = StrColumn & "city=@city,"
                    StrColumn = StrColumn & "State=@State,"
                    StrColumn = StrColumn & "pincode=@pincode,"
                    StrColumn = StrColumn & "phone=@phone,"
                    StrColumn = StrColumn & "cell=@cell,"
                    StrColumn = StrColumn & "email=@email,"
                    StrColumn = StrColumn & "category=@category,"
                    StrColumn = StrColumn & "religion=@Religion,"
                    StrColumn = StrColumn & "CusCode=" & Val(Trim(Mid(CboAgent.Text, InStr(Trim(CboAgent.Text), "`") + 1))) & ","
                    StrColumn = StrColumn & "baddebts='" & IIf(chkBadDebts.Checked = True, "Y", "N") & "',"
                    StrColumn = StrColumn & "Edidated='" & Now.ToString("dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn & "editime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                    StrColumn = StrColumn & "edi='Y',"
                    StrColumn = StrColumn & "Transfered='',"
                    StrColumn = StrColumn & TableStr
                    StrColumn = StrColumn & "de='N'"
                    'Trans Block
                    On Error GoTo ERR1
                    TRANS = Nothing
                    MainForm.StrSql = New SqlCommand("Select * from code", HeadMainCon)
                    MainForm.RSS = SKDATA("select * from code", HeadMainCon)
                    If MainForm.RSS.IsClosed = False Then
                        MainForm.RSS.Close()
                    End If
                    TRANS = HeadMainCon.BeginTransaction
                    MainForm.StrSql.Transaction = TRANS
                    ' The row updated is the one whose code was remembered when it was loaded from
                    ' cusflx.
                    MainForm.StrSql.CommandText = "update AgentMaster set " & StrColumn & " where Agentcode=" & EAgentcode
                    AddAgentParameters(MainForm.StrSql)
                    MainForm.StrSql.ExecuteNonQuery()
                    StrColumn = Replace(StrColumn, "AgentName", "CusName")
ERR1:
                    If Trim(Err.Description) <> "" Then
                        MsgBox(Err.Description)
                        If Not TRANS Is Nothing Then TRANS.Rollback()
                    Else
                        TRANS.Commit()
                        MsgBox("Edit Sucess", MsgBoxStyle.MsgBoxSetForeground + MsgBoxStyle.Information, "J.Doe")
                    End If
                    CmdAdd.Focus()

                End If
            End If
        End If
    End Sub
    Private Sub cusflx_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cusflx.KeyDown
        ' Enter on a row loads the full record; ad=7 is set first so filling TxtName does not
        ' start a new search.
        If e.KeyCode = Keys.Enter Then
            ad = 7
            With cusflx

                ' A row is taken only if it has a name and a positive code in SubItems(5), the
                ' Agentcode column.
                If .SelectedItems.Count > 0 AndAlso (Not Trim(.SelectedItems(0).SubItems(1).Text) = "" And Val(.SelectedItems(0).SubItems(5).Text) > 0) Then
                    ' Closing the previous reader frees HeadMainCon for this query.
                    If MainForm.RSS.IsClosed = False Then
                        MainForm.RSS.Close()
                    End If
                    ' The subquery pulls the linked customer's name so CboAgent can be rebuilt in
                    ' the name`code form that Save parses.
                    MainForm.StrSql = New SqlCommand("select (select top 1 CusName from Customer where cuscode=D.CusCode) CusName,* from AgentMaster D where Agentcode=" & Val(.SelectedItems(0).SubItems(5).Text), HeadMainCon)
                    MainForm.RSS = MainForm.StrSql.ExecuteReader
                    If MainForm.RSS.Read = True Then
                        TxtName.Text = (MainForm.RSS("AgentName") & "")
                        CboSalutation.Text = (MainForm.RSS("Salutation") & "")
                        TxtSo.Text = (MainForm.RSS("sof") & "")
                        TxtCo.Text = (MainForm.RSS("cof") & "")
                        TxtDoorNo.Text = (MainForm.RSS("doorno") & "")
                        TxtAddress1.Text = (MainForm.RSS("add1") & "")
                        TxtAddress2.Text = (MainForm.RSS("add2") & "")
                        TxtAddress3.Text = (MainForm.RSS("add3") & "")
                        CboArea.Text = (MainForm.RSS("area") & "")
                        CboCity.Text = (MainForm.RSS("city") & "")
                        CboState.Text = (MainForm.RSS("State") & "")
                        TxtPincode.Text = (MainForm.RSS("pincode") & "")
                        TxtPhone.Text = (MainForm.RSS("phone") & "")
                        TxtCellNo.Text = (MainForm.RSS("cell") & "")
                        TxtEmail.Text = (MainForm.RSS("email") & "")
                        CboCategory.Text = (MainForm.RSS("category") & "")
                        CboReligion.Text = (MainForm.RSS("Religion") & "")
                        ' Val of an empty code gives 0, which Save then rejects as an invalid
                        ' customer.
                        CboAgent.Text = (MainForm.RSS("CusName") & "") & "`" & Val((MainForm.RSS("CusCode") & ""))
                        chkBadDebts.Checked = False
                        ' Y in any case counts as bad debts; null, empty or any other value leaves
                        ' the box unchecked.
                        If IIf((MainForm.RSS("baddebts") & "") = "", "", UCase(Trim(MainForm.RSS("baddebts")))) = "Y" Then
                            chkBadDebts.Checked = True
                        End If
                        ' This code is the key that later edit and delete statements use.
                        EAgentcode = MainForm.RSS("Agentcode")
                        ' The list is hidden and focus moves to Edit, so Enter there switches to
                        ' edit mode.
                        .Visible = False
                        CmdEdit.Focus()
                    End If
                End If
            End With
        ElseIf e.KeyCode = Keys.Escape Then
            ' Escape abandons the list and returns to the name box.
            cusflx.Visible = False
            TxtName.Focus()
        End If
    End Sub
    Private Sub CmdAdd_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdAdd.Enter
        ' Buttons turn gold while focused and transparent when focus leaves.
        CmdAdd.BackColor = System.Drawing.Color.Gold
    End Sub
    Private Sub CmdDelete_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdDelete.Enter
        CmdDelete.BackColor = System.Drawing.Color.Gold
    End Sub
    Private Sub CmdEdit_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdEdit.Enter
        CmdEdit.BackColor = System.Drawing.Color.Gold
    End Sub
    Private Sub CmdExit_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdExit.Enter
        CmdExit.BackColor = System.Drawing.Color.Gold
    End Sub
    Private Sub CmdSave_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdSave.Enter
        CmdSave.BackColor = System.Drawing.Color.Gold
    End Sub
    Private Sub CmdView_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdView.Enter
        CmdView.BackColor = System.Drawing.Color.Gold
    End Sub
    Private Sub CmdView_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdView.Leave
        CmdView.BackColor = System.Drawing.Color.Transparent
    End Sub
    Private Sub CmdAdd_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdAdd.Leave
        CmdAdd.BackColor = System.Drawing.Color.Transparent
    End Sub
    Private Sub CmdDelete_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdDelete.Leave
        CmdDelete.BackColor = System.Drawing.Color.Transparent
    End Sub
    Private Sub CmdEdit_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdEdit.Leave
        CmdEdit.BackColor = System.Drawing.Color.Transparent
    End Sub
    Private Sub CmdExit_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdExit.Leave
        CmdExit.BackColor = System.Drawing.Color.Transparent
    End Sub
    Private Sub CmdSave_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdSave.Leave
        CmdSave.BackColor = System.Drawing.Color.Transparent
    End Sub
    Private Sub CboSalutation_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboSalutation.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtName.Focus()
        End If
    End Sub
    Private Sub TxtPhone_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtPhone.TextChanged
    End Sub
    Private Sub FrmAgentMaster_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = 1020
        Me.Height = 685
        Me.KeyPreview = True
        ' The suggestion list stays hidden until the name box is typed into.
        cusflx.Visible = False
        ' HoConChk must succeed before the salutation list is filled and the timer starts; if it
        ' fails the form stays open without them.
        HoConChk()
        If HoCon = False Then
            MsgBox("Head Office Not Set")
        Else
            With CboSalutation
                .Items.Clear()
                .Items.Add("Mr")
                .Items.Add("Mrs")
                .Items.Add("Miss")
                .Items.Add("Dr")
                .Items.Add("Master")
                .Items.Add("Baby")
                .Items.Add("Mr/Mrs")
                ' The empty entry lets the salutation be cleared by choosing from the list.
                .Items.Add("")
            End With
            SkTimer.Enabled = True
        End If
    End Sub
    Private Sub CboReligion_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboReligion.SelectedIndexChanged

    End Sub
    Private Sub SkTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        ' When MainForm's from-date is past its to-date the timer is stopped first, so the message
        ' appears once, and End then terminates the whole application.
        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then
            SkTimer.Enabled = False
            MsgBox("License Expired")
            End
        End If
    End Sub
    Private Sub HoConChk()
        On Error GoTo ERR1
        HoCon = False
        ' ConnectionString can only be set on a closed connection, so an open HeadMainCon is
        ' closed first.
        If HeadMainCon.State <> ConnectionState.Closed Then
            HeadMainCon.Close()
        End If
        HeadMainCon.ConnectionString = HeadMainStr
        HeadMainCon.Open()
        ' Reached only if Open succeeded; an error jumps past it, leaving HoCon False, and shows
        ' the message.
        HoCon = True
        Exit Sub
ERR1:
        MsgBox(Err.Description)
    End Sub
    Private Sub CboState_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboState.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub CboState_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboState.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtPincode.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 fills the state list from states already used by customers whose de is not 'Y',
            ' null counting as live, on MainCon rather than HeadMainCon.
            CboState = FillComboBoxNormal(CboState, "Select Distinct State From Customer where isnull(De,'')<>'Y' Order by State", MainCon, "")
        End If
    End Sub
    Private Sub CboState_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboState.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CboAgent_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboAgent.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub CboAgent_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboAgent.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The same name`code check as Save, made here so a bad customer is caught before the
            ' remaining fields are filled.
            If Val(Trim(Mid(CboAgent.Text, InStr(Trim(CboAgent.Text), "`") + 1))) = 0 Then
                MsgBox("Invalid Customer Name")
            Else
                TxtSo.Focus()
            End If
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 loads non-deleted customers with name and code columns; Enter then accepts the
            ' choice only if the text ends in a backtick and a nonzero code.
            CboAgent = FillComboBox1(CboAgent, "Select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y' Order by CusName", MainCon, "", 1)
        End If
    End Sub
    Private Sub CboAgent_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboAgent.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CboAgent_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboAgent.SelectedIndexChanged
    End Sub
    Private Sub cusflx_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cusflx.SelectedIndexChanged
    End Sub
End Class
