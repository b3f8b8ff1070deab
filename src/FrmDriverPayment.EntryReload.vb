' Lets the user pick a saved payment entry from DataGrid and act on it by key. Escape hides the
' grid and sets EntMode to 1. Enter rebuilds LstName's columns, runs the Add handler, then loads
' the selected entry's dpurchase rows into the list and sets EntMode to 2. P writes the selected
' entry's keys to Print.txt and then calls RecPrint. EReceiptNo, ERefNo and EYearNo carry the keys
' of the entry loaded by Enter.
Imports System.Data.SqlClient
Partial Public Class FrmDriverPayment
    Inherits System.Windows.Forms.Form

#Region "DECLARATION"

    ''' <summary>
    ''' Keys of the entry loaded by Enter. They are reset before the read and set from the grid only
    ''' inside the read loop, so they stay cleared when no row matches.
    ''' </summary>
    Dim EReceiptNo As Long
    Dim EYearNo As String
    Dim ERefNo As Double


#End Region

    Private Sub DataGrid_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataGrid.KeyDown
        If e.KeyCode = Keys.Escape Then
            EntMode = 1
            DataGrid.Visible = False
        ElseIf e.KeyCode = Keys.D Then
        ElseIf e.KeyCode = Keys.Enter Then

            ' Clear also drops the columns, so they are added again each time. PartyCode has width
            ' 0, so the customer code is kept in each row without being shown.
            With LstName
                .Clear()
                .Columns.Add("Nos", 35, HorizontalAlignment.Right)
                .Columns.Add("Party", 205, HorizontalAlignment.Left)
                .Columns.Add("PartyCode", 0, HorizontalAlignment.Right)
                .Columns.Add("Credit", 105, HorizontalAlignment.Right)
                .Columns.Add("Debit", 105, HorizontalAlignment.Right)
                .Columns.Add("Weight", 85, HorizontalAlignment.Right)
                .Columns.Add("Remarks", 200, HorizontalAlignment.Left)
                .Columns.Add("Rate", 75, HorizontalAlignment.Right)
                .Columns.Add("BillNo", 65, HorizontalAlignment.Right)
                .Columns.Add("BillDate", 105, HorizontalAlignment.Right)
                .Columns.Add("ChequeNo", 105, HorizontalAlignment.Right)
                .Columns.Add("ChequeDate", 105, HorizontalAlignment.Right)
            End With
            ' Runs the Add button's handler before anything is read from the grid, so the date and
            ' rows loaded below are set after it.
            CmdAdd_Click(CmdAdd, E1)

            With DataGrid
                ' This date from REDate is also used in the query below, formatted as dd/MMM/yyyy.
                DtpTranDate.Value = Trim(.Item("REDate", .CurrentRow.Index).Value)
                ' A row matches only when RecIssNo, RefNo, YearControl and Rdate all equal the
                ' selected grid row. Rows whose De is 'Y' are left out, and a null De counts as
                ' not 'Y'. The join supplies the customer name from the Customer table in MAINDB.
                Dim ADORs As SqlDataReader = SKDATA("Select CusName,Amount,RecIss,RecIssNo,RefNo,Weight,Remarks,Rate,BillNo,BillDate,ChqNo,Chqdate,YearControl,D.ProjectCode,Branch,IssBranch,Node_ID,RecIssType,D.De,D.Cuscode from dpurchase d inner join " & MAINDB & ".dbo.Customer C on C.Cuscode=D.Cuscode where RecIssNo=" & Val(.Item("RecIssNo", .CurrentRow.Index).Value) & " and RefNo=" & Val(.Item("RefNo", .CurrentRow.Index).Value) & " and YearControl =" & Val(Trim(.Item("YearControl", .CurrentRow.Index).Value)) & " and Rdate='" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "' and isnull(d.De,'')<>'Y' ", TranCon)
                With LstName
                    EReceiptNo = 0
                    ERefNo = 0
                    EYearNo = 0
                    Do While ADORs.Read
                        EReceiptNo = Val(DataGrid.Item("RecIssNo", DataGrid.CurrentRow.Index).Value)
                        ERefNo = Val(DataGrid.Item("RefNo", DataGrid.CurrentRow.Index).Value)
                        EYearNo = Trim(DataGrid.Item("YearControl", DataGrid.CurrentRow.Index).Value)
                        Dim TmpStr As String
                        ' Nos is a running serial: the first row gets 1, the second 2, and so on.
                        .Items.Add(.Items.Count + 1)
                        .Items(.Items.Count - 1).SubItems.Add(0).Text = ADORs("CusName")
                        .Items(.Items.Count - 1).SubItems.Add(1).Text = ADORs("CusCode")
                        TmpStr = ""
                        If Not IsDBNull(ADORs("Amount")) Then TmpStr = ADORs("Amount")
                        ' RecIss decides the column. For example, Amount 1500 with RecIss "R"
                        ' shows Credit "1500.00" and Debit "0", and any other RecIss puts the
                        ' amount under Debit. A null Amount leaves TmpStr empty, and Val("") gives
                        ' "0.00".
                        If UCase(Trim(ADORs("RecIss").ToString)) = "R" Then
                            .Items(.Items.Count - 1).SubItems.Add(2).Text = Format(Val(TmpStr), "0.00")
                            .Items(.Items.Count - 1).SubItems.Add(3).Text = 0
                        Else
                            .Items(.Items.Count - 1).SubItems.Add(2).Text = 0
                            .Items(.Items.Count - 1).SubItems.Add(3).Text = Format(Val(TmpStr), "0.00")
                        End If
                        TmpStr = ""
                        If Not IsDBNull(ADORs("Weight")) Then TmpStr = ADORs("Weight")
                        ' Weight uses three decimals, so 12.5 shows as "12.500".
                        .Items(.Items.Count - 1).SubItems.Add(4).Text = Format(Val(TmpStr), "0.000")
                        TmpStr = ""
                        If Not IsDBNull(ADORs("Remarks")) Then TmpStr = ADORs("ReMarks")
                        .Items(.Items.Count - 1).SubItems.Add(5).Text = Trim(TmpStr)
                        TmpStr = ""
                        If Not IsDBNull(ADORs("Rate")) Then TmpStr = ADORs("Rate")
                        .Items(.Items.Count - 1).SubItems.Add(6).Text = Format(Val(TmpStr), "0.00")
                        TmpStr = ""
                        If Not IsDBNull(ADORs("BillNo")) Then TmpStr = ADORs("BillNo")
                        ' A bill date is shown only when the bill number is not blank. Otherwise
                        ' both cells are left empty, so every row keeps the same number of
                        ' subitems.
                        If Trim(TmpStr) <> "" Then
                            .Items(.Items.Count - 1).SubItems.Add(7).Text = Trim(TmpStr)
                            TmpStr = ""
                            If Not IsDBNull(ADORs("BillDate")) Then TmpStr = Format(ADORs("BillDate"), "dd/MMM/yyyy")
                            .Items(.Items.Count - 1).SubItems.Add(8).Text = TmpStr
                        Else
                            .Items(.Items.Count - 1).SubItems.Add(7).Text = ""
                            .Items(.Items.Count - 1).SubItems.Add(8).Text = ""
                        End If

                        TmpStr = ""
                        If Not IsDBNull(ADORs("ChqNo")) Then TmpStr = ADORs("ChqNo")
                        ' Cheque number and date follow the same rule as the bill columns.
                        If Trim(TmpStr) <> "" Then
                            .Items(.Items.Count - 1).SubItems.Add(9).Text = Trim(TmpStr)
                            TmpStr = ""
                            If Not IsDBNull(ADORs("ChqDate")) Then TmpStr = Format(ADORs("ChqDate"), "dd/MMM/yyyy")
                            .Items(.Items.Count - 1).SubItems.Add(10).Text = TmpStr
                        Else
                            .Items(.Items.Count - 1).SubItems.Add(9).Text = ""
                            .Items(.Items.Count - 1).SubItems.Add(10).Text = ""
                        End If


                        TmpStr = ""
                        If Not IsDBNull(ADORs("RecIss")) Then TmpStr = ADORs("RecIss")
                        ' R rows are white and all others are DeepSkyBlue, which includes rows
                        ' where RecIss is null.
                        If UCase(Trim(TmpStr)) = "R" Then
                            .Items(.Items.Count - 1).BackColor = Color.White
                        Else
                            .Items(.Items.Count - 1).BackColor = Color.DeepSkyBlue
                        End If

                    Loop
                End With
                ADORs.Close()
                TxtAmount.Text = ""
                DataGrid.Visible = False
                ' calc runs after the list is filled, so it works on the loaded rows.
                calc()
                ' With no rows it returns before EntMode is set to 2, so the mode stays at its
                ' earlier value.
                If LstName.Items.Count < 1 Then
                    MsgBox("No Record Found Or Deleted")
                    Exit Sub
                End If

                EntMode = 2
            End With
        ElseIf e.KeyCode = Keys.P Then
            ' Output mode overwrites Print.txt in SKCurDir on each press of P.
            FileOpen(1, SKCurDir & "\Print.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
            ' Finally closes file 1 even when writing fails. On success, RecPrint runs only after
            ' the file is closed.
            Try
            With DataGrid
                ' The padding lines up the colons: "RefNo" plus 7 spaces, "RecIssNo" plus 4 and
                ' "YearControl" plus 1 each make 12 characters.
                PrintLine(1, "RefNo" & Space(7) & ":" & Val(.Item("RefNo", .CurrentRow.Index).Value))
                PrintLine(1, "RecIssNo" & Space(4) & ":" & Val(.Item("RecIssNo", .CurrentRow.Index).Value))
                PrintLine(1, "BillType" & Space(4) & ":" & "J")
                PrintLine(1, "YearControl" & Space(1) & ":" & Trim(.Item("YearControl", .CurrentRow.Index).Value))
                ' The REDate value is put into DtpTranDate and formatted from there, so printing
                ' also changes the form's date picker.
                DtpTranDate.Value = Trim(.Item("REDate", .CurrentRow.Index).Value)
                PrintLine(1, "BillDate" & Space(4) & ":" & Format(DtpTranDate.Value, "dd/MMM/yyyy"))
            End With
            Finally
                FileClose(1)
            End Try
            RecPrint()
        End If
    End Sub
    ''' <summary>
    ''' This method has no Handles clause, so it runs only when attached with AddHandler. It passes
    ''' CmdView as the sender.
    ''' </summary>
    Private Sub LblView_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        CmdView_Click(CmdView, e)
    End Sub
    Private Sub CboTranNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboTranNo.Enter
        BackColorSk(sender, 1)
    End Sub


End Class
