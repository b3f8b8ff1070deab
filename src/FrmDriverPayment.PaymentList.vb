' Selecting a party fills a list view with that customer's name and address, then reloads a grid
' of driver payment entries. The grid query reads OutStanding rows flagged DRI with RecPay 'P' and
' not marked deleted, between two picked dates. Optional filters narrow it by number range,
' product name, party, node, staff and amount, and results are ordered by date then number. Party
' and staff codes are read from the text after a backtick in the combo entries. The party handler
' ends by calling the view handler, so the grid always follows the party choice.
Imports System.Drawing.Printing
Imports System.IO.Ports
Imports System.DateTime
Imports System.Data
Imports System.Data.SqlClient
Imports System.Management
Imports System.IO.Stream

Partial Public Class FrmDriverPayment
    Inherits System.Windows.Forms.Form

    Private Sub CmbParty1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty1.SelectedIndexChanged
        Dim cn As SqlDataReader
        Dim tmp As String
        With LstName
            .Items.Clear()
            .Clear()
            ' The customer code is the value of the text after the backtick, so "Ravi`125" gives
            ' 125; with no backtick, InStr is 0, Mid starts at 1, and Val of a plain name gives 0.
            cn = SKDATA("select * from Customer where cuscode=" & ("" & Val(Trim(Mid(CmbParty1.Text, InStr(Trim(CmbParty1.Text), "`") + 1))) & ""), MainCon)
            R = 0
            While (cn.Read = True)
                ' Clearing inside the loop drops earlier columns and items, so only the last
                ' matching customer is left on screen.
                .Clear()
                ' The list view's single 500-wide column header carries the customer name, and
                ' each address or contact field becomes one item below it.
                .Columns.Add("" & IIf(("" & cn("cusname") & "") = "", "", cn("cusname")) & "", 500, HorizontalAlignment.Left)
                tmp = "" : tmp = "" & IIf(("" & cn("sof") & "") = "", "", cn("sof")) & ""
                If Trim(tmp) <> "" Then .Items.Add(Trim(tmp))
                tmp = "" : tmp = "" & IIf(("" & cn("cof") & "") = "", "", cn("cof")) & ""
                If Trim(tmp) <> "" Then .Items.Add(Trim(tmp))
                tmp = "" : tmp = "" & IIf(("" & cn("doorno") & "") = "", "", cn("doorno")) & ""
                If Trim(tmp) <> "" Then .Items.Add(Trim(tmp))
                tmp = "" : tmp = "" & IIf(("" & cn("add1") & "") = "", "", cn("add1")) & ""
                If Trim(tmp) <> "" Then .Items.Add(Trim(tmp))
                tmp = "" : tmp = "" & IIf(("" & cn("add2") & "") = "", "", cn("add2")) & ""
                If Trim(tmp) <> "" Then .Items.Add(Trim(tmp))
                tmp = "" : tmp = "" & IIf(("" & cn("add3") & "") = "", "", cn("add3")) & ""
                If Trim(tmp) <> "" Then .Items.Add(Trim(tmp))
                tmp = "" : tmp = "" & IIf(("" & cn("area") & "") = "", "", cn("area")) & ""
                If Trim(tmp) <> "" Then .Items.Add(Trim(tmp))
                ' City and pincode share one line, three spaces apart; after Trim the line is
                ' skipped only when both are empty.
                tmp = "" : tmp = "" & IIf(("" & cn("city") & "") = "", "", cn("city")) & "   " & IIf(("" & cn("pincode") & "") = "", "", cn("pincode")) & ""
                If Trim(tmp) <> "" Then .Items.Add(Trim(tmp))
                tmp = "" : tmp = "" & IIf(("" & cn("phone") & "") = "", "", cn("phone")) & ""
                If Trim(tmp) <> "" Then .Items.Add(Trim(tmp))
                tmp = "" : tmp = "" & IIf(("" & cn("cell") & "") = "", "", cn("cell")) & ""
                If Trim(tmp) <> "" Then .Items.Add(Trim(tmp))
                ' R counts the customer rows read and is left in the form-level variable.
                R = R + 1
            End While
            cn.Close()
        End With
        Call CmdView_Click(CmdView, SKClick)
    End Sub
    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        FrameView.Visible = True
        FrameView.Width = 1020
        FrameView.Height = 625
        FrameView.Top = 50
        FrameView.Left = 5
        FrameView.Refresh()
        DataView.Height = 500
        DataView.Refresh()
        Dim con As New SqlConnection
        Dim cmd As SqlDataAdapter
        Dim ds As DataSet
        Dim Str As String

        con.ConnectionString = TranStr
        con.Open()

        ' Dates are written as dd/MMM/yyyy so the month is a name and cannot be read as a day;
        ' BETWEEN includes both ends. CusName is the first matching operator name from the main
        ' database.
        Str = "Select Cuscode,RDate,convert(varchar, Rdate, 103) RecDate,BillDate,Amount,RecIss,(Select Top 1 OperName from " & MAINDB & ".Dbo.Operator where cuscode=o.cuscode) CusName,RecIssNo,ChqNo,ChqDate,YearControl,RefNo,CashCounterCode,Branch,Node_Id,Remarks,Remark1 from OutStanding O where isnull(de,'')<>'Y' and isnull(flag,'')='DRI'  and Rdate between '" & Format(DtpView.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpViewTo.Value, "dd/MMM/yyyy") & "' and RecPay='P' "
        ' The number range applies only when the start is above 0, and its end comes from the
        ' second box.
        If Val(TxtSearchBillNo.Text) > 0 Then
            Str = Str & " and RecIssNo between " & Val(TxtSearchBillNo.Text) & " and " & Val(TxtSearchBillNoTo.Text) & " "
        End If
        If Trim(TxtProName.Text) <> "" Then
            Str = Str & " and SubCode in(Select SubCode from " & MAINDB & ".Dbo.SubProduct where SubProname like @ProName) "
        End If
        ' The party filter uses the same backtick parsing; a result of 0 means no party filter.
        If Val(Mid(Trim(CmbParty1.Text), InStr(Trim(CmbParty1.Text), "`") + 1)) <> 0 Then
            Str = Str & " and cusCode =" & Val(Mid(Trim(CmbParty1.Text), InStr(Trim(CmbParty1.Text), "`") + 1)) & " "
        End If

        If Trim(CboNode.Text) <> "ALL" And Trim(CboNode.Text) <> "" Then
            Str = Str & " and node_id=@NodeId "
        End If

        ' Staff filtering applies only when the entry has a backtick, as in "Kumar`7", which gives
        ' upstaff=7.
        If InStr(Trim(cbouser.Text), "`") > 0 Then
            Str = Str & " and upstaff=" & Val(Mid(Trim(cbouser.Text), InStr(Trim(cbouser.Text), "`") + 1)) & " "
        End If
        ' With From 500 and To 1000 this keeps amounts from 500 to 1000; a From of 0 turns the
        ' filter off.
        If Val(TxtFrAmt.Text) <> 0 Then
            Str = Str & " and amount between " & Val(TxtFrAmt.Text) & " and " & Val(TxtToAmt.Text) & " "
        End If

        Str = Str & " order by Rdate,RecIssNo "
        cmd = New SqlDataAdapter(Str, con)
        ' Parameters are added under the same tests that put @ProName and @NodeId into the text;
        ' otherwise SQL Server rejects an undeclared variable.
        If Trim(TxtProName.Text) <> "" Then
            cmd.SelectCommand.Parameters.AddWithValue("@ProName", "%" & TxtProName.Text & "%")
        End If
        If Trim(CboNode.Text) <> "ALL" And Trim(CboNode.Text) <> "" Then
            cmd.SelectCommand.Parameters.AddWithValue("@NodeId", Trim(CboNode.Text))
        End If
        ds = New DataSet
        Try
            ' The Finally block closes the connection even when Fill throws.
            cmd.Fill(ds, "SKSuperOutView" & Node_Id)
        Finally
            con.Dispose()
        End Try


        Dim dgh As DataGridViewCellStyle
        dgh = DataView.ColumnHeadersDefaultCellStyle
        dgh.Alignment = DataGridViewContentAlignment.TopLeft
        dgh.Font = New Font(dgh.Font.FontFamily, 10, dgh.Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
        dgh = Nothing
        Dim dgs As DataGridViewCellStyle
        dgs = DataView.DefaultCellStyle
        dgs.Font = New Font(dgs.Font.FontFamily, 10, dgs.Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
        dgs = Nothing

        With DataView
            DataView.DataSource = Nothing
            .RowsDefaultCellStyle.BackColor = Color.PowderBlue
            .AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
            .DataSource = ds.Tables("SKSuperOutView" & Node_Id)
            .Refresh()
            ' Indexes follow the select list, so 0, 1, 5, 10 and 11 are Cuscode, RDate, RecIss,
            ' YearControl and RefNo.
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
            ' Scrolling to the last row shows the latest entries, since rows are sorted by date.
            .FirstDisplayedScrollingRowIndex = .RowCount - 1
            .Refresh()
        End With
        CmbParty1.Focus()
    End Sub
End Class
