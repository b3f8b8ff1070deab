' Lists incentive receipts from StaffCommission for a date range and a set of optional filters,
' and shows them in a grid. It also lets key presses on a second grid either flag a Dpurchase row
' as deleted or write a small print file. CmdView_Click builds the SQL text from the form's
' controls, fills a DataSet and binds it to DataView, hiding most columns by position.
' DataGrid_KeyDown handles Escape, D and P on the current row, and after a delete it calls
' CmdView_Click again so the list reloads. CmbParty_Enter highlights the party box, shows its key
' help and sends F4.
Partial Public Class FrmIncentive
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared WithEvents so that its KeyDown events reach DataGrid_KeyDown through the Handles
    ''' clause.
    ''' </summary>
    Friend WithEvents DataGrid As System.Windows.Forms.DataGridView

    ''' <summary>
    ''' Each filter is appended only when its control holds a value, so blank or zero controls widen
    ''' the search rather than narrowing it.
    ''' </summary>
    Private Sub CmdView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdView.Click
        Dim Da As SqlClient.SqlDataAdapter
        Dim Ds As DataSet

        ' Places and sizes the view frame and shows it before the rows are loaded.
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

        Dim StrQ As String

        ' The base query keeps only rows not flagged de='Y' with RecPay 'M', RecIss 'R' and
        ' EntryPoint 'INCENTIVE TRANS', with Rdate between the two pickers. CusName and Department
        ' come from Top 1 subqueries, so each yields one value or NULL per row.
        StrQ = "Select Cuscode,RDate,convert(varchar, Rdate, 103) RecDate,convert(varchar, Billdate, 103) BillDate,Amount,RecIss,(Select Top 1 CusName from " & MainDb & ".Dbo.Customer where cuscode=o.cuscode) CusName,(Select top 1 Department from " & MainDb & ".Dbo.Department where Departmentcode=(select top 1 Departmentcode from " & MainDb & ".Dbo.Operator where CusCode=o.CusCode)) Department,RecIssNo,ChqNo,ChqDate,YearControl,RefNo,CashCounterCode,Branch,Node_Id,Remarks,Remark1,Flag,BType,Rno from StaffCommission O where isnull(de,'')<>'Y' and Rdate between '" & Format(DtpView.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpViewTo.Value, "dd/MMM/yyyy") & "' and RecPay='M'  and RecIss='R' and EntryPoint='INCENTIVE TRANS' "
        ' The bill number range applies only when the from number is above zero.
        If Val(TxtSearchBillNo.Text) > 0 Then StrQ = StrQ & " and RecIssNo between " & Val(TxtSearchBillNo.Text) & " and " & Val(TxtSearchBillNoTo.Text) & " "
        If Trim(TxtProName.Text) <> "" Then StrQ = StrQ & " and SubCode in(Select SubCode from " & MainDb & ".Dbo.SubProduct where SubProname like '%' + @ProName + '%') "
        ' Combo text carries its code after a backtick. For "ABC`25", InStr gives 4, Mid from 5
        ' gives "25" and Val gives 25. With no backtick, InStr gives 0, so Mid reads the whole
        ' text and Val reads only leading digits.
        If Val(Mid(Trim(CmbParty1.Text), InStr(Trim(CmbParty1.Text), "`") + 1)) <> 0 Then StrQ = StrQ & " and cusCode =" & Val(Mid(Trim(CmbParty1.Text), InStr(Trim(CmbParty1.Text), "`") + 1)) & " "
        If Val(Mid(Trim(CboBranchV.Text), InStr(Trim(CboBranchV.Text), "`") + 1)) > 0 Or Val(Trim(Mid(CboDepartmentV.Text, InStr(Trim(CboDepartmentV.Text), "`") + 1))) > 0 Or Val(Trim(Mid(cboPost.Text, InStr(Trim(cboPost.Text), "`") + 1))) > 0 Then
            StrQ = StrQ & " and Cuscode in(select CusCode from " & MainDb & ".Dbo.Operator where isnull(de,'')<>'Y' and isnull(Retd,'')<>'Y' "
            If Val(Mid(Trim(CboBranchV.Text), InStr(Trim(CboBranchV.Text), "`") + 1)) > 0 Then StrQ = StrQ & " and oper_code in(Select Oper_Code from " & MainDb & ".Dbo.OperDepartMent where isnull(EndDate,'')='' and isnull(De,'')<>'Y' and branch=" & Val(Mid(Trim(CboBranchV.Text), InStr(Trim(CboBranchV.Text), "`") + 1)) & ") "
            If Val(Trim(Mid(CboDepartmentV.Text, InStr(Trim(CboDepartmentV.Text), "`") + 1))) > 0 Then StrQ = StrQ & " and DepartmentCode=" & Val(Mid(Trim(CboDepartmentV.Text), InStr(Trim(CboDepartmentV.Text), "`") + 1)) & " "
            If Val(Trim(Mid(cboPost.Text, InStr(Trim(cboPost.Text), "`") + 1))) > 0 Then StrQ = StrQ & " and Oper_Code in(Select Oper_Code from " & MainDb & ".Dbo.Operator where isnull(de,'')<>'Y' and isnull(DesignationCode,0)=" & Val(Mid(Trim(cboPost.Text), InStr(Trim(cboPost.Text), "`") + 1)) & ") "
            StrQ = StrQ & ") "
        End If
        ' The branch also filters StaffCommission's own Branch column, apart from the operator
        ' branch test inside the subquery.
        If Val(Mid(Trim(CboBranchV.Text), InStr(Trim(CboBranchV.Text), "`") + 1)) <> 0 Then StrQ = StrQ & " and Branch =" & Val(Mid(Trim(CboBranchV.Text), InStr(Trim(CboBranchV.Text), "`") + 1)) & " "
        If Trim(CboNode.Text) <> "ALL" And Trim(CboNode.Text) <> "" Then StrQ = StrQ & " and node_id=@NodeId "
        ' The user filter applies only when the text contains a backtick.
        If InStr(Trim(cbouser.Text), "`") > 0 Then StrQ = StrQ & " and upstaff=" & Val(Mid(Trim(cbouser.Text), InStr(Trim(cbouser.Text), "`") + 1)) & " "
        ' The amount range applies when the from amount is not zero.
        If Val(Me.TxtFrAmt.Text) <> 0 Then StrQ = StrQ & " and amount between " & Val(Me.TxtFrAmt.Text) & " and " & Val(Me.TxtToAmt.Text) & " "
        StrQ = StrQ & " order by Rdate,Department,RecIssNo "


        Da = New SqlClient.SqlDataAdapter(StrQ, Cn)
        ' These tests repeat the ones that put @ProName and @NodeId into the SQL. They must stay
        ' matched, since a placeholder with no parameter makes the query fail.
        If Trim(TxtProName.Text) <> "" Then Da.SelectCommand.Parameters.AddWithValue("@ProName", TxtProName.Text)
        If Trim(CboNode.Text) <> "ALL" And Trim(CboNode.Text) <> "" Then Da.SelectCommand.Parameters.AddWithValue("@NodeId", Trim(CboNode.Text))
        Ds = New DataSet
        Da.Fill(Ds, "SKSuperOutView" & Node_Id)
        ' The DataSet keeps the filled rows, so the connection can go once Fill returns.
        Cn.Dispose()

        With Me.DataView.ColumnHeadersDefaultCellStyle
            .Alignment = DataGridViewContentAlignment.TopLeft
            .Font = New Font(.Font.FontFamily, 10, .Font.Style Or System.Drawing.FontStyle.Bold, GraphicsUnit.Point)

        End With
        With Me.DataView.DefaultCellStyle
            .Font = New Font(.Font.FontFamily, 10, .Font.Style Or System.Drawing.FontStyle.Bold, GraphicsUnit.Point)
        End With

        With DataView

            ' Clearing the source first resets the grid's columns before the new table is bound.
            .DataSource = Nothing
            .RowsDefaultCellStyle.BackColor = Color.PowderBlue
            .AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
            .DataSource = Ds.Tables("SKSuperOutView" & Node_Id)
            .Refresh()

            .Columns.Item(0).Visible = False         'Cuscode
            .Columns.Item(1).Visible = False         'Rdate
            .Columns.Item(2).Width = 100            'RecDate
            .Columns.Item(3).Visible = False         'BillDate
            .Columns.Item(4).Width = 100             'Amount
            .Columns.Item(5).Width = 25             'RecIss
            .Columns.Item(6).Width = 275             'CusName
            .Columns.Item(7).Width = 100             'Department
            .Columns.Item(8).Width = 75             'RecIssno
            .Columns.Item(9).Visible = False         'ChqNo
            .Columns.Item(10).Visible = False         'ChqDate
            .Columns.Item(11).Visible = False         'YearControl
            .Columns.Item(12).Visible = False         'RefNo
            .Columns.Item(13).Visible = False         'CashCounterCode
            .Columns.Item(14).Visible = False         'Branch
            .Columns.Item(15).Visible = False         'Node_Id
            .Columns.Item(16).Width = 325             'Remarks
            .Columns.Item(17).Visible = False         'Remark1
            .Columns.Item(18).Visible = False         'Flag
            .Columns.Item(19).Visible = False         'BType
            ' Scrolls so the last row, the latest by the Rdate order, is in view.
            .FirstDisplayedScrollingRowIndex = .RowCount - 1
            .Refresh()

        End With
    End Sub
    ''' <summary>
    ''' Every action reads the grid's current row.
    ''' </summary>
    Private Sub DataGrid_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataGrid.KeyDown

        If e.KeyCode = Keys.Escape Then
            EntMode = 1
            DataGrid.Visible = False
            Exit Sub
        End If
        ' Asks for confirmation, then requires a non-zero user code and the SK20 right before
        ' touching the row.
        If e.KeyCode = Keys.D Then
            If MsgBox("Do You Confirm Delete", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                If Val(UserCode) = 0 Then MsgBox("Invalid User") : Exit Sub
                If SKAccess("SK20", Val(UserCode)) = False Then MsgBox("You are not Authorised") : Exit Sub

                With DataGrid
                    If UCase(Trim(.Item("De", .CurrentRow.Index).Value)) = "Y" Then MsgBox("Already Delete") : Exit Sub

                    ' Soft delete: it sets de='Y', clears Transfered and records the staff, date
                    ' and time. The row is matched by RecIssNo, RefNo, YearControl and Rdate to
                    ' the second. The time parts are not zero padded, so 9:05:03 is written as
                    ' 9:5:3.
                    If SKCREATE("Update Dpurchase set Transfered='',de='Y',DESTAFF=" & Val(UserCode) & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',DEtime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where RecIssNo=" & Val(.Item("RecIssNo", .CurrentRow.Index).Value) & " and RefNo=" & Val(.Item("RefNo", .CurrentRow.Index).Value) & " and YearControl =" & Val(Trim(.Item("YearControl", .CurrentRow.Index).Value)) & " and Rdate='" & CDate(Trim(.Item("REDate", .CurrentRow.Index).Value)).ToString("dd/MMM/yyyy HH:mm:ss") & "'", TranCon) Then MsgBox("Delete Over") Else MsgBox("Failure")

                    ' Reloads the list so the grid reflects the new flag.
                    CmdView_Click(CmdView, E1)

                End With
            End If
        ElseIf e.KeyCode = Keys.Enter Then
        ElseIf e.KeyCode = Keys.P Then

            ' Writes the row's keys to SupSalPrint.txt as label and value lines. The labels are
            ' space padded to 12 characters, so "RefNo" plus 7 spaces and "YearControl" plus 1
            ' both put the colon in column 13.
            FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
            PrintLine(1, "RefNo" & Space(7) & ":" & Val(DataGrid.Item("RefNo", DataGrid.CurrentRow.Index).Value))
            PrintLine(1, "RecIssNo" & Space(4) & ":" & Val(DataGrid.Item("RecIssNo", DataGrid.CurrentRow.Index).Value))
            PrintLine(1, "BillType" & Space(4) & ":J")
            PrintLine(1, "YearControl" & Space(1) & ":" & Trim(DataGrid.Item("YearControl", DataGrid.CurrentRow.Index).Value))
            ' The date passes through DtpTranDate so it can be written in dd/MMM/yyyy form.
            DtpTranDate.Value = Trim(DataGrid.Item("REDate", DataGrid.CurrentRow.Index).Value)
            PrintLine(1, "BillDate" & Space(4) & ":" & Format(DtpTranDate.Value, "dd/MMM/yyyy"))


            ' The file is closed before RecPrint runs, so its contents are complete.
            FileClose(1)
            RecPrint()

        End If
    End Sub

    Private Sub CmbParty_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Enter
        BackColorSk(sender, 1)
        LblHelp.Text = "[F1]  REFRESH   [F4]  EXPAN/SHRINK"
        ' Sending F4 to the focused combo box toggles its drop-down list on entry.
        SendKeys.Send("{f4}")
    End Sub

End Class
