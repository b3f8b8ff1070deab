' Handles searching for and picking a party, soft deletion of a listed entry, and small keyboard
' and focus behaviour for the driver payment form. Typing in TxtSearch turns the words into a LIKE
' filter, requeries Operator for parties with a positive outstanding balance, and shows them in
' DataSearch. Down or Enter moves into that grid, and Enter there writes "Name`Code" into CmbParty
' and hands the key on to CmbParty_KeyDown. Delete in DataView checks the user, a permission and a
' backup mark, asks for a reason, marks the matching rows in three tables as deleted in one batch,
' and reloads the view through CmdView_Click. Focus handlers call BackColorSk with 1 on enter and
' 0 on leave.
Imports System.Drawing.Color
Imports System.Math
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid

Partial Public Class FrmDriverPayment
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Trims the value and doubles each single quote so it can sit inside a quoted SQL literal; for
    ''' example " O'NEIL " becomes O''NEIL. It is used for the text key fields in the delete
    ''' statements.
    ''' </summary>
    Private Function SqlQuoted(ByVal Value As Object) As String
        Return Replace(Trim(Value), "'", "''")
    End Function
    ''' <summary>
    ''' Every row or column change in Msf is routed to Msf_Click, so moving by keyboard does the
    ''' same work as clicking a cell.
    ''' </summary>
    Private Sub Msf_RowColChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.RowColChange
        Msf_Click(Msf, SKClick)
    End Sub
    ''' <summary>
    ''' Escape hides C1FlexGrid2 and returns focus to Msf, so the user lands back on the main grid.
    ''' </summary>
    Private Sub C1FlexGrid2_KeyDown1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles C1FlexGrid2.KeyDown
        If e.KeyCode = Keys.Escape Then
            C1FlexGrid2.Visible = False
            Msf.Focus()
        End If
    End Sub
    ''' <summary>
    ''' The Leave handlers below pass 0 to BackColorSk and the Enter handlers pass 1, pairing each
    ''' control's highlight on focus with its reset on exit.
    ''' </summary>
    Private Sub CboBank_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboBank.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CboBank_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboBank.SelectedIndexChanged
    End Sub
    Private Sub CboBranch_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboBranch.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CboCashCounter_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboCashCounter.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CboPBranch_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboPBranch.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub cboProject_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboProject.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtBal_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtBal.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtBal_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtBal.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtChqNo_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtChqNo.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtCr_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtCr.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtCr_Layout(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LayoutEventArgs) Handles TxtCr.Layout
    End Sub
    Private Sub TxtCr_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtCr.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtDr_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtDr.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtTotal_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtTotal.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtTotBal_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtTotBal.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtTotCr_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtTotCr.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtTotDr_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtTotDr.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtTotDr_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtTotDr.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtTotCr_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtTotCr.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtTotBal_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtTotBal.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtTotal_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtTotal.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtDr_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtDr.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtDiscount_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtDiscount.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtAmount_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtAmount.TextChanged

    End Sub

    ''' <summary>
    ''' The Delete key soft-deletes the selected entry: rows are updated with de='Y' rather than
    ''' removed. Escape only hides FrameView.
    ''' </summary>
    Private Sub DataView_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataView.KeyDown
        Dim cmd As SqlDataReader, strsql As String
        If e.KeyCode = Keys.D Then
        ElseIf e.KeyCode = Keys.Escape Then
            FrameView.Visible = False
        ElseIf e.KeyCode = Keys.Delete Then
            ' A user code that is empty or not numeric gives Val 0 and is refused before any
            ' database access.
            If Val(Trim(frmRENVARA.lblusercode.Text)) = 0 Then
                MsgBox("Invalid User") : Exit Sub
            End If
            If SKAccess("SK20", Val(Trim(frmRENVARA.lblusercode.Text))) = False Then MsgBox("You are not Authorised") : Exit Sub
            ' Every statement in this branch identifies the entry by the same seven fields of the
            ' current DataView row: RefNo, RecIssNo, Branch, YearControl, RDate, CashCounterCode
            ' and Node_Id. This query looks only for Collection rows of that entry whose bckup is
            ' 'Y', and finding one blocks the delete.
            strsql = "select * from Collection C where refno=" & Val(DataView.Item("RefNo", DataView.CurrentRow.Index).Value) & " and RecIssNo=" & Val(DataView.Item("RecIssNo", DataView.CurrentRow.Index).Value) & " and Branch=" & Val(DataView.Item("Branch", DataView.CurrentRow.Index).Value) & " and YearControl='" & SqlQuoted(DataView.Item("YearControl", DataView.CurrentRow.Index).Value) & "' and RDate='" & Replace(Format(DataView.Item("RDate", DataView.CurrentRow.Index).Value, "dd/MMM/yyyy"), "'", "''") & "' and cashcountercode='" & SqlQuoted(DataView.Item("CashCounterCode", DataView.CurrentRow.Index).Value) & "' and node_id='" & SqlQuoted(DataView.Item("Node_Id", DataView.CurrentRow.Index).Value) & "' and isnull(bckup,'')='Y'"
            cmd = SKDATA(strsql, TranCon)
            If cmd.Read = True Then MsgBox("Not Allow Delete") : Exit Sub
            If MsgBox("Confirm Delete", MsgBoxStyle.YesNo, "R.Anand") = MsgBoxResult.Yes Then
                Dim A As Boolean, DeReason As String : A = False
                DeReason = InputBox("Enter The Delete Reason")
                ' The reason is trimmed before counting, so padding with spaces does not reach the
                ' ten-letter minimum; cancelling the InputBox gives an empty reason and also exits
                ' here.
                If Len(Trim(DeReason)) < 10 Then MsgBox("Reason Minimum 10 Letters") : Exit Sub
                ' Marks the entry deleted, clears Transfered, and records the reason, user code,
                ' date and time. detime is built from unpadded parts, so 9:05:07 is written as
                ' 9:5:7.
                strsql = "Update OutStanding set Transfered='',DelReason='" & Replace(Trim(DeReason), "'", "''") & "',de='Y',destaff=" & Val(Trim(frmRENVARA.lblusercode.Text)) & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',detime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "'" & " where refno=" & Val(DataView.Item("RefNo", DataView.CurrentRow.Index).Value) & " and RecIssNo=" & Val(DataView.Item("RecIssNo", DataView.CurrentRow.Index).Value) & " and Branch=" & Val(DataView.Item("Branch", DataView.CurrentRow.Index).Value) & " and YearControl='" & SqlQuoted(DataView.Item("YearControl", DataView.CurrentRow.Index).Value) & "' and RDate='" & Replace(Format(DataView.Item("RDate", DataView.CurrentRow.Index).Value, "dd/MMM/yyyy"), "'", "''") & "' and cashcountercode='" & SqlQuoted(DataView.Item("CashCounterCode", DataView.CurrentRow.Index).Value) & "' and node_id='" & SqlQuoted(DataView.Item("Node_Id", DataView.CurrentRow.Index).Value) & "' "
                ' The three updates go to the server as one batch in one transaction. With XACT_ABORT
                ' an error in any of them rolls all three back, so A becomes True only after all three
                ' are saved; otherwise "Fail" is shown and the view is not reloaded.
                Dim Batch As String = "SET XACT_ABORT ON BEGIN TRAN " & strsql
                strsql = "Update CollTran  set Transfered='',DelReason='" & Replace(Trim(DeReason), "'", "''") & "',de='Y',destaff=" & Val(Trim(frmRENVARA.lblusercode.Text)) & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',detime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "'" & " where refno=" & Val(DataView.Item("RefNo", DataView.CurrentRow.Index).Value) & " and RecIssNo=" & Val(DataView.Item("RecIssNo", DataView.CurrentRow.Index).Value) & " and Branch=" & Val(DataView.Item("Branch", DataView.CurrentRow.Index).Value) & " and YearControl='" & SqlQuoted(DataView.Item("YearControl", DataView.CurrentRow.Index).Value) & "' and RDate='" & Replace(Format(DataView.Item("RDate", DataView.CurrentRow.Index).Value, "dd/MMM/yyyy"), "'", "''") & "' and cashcountercode='" & SqlQuoted(DataView.Item("CashCounterCode", DataView.CurrentRow.Index).Value) & "' and node_id='" & SqlQuoted(DataView.Item("Node_Id", DataView.CurrentRow.Index).Value) & "' "
                Batch = Batch & " " & strsql
                strsql = "Update Collection  set Transfered='',DelReason='" & Replace(Trim(DeReason), "'", "''") & "',de='Y',destaff=" & Val(Trim(frmRENVARA.lblusercode.Text)) & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',detime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "'" & " where refno=" & Val(DataView.Item("RefNo", DataView.CurrentRow.Index).Value) & " and RecIssNo=" & Val(DataView.Item("RecIssNo", DataView.CurrentRow.Index).Value) & " and Branch=" & Val(DataView.Item("Branch", DataView.CurrentRow.Index).Value) & " and YearControl='" & SqlQuoted(DataView.Item("YearControl", DataView.CurrentRow.Index).Value) & "' and RDate='" & Replace(Format(DataView.Item("RDate", DataView.CurrentRow.Index).Value, "dd/MMM/yyyy"), "'", "''") & "' and cashcountercode='" & SqlQuoted(DataView.Item("CashCounterCode", DataView.CurrentRow.Index).Value) & "' and node_id='" & SqlQuoted(DataView.Item("Node_Id", DataView.CurrentRow.Index).Value) & "' "
                ' A is set only when SKCREATE returns True for the full batch; COMMIT is appended
                ' last so it closes the transaction opened at the start of Batch.
                If SKCREATE(Batch & " " & strsql & " COMMIT TRAN", TranCon) Then A = True
                If A = True Then
                    ' Reloading through CmdView_Click refreshes DataView so the entry's new
                    ' deleted state is shown.
                    CmdView_Click(CmdView, SKClick)
                Else : MsgBox("Fail")
                End If
            End If

        End If
    End Sub

    Private Sub TxtDiscount_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtDiscount.TextChanged

    End Sub

    ''' <summary>
    ''' Comparison binds tighter than Not, so the key is swallowed whenever the grid's current
    ''' column is not 6; in column 6, the characters R, r and * are also refused.
    ''' </summary>
    Private Sub Msf_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Msf.KeyPress
        If Not Msf.Col = 6 Or e.KeyChar = "R" Or e.KeyChar = "r" Or e.KeyChar = "*" Then e.Handled = True
    End Sub

    Private Sub TxtSearch_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtSearch.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Clearing the text hides the result grid, and any other text rebuilds the filter and
    ''' requeries. Because TxtSearch_KeyPress upper-cases input, the typed words arrive in capitals.
    ''' </summary>
    Private Sub TxtSearch_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSearch.TextChanged
        If TxtSearch.Text = "" Then
            TxtSearch.Text = ""
            DataSearch.Visible = False
        Else
            Dim SearchString As String, i As Integer, K As Integer
            SearchString = ""

            ' A leading space switches to a contains search: the pattern starts with % and
            ' scanning starts after that space. For " AB" the filter becomes OperName like '%AB%'.
            If Mid(TxtSearch.Text, 1, 1) = " " Then
                SearchString = "%" : K = 2
                ' Each space ends a word: the text from K up to the space is appended with a
                ' trailing %, and K moves onto the space itself, so the space stays at the start
                ' of the next piece. For "AB CD" the pieces give "AB%" then " CD", and the filter
                ' becomes like 'AB% CD%'.
                For i = 2 To Len(TxtSearch.Text)
                    If Mid(TxtSearch.Text, i, 1) = " " Then
                        SearchString = SearchString & Mid(TxtSearch.Text, K, i - K) + "%"

                        K = i
                    End If
                Next
                ' After the loop, i is one past the end, so Mid from K takes everything left; the
                ' whole pattern has its quotes doubled before it is wrapped in the literal.
                SearchString = " and OperName like '" & Replace(SearchString & Mid(TxtSearch.Text, K, i), "'", "''") & "%'"
            Else
                ' Without a leading space the match is anchored at the start of the name; the word
                ' splitting works the same way as above.
                K = 1
                For i = 1 To Len(TxtSearch.Text)
                    If Mid(TxtSearch.Text, i, 1) = " " Then
                        SearchString = SearchString & Mid(TxtSearch.Text, K, i - K) + "%"

                        K = i
                    End If
                Next
                SearchString = " and OperName like '" & Replace(SearchString & Mid(TxtSearch.Text, K, i), "'", "''") & "%'"
            End If

            ' The grid is shown and unbound before the query so the old result does not stay on
            ' screen while the new one loads.
            With DataSearch
                .Visible = True
                .DataSource = Nothing
                .Refresh()
            End With

            Dim Scn As New SqlConnection
            Scn.ConnectionString = MainStr
            Scn.Open()

            ' Lists only operators whose CusCode has at least one bill in the outstanding table of
            ' TRANDB that is not marked deleted, is flagged 'DRI', and whose R entries minus all
            ' other entries sum above zero. A bill with an R of 500 and another entry of 200 nets
            ' 300, so that party is listed. The name filter is appended after the subquery, and
            ' results are ordered by name.
            Dim SDA As New SqlDataAdapter("Select OperName Name,CusCode Code from Operator where cuscode in(Select distinct CusCode from " & TRANDB & ".Dbo.outstanding where isnull(de,'')<>'Y' and isnull(flag,'')='DRI' group by BillNo,CusCode having  sum(case when reciss='R' then Amount else -Amount End)>0) " & SearchString & " Order by Name", Scn)
            Dim SDs As New DataSet
            ' The table name carries Node_Id, and the same name is used when binding the grid
            ' below.
            SDA.Fill(SDs, "SKSuperOutParty" & Node_Id)
            Scn.Close()
            Scn.Dispose()

            With DataSearch.ColumnHeadersDefaultCellStyle
                .Alignment = DataGridViewContentAlignment.TopLeft
                .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
            End With
            With DataSearch.DefaultCellStyle
                .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
            End With

            With DataSearch
                .Visible = True
                .RowsDefaultCellStyle.BackColor = Color.PowderBlue
                .AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
                .DataSource = SDs.Tables("SKSuperOutParty" & Node_Id)
                .Refresh()
                .Columns(0).Width = 475 : .Columns(1).Width = 0
            End With

            ' CmbParty mirrors the raw search text until a row is picked, when it is replaced by
            ' the Name`Code form.
            CmbParty.Text = TxtSearch.Text
        End If

    End Sub

    ''' <summary>
    ''' Down moves into the result grid at its first row and second column without picking anything.
    ''' </summary>
    Private Sub TxtSearch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtSearch.KeyDown
        If e.KeyCode = Keys.Down Then
            With DataSearch

                If .RowCount > 1 Then
                    .FirstDisplayedScrollingRowIndex = 0
                    .CurrentCell = .Item(1, 0) : .Refresh() : .Focus()
                End If
            End With
        ElseIf e.KeyCode = Keys.Enter Then
            If Trim(TxtSearch.Text) = "" Then
            Else
                If DataSearch.RowCount > 1 Then
                    ' Each assignment to Text raises TextChanged, so the grid is requeried twice
                    ' and ends with results for the right-trimmed text before the first row is
                    ' taken.
                    TxtSearch.Text = TxtSearch.Text & " " : TxtSearch.Text = RTrim(TxtSearch.Text)

                    ' The row count is checked again because the requery may have changed it.
                    If DataSearch.RowCount > 1 Then
                        DataSearch.FirstDisplayedScrollingRowIndex = 0
                        DataSearch.CurrentCell = DataSearch.Item(1, 0)
                        DataSearch.Refresh() : DataSearch.Focus()
                        ' The same Enter event is passed on, so the first result row is picked as
                        ' if Enter were pressed in the grid.
                        DataSearch_KeyDown(DataSearch, e)
                    End If
                Else
                End If
            End If
        End If

    End Sub

    Private Sub DataSearch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataSearch.KeyDown
        If e.KeyCode = Keys.Escape Then
            TxtSearch.Focus()
        ElseIf e.KeyCode = Keys.Back Or e.KeyCode = Keys.Left Then
            TxtSearch.Focus()
            TxtSearch.SelectionLength = 0
            TxtSearch.SelectionStart = Len(TxtSearch.Text)
        ElseIf e.KeyCode = Keys.Enter Then
            If Val(DataSearch.CurrentRow.Index) < 0 Then Exit Sub
            ' Writes the picked party as the trimmed name, a backtick, then the numeric code; a
            ' name RAJ with code "0012" gives RAJ`12. The Enter event is then forwarded to
            ' CmbParty_KeyDown.
            CmbParty.Text = Trim(DataSearch.Item("Name", DataSearch.CurrentRow.Index).Value & "") & "`" & Val(Trim(DataSearch.Item("Code", DataSearch.CurrentRow.Index).Value & ""))
            CmbParty_KeyDown(CmbParty, e)
            BackColorSk(CmbParty, 0)
            ' Clearing the text raises TextChanged, whose empty branch also hides DataSearch.
            TxtSearch.Text = ""
            TxtSearch.Visible = False
            DataSearch.Visible = False

        End If

    End Sub

    Private Sub TxtSearch_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtSearch.KeyPress
        ' Upper-cases every typed character before it reaches the box, so searches are built from
        ' capitals.
        e.KeyChar = UCase(e.KeyChar)
    End Sub

    Private Sub DataSearch_RowEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataSearch.RowEnter
        ' While ViewState is True, moving through rows leaves CmbParty untouched; otherwise each
        ' row entered shows as a Name`Code preview.
        If ViewState = True Then Exit Sub
        CmbParty.Text = Trim(DataSearch.Item("Name", e.RowIndex).Value & "") & "`" & Val(Trim(DataSearch.Item("Code", e.RowIndex).Value & ""))
    End Sub

    Private Sub DataSearch_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataSearch.SelectionChanged
    End Sub

    Private Sub TxtSearch_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSearch.SelectedIndexChanged

    End Sub

    Private Sub DataSearch_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataSearch.CellContentClick

    End Sub

    Private Sub LblClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        CmdClose_Click(CmdClose, e)
    End Sub

    ''' <summary>
    ''' Shows the main form's Picture1, clears the VFrmOutStandingPayment flag, closes this form,
    ''' and then calls MainForm.ViewSet.
    ''' </summary>
    Private Sub CmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdClose.Click
        MainForm.Picture1.Visible = True
        VFrmOutStandingPayment = False
        Me.Close()
        MainForm.ViewSet()
    End Sub

End Class
