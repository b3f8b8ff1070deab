' Keyboard actions on the salary grid, plus a bulk bank amount change. The change copies each
' chosen staff member's latest active SalaryMaster row into a new row with the entered bank amount
' and start date, and flags the older active rows as deleted, all in one SQL transaction.
' Msf_KeyDown routes keys on the grid: printing, the bank amount change, Excel export and a salary
' history view in a second grid. The branch combo handlers recolour the combo on focus and fill
' its list on demand. The code relies on shared values such as MainStr, MAINDB, UPSTAFF and the
' StrColumn/StrInsert buffers.
Imports System.IO

Imports Microsoft.SqlServer.Management.Smo
Imports Microsoft.SqlServer.Management.Common

Imports System.IO.Directory
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Windows.Forms.Form
Partial Public Class frmSalaryMaster
    Inherits System.Windows.Forms.Form

#Region " Bank Amount Change "
    ''' <summary>
    ''' The steps run in a fixed order: ask for the amount, confirm it, ask for the start date, then
    ''' for each selected grid row read the operator's newest active row, flag the old rows and
    ''' insert the copy. Every write goes through CMD in one transaction, so a failure on any row
    ''' undoes every row.
    ''' </summary>
    Private Sub BankAmtChange()
        Dim VBANKAMT As Double = 0
        ' Val turns blank, cancelled or non-numeric input into 0, so "abc" becomes an amount of 0
        ' rather than an error.
        VBANKAMT = Val(InputBox("Enter The Bank Amount"))
        Dim I As Integer
        ' The second button (No) is the default, so pressing Enter cancels the update.
        If MsgBox("Are You UpDate Bank Amount " & Val(VBANKAMT), MsgBoxStyle.Critical + vbYesNo + vbDefaultButton2, "R.Prakash") = vbNo Then Exit Sub
        Dim VFROMDATE As String = "" : VFROMDATE = Now.ToString("dd/MMM/yyyy")
        Do
            ' FrmMsgBox is driven through shared Msg* values set before ShowDialog and hands its
            ' answer back in MsgReturn; the loop repeats until that answer is non-blank.
            MsgReturn = "" : MsgMessage = "ENTER START DATE" : MsgTitle = "R.Prakash" : FrmMsgBox.DtpFrDate.Value = Now.ToString("dd/MMM/yyyy") : MsgShow = "4" : FrmMsgBox.ShowDialog()
            If Trim(MsgReturn) <> "" Then Exit Do Else MsgBox("Invalid Date")
        Loop
        VFROMDATE = Trim(MsgReturn)
        I = 0
        ' From here on, any runtime error jumps to ERRGET, which rolls the transaction back.
        On Error GoTo ERRGET
        Dim CONN As New SqlConnection(MainStr)
        Dim DR As SqlDataReader
        Dim CMD As SqlCommand
        CONN.Open()
        ' The command is created with a throwaway query whose reader is closed at once, so CMD can
        ' be tied to the transaction and reused; an open reader would block further commands on
        ' this connection.
        CMD = New SqlCommand("Select * from sysobjects", CONN)
        DR = CMD.ExecuteReader : If DR.IsClosed = False Then DR.Close()
        Dim TR As SqlTransaction = CONN.BeginTransaction()
        CMD.Transaction = TR
        With Msf
            Dim VFIRSTROW As Integer = 0, VLASTROW As Integer = 0
            ' Yes covers every data row from 1 to the last, skipping header row 0; No limits the
            ' change to the grid's current row.
            If MsgBox("All Staff UpDate Bank Amount", MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, "R.Prakash") = vbYes Then
                VFIRSTROW = 1 : VLASTROW = .Rows.Count - 1
            Else
                VFIRSTROW = .Row : VLASTROW = .Row
            End If
            For i = VFIRSTROW To VLASTROW
                ' A row is processed when its PF cell is non-zero, or for every selected row when
                ' the entered amount is 0. For example, PF 0 with amount 500 is skipped, but PF 0
                ' with amount 0 is processed.
                If Val(.Item(i, "PF") & "") <> 0 Or Val(VBANKAMT) = 0 Then
                    Dim tSQLSTR As String = ""
                    tSQLSTR = "Select * From " & MAINDB & ".Dbo.SalaryMaster S with (nolock) where isnull(de,'')<>'Y' "
                    tSQLSTR += " and oper_code=" & Val(.Item(i, "Oper_Code") & "") & " "
                    tSQLSTR += "  order by Rno Desc"
                    Dim DRSAL As SqlDataReader
                    ' The read goes through SKDATA on TranCon with nolock, not through the
                    ' transactional CMD. Ordering by Rno descending makes the first Read return
                    ' the newest active row; an operator with no active row is skipped.
                    DRSAL = SKDATA(tSQLSTR, TranCon)
                    If DRSAL.Read = True Then
                        ' StrColumn and StrInsert grow in step, each name paired with its value in
                        ' the same position. Text values have single quotes doubled, and the final
                        ' CusCode pair carries no trailing comma.
                        StrColumn = "Oper_Code," : StrInsert = Val(DRSAL("Oper_Code") & "") & ","
                        StrColumn &= "Post," : StrInsert &= "'" & Replace(UCase(Trim(DRSAL("Post") & "")), "'", "''") & "',"
                        StrColumn &= "DesignationCode," : StrInsert &= Val(DRSAL("DesignationCode") & "") & ","
                        ' Basic keeps one decimal (12345.678 becomes 12345.7), while the other
                        ' amounts keep two.
                        StrColumn &= "Basic," : StrInsert &= Format(Val(DRSAL("Basic") & ""), "0.0") & ","
                        StrColumn &= "BankAmt," : StrInsert &= Format(Val(VBANKAMT), "0.0") & ","
                        StrColumn &= "DA," : StrInsert &= Format(Val(DRSAL("DA") & ""), "0.00") & ","
                        StrColumn &= "HRA," : StrInsert &= Format(Val(DRSAL("HRA") & ""), "0.00") & ","
                        StrColumn &= "PFDEDUCT," : StrInsert &= Format(Val(DRSAL("PFDEDUCT") & ""), "0.00") & ","
                        StrColumn &= "ESIDEDUCT," : StrInsert &= Format(Val(DRSAL("ESIDEDUCT") & ""), "0.00") & ","
                        StrColumn &= "OTHERDUDUCT," : StrInsert &= Format(Val(DRSAL("OTHERDUDUCT") & ""), "0.00") & ","
                        StrColumn &= "PF," : StrInsert &= Format(Val(DRSAL("PF") & ""), "0.00") & ","
                        StrColumn &= "ESI," : StrInsert &= Format(Val(DRSAL("ESI") & ""), "0.00") & ","
                        StrColumn &= "OTHERS," : StrInsert &= Format(Val(DRSAL("Others") & ""), "0.00") & ","
                        StrColumn &= "CONVEYANCE," : StrInsert &= Format(Val(DRSAL("CONVEYANCE") & ""), "0.00") & ","
                        StrColumn &= "TOTAL," : StrInsert &= Format(Val(DRSAL("Total") & ""), "0.00") & ","
                        StrColumn &= "NETAMT," : StrInsert &= Format(Val(DRSAL("NETAMT") & ""), "0.00") & ","
                        StrColumn &= "LEAVECL," : StrInsert &= Format(Val(DRSAL("LEAVECL") & ""), "0.00") & ","
                        StrColumn &= "LEAVESL," : StrInsert &= Format(Val(DRSAL("LEAVESL") & ""), "0.00") & ","
                        StrColumn &= "LEAVEEL," : StrInsert &= Format(Val(DRSAL("LEAVEEL") & ""), "0.00") & ","
                        StrColumn &= "LEAVEML," : StrInsert &= Format(Val(DRSAL("LEAVEML") & ""), "0.00") & ","
                        StrColumn &= "LEAVETAKENCL," : StrInsert &= Format(Val(DRSAL("LEAVETAKENCL") & ""), "0.00") & ","
                        StrColumn &= "LEAVETAKENSL," : StrInsert &= Format(Val(DRSAL("LEAVETAKENSL") & ""), "0.00") & ","
                        StrColumn &= "LEAVETAKENEL," : StrInsert &= Format(Val(DRSAL("LEAVETAKENEL") & ""), "0.00") & ","
                        StrColumn &= "LEAVETAKENML," : StrInsert &= Format(Val(DRSAL("LEAVETAKENML") & ""), "0.00") & ","
                        StrColumn &= "LEAVEPERMONTH," : StrInsert &= Format(Val(DRSAL("LEAVEPERMONTH") & ""), "0.00") & ","
                        StrColumn &= "LEAVEBONUSPERDAY," : StrInsert &= Format(Val(DRSAL("LEAVEBONUSPERDAY") & ""), "0.00") & ","
                        StrColumn &= "Active," : StrInsert &= "'Y',"
                        StrColumn &= "Fixed," : StrInsert &= "'" & Replace(Trim(DRSAL("Fixed") & ""), "'", "''") & "',"
                        ' The audit stamps use the current staff and time; uptime is built from
                        ' unpadded parts, so 9:05:03 is stored as 9:5:3.
                        StrColumn &= "UpStaff," : StrInsert &= Val(UPSTAFF) & ","
                        StrColumn &= "updated," : StrInsert &= "'" & Now.ToString("dd/MMM/yyyy") & "',"
                        StrColumn &= "uptime," : StrInsert &= "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                        StrColumn &= "edi," : StrInsert &= "'N',"
                        StrColumn &= "de," : StrInsert &= "'N',"
                        StrColumn &= "CashPayment," : StrInsert &= "'" & Replace(Trim(DRSAL("CashPayment") & ""), "'", "''") & "',"
                        ' Only FromDate comes from the dialog; ToDate is copied from the previous
                        ' row.
                        StrColumn &= "FromDate," : StrInsert &= "'" & Replace(VFROMDATE, "'", "''") & "',"
                        StrColumn &= "ToDate," : StrInsert &= "'" & Format(DRSAL("ToDate"), "dd/MMM/yyyy") & "',"
                        StrColumn &= "CusCode" : StrInsert &= Val(Trim(DRSAL("CusCode") & ""))
                        ' Every non-deleted row for the operator is flagged De='Y' before the
                        ' insert, so the newly inserted row is the only active one that remains.
                        CMD.CommandText = "Update SalaryMaster set De='Y',DeStaff=" & Val(UPSTAFF) & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where  isnull(de,'')<>'Y' and Oper_Code=" & Val(DRSAL("Oper_Code") & "") & " " : CMD.ExecuteNonQuery()
                        CMD.CommandText = "insert into SalaryMaster(" & StrColumn & ") values (" & StrInsert & ")" : CMD.ExecuteNonQuery()
                    End If
                End If
            Next
        End With
' ERRGET is reached both after an error and after a normal finish. A blank Err.Description means
' no error occurred, so the transaction is committed; otherwise it is rolled back.
ERRGET:
            If Trim(Err.Description) <> "" Then
                MsgBox(Err.Description) : If TR IsNot Nothing Then TR.Rollback()
            Else
                TR.Commit() : MsgBox("Salary Master SAVED ", MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground, "R.Prakash")
            End If
            ' The connection is closed on both paths.
            If CONN IsNot Nothing Then CONN.Close()
    End Sub
#End Region

    ''' <summary>
    ''' Msf_KeyDown dispatches each key to its action and exits straight after handling it.
    ''' </summary>
    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        If e.KeyCode = Keys.Escape Then Msf.Visible = False : MsfSalView.Visible = False : Exit Sub
        If e.KeyCode = Keys.P Then
            ' P prints the grid fitted to page width, showing preview, page setup and print
            ' dialogs. The header carries the branch name and today's date, and the footer reads
            ' "Page x of y".
            Dim str As String = "SALARY REPORT[" & Trim(DefaultBranchName) & "] as On " & Now.ToString("dd/MMM/yyyy") : Dim bPD As System.Drawing.Printing.PrintDocument = Msf.PrintParameters.PrintDocument : Msf.PrintGrid("SALESREPORT", C1.Win.C1FlexGrid.PrintGridFlags.FitToPageWidth + C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog + C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog + C1.Win.C1FlexGrid.PrintGridFlags.ShowPrintDialog, str, vbTab & " Page {0} of {1}") : Exit Sub
        End If
        If e.KeyCode = Keys.F3 Then Call BankAmtChange() : Exit Sub
        If e.KeyCode = Keys.F4 Then
            Dim f As New SaveFileDialog, sFilename As String : sFilename = ""
            ' A cancelled dialog leaves sFilename blank, which is reported as an invalid file.
            f.Filter = "(*.xls)|*.xls" : If f.ShowDialog() = DialogResult.OK Then sFilename = f.FileName
            f.Dispose()
            If Trim(sFilename) = "" Then MsgBox("InValid File") : Exit Sub
            ' IncludeFixedCells exports the header row along with the data.
            Msf.SaveExcel(sFilename, "SALARYREPORT", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)
            Dim objExcel As Object
            ' Excel is reached by late binding; if CreateObject fails, the file is still saved but
            ' cannot be opened.
            Try
                objExcel = CreateObject("Excel.Application")
            Catch
                objExcel = Nothing
            End Try
            If objExcel Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This " & "operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                Return
            End If
            ' The saved workbook is opened in a visible Excel instance for the user.
            objExcel.Workbooks.Open(sFilename)
            objExcel.Visible = True : Exit Sub
        End If
        If e.KeyCode = Keys.F1 Then
            Dim Con As New SqlConnection, StrSql As String
            ' The filter de<>'XX' keeps deleted rows too, so the result is the full history of
            ' changes. Style 103 formats the dates as dd/mm/yyyy, and the staff name, designation
            ' and join date come from subqueries.
            StrSql = "" : StrSql = "Select convert(varchar,FromDate,103) FromDates,convert(varchar,ToDate,103) ToDates,(select OperName from Operator where Oper_Code=S.Oper_Code) StaffName,(Select top 1 Designation from Designation where isnull(de,'')<>'" + "Y" + "' and DesignationCode=S.DesignationCode) Designation,convert(varchar,(select top 1 JDate from Operator where Oper_Code=" & "S.Oper_Code),103) JoinDate,Basic,PFDEDUCT PF,NETAMT Total,UpDated,UpTime,Oper_Code From SalaryMaster S where isnull(de,'')<>'" & "XX" & "' "
            ' Yes lists every operator who is neither deleted nor retired; No lists only the
            ' operator on Msf's current row.
            If MsgBox("All Staff ", MsgBoxStyle.Question + vbYesNo + vbDefaultButton2, "R.Prakash") = vbYes Then
                StrSql = StrSql & " and Oper_Code in(Select Oper_Code from Operator where isnull(de,'')<>'Y'  and isnull(Retd,'')<>'Y' ) "
            Else
                StrSql = StrSql & " and oper_code=" & Val(Msf.Item(Msf.Row, "Oper_Code") & "") & " "
            End If
            ' The ordering groups each staff member's rows together in date and update order.
            StrSql = StrSql & "  order by StaffName,Oper_Code,FromDate,UpDated,UpTime"
            Con.ConnectionString = MainStr : Con.Open()
            Dim Da As SqlDataAdapter, Ds As DataSet
            ' The table name carries Node_Id, and the same name is used below to bind the grid.
            Da = New SqlDataAdapter(StrSql, Con) : Ds = New DataSet : Da.Fill(Ds, "SKSALREP1" & Node_Id) : Con.Close()
            With MsfSalView
                .Width = 996 : .Height = 550
                .Visible = True
                .DataSource = Nothing : .DataSource = Ds.Tables("SKSALREP1" & Node_Id)
                .Cols(0).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                ' Columns 9 to 11 of the bound grid are hidden from view.
                .Cols.Item(0).Width = 50 : .Cols.Item(1).Width = 125 : .Cols.Item(2).Width = 125 : .Cols.Item(3).Width = 200 : .Cols.Item(4).Width = 125 : .Cols.Item(5).Width = 85 : .Cols.Item(6).Width = 100 : .Cols.Item(7).Width = 60 : .Cols.Item(8).Width = 100 : .Cols(9).Visible = False : .Cols(10).Visible = False : .Cols(11).Visible = False
                Dim i As Integer
                For i = 0 To .Rows.Count - 1
                    ' Row 0 is labelled Sno and each data row is numbered 1, 2, 3 and so on in
                    ' column 0.
                    If i = 0 Then .Item(i, 0) = "Sno" Else .Item(i, 0) = i
                Next
                .Focus()
            End With
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' BackColorSK with 1 marks the focused combo; the Leave handler passes 0 to reset it.
    ''' </summary>
    Private Sub CboBranch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Enter
        BackColorSK(sender, 1)
    End Sub

    Private Sub CboBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        If e.KeyCode = Keys.Enter Then Exit Sub
        ' F1 fills the list with active branches. When the DEFAULTBRANCHCODE parameter is 0, the
        ' list is alphabetical; otherwise that branch comes first (Rno 1) and the rest follow (Rno
        ' 2). Sending F4 then drops the list open.
        If e.KeyCode = Keys.F1 Then
            CboBranch = FillComboBox(CboBranch, IIf(Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) = 0, "select Branch Name,BranchCode Code from Branch where isnull(active,'')<>'N' order by Branch", "select Branch Name,BranchCode Code,1 Rno from Branch where isnull(active,'')<>'N' and branchcode in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") union select Branch Name,BranchCode Code,2 Rno from Branch where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") order by rno"), MainCon, "ALL") : SendKeys.Send("{F4}") : Exit Sub
        End If
    End Sub

    Private Sub CboBranch_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Leave
        BackColorSK(sender, 0)
    End Sub

    Private Sub CboBranch_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboBranch.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' The shift combo gets the same focus colouring as the branch combo.
    ''' </summary>
    Private Sub CboShift_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboShift.Enter
        BackColorSK(sender, 1)
    End Sub
End Class
