' Every filter control below re-runs the current report when Enter is pressed. If MsfReport is
' hidden, the detail grid is rebuilt through CmdView_Click; otherwise cmdSummary_Click runs. Focus
' then moves along a fixed chain: CboNode, cbouser, TxtSearchBillNo, TxtSearchBillNoTo, TxtFrAmt,
' TxtToAmt. CmdView_Click builds a FineTrans query from the date range and whichever filters are
' filled, binds the result to DataView and hides MsfReport. Choosing a party fills LstName with
' that customer's address before rerunning. DataGrid keys close the grid, soft-delete a row or
' print it.
Imports System.Data.SqlClient
Partial Public Class FrmAdd
    Inherits System.Windows.Forms.Form

    Private Sub CboNode_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboNode.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The report to rerun depends on MsfReport's visibility. CmdView_Click hides MsfReport
            ' itself, so after a detail view every Enter keeps refreshing the detail grid.
            If MsfReport.Visible = False Then CmdView_Click(CmdView, SKClick) Else cmdSummary_Click(cmdSummary, SKClick)
            cbouser.Focus()
        End If
    End Sub
    Private Sub cbouser_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbouser.Enter
        BackColorSk(sender, 1)
        LblHelp.Text = "[F1]  REFRESH   [F4]  EXPAN/SHRINK"
    End Sub

    Private Sub cbouser_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbouser.KeyDown
        If e.KeyCode = Keys.Enter Then
            If MsfReport.Visible = False Then CmdView_Click(CmdView, SKClick) Else cmdSummary_Click(cmdSummary, SKClick)
            TxtSearchBillNo.Focus()
        End If
    End Sub

    Private Sub CboNode_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboNode.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboNode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboNode.SelectedIndexChanged

    End Sub

    Private Sub TxtSearchBillNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSearchBillNo.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtSearchBillNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtSearchBillNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Copying the from-number into the to-number turns a single entry into a one-number
            ' range. For example, 125 becomes "RecIssNo between 125 and 125". The user can then
            ' widen the range in TxtSearchBillNoTo.
            TxtSearchBillNoTo.Text = TxtSearchBillNo.Text
            If MsfReport.Visible = False Then CmdView_Click(CmdView, SKClick) Else cmdSummary_Click(cmdSummary, SKClick)
            TxtSearchBillNoTo.Focus()
        End If
    End Sub

    Private Sub TxtSearchBillNoTo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSearchBillNoTo.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtSearchBillNoTo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtSearchBillNoTo.KeyDown
        If e.KeyCode = Keys.Enter Then
            If MsfReport.Visible = False Then CmdView_Click(CmdView, SKClick) Else cmdSummary_Click(cmdSummary, SKClick)
            TxtFrAmt.Focus()
        End If
    End Sub

    Private Sub TxtFrAmt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtFrAmt.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtFrAmt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtFrAmt.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Same pattern as the bill numbers: entering 500 gives "amount between 500 and 500"
            ' until TxtToAmt is changed.
            TxtToAmt.Text = TxtFrAmt.Text
            If MsfReport.Visible = False Then CmdView_Click(CmdView, SKClick) Else cmdSummary_Click(cmdSummary, SKClick)
            TxtToAmt.Focus()
        End If
    End Sub

    Private Sub TxtToAmt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtToAmt.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtToAmt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtToAmt.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' TxtToAmt is the end of the Enter chain, so focus stays here after the rerun.
            If MsfReport.Visible = False Then CmdView_Click(CmdView, SKClick) Else cmdSummary_Click(cmdSummary, SKClick)

        End If
    End Sub

    Private Sub CmbParty1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty1.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CmbParty1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbParty1.SelectedIndexChanged
        Dim MyReader As SqlDataReader
        With LstName
            ' Items.Clear removes the address lines and Clear also removes the header column. This
            ' lets a new customer's name replace the old one.
            .Items.Clear()
            .Clear()
            ' The customer code is the number after the backquote in the combo text. For example,
            ' "ABC `42" has its backquote at position 5, Mid starts at 6 and Val gives 42.
            MyReader = SKDATA("select * from Customer where cuscode=" & Val(Trim(Mid(CmbParty1.Text, InStr(Trim(CmbParty1.Text), "`") + 1))) & "", MainCon)
            ' R counts the customer rows read. It is not declared here, so other code of the form
            ' may read it.
            R = 0
            While MyReader.Read
                ' Clearing inside the loop means only the last row returned is left displayed.
                .Clear()
                ' The customer name becomes the single 500-wide column header, and the address
                ' lines below become its items.
                .Columns.Add(IIf(MyReader("cusname") & "" = "", "", MyReader("cusname")), 500, HorizontalAlignment.Left)
                Dim SAddress As String = ""
                ' Appending "" turns a DBNull field into an empty string, so a null column is
                ' skipped like a blank one. Only fields with non-blank trimmed text are added, in
                ' a fixed order from sof down to cell.
                SAddress = IIf(MyReader("sof") & "" = "", "", MyReader("sof"))
                If Trim(SAddress) <> "" Then
                    .Items.Add(Trim(SAddress))
                End If

                SAddress = ""
                SAddress = IIf(MyReader("cof") & "" = "", "", MyReader("cof"))
                If Trim(SAddress) <> "" Then
                    .Items.Add(Trim(SAddress))
                End If


                SAddress = ""
                SAddress = IIf(MyReader("doorno") & "" = "", "", MyReader("doorno"))
                If Trim(SAddress) <> "" Then
                    .Items.Add(Trim(SAddress))
                End If
                SAddress = ""
                SAddress = IIf(MyReader("add1") & "" = "", "", MyReader("add1"))
                If Trim(SAddress) <> "" Then
                    .Items.Add(Trim(SAddress))
                End If
                SAddress = ""
                SAddress = IIf(MyReader("add2") & "" = "", "", MyReader("add2"))
                If Trim(SAddress) <> "" Then
                    .Items.Add(Trim(SAddress))
                End If
                SAddress = ""
                SAddress = IIf(MyReader("add3") & "" = "", "", MyReader("add3"))
                If Trim(SAddress) <> "" Then
                    .Items.Add(Trim(SAddress))
                End If
                SAddress = ""
                SAddress = IIf(MyReader("area") & "" = "", "", MyReader("area"))
                If Trim(SAddress) <> "" Then
                    .Items.Add(Trim(SAddress))
                End If
                SAddress = ""
                ' City and pincode share one line, separated by three spaces. If both are empty,
                ' the trimmed text is "" and the line is skipped; if only the pincode is set,
                ' trimming leaves just the pincode.
                SAddress = IIf(MyReader("city") & "" = "", "", MyReader("city")) & "   " & IIf(MyReader("pincode") & "" = "", "", MyReader("pincode"))
                If Trim(SAddress) <> "" Then
                    .Items.Add(Trim(SAddress))
                End If
                SAddress = ""
                SAddress = IIf(MyReader("phone") & "" = "", "", MyReader("phone"))
                If Trim(SAddress) <> "" Then
                    .Items.Add(Trim(SAddress))
                End If
                SAddress = ""
                SAddress = IIf(MyReader("cell") & "" = "", "", MyReader("cell"))
                If Trim(SAddress) <> "" Then
                    .Items.Add(Trim(SAddress))
                End If

                R = R + 1
            End While
            MyReader.Close()
        End With
        ' The report reruns so it reflects the newly chosen party.
        If MsfReport.Visible = False Then CmdView_Click(CmdView, SKClick) Else cmdSummary_Click(cmdSummary, SKClick)
    End Sub

    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        ' The frame is given a fixed position and size each time, so the grid shows in the same
        ' place whatever layout was active before.
        FrameView.Visible = True
        FrameView.Width = 981
        FrameView.Height = 480
        FrameView.Top = 190
        FrameView.Left = 15
        FrameView.Refresh()

        cmdSummary.Width = 73
        cmdSummary.Height = 25
        cmdSummary.Refresh()

        DataView.Height = 380
        DataView.Refresh()
        ' Hiding MsfReport is what makes the Enter handlers choose this detail view on their next
        ' rerun.
        MsfReport.Visible = False


        ' A separate connection is opened from TranStr and closed right after Fill, so the other
        ' connections are not used for this query.
        Dim myconsection As New SqlConnection
        myconsection.ConnectionString = TranStr
        myconsection.Open()
        Dim myadapter As SqlDataAdapter
        Dim myds As DataSet
        Dim S As String

        ' The base query keeps rows whose de is not 'Y', with a null de counted as not deleted. It
        ' also requires RDate between the two pickers, inclusive, and RecPay 'M', RecIss 'R' and
        ' EntryPoint 'ADD TRANS'. The customer name comes from a subquery on the Customer table in
        ' the MAINDB database.
        S = "Select Cuscode,RDate,convert(varchar, Rdate, 103) RecDate,convert(varchar, Billdate, 103) BillDate," & _
"Amount,RecIss,(Select Top 1 CusName from " & MAINDB & ".Dbo.Customer where cuscode=o.cuscode) CusName," & _
"RecIssNo,ChqNo,ChqDate,YearControl,RefNo,CashCounterCode,Branch,Node_Id,Remarks,Remark1,Flag,BType" & _
" from FineTrans O where isnull(de,'')<>'Y' and Rdate between '" & Format(DtpView.Value, "dd/MMM/yyyy") & "' and '" & _
Format(DtpViewTo.Value, "dd/MMM/yyyy") & "' and RecPay='M' and RecIss='R' and EntryPoint='ADD TRANS' "

        ' The bill range applies only when the from-number is above 0. Enter in TxtSearchBillNo
        ' fills the upper bound.
        If Val(TxtSearchBillNo.Text) > 0 Then S = S & " and RecIssNo between " & Val(TxtSearchBillNo.Text) & " and " & Val(TxtSearchBillNoTo.Text) & " "
        If Trim(TxtProName.Text) <> "" Then S = S & " and SubCode in(Select SubCode from " & MAINDB & ".Dbo.SubProduct where SubProname like '%' + @ProName + '%') "
        ' A party code of 0, from no backquote or no number after it, means no customer filter.
        If Val(Mid(Trim(CmbParty1.Text), InStr(Trim(CmbParty1.Text), "`") + 1)) = 0 Then
        Else
            S = S & " and cusCode =" & Val(Mid(Trim(CmbParty1.Text), InStr(Trim(CmbParty1.Text), "`") + 1)) & " "
        End If
        If Val(Mid(Trim(CboBranchV.Text), InStr(Trim(CboBranchV.Text), "`") + 1)) = 0 Then
        Else
            S = S & " and Branch =" & Val(Mid(Trim(CboBranchV.Text), InStr(Trim(CboBranchV.Text), "`") + 1)) & " "
        End If

        If Trim(CboNode.Text) <> "ALL" And Trim(CboNode.Text) <> "" Then
            S = S & " and node_id=@NodeId "
        End If
        ' A user filter is added only when the combo text contains a backquote; the staff code is
        ' read from after it.
        If InStr(Trim(cbouser.Text), "`") > 0 Then
            S = S & " and upstaff=" & Val(Mid(Trim(cbouser.Text), InStr(Trim(cbouser.Text), "`") + 1)) & " "
        End If

        ' The amount range applies only when the from-amount is non-zero.
        If Val(TxtFrAmt.Text) <> 0 Then S = S & " and amount between " & Val(TxtFrAmt.Text) & " and " & Val(TxtToAmt.Text) & " "
        S = S & " order by Rdate,RecIssNo "


        myadapter = New SqlDataAdapter(S, myconsection)
        If Trim(TxtProName.Text) <> "" Then myadapter.SelectCommand.Parameters.AddWithValue("@ProName", TxtProName.Text)
        If Trim(CboNode.Text) <> "ALL" And Trim(CboNode.Text) <> "" Then myadapter.SelectCommand.Parameters.AddWithValue("@NodeId", Trim(CboNode.Text))
        myds = New DataSet
        myadapter.Fill(myds, "SKSuperOutView" & Node_Id)
        myconsection.Close()

        With DataView.ColumnHeadersDefaultCellStyle
            .Alignment = DataGridViewContentAlignment.TopLeft
            .Font = New System.Drawing.Font(.Font.FontFamily, 10, .Font.Style Or Drawing.FontStyle.Bold, GraphicsUnit.Point)

        End With
        With DataView.DefaultCellStyle
            .Font = New System.Drawing.Font(.Font.FontFamily, 10, .Font.Style Or Drawing.FontStyle.Bold, GraphicsUnit.Point)

        End With

        With DataView
            ' The old binding is dropped before the new table is attached.
            .DataSource = Nothing
            .RowsDefaultCellStyle.BackColor = Color.PowderBlue
            .AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
            .DataSource = myds.Tables("SKSuperOutView" & Node_Id)
            .Refresh()
            ' Column indexes follow the SELECT list: 0 Cuscode, 2 RecDate, 4 Amount, 5 RecIss, 6
            ' CusName, 7 RecIssNo, 15 Remarks. Reordering the SELECT changes which columns these
            ' lines hide or size.
            .Columns(0).Visible = False
            .Columns(1).Visible = False
            .Columns(2).Width = 100
            .Columns(3).Visible = False
            .Columns(4).Width = 100
            .Columns(5).Width = 25
            .Columns(6).Width = 275
            .Columns(7).Width = 75
            .Columns(8).Visible = False
            .Columns(9).Visible = False
            .Columns(10).Visible = False
            .Columns(11).Visible = False
            .Columns(12).Visible = False
            .Columns(13).Visible = False
            .Columns(14).Visible = False
            .Columns(15).Width = 325
            .Columns(16).Visible = False
            .Columns(17).Visible = False
            .Columns(18).Visible = False
            ' Scrolling to the last row shows the most recent entry under the date ordering.
            .FirstDisplayedScrollingRowIndex = .RowCount - 1
            .Refresh()
        End With


    End Sub


    ''' <summary>
    ''' Escape sets EntMode to 1 and hides the grid. D soft-deletes the current row after a
    ''' confirmation, a user check, an SK20 rights check and an already-deleted check. P writes the
    ''' row to a text file and calls RecPrint.
    ''' </summary>
    Private Sub DataGrid_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataGrid.KeyDown
        If e.KeyCode = Keys.Escape Then
            EntMode = 1
            DataGrid.Visible = False
        ElseIf e.KeyCode = Keys.D Then
            If MsgBox("Do You Confirm Delete", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                If Val(UserCode) = 0 Then
                    MsgBox("Invalid User")
                    Exit Sub
                End If
                If SKAccess("SK20", Val(UserCode)) = False Then
                    MsgBox("You are not Authorised")
                    Exit Sub
                End If

                With DataGrid
                    ' The row's De column is checked, so a row already marked 'Y' is not updated
                    ' again.
                    If UCase(Trim(.Item("De", .CurrentRow.Index).Value)) = "Y" Then
                        MsgBox("Already Delete")
                        Exit Sub
                    End If
                    ' The delete only flags the Dpurchase row. It sets de to 'Y', clears
                    ' Transfered and records the staff code, date and time. The time is built
                    ' without padding, so 9:05:03 is stored as "9:5:3". The row is matched by
                    ' RecIssNo, RefNo, YearControl and the REDate text, with any quote doubled.
                    If SKCREATE("Update Dpurchase set Transfered='',de='Y',DESTAFF=" & Val(UserCode) & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',DEtime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where RecIssNo=" & Val(.Item("RecIssNo", .CurrentRow.Index).Value) & " and RefNo=" & Val(.Item("RefNo", .CurrentRow.Index).Value) & " and YearControl =" & Val(Trim(.Item("YearControl", .CurrentRow.Index).Value & "")) & " and Rdate='" & Replace(Trim(.Item("REDate", .CurrentRow.Index).Value & ""), "'", "''") & "'", TranCon) = True Then
                        MsgBox("Delete Over")
                    Else
                        MsgBox("Failure")
                    End If
                    ' The view is rebuilt whether or not the update succeeded.
                    CmdView_Click(CmdView, E1)
                End With
            End If
        ElseIf e.KeyCode = Keys.Enter Then
        ElseIf e.KeyCode = Keys.P Then
            ' File number 1 receives key:value lines. Each label is padded to twelve characters so
            ' the colons align: "RefNo" plus 7 spaces, "RecIssNo" plus 4, "YearControl" plus 1.
            FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
            Try
            PrintLine(1, "RefNo" & Space(7) & ":" & Val(DataGrid.Item("RefNo", DataGrid.CurrentRow.Index).Value))
            PrintLine(1, "RecIssNo" & Space(4) & ":" & Val(DataGrid.Item("RecIssNo", DataGrid.CurrentRow.Index).Value))
            PrintLine(1, "BillType" & Space(4) & ":J")
            PrintLine(1, "YearControl" & Space(1) & ":" & Trim(DataGrid.Item("YearControl", DataGrid.CurrentRow.Index).Value))
            ' REDate is parsed into DtpTranDate so it can be written as dd/MMM/yyyy. This also
            ' changes that picker on the form.
            DtpTranDate.Value = CDate(Trim(DataGrid.Item("REDate", DataGrid.CurrentRow.Index).Value))
            PrintLine(1, "BillDate" & Space(4) & ":" & Format(DtpTranDate.Value, "dd/MMM/yyyy"))
            Finally
                ' The file is closed even if a value fails to convert. In that case the exception
                ' continues and RecPrint is not reached.
                FileClose(1)
            End Try
            RecPrint()
        End If
    End Sub
    Private Sub CmbParty_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Enter
        BackColorSk(sender, 1)
        LblHelp.Text = "[F1]  REFRESH   [F4]  EXPAN/SHRINK"
        ' Sending F4 opens the combo's drop-down list as soon as it receives focus.
        SendKeys.Send("{f4}")


    End Sub
End Class
