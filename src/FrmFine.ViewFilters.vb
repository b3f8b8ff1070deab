' Lists issued fine transactions and drives the filter controls that feed that list. Each filter
' control is part of an Enter-key chain: pressing Enter refreshes whichever view is active and
' moves focus to the next filter. CmdView_Click builds the detail query from every filter, binds
' it to DataView and hides MsfReport. The hidden or shown state of MsfReport is what routes later
' refreshes to CmdView_Click or to cmdSummary_Click. DataGrid keys handle closing the grid,
' deleting a row after access checks, and writing a print file.
Imports System
Imports System.Data
Imports System.Windows.Forms
Imports System.Data.SqlClient
Imports System.Drawing.Color
Imports System.Object
Imports System.Drawing
Imports C1.Win.C1FlexGrid
Partial Public Class FrmFine
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared WithEvents so the Handles clause on DataGrid_KeyDown can attach to it.
    ''' </summary>
    Friend WithEvents DataGrid As System.Windows.Forms.DataGridView

    ''' <summary>
    ''' Enter in a filter re-runs the active view: the detail view when MsfReport is hidden,
    ''' otherwise the summary. It then moves focus along the chain DtpViewTo, CboNode, cbouser,
    ''' TxtSearchBillNo, TxtSearchBillNoTo, TxtFrAmt, TxtToAmt.
    ''' </summary>
    Private Sub DtpViewTo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpViewTo.KeyDown
        If e.KeyCode = Keys.Enter Then
            If MsfReport.Visible = False Then
                CmdView_Click(CmdView, SKClick)
            Else
                cmdSummary_Click(cmdSummary, SKClick)
            End If
            CboNode.Focus()
        End If
    End Sub
    ''' <summary>
    ''' BackColorSk is called with 1 on entering a control and with 0 on leaving it, which toggles
    ''' the focus highlight.
    ''' </summary>
    Private Sub CboNode_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboNode.Enter
        BackColorSk(sender, 1)
        LblHelp.Text = "[F1]  REFRESH   [F4]  EXPAN/SHRINK"
    End Sub
    Private Sub CboNode_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboNode.KeyDown
        If e.KeyCode = Keys.Enter Then
            If MsfReport.Visible = False Then
                CmdView_Click(CmdView, SKClick)
            Else
                cmdSummary_Click(cmdSummary, SKClick)
            End If
            cbouser.Focus()
        End If

    End Sub
    Private Sub cbouser_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbouser.Enter
        BackColorSk(sender, 1)
        LblHelp.Text = "[F1]  REFRESH   [F4]  EXPAN/SHRINK"
    End Sub
    Private Sub cbouser_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbouser.KeyDown
        If e.KeyCode = Keys.Enter Then
            If MsfReport.Visible = False Then
                CmdView_Click(CmdView, SKClick)
            Else
                cmdSummary_Click(cmdSummary, SKClick)
            End If
            TxtSearchBillNo.Focus()
        End If

    End Sub
    Private Sub CboNode_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboNode.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CboNode_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboNode.SelectedIndexChanged

    End Sub
    Private Sub TxtSearchBillNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSearchBillNo.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtSearchBillNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtSearchBillNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Copying the start bill number into the end box makes a single typed number an exact
            ' match; for example, 105 becomes the range 105 to 105.
            TxtSearchBillNoTo.Text = TxtSearchBillNo.Text
            If MsfReport.Visible = False Then
                CmdView_Click(CmdView, SKClick)
            Else
                cmdSummary_Click(cmdSummary, SKClick)
            End If
            TxtSearchBillNoTo.Focus()
        End If
    End Sub
    Private Sub TxtSearchBillNoTo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSearchBillNoTo.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtSearchBillNoTo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtSearchBillNoTo.KeyDown
        If e.KeyCode = Keys.Enter Then
            If MsfReport.Visible = False Then
                CmdView_Click(CmdView, SKClick)
            Else
                cmdSummary_Click(cmdSummary, SKClick)
            End If
            TxtFrAmt.Focus()
        End If
    End Sub
    Private Sub TxtFrAmt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtFrAmt.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtFrAmt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtFrAmt.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Same copy as for bill numbers, so one typed amount searches for that amount exactly.
            TxtToAmt.Text = TxtFrAmt.Text
            If MsfReport.Visible = False Then
                CmdView_Click(CmdView, SKClick)
            Else
                cmdSummary_Click(cmdSummary, SKClick)
            End If
            TxtToAmt.Focus()
        End If

    End Sub
    Private Sub TxtToAmt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtToAmt.Enter
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' Last control in the Enter chain, so focus stays here after the refresh.
    ''' </summary>
    Private Sub TxtToAmt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtToAmt.KeyDown
        If e.KeyCode = Keys.Enter Then
            If MsfReport.Visible = False Then
                CmdView_Click(CmdView, SKClick)
            Else
                cmdSummary_Click(cmdSummary, SKClick)
            End If
        End If
    End Sub
    Private Sub CmbParty1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty1.Leave
        BackColorSk(sender, 0)
    End Sub
    ''' <summary>
    ''' Shows the chosen party's name and address in LstName, then refreshes the active view so it
    ''' is filtered by that party.
    ''' </summary>
    Private Sub CmbParty1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty1.SelectedIndexChanged
        Dim RS As SqlDataReader, STR As String
        With LstName
            .Items.Clear()
            .Clear()

            ' The customer code is the number after the backtick in the combo text; for example,
            ' "RAVI `42" gives 42.
            RS = SKDATA("select * from Customer where cuscode=" & Val(Trim(Mid(CmbParty1.Text, InStr(Trim(CmbParty1.Text), "`") + 1))), MainCon)
            R = 0
            Do While RS.Read
                ' Clear removes both columns and items, so when several rows match, only the last
                ' record read stays on screen.
                .Clear()
                ' The customer name becomes the single 500-wide column header, and each non-blank
                ' address field becomes one row beneath it.
                .Columns.Add(IIf(RS.Item("cusname") & "" = "", "", RS.Item("cusname")), 500, HorizontalAlignment.Left)
                STR = ""
                ' Appending "" turns a DBNull field into an empty string, so null fields are
                ' skipped by the blank test instead of failing.
                STR = IIf(RS.Item("sof") & "" = "", "", RS.Item("sof"))
                If Trim(STR) <> "" Then
                    .Items.Add(Trim(STR))
                End If
                STR = ""
                STR = IIf(RS.Item("cof") & "" = "", "", RS.Item("cof"))
                If Trim(STR) <> "" Then
                    .Items.Add(Trim(STR))
                End If
                STR = ""
                STR = IIf(RS.Item("doorno") & "" = "", "", RS.Item("doorno"))
                If Trim(STR) <> "" Then
                    .Items.Add(Trim(STR))
                End If
                STR = ""
                STR = IIf(RS.Item("add1") & "" = "", "", RS.Item("add1"))
                If Trim(STR) <> "" Then
                    .Items.Add(Trim(STR))
                End If
                STR = ""
                STR = IIf(RS.Item("add2") & "" = "", "", RS.Item("add2"))
                If Trim(STR) <> "" Then
                    .Items.Add(Trim(STR))
                End If
                STR = ""
                STR = IIf(RS.Item("add3") & "" = "", "", RS.Item("add3"))
                If Trim(STR) <> "" Then
                    .Items.Add(Trim(STR))
                End If
                STR = ""
                STR = IIf(RS.Item("area") & "" = "", "", RS.Item("area"))
                If Trim(STR) <> "" Then
                    .Items.Add(Trim(STR))
                End If

                STR = ""
                ' City and pincode share one line, separated by three spaces. A blank city with
                ' pincode 600001 trims to just "600001".
                STR = IIf(RS.Item("city") & "" = "", "", RS.Item("city")) & "   " & IIf(RS.Item("pincode") & "" = "", "", RS.Item("pincode"))
                If Trim(STR) <> "" Then
                    .Items.Add(Trim(STR))
                End If
                STR = ""
                STR = IIf(RS.Item("phone") & "" = "", "", RS.Item("phone"))
                If Trim(STR) <> "" Then
                    .Items.Add(Trim(STR))
                End If
                STR = ""
                STR = IIf(RS.Item("cell") & "" = "", "", RS.Item("cell"))
                If Trim(STR) <> "" Then
                    .Items.Add(Trim(STR))
                End If
                ' R counts the customer rows read.
                R = R + 1
            Loop
            RS.Close()
        End With
        If MsfReport.Visible = False Then
            CmdView_Click(CmdView, SKClick)
        Else
            cmdSummary_Click(cmdSummary, SKClick)
        End If
    End Sub

    ''' <summary>
    ''' Resizes the frame, hides MsfReport, queries FineTrans with every active filter and binds the
    ''' result to DataView.
    ''' </summary>
    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        FrameView.Visible = True
        FrameView.Width = 931 + 50
        FrameView.Height = 450 + 30
        FrameView.Top = 165 + 25
        FrameView.Left = 15
        FrameView.Refresh()
        cmdSummary.Width = 73
        cmdSummary.Height = 25
        cmdSummary.Refresh()
        DataView.Height = 350
        DataView.Refresh()
        ' Hiding MsfReport is the flag the Enter handlers test, so later Enter presses refresh
        ' this detail view.
        MsfReport.Visible = False
        Dim Con4 As New SqlConnection
        Dim str1 As String, adp5 As SqlDataAdapter, ds3 As DataSet
        Con4.ConnectionString = TranStr
        Con4.Open()

        ' Base rows are issued fine entries that are not deleted, within the two pickers' dates.
        ' The dates are written as dd/MMM/yyyy literals, and the customer name is looked up in
        ' MAINDB.
        str1 = "Select Cuscode,RDate," _
        & "convert(varchar, Rdate, 103) RecDate," _
        & "convert(varchar, Billdate, 103) BillDate," _
        & "Amount,RecIss,(Select Top 1 CusName from " & MAINDB & ".Dbo.Customer where cuscode" & _
       "=o.cuscode) CusName" _
        & ",RecIssNo,ChqNo,ChqDate,YearControl,RefNo,CashCounterCode,Branch,Node_Id,Remarks,Remark1,Flag,BType from FineTrans O" _
        & " where isnull(de,'')<>'Y' and Rdate between '" & Format(DtpView.Value, "dd/MMM/yyyy") & "' and " _
        & "'" & Format(DtpViewTo.Value, "dd/MMM/yyyy") & "' and RecPay='M' " _
        & " and RecIss='I' and EntryPoint='FINE TRANS' "

        ' The bill-number range applies only when the start number is above zero.
        If Val(TxtSearchBillNo.Text) > 0 Then
            str1 = str1 & " and RecIssNo between " & Val(TxtSearchBillNo.Text) _
            & " and " & Val(TxtSearchBillNoTo.Text) & " "
        End If
        If Trim(TxtProName.Text) <> "" Then
            str1 = str1 & " and SubCode in(Select SubCode from " & MAINDB & ".Dbo.SubProduct " & _
            "where SubProname like '%' + @ProName + '%') "
        End If
        ' The same backtick parse as for the party: a text with no backtick is read whole by Val,
        ' and 0 means no party filter.
        If Val(Mid(Trim(CmbParty1.Text), InStr(Trim(CmbParty1.Text), "`") + 1)) <> 0 Then
            str1 = str1 & " and cusCode =" & Val(Mid(Trim(CmbParty1.Text), InStr(Trim(CmbParty1.Text), "`") + 1)) & " "
        End If
        If Val(Mid(Trim(CboBranchV.Text), InStr(Trim(CboBranchV.Text), "`") + 1)) <> 0 Then
            str1 = str1 & " and Branch =" & Val(Mid(Trim(CboBranchV.Text), InStr(Trim(CboBranchV.Text), "`") + 1)) & " "
        End If
        ' "ALL" or a blank node means no node filter.
        If Trim(CboNode.Text) <> "ALL" And Trim(CboNode.Text) <> "" Then
            str1 = str1 & " and node_id=@NodeId "
        End If
        ' The staff filter applies only when the user text holds a backtick.
        If InStr(Trim(cbouser.Text), "`") > 0 Then
            str1 = str1 & " and upstaff=" & Val(Mid(Trim(cbouser.Text), InStr(Trim(cbouser.Text), "`") + 1)) & " "
        End If
        If Val(TxtFrAmt.Text) <> 0 Then
            str1 = str1 & " and amount between " & Val(TxtFrAmt.Text) & " and " & Val(TxtToAmt.Text) & " "
        End If
        ' Sorting by date, then bill number, puts the newest entries last, which the scroll at the
        ' end relies on.
        str1 = str1 & " order by Rdate,RecIssNo "
        adp5 = New SqlDataAdapter(str1, Con4)
        ' These conditions must match the ones that added @ProName and @NodeId to the query text.
        ' A placeholder without its parameter makes the query fail.
        If Trim(TxtProName.Text) <> "" Then
            adp5.SelectCommand.Parameters.AddWithValue("@ProName", TxtProName.Text)
        End If
        If Trim(CboNode.Text) <> "ALL" And Trim(CboNode.Text) <> "" Then
            adp5.SelectCommand.Parameters.AddWithValue("@NodeId", Trim(CboNode.Text))
        End If
        ds3 = New DataSet
        ' The table name must be the same as the one used for DataSource below.
        adp5.Fill(ds3, "SKSuperOutView" & Node_Id)
        Con4.Close()
        With DataView.ColumnHeadersDefaultCellStyle
            .Alignment = DataGridViewContentAlignment.TopLeft
            .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
        End With
        With DataView.DefaultCellStyle
            .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
        End With


        With DataView
            ' Clearing DataSource first drops the old columns, so the index-based layout below
            ' applies to the new result.
            .DataSource = Nothing
            .RowsDefaultCellStyle.BackColor = Color.PowderBlue
            .AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
            .DataSource = ds3.Tables("SKSuperOutView" & Node_Id)
            .Refresh()
            ' Column indexes follow the select list. Visible columns are RecDate (2), Amount (4),
            ' RecIss (5), CusName (6), RecIssNo (7) and Remarks (15); the other columns are
            ' hidden.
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
            ' Scrolls to the last row so the latest entries are in view.
            .FirstDisplayedScrollingRowIndex = .RowCount - 1
            .Refresh()
        End With
    End Sub

    ''' <summary>
    ''' Escape sets EntMode to 1 and hides the grid. D deletes the current row after checks, and P
    ''' writes that row's key fields to a print file.
    ''' </summary>
    Private Sub DataGrid_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataGrid.KeyDown

        If e.KeyCode = Keys.Escape Then
            EntMode = 1
            DataGrid.Visible = False
        ElseIf e.KeyCode = Keys.D Then

            If MsgBox("Do You Confirm Delete", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                ' A zero user code or a failed SK20 access check stops the delete before anything
                ' is changed.
                If Val(UserCode) = 0 Then
                    MsgBox("Invalid User", MsgBoxStyle.OkOnly)
                    Exit Sub
                End If

                If SKAccess("SK20", Val(UserCode)) = False Then
                    MsgBox("You are not Authorised", MsgBoxStyle.OkOnly)
                    Exit Sub
                End If
                With DataGrid
                    ' A row whose De column is already Y is reported and left alone.
                    If UCase(Trim(.Item("De", .CurrentRow.Index).Value)) = "Y" Then
                        MsgBox("Already Delete", MsgBoxStyle.OkOnly)
                        Exit Sub
                    End If
                    ' Marks the matching Dpurchase rows as deleted and stamps the staff code, date
                    ' and time. The time is unpadded, so 9:05:03 is stored as 9:5:3. The result of
                    ' SKCREATE picks the message shown.
                    If SKCREATE("Update Dpurchase set Transfered='',de='Y',DESTAFF=" & Val(UserCode) & "" _
                                & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',DEtime='" & Now.Hour & ":" & _
                                Now.Minute & ":" & Now.Second & "' where RecIssNo=" & Val(.Item("RecIssNo", .CurrentRow.Index).Value) & " and RefNo" & _
                               "=" & Val(.Item("RefNo", .CurrentRow.Index).Value) & " and YearControl =" & Trim(.Item("YearControl", .CurrentRow.Index).Value) & " " & _
                               "and Rdate='" & Replace(Trim(.Item("REDate", .CurrentRow.Index).Value), "'", "''") & "'", TranCon) = True Then MsgBox("Delete Over", MsgBoxStyle.OkOnly) Else MsgBox("Failure", MsgBoxStyle.OkOnly)

                    ' Re-runs the detail query so the grid shows the current data.
                    CmdView_Click(CmdView, E1)
                End With

            End If
        ElseIf e.KeyCode = Keys.Enter Then

        ElseIf e.KeyCode = Keys.P Then
            ' Each label is padded to 12 characters so the colons line up; for example, "RefNo"
            ' plus 7 spaces and "YearControl" plus 1 space.
            FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
            PrintLine(1, "RefNo" & Space(7) & ":" & Val(DataGrid.Item("RefNo", DataGrid.CurrentRow.Index).Value) & "")
            PrintLine(1, "RecIssNo" & Space(4) & ":" & Val(DataGrid.Item("RecIssNo", DataGrid.CurrentRow.Index).Value) & "")
            PrintLine(1, "BillType" & Space(4) & ":" & "J")
            PrintLine(1, "YearControl" & Space(1) & ":" & Trim(DataGrid.Item("YearControl", DataGrid.CurrentRow.Index).Value) & "")
            ' The date passes through DtpTranDate so it is written in dd/MMM/yyyy form.
            DtpTranDate.Value = Trim(DataGrid.Item("REDate", DataGrid.CurrentRow.Index).Value)
            PrintLine(1, "BillDate" & Space(4) & ":" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "")
            ' The file is closed before RecPrint runs, so its contents are written out first.
            FileClose(1)
            RecPrint()
        End If
    End Sub

    ''' <summary>
    ''' Sending F4 opens the combo's drop-down list as soon as the control gains focus.
    ''' </summary>
    Private Sub CmbParty_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Enter
        BackColorSk(sender, 1)
        LblHelp.Text = "[F1]  REFRESH   [F4]  EXPAN/SHRINK"
        SendKeys.Send("{f4}")

    End Sub

End Class
