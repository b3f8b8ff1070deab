' Handles the salary form's operator sign-in, its command buttons and the salary listing.
' Keystrokes in the password box are built into the string b, and Enter or leaving the box sends
' it as an operator lookup on the operator table. A match fills the user labels and, after the SK2
' rights checks, opens the entry panel PanelSavMast; Escape, the clear button and AccessDenied
' shut it again. StrPass records that keys were typed, so Leave knows whether to repeat the
' lookup. Each command button marks itself active with SKimage and the others plain, CmdAdd sets
' EntMode 1 and loads the branch and cash-counter lists before emp resets the fields, and CmdView
' sets EntMode 3 and fills the DataView grid from SalaryTran using the chosen filters.
Option Strict Off
Option Explicit On
Imports C1.Win.C1FlexGrid
Imports System.Drawing
Imports System.IO
Imports System.Data.Sql
Imports System.Data.SqlClient
Partial Public Class frmSalary
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Enter looks up the operator by the built-up string in b, not by what the box showed. Escape
    ''' signs out, Backspace drops the last character of b, and any other key appends to b.
    ''' </summary>
    Private Sub TxtOper_Pass_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtOper_Pass.KeyDown
        ' Any key marks that typing happened, so the Leave handler runs its own lookup; Escape and
        ' AccessDenied set it back to False.
        StrPass = True
        If e.KeyCode = Windows.Forms.Keys.Enter Then
            ' The box text is replaced with b before the lookup, and b is then reset so the next
            ' attempt starts empty.
            TxtOper_Pass.Text = b
            b = Nothing
            MainForm.StrSql = New SqlCommand("SELECT * FROM operator WHERE operpass=@operpass", MainCon)
            MainForm.StrSql.Parameters.AddWithValue("@operpass", Trim(TxtOper_Pass.Text))
            ' SqlConnection.Open throws on a connection that is already open, so the shared
            ' connection is closed first and then opened fresh for this command.
            If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then
                MainForm.StrSql.Connection.Close()
            End If
            MainForm.StrSql.Connection.Open()
            MainForm.StrSql.ExecuteNonQuery()
            MainForm.RSS = MainForm.StrSql.ExecuteReader
            ' A row means the password matched an operator; OperName and Oper_Code fill the
            ' labels, and the SK2 checks below read the code back from lblUserCode with Val.
            If MainForm.RSS.Read = True Then
                PanelSavMast.Enabled = True
                lblUserName.Text = MainForm.RSS.Item("OperName")
                lblUserCode.Text = MainForm.RSS.Item("Oper_Code")
                ' SKAccess and SKVisible must both return True for SK2 with this operator code; if
                ' either fails, AccessDenied clears the labels and shuts the panel that was just
                ' opened.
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
                cboProject.Focus()
            Else
                ' With no row the labels are cleared and the panel is shut, so any operator signed
                ' in before is dropped as well.
                MsgBox("Invalid Password")
                lblUserName.Text = ""
                lblUserCode.Text = ""
                PanelSavMast.Enabled = False
                TxtOper_Pass.Focus()
            End If
        ElseIf e.KeyCode = Windows.Forms.Keys.Escape Then
            ' StrPass is cleared before focus moves to CmdAdd, so the Leave handler that fires on
            ' that move skips its lookup.
            StrPass = False
            b = Nothing
            TxtOper_Pass.Text = ""
            lblUserCode.Text = ""
            lblUserName.Text = ""
            PanelSavMast.Enabled = False
            CmdAdd.Focus()
        ElseIf e.KeyCode = Windows.Forms.Keys.Back Then
            ' VB's Len returns 0 for Nothing, so Backspace with nothing built does nothing.
            If Len(b) > 0 Then b = b.Substring(0, Len(b) - 1)
        Else
            Dim M As String
            ' Every other key adds one character worked out from its key code: 138 is added, plus
            ' 48 more for codes 48 to 57. Key code 65 gives 203, and key code 50 gives 50 + 138 +
            ' 48 = 236. The sum is held as a string in M and read back with Val.
            If e.KeyCode > 47 And e.KeyCode < 58 Then
                M = e.KeyCode + 138 + 48
            Else
                M = e.KeyCode + 138
            End If
            ' Sums up to 255 go through Chr and higher ones through ChrW; key code 120 gives 258,
            ' so it takes the ChrW path.
            If Val(M) > 255 Then b = b + ChrW(M) Else b = b + Chr(M)
        End If
    End Sub
    ''' <summary>
    ''' Starts a new entry. EntMode 1 marks add mode, and the panel stays shut until emp has cleared
    ''' the fields and found a signed-in operator.
    ''' </summary>
    Private Sub CmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAdd.Click
        EntMode = 1
        ' Without a picture path the form is closed instead of being opened for entry, with
        ' VfrmSalary set to False.
        If Trim(TxtPictPath.Text) = "" Then
            MsgBox("Operator Picture Path Set in Controls")
            VfrmSalary = False
            Call Me.Close()
            Exit Sub
        End If
        Call SKimage(CmdAdd, 1)
        Call SKimage(CmdSave, 0)
        Call SKimage(CmdExit, 0)
        Call SKimage(CmdEdit, 0)
        Call SKimage(CmdDelete, 0)
        Call SKimage(CmdView, 0)
        Call SKimage(cmdPwdClear, 0)
        PanelSavMast.Enabled = False
        Dim RSSS As SqlDataReader
        RSSS = SKDATA("select getdate() RDate", MainCon)
        ' The grid Msf and the three totals are cleared before the lists load, so they are empty
        ' even if a list check below stops the method.
        Call Msf.Clear()
        TxtTotCr.Text = ""
        TxtTotDr.Text = ""
        TxtTotBal.Text = ""
        ' Branches come from active Branch rows whose code belongs to an active cash counter on
        ' this Node_Id. The cash-counter list loads only while its box is empty, so a counter
        ' already chosen is kept.
        CboBranch = FillComboBox(CboBranch, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' and branchcode in(select branchcode from cashcounter where node_id='" & Trim(Node_Id) & "' and isnull(active,'')<>'N')", MainCon, "")
        If CboCashCounter.Text = "" Then
            CboCashCounter = FillComboBox(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' and node_id='" & Trim(Node_Id) & "'", MainCon, "")
            ' The first item becomes the default choice; an empty list shows a message and returns
            ' before emp runs.
            If CboCashCounter.Items.Count > 0 Then
                CboCashCounter.Text = CboCashCounter.Items(0)
            Else
                MsgBox("Cash Counter Name Empty")
                Exit Sub
            End If
        End If
        If CboBranch.Items.Count > 0 Then
            CboBranch.Text = CboBranch.Items(0)
        Else
            MsgBox("Branch Name Empty")
            Exit Sub
        End If
        Call emp()
    End Sub
    Private Sub cmdMain_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
    ''' <summary>
    ''' Clears every amount, leave and total box of the entry, then opens the panel only for a
    ''' signed-in operator.
    ''' </summary>
    Private Sub emp()
        TxtSalaryDay.Text = ""
        TxtLeaveBonusMonth.Text = ""
        TxtLeaveSalaryMonth.Text = ""
        TxtLeaveBonus.Text = ""
        TxtLeaveMonth.Text = ""
        TxtBalance.Text = ""
        TxtBasic.Text = ""
        TxtSalary.Text = ""
        TxtBCL.Text = ""
        TxtBEL.Text = ""
        TxtBML.Text = ""
        TxtBSL.Text = ""
        TxtConveyance.Text = ""
        TxtConveyDay.Text = ""
        TxtDA.Text = ""
        TxtEmployerESI.Text = ""
        TxtEmployerPF.Text = ""
        TxtESI.Text = ""
        TxtFrAmt.Text = ""
        TxtHRA.Text = ""
        TxtLCL.Text = ""
        TxtLeaveSalary.Text = ""
        TxtLEL.Text = ""
        TxtLML.Text = ""
        TxtLSL.Text = ""
        TxtOthDeductions.Text = ""
        TxtOthers.Text = ""
        TxtPF.Text = ""
        TxtReasonAdd.Text = ""
        TxtReasonDeduct.Text = ""
        TxtToAmt.Text = ""
        TxtTotal.Text = ""
        TxtTotBal.Text = ""
        TxtTotCr.Text = ""
        TxtTotDr.Text = ""
        TxtCredit.Text = ""
        ' The panel is enabled only when the password box holds text and an operator has been
        ' found for it.
        If Trim(TxtOper_Pass.Text) = "" Or Trim(lblUserCode.Text) = "" Then
            TxtOper_Pass.Focus()
            Exit Sub
        End If
        PanelSavMast.Enabled = True
        cboProject.Focus()
    End Sub
    ''' <summary>
    ''' Signs out without closing the form. The password, the user labels and the panel are cleared,
    ''' and SKTimer is stopped, with cmdPwdClear shown as the active button.
    ''' </summary>
    Private Sub cmdPwdClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPwdClear.Click
        Call SKimage(CmdAdd, 0)
        Call SKimage(CmdSave, 0)
        Call SKimage(CmdExit, 0)
        Call SKimage(CmdEdit, 0)
        Call SKimage(CmdDelete, 0)
        Call SKimage(CmdView, 0)
        Call SKimage(cmdPwdClear, 1)
        TxtOper_Pass.Text = ""
        lblUserName.Text = ""
        lblUserCode.Text = ""
        PanelSavMast.Enabled = False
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
    ''' Re-runs the operator lookup on leaving the box, but only after a key was pressed in it. Keys
    ''' typed since the last lookup are first put in the box as their built string, as Enter does.
    ''' </summary>
    Private Sub TxtOper_Pass_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtOper_Pass.Leave
        ' The box goes back to white whether or not a lookup follows.
        Call BackColorSk(sender, 0)
        If StrPass = True Then
            ' Unlike Enter, an empty b keeps the box text, so leaving without new keystrokes
            ' checks the password already shown again.
            If b <> "" Then TxtOper_Pass.Text = b
            b = Nothing
            MainForm.StrSql = New SqlCommand("SELECT * FROM operator WHERE operpass=@operpass", MainCon)
            MainForm.StrSql.Parameters.AddWithValue("@operpass", Trim(TxtOper_Pass.Text))
            If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then
                MainForm.StrSql.Connection.Close()
            End If
            MainForm.StrSql.Connection.Open()
            MainForm.StrSql.ExecuteNonQuery()
            MainForm.RSS = MainForm.StrSql.ExecuteReader
            If MainForm.RSS.Read = True Then
                PanelSavMast.Enabled = True
                lblUserName.Text = MainForm.RSS.Item("OperName")
                lblUserCode.Text = MainForm.RSS.Item("Oper_Code")
                ' Here the reader is closed in both branches before anything else runs.
                MainForm.RSS.Close()
                ' Same SK2 rule as the Enter path in a single test: a False from either check
                ' denies access.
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
    ''' <summary>
    ''' Delete removes the first selected row and numbers the rest from 1 again. With rows 1, 2 and
    ''' 3, deleting row 2 turns the old row 3 into 2.
    ''' </summary>
    Private Sub LstAdd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstName.KeyDown
        With LstName
            If e.KeyCode = Windows.Forms.Keys.Delete And .Items.Count > 0 And .SelectedItems.Count > 0 Then
                .SelectedItems.Item(0).Remove()
                Dim I As Integer
                For I = 1 To .Items.Count
                    .Items(I - 1).Text = I
                Next
            End If
        End With
    End Sub
    Private Sub DtpChDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
    End Sub
    ''' <summary>
    ''' Exit minimizes the form instead of closing it, after clearing the password and shutting the
    ''' panel, then shows MainForm.Picture1 and calls MainForm.ViewSet.
    ''' </summary>
    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        Call SKimage(CmdAdd, 0)
        Call SKimage(CmdSave, 0)
        Call SKimage(CmdExit, 1)
        Call SKimage(CmdEdit, 0)
        Call SKimage(CmdDelete, 0)
        Call SKimage(CmdView, 0)
        Call SKimage(cmdPwdClear, 0)
        TxtOper_Pass.Text = ""
        PanelSavMast.Enabled = False
        MainForm.Picture1.Visible = True
        Me.WindowState = FormWindowState.Minimized
        MainForm.ViewSet()
    End Sub
    Private Sub LblAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Call CmdAdd_Click(CmdAdd, e)
    End Sub
    Private Sub LblExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Call CmdExit_Click(CmdExit, e)
    End Sub
    Private Sub LblView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Call CmdView_Click(CmdView, e)
    End Sub
    ''' <summary>
    ''' Lists saved salary entries. EntMode 3 is set, the view frame is placed and sized over the
    ''' form, and the grid is bound again to a new query result.
    ''' </summary>
    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        Call SKimage(CmdAdd, 0)
        Call SKimage(CmdSave, 0)
        Call SKimage(CmdExit, 0)
        Call SKimage(CmdEdit, 0)
        Call SKimage(CmdDelete, 0)
        Call SKimage(CmdView, 1)
        EntMode = 3
        FrameView.Visible = True
        FrameView.Width = 1020
        FrameView.Height = 625
        FrameView.Top = 50
        FrameView.Left = 5
        FrameView.Refresh()
        DataView.Height = 500
        DataView.Refresh()

        ' This local MainCon hides the shared one inside this method; it is opened from MainStr
        ' and disposed after the fill, and the shared connection is not touched.
        Dim MainCon As New SqlConnection
        MainCon.ConnectionString = MainStr
        MainCon.Open()
        Dim SKDataAdapter As SqlDataAdapter
        Dim SKDataSet As DataSet

        Dim SKDtss As String
        ' A row is listed when its FromDate or its ToDate falls between the two pickers, with
        ' dates written as dd/MMM/yyyy, and rows with de = 'Y' are left out. StaffName is the
        ' operator name for Oper_Code, and Deduct is Total minus NetAmt with nulls counted as 0.
        SKDtss = "Select " & _
                "(" & _
                "Select Top 1 OperName from Operator where Oper_Code=o.oper_code" & _
                ") StaffName,convert(varchar, FromDate, 103) FDate,convert(varchar, ToDate, 103) TDate,Post,Total,NetAmt,isnull(Total,0)-isnull(NetAmt,0) Deduct,Basic,DA,HRA,PF,ESI,Others,ReasonAdd,Conveyance,LeaveSalary,Credit,PfDeduct,ESIDeduct,OtherDuDuct,ReasonDeduct,LeaveTakenCl,LeaveTakenSL,LeaveTakenEl,LeaveTakenMl,LeaveCl,LeaveSl,LeaveEl,LeaveMl,Oper_Code,CusCode,RNo,RefNo,YearControl,FromDate,Todate,Node_Id,CashCounterCode,RecIssNo,Branch,RDate,BillDate,BillNo,Salary " & _
                "from SalaryTran O where isnull(de,'')<>'Y' and (FromDate between '" & Format(DtpView.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpViewTo.Value, "dd/MMM/yyyy") & "' " & _
                "or ToDate between '" & Format(DtpView.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpViewTo.Value, "dd/MMM/yyyy") & "')"
        ' The staff filter uses the number after the backtick in CmbParty1. For "Name`12", InStr
        ' gives 5, Mid starts at 6 and Oper_Code = 12 is added; a value of 0 adds no filter.
        If Val(Mid(Trim(CmbParty1.Text), InStr(Trim(CmbParty1.Text), "`") + 1)) = 0 Then
        Else
            SKDtss = SKDtss & " and Oper_Code =" & Val(Mid(Trim(CmbParty1.Text), InStr(Trim(CmbParty1.Text), "`") + 1)) & " "
        End If
        ' Node is filtered unless the box is empty or "ALL". Its value goes in as @node, which is
        ' added to the command below in every case.
        If Trim(CboNode.Text) <> "ALL" And Trim(CboNode.Text) <> "" Then
            SKDtss = SKDtss & " and node_id=@node "
        End If
        ' The user filter applies only when cbouser holds a backtick; the number after it is
        ' compared with upstaff.
        If InStr(Trim(cbouser.Text), "`") > 0 Then
            SKDtss = SKDtss & " and upstaff=" & Val(Mid(Trim(cbouser.Text), InStr(Trim(cbouser.Text), "`") + 1)) & " "
        End If
        ' The amount range applies only when the From amount is not zero, with both bounds taken
        ' through Val.
        If Val(TxtFrAmt.Text) <> 0 Then
            SKDtss = SKDtss & " and NetAmt between " & Val(TxtFrAmt.Text) & " and " & Val(TxtToAmt.Text) & " "
        End If
        SKDtss = SKDtss & " order by Fromdate,StaffName "
        SKDataAdapter = New SqlDataAdapter(SKDtss, MainCon)
        SKDataAdapter.SelectCommand.Parameters.AddWithValue("@node", Trim(CboNode.Text))
        SKDataSet = New DataSet
        ' The table name ends with Node_Id, and the binding below reads it back under the same
        ' name.
        SKDataAdapter.Fill(SKDataSet, "SKSalaryView" & Node_Id)
        MainCon.Dispose()

        With DataView.ColumnHeadersDefaultCellStyle
            .Alignment = DataGridViewContentAlignment.TopLeft
            .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
        End With
        With DataView.DefaultCellStyle
            .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
        End With
        With DataView
            ' DataSource is set to Nothing first, so the grid is emptied before the new table is
            ' bound.
            .DataSource = Nothing
            .RowsDefaultCellStyle.BackColor = Color.PowderBlue
            .AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
            .DataSource = SKDataSet.Tables("SKSalaryView" & Node_Id)
            .Refresh()
        End With
    End Sub
    Private Sub DataGrid_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Windows.Forms.Keys.Escape Then
            Exit Sub
        End If
        If e.KeyCode = Windows.Forms.Keys.D Then
            If MsgBox("Do You Print", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            End If
        End If
    End Sub
    Private Sub DataProduct_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        ' If the user answers yes, printing starts on an odd page unless CurPrint is odd and
        ' positive. CurPrint minus twice its floored half is its remainder by 2: 5 gives 5 - 4 =
        ' 1, so startodd becomes False, while 4 gives 0 and startodd stays True. Currow and
        ' StrTotWt start again at 0.
        If e.KeyCode = Windows.Forms.Keys.P Then
            If MsgBox("Do You Want " & IIf(HomePassBook = True, "HOME", "") & " Pass Book Print", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                startodd = True
                If CurPrint - Val(Int(CurPrint / 2) * 2) = 1 And CurPrint > 0 Then
                    startodd = False
                End If
                Currow = 0
                StrTotWt = 0
            End If
        End If
    End Sub
    ''' <summary>
    ''' This call is late-bound, so Ctl can be any control with a BackColor. Pattern 1 gives aqua
    ''' and anything else gives white.
    ''' </summary>
    Sub BackColorSk(ByVal Ctl As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Ctl.backcolor = Color.Aqua
        Else
            Ctl.BackColor = Color.White
        End If
    End Sub
    ''' <summary>
    ''' Late-bound like BackColorSk. Pattern 1 copies cmdfocus's image onto the control, and any
    ''' other value copies cmdlostfocus's. Click handlers pass 1 to the clicked button and 0 to the
    ''' rest, so exactly one button looks active.
    ''' </summary>
    Sub SKimage(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.image = cmdfocus.Image
        Else
            Str.image = cmdlostfocus.Image
        End If
    End Sub
    Private Sub CboBranch_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Leave
        Call BackColorSk(sender, 0)
    End Sub
    ''' <summary>
    ''' When Add loses focus it stays shown as active and the other buttons are shown plain.
    ''' </summary>
    Private Sub CmdAdd_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdAdd.LostFocus
        Call SKimage(CmdAdd, 1)
        Call SKimage(CmdSave, 0)
        Call SKimage(CmdExit, 0)
        Call SKimage(CmdEdit, 0)
        Call SKimage(CmdDelete, 0)
        Call SKimage(CmdView, 0)
        Call SKimage(cmdPwdClear, 0)
    End Sub
    ''' <summary>
    ''' Hover shows a button as active and MouseLeave puts its plain image back; each command button
    ''' below has the same pair.
    ''' </summary>
    Private Sub CmdAdd_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdAdd.MouseHover
        Call SKimage(sender, 1)
    End Sub
    Private Sub CmdAdd_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdAdd.MouseLeave
        Call SKimage(sender, 0)
    End Sub
    Private Sub CmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdDelete.Click
        Call SKimage(CmdAdd, 0)
        Call SKimage(CmdSave, 0)
        Call SKimage(CmdExit, 0)
        Call SKimage(CmdEdit, 0)
        Call SKimage(CmdDelete, 1)
        Call SKimage(CmdView, 0)
        Call SKimage(cmdPwdClear, 0)
    End Sub
    Private Sub CmdEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdEdit.Click
        Call SKimage(CmdAdd, 0)
        Call SKimage(CmdSave, 0)
        Call SKimage(CmdExit, 0)
        Call SKimage(CmdEdit, 1)
        Call SKimage(CmdDelete, 0)
        Call SKimage(CmdView, 0)
        Call SKimage(cmdPwdClear, 0)
    End Sub
    Private Sub CmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        Call SKimage(CmdAdd, 0)
        Call SKimage(CmdSave, 1)
        Call SKimage(CmdExit, 0)
        Call SKimage(CmdEdit, 0)
        Call SKimage(CmdDelete, 0)
        Call SKimage(CmdView, 0)
        Call SKimage(cmdPwdClear, 0)
    End Sub
    Private Sub CmdDelete_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdDelete.MouseHover
        Call SKimage(sender, 1)
    End Sub
    Private Sub CmdEdit_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdEdit.MouseHover
        Call SKimage(sender, 1)
    End Sub
    Private Sub CmdExit_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdExit.MouseHover
        Call SKimage(sender, 1)
    End Sub
    Private Sub CmdSave_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdSave.MouseHover
        Call SKimage(sender, 1)
    End Sub
    Private Sub CmdView_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdView.MouseHover
        Call SKimage(sender, 1)
    End Sub
    Private Sub cmdPwdClear_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPwdClear.MouseHover
        Call SKimage(sender, 1)
    End Sub
    Private Sub CmdDelete_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdDelete.MouseLeave
        Call SKimage(sender, 0)
    End Sub
    Private Sub CmdEdit_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdEdit.MouseLeave
        Call SKimage(sender, 0)
    End Sub
    Private Sub CmdExit_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdExit.MouseLeave
        Call SKimage(sender, 0)
    End Sub
    Private Sub CmdHandExport_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        Call SKimage(sender, 0)
    End Sub
    Private Sub CmdHandImPort_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        Call SKimage(sender, 0)
    End Sub
    Private Sub cmdPwdClear_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPwdClear.MouseLeave
        Call SKimage(sender, 0)
    End Sub
    Private Sub CmdSave_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdSave.MouseLeave
        Call SKimage(sender, 0)
    End Sub
    Private Sub CmdView_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdView.MouseLeave
        Call SKimage(sender, 0)
    End Sub
    ''' <summary>
    ''' Entering cboStaff turns its background aqua.
    ''' </summary>
    Private Sub cboStaff_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboStaff.Enter
        Call BackColorSk(sender, 1)
    End Sub
End Class
