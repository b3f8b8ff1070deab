' Lists rows from the OutStanding table and handles keys on a second grid, DataGrid. CmdView_Click
' builds a query from the date range, the RecPay code 'M' and whichever filter boxes are filled,
' fills a DataSet table named with a Node_Id suffix, and binds it to DataView with fixed column
' widths. DataGrid_KeyDown works on DataGrid's current row. D checks the user and access, runs a
' delete-flag update through SKCREATE, then reruns the view. P writes the row's key fields to
' SupSalPrint.txt and calls RecPrint. LblView_Click reuses the view handler.
Partial Public Class FrmOutStandingMulty
    Inherits System.Windows.Forms.Form

    Private Sub CmdView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdView.Click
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

        MsfReport.Visible = False
        Dim Cn As New SqlClient.SqlConnection
        Cn.ConnectionString = TranStr
        Cn.Open()
        Dim Da As SqlClient.SqlDataAdapter
        Dim Ds As DataSet
        Dim StrQ As String
        StrQ = "Select Cuscode,RDate,convert(varchar, Rdate, 103) RecDate,convert(varchar, Billdate, 103) BillDate," & _
            "Amount,RecIss,(Select Top 1 CusName from " & MAINDB & ".Dbo.Customer where cuscode=o.cuscode) CusName," & _
            "RecIssNo,ChqNo,ChqDate,YearControl,RefNo,CashCounterCode,Branch,Node_Id,Remarks,Remark1,Flag,BType from OutStanding O " & _
            "where isnull(de,'')<>'Y' and Rdate between '" & Format(DtpView.Value, "dd/MMM/yyyy") & "' " & _
            "and '" & Format(DtpViewTo.Value, "dd/MMM/yyyy") & "' and RecPay='M' "
        If Val(TxtSearchBillNo.Text) > 0 Then
            StrQ = StrQ & " and RecIssNo between " & Val(TxtSearchBillNo.Text) & " and " & Val(TxtSearchBillNoTo.Text) & " "
        End If
        If Trim(TxtProName.Text) <> "" Then
            StrQ = StrQ & " and SubCode in(Select SubCode from " & MAINDB & ".Dbo.SubProduct where SubProname like '%' + @ProName + '%') "
        End If
        If Val(Mid$(Trim(CmbParty1.Text), InStr(Trim(CmbParty1.Text), "`") + 1)) <> 0 Then
            StrQ = StrQ & " and cusCode =" & Val(Mid$(Trim(CmbParty1.Text), InStr(Trim(CmbParty1.Text), "`") + 1)) & " "
        End If
        If Val(Mid$(Trim(CboBranchV.Text), InStr(Trim(CboBranchV.Text), "`") + 1)) <> 0 Then
            StrQ = StrQ & " and Branch =" & Val(Mid$(Trim(CboBranchV.Text), InStr(Trim(CboBranchV.Text), "`") + 1)) & " "
        End If
        If Trim(CboNode.Text) <> "ALL" And Trim(CboNode.Text) <> "" Then
            StrQ = StrQ & " and node_id=@NodeId "
        End If
        If InStr(Trim(cbouser.Text), "`") > 0 Then
            StrQ = StrQ & " and upstaff=" & Val(Mid$(Trim(cbouser.Text), InStr(Trim(cbouser.Text), "`") + 1)) & " "
        End If
        If Val(TxtFrAmt.Text) <> 0 Then
            StrQ = StrQ & " and amount between " & Val(TxtFrAmt.Text) & " and " & Val(TxtToAmt.Text) & " "
        End If

        StrQ = StrQ & " order by Rdate,RecIssNo "
        Da = New SqlClient.SqlDataAdapter(StrQ, Cn)
        Da.SelectCommand.Parameters.AddWithValue("@ProName", TxtProName.Text)
        Da.SelectCommand.Parameters.AddWithValue("@NodeId", Trim(CboNode.Text))
        Ds = New DataSet
        Da.Fill(Ds, "SKSuperOutView" & Node_Id)
        Cn.Dispose()
        With DataView.ColumnHeadersDefaultCellStyle
            .Alignment = DataGridViewContentAlignment.TopLeft
            .Font = New Font(DataView.ColumnHeadersDefaultCellStyle.Font.FontFamily, _
               10, DataView.ColumnHeadersDefaultCellStyle.Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
        End With

        With DataView.DefaultCellStyle
            .Font = New Font(DataView.DefaultCellStyle.Font.FontFamily, _
               10, DataView.DefaultCellStyle.Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
        End With

        With DataView
            .DataSource = Nothing
            .RowsDefaultCellStyle.BackColor = Color.PowderBlue
            .AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
            .DataSource = Ds.Tables("SKSuperOutView" & Node_Id)
            .Refresh()
            .Columns(0).Width = 0
            .Columns(1).Width = 0
            .Columns(2).Width = 100
            .Columns(3).Width = 100
            .Columns(4).Width = 100
            .Columns(5).Width = 0
            .Columns(6).Width = 250
            .Columns(7).Width = 75
            .Columns(8).Width = 100
            .Columns(9).Width = 100
            .Columns(10).Width = 0
            .Columns(11).Width = 0

            .FirstDisplayedScrollingRowIndex = .RowCount - 1
            .Refresh()
        End With
    End Sub

    Private Sub DataGrid_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataGrid.KeyDown
        If e.KeyCode = Keys.Escape Then
            EntMode = 1
            DataGrid.Visible = False
        ElseIf e.KeyCode = Keys.D Then
            If MsgBox("Do You Confirm Delete", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                If Val(UserCode) = 0 Then
                    MsgBox("Invalid User", MsgBoxStyle.OkOnly)
                    Exit Sub
                End If
                If SKAccess("SK20", Val(UserCode)) = False Then
                    MsgBox("You are not Authorised", MsgBoxStyle.OkOnly)
                    Exit Sub
                End If
                With DataGrid
                    If UCase(Trim(.Item("De", .CurrentRow.Index).Value)) = "Y" Then
                        MsgBox("Already Delete", MsgBoxStyle.OkOnly)
                        Exit Sub
                    End If
                    If SKCREATE("Update Dpurchase set Transfered='',de='Y',DESTAFF=" & Val(UserCode) & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',DEtime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where RecIssNo=" & Val(.Item("RecIssNo", .CurrentRow.Index).Value) & " and RefNo=" & Val(.Item("RefNo", .CurrentRow.Index).Value) & " and YearControl =" & Trim(.Item("YearControl", .CurrentRow.Index).Value) & " and Rdate='" & Replace(Trim(.Item("REDate", .CurrentRow.Index).Value), "'", "''") & "'", TranCon) = True Then
                        MsgBox("Delete Over", MsgBoxStyle.OkOnly)
                    Else
                        MsgBox("Failure", MsgBoxStyle.OkOnly)
                    End If
                    CmdView_Click(CmdView, E1)
                End With
            End If
        ElseIf e.KeyCode = Keys.Enter Then
        ElseIf e.KeyCode = Keys.P Then
            FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
            PrintLine(1, "RefNo" & Space(7) & ":" & Val(DataGrid.Item("RefNo", DataGrid.CurrentRow.Index).Value))
            PrintLine(1, "RecIssNo" & Space(4) & ":" & Val(DataGrid.Item("RecIssNo", DataGrid.CurrentRow.Index).Value))
            PrintLine(1, "BillType" & Space(4) & ":J")
            PrintLine(1, "YearControl" & Space(1) & ":" & Trim(DataGrid.Item("YearControl", DataGrid.CurrentRow.Index).Value))
            DtpTranDate.Value = Trim(DataGrid.Item("REDate", DataGrid.CurrentRow.Index).Value)
            PrintLine(1, "BillDate" & Space(4) & ":" & Format(DtpTranDate.Value, "dd/MMM/yyyy"))
            FileClose(1)
            RecPrint()
        End If
    End Sub

    Private Sub LblView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Call CmdView_Click(CmdView, e)
    End Sub

    Private Sub CboTranNo_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboTranNo.Enter
        BackColorSk(sender, 1)
    End Sub

End Class
