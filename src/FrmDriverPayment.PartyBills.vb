' When Enter is pressed in the party combo, this handler reads a numeric party code from its text
' and loads that party's open bills in two passes. The first pass groups Outstanding rows into
' grid rows by bill, against-code and project, and the second pass writes those rows to the
' per-node table OutStandPay plus Node_Id. The handler then reads back the rows that still carry
' an amount and rebuilds the grid from them before filling the project combo and the address list.
' StrAgainstCode, StrProjectCode, Node_Id and TranCon are form-level state shared by both passes.
' F1 refills the party combo instead.
Imports System.Data.SqlClient
Partial Public Class FrmDriverPayment
    Inherits System.Windows.Forms.Form

    Private Sub CmbParty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbParty.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The party code is whatever follows the first backtick, read with Val, so "ABC `125"
            ' gives 125; with no backtick InStr returns 0 and the whole text is parsed, and a
            ' non-numeric or zero code counts as invalid.
            If Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) = 0 Then
                MsgBox("Party Name Invalid")
                CmbParty.Focus()
            Else
                Dim cmdtext As String
                Dim DaA As SqlDataAdapter
                Dim DsA As DataSet
                Dim RtDate As Date

                ' The totals are built up by adding to Val of the existing text, so they must
                ' start empty.
                TxtTotCr.Text = ""
                TxtTotDr.Text = ""
                TxtTotBal.Text = ""
                ' The summary grid lists the ten latest issue ('I') rows for the party, newest
                ' first, with dates in SQL style 103 (dd/mm/yyyy); rows with de = 'Y' are excluded
                ' here and in every later query.
                cmdtext = "Select top 10 convert(varchar, Rdate, 103) R_Date,Amount from Outstanding Where isnull(de,'')<>'Y' and CusCode=" & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) & " and RecIss='I' Order by RDate desc"
                Dim TCon As New SqlConnection
                TCon.ConnectionString = TranStr
                ' This connection is separate from TranCon and is disposed right after Fill,
                ' because the DataSet keeps its rows once filled.
                TCon.Open()
                DaA = New SqlDataAdapter(cmdtext, TCon)
                DsA = New DataSet
                DaA.Fill(DsA, "SKOutStandVi" & Node_Id)
                TCon.Dispose()

                With MSf1
                    .Visible = True
                    ' The grid's DataSource is cleared before it is bound to the newly filled
                    ' table.
                    .DataSource = Nothing
                    .DataSource = DsA.Tables("SKOutStandVi" & Node_Id)
                    .Refresh()
                End With

                ' The innermost query finds the party's bills that have a DRI-flagged row, the
                ' middle one keeps those whose receipts minus issues are nonzero, and the outer
                ' one returns every row of those bills with a non-empty BillNo, sorted so that
                ' rows sharing a bill and against-code arrive together.
                cmdtext = "Select * from Outstanding Where isnull(de,'')<>'Y' and CusCode=" & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) & " and Billno in(Select distinct Billno from outstanding where isnull(de,'')<>'Y' and CusCode=" & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) & " and Billno in(select distinct BillNo from OutStanding where isnull(de,'')<>'Y'  and isnull(flag,'')='DRI' and CusCode=" & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) & ") group by billno having sum(case when reciss='R' then amount else -amount end)<>0) and isnull(Billno,'')<>'' Order by  BillNo,Againstcuscode,Rdate"
                Dim DrOutStanding As SqlDataReader = SKDATA(cmdtext, TranCon)

                With Msf
                    .Clear()
                    ' Only the header row is kept; columns 7 to 9 hold BillNo, AgainstCusCode and
                    ' ProjectCode at zero width, and later passes use them as hidden keys.
                    .Rows.Count = 1
                    .Cols.Count = 10
                    .Row = .Rows.Count - 1
                    .Item(.Row, 0) = "RDate"
                    .Item(.Row, 1) = "InvNo"
                    .Item(.Row, 2) = "Days"
                    .Item(.Row, 3) = "Payment"
                    .Item(.Row, 4) = "Receipt"
                    .Item(.Row, 5) = "Balance"
                    .Item(.Row, 6) = "Credit"
                    .Item(.Row, 7) = "BillNo"
                    .Item(.Row, 8) = "AgainstCusCode"
                    .Item(.Row, 9) = "ProjectCode"
                    .Cols(7).Width = 0
                    .Cols(8).Width = 0
                    .Width = 750
                    .Cols(1).Width = 100
                    .Cols(2).Width = 50
                    .Cols(7).Width = 0
                    .Cols(9).Width = 0
                    .Refresh()
                End With
                ' These three values hold the key of the grid row being filled; since every BillNo
                ' from the query is non-empty, the first record always opens a new row.
                Dim Gridbillno As String = ""
                StrAgainstCode = 0
                StrProjectCode = 0

                While DrOutStanding.Read
                    ' A new grid row starts whenever the bill number (ignoring case and spaces),
                    ' the against-code or the project code differs from the previous record.
                    If (UCase(Trim(Gridbillno)) <> UCase(Trim(DrOutStanding.Item("billno") & ""))) Or Val(StrAgainstCode) <> Val(Trim(DrOutStanding.Item("AgainstCusCode") & "")) Or Val(StrProjectCode) <> Val(DrOutStanding.Item("ProjectCode") & "") Then
                        ' RtDate keeps the date of the group's first record, the earliest one
                        ' given the RDate sort, and is used as the start date for Days.
                        RtDate = Format(DrOutStanding.Item("Rdate"), "dd/MMM/yyyy")
                        With Msf
                            .Rows.Count = .Rows.Count + 1
                            .Row = .Rows.Count - 1
                            RtDate = Format(DrOutStanding.Item("Rdate"), "dd/MMM/yyyy")
                            Gridbillno = DrOutStanding.Item("billno") & ""
                            .Item(.Row, 0) = Format(DrOutStanding.Item("RDate"), "dd/MMM/yyyy")
                            .Item(.Row, 7) = DrOutStanding.Item("BillNo") & ""
                            .Item(.Row, 8) = Val(DrOutStanding.Item("AgainstCuscode") & "")
                            .Item(.Row, 9) = Val(DrOutStanding.Item("Projectcode") & "")
                            ' InvNo falls back to RecIssNo when InvoiceNo is blank.
                            .Item(.Row, 1) = IIf(Trim(DrOutStanding.Item("InvoiceNo") & "") = "", Trim(DrOutStanding.Item("RecIssNo") & ""), Trim(DrOutStanding.Item("InvoiceNo") & ""))
                            StrAgainstCode = Val(Trim(DrOutStanding.Item("againstcuscode") & ""))
                            StrProjectCode = Val(Trim(DrOutStanding.Item("Projectcode") & ""))
                        End With
                    End If
                    ' 'R' rows add to Receipt (column 4) and to the credit total, and all other
                    ' rows add to Payment (column 3) and to the debit total.
                    If UCase(Trim(DrOutStanding.Item("RecIss") & "")) = "R" Then
                        Msf.Item(Msf.Row, 4) = Format(Val(Msf.Item(Msf.Row, 4)) + Val(DrOutStanding.Item("Amount") & ""), "0.00")
                        TxtTotCr.Text = Format(Val(TxtTotCr.Text) + Val(DrOutStanding.Item("Amount") & ""), "0.00")
                    Else
                        Msf.Item(Msf.Row, 3) = Format(Val(Msf.Item(Msf.Row, 3)) + Val(DrOutStanding.Item("Amount") & ""), "0.00")
                        TxtTotDr.Text = Format(Val(TxtTotDr.Text) + Val(DrOutStanding.Item("Amount") & ""), "0.00")
                    End If
                    ' Balance is Receipt minus Payment and is recomputed after each record; for
                    ' example, an issue of 1000 and a receipt of 400 give 1000.00, 400.00 and
                    ' -600.00.
                    Msf.Item(Msf.Row, 5) = Format(Val(Msf.Item(Msf.Row, 4)) - Val(Msf.Item(Msf.Row, 3)), "0.00")
                    ' Days counts from the group's first date to the transaction date picker, so 1
                    ' Jan to 11 Jan gives 10.
                    Msf.Item(Msf.Row, 2) = DateDiff(DateInterval.Day, RtDate, DtpTranDate.Value)
                End While
                TxtTotBal.Text = Format(Val(TxtTotCr.Text) - Val(TxtTotDr.Text), "0.00")
                Dim SKSTR As String
                ' SKCLEAR is called on the per-node table name before SKCREATE recreates it, so
                ' each Enter writes into a fresh table; CusName, Cell, Address and CusCode are not
                ' filled by this code.
                SKCLEAR("OutStandPay" + Trim(Node_Id), TranCon)
                SKCREATE("Create Table OutStandPay" & Trim(Node_Id) & "(Rno int identity(1,1),RDate smalldatetime,BillNo varchar(30),InvoiceNo varchar(30),CusName varchar(50),Cell Varchar(50),Address varchar(500),CusCode Decimal(20,5),Credit Decimal(15,2),Debit Decimal(15,2),Balance Decimal(15,2),Days int,AgainstCusCode decimal(20,5),ProjectCode int)", TranCon)
                With Msf
                    Dim i As Long
                    Dim SkCommaS As String
                    Dim SkCommaV As String
                    ' The loop starts at 1 to skip the header row.
                    For i = 1 To .Rows.Count - 1
                        .Row = i
                        SkCommaS = "RDate,"
                        ' RDate is inserted as text in the grid's dd/MMM/yyyy form.
                        SkCommaV = "'" & Trim(.Item(.Row, 0)) & "',"
                        SkCommaS = SkCommaS & "BillNo,"
                        ' Single quotes in text values are doubled so that they can sit inside the
                        ' SQL literals.
                        SkCommaV = SkCommaV & "'" & Replace(Trim(.Item(.Row, 7)), "'", "''") & "',"
                        SkCommaS = SkCommaS & "AgainstCusCode,"
                        SkCommaV = SkCommaV & Val(.Item(.Row, 8)) & ","
                        SkCommaS = SkCommaS & "ProjectCode,"
                        SkCommaV = SkCommaV & Val(.Item(.Row, 9)) & ","
                        SkCommaS = SkCommaS & "InvoiceNo,"
                        SkCommaV = SkCommaV & "'" & Replace(Trim(.Item(.Row, 1)), "'", "''") & "',"
                        SkCommaS = SkCommaS & "Credit,"
                        ' Grid Payment is stored as Credit and Receipt as Debit, so Balance (Debit
                        ' minus Credit) keeps the grid's sign; the reload maps them back the same
                        ' way.
                        SkCommaV = SkCommaV & Format(Val(.Item(.Row, 3)), "0.00") & ","
                        SkCommaS = SkCommaS & "Debit,"
                        SkCommaV = SkCommaV & Format(Val(.Item(.Row, 4)), "0.00") & ","
                        SkCommaS = SkCommaS & "Balance,"
                        SkCommaV = SkCommaV & Format(Val(.Item(.Row, 4)) - Val(.Item(.Row, 3)), "0.00") & ","
                        SkCommaS = SkCommaS & "Days"
                        SkCommaV = SkCommaV & Val(Trim(.Item(.Row, 2))) & ""

                        SKSTR = "Insert into OutStandPay" & Trim(Node_Id) & "(" & SkCommaS & ") values (" & SkCommaV & ")"
                        ' If one insert fails, the handler stops and leaves the table holding only
                        ' the rows already written, and nothing below runs.
                        If Not SKCREATE(SKSTR, TranCon) Then
                            MsgBox("Error Occured Kindly Retry")
                            Exit Sub
                        End If
                    Next
                End With

                ' The totals are cleared because the second pass recomputes them from the stored
                ' rows.
                TxtTotCr.Text = ""
                TxtTotDr.Text = ""
                TxtTotBal.Text = ""

                ' Only rows with a nonzero credit-debit difference or a nonzero balance come back,
                ' ordered by date first, so the rebuilt grid is chronological.
                SKSTR = "Select * from OutstandPay" & Trim(Node_Id) & "  where (isnull(credit,0)-isnull(debit,0)<>0 or isnull(Balance,0)<>0)  Order by  RDate,BillNo,Againstcuscode"
                DrOutStanding = SKDATA(SKSTR, TranCon)

                With Msf
                    .Clear()
                    .Rows.Count = 1
                    .Cols.Count = 10
                    .Row = .Rows.Count - 1
                    .Item(.Row, 0) = "RDate"
                    .Item(.Row, 1) = "InvNo"
                    .Item(.Row, 3) = "Payment"
                    .Item(.Row, 4) = "Receipt"
                    .Item(.Row, 5) = "Balance"
                    .Item(.Row, 2) = "Days"
                    .Item(.Row, 6) = "Credit"
                    .Item(.Row, 7) = "BillNo"
                    .Item(.Row, 8) = "AgainstCusCode"
                    .Item(.Row, 9) = "ProjectCode"
                    .Cols(7).Width = 0
                    .Cols(8).Width = 0
                    .Cols(9).Width = 0
                    Gridbillno = ""
                    StrAgainstCode = 0
                    StrProjectCode = 0
                    While DrOutStanding.Read
                        ' The grouping matches the first pass and relies on the same bill,
                        ' against-code and project key.
                        If (UCase(Trim(Gridbillno)) <> UCase(Trim(DrOutStanding.Item("billno") & ""))) Or Val(StrAgainstCode) <> Val(Trim(DrOutStanding.Item("AgainstCusCode") & "")) Or Val(StrProjectCode) <> Val(DrOutStanding.Item("ProjectCode") & "") Then
                            RtDate = Format(DrOutStanding.Item("Rdate"), "dd/MMM/yyyy")
                            With Msf
                                .Rows.Count = .Rows.Count + 1
                                .Row = .Rows.Count - 1
                                RtDate = Format(DrOutStanding.Item("Rdate"), "dd/MMM/yyyy")
                                Gridbillno = DrOutStanding.Item("billno") & ""
                                .Item(.Row, 0) = Format(DrOutStanding.Item("RDate"), "dd/MMM/yyyy")
                                .Item(.Row, 7) = DrOutStanding.Item("BillNo") & ""
                                .Item(.Row, 8) = Val(DrOutStanding.Item("AgainstCuscode") & "")
                                .Item(.Row, 9) = Val(DrOutStanding.Item("Projectcode") & "")
                                ' InvoiceNo is taken as stored, since it already holds the
                                ' RecIssNo fallback from the first pass.
                                .Item(.Row, 1) = Trim(DrOutStanding.Item("InvoiceNo") & "")
                                StrAgainstCode = Val(Trim(DrOutStanding.Item("againstcuscode") & ""))
                                StrProjectCode = Val(Trim(DrOutStanding.Item("Projectcode") & ""))
                            End With
                        End If
                        Msf.Item(Msf.Row, 4) = Format(Val(Msf.Item(Msf.Row, 4)) + Val(DrOutStanding.Item("Debit") & ""), "0.00")
                        TxtTotCr.Text = Format(Val(TxtTotCr.Text) + Val(DrOutStanding.Item("Debit") & ""), "0.00")
                        Msf.Item(Msf.Row, 3) = Format(Val(Msf.Item(Msf.Row, 3)) + Val(DrOutStanding.Item("Credit") & ""), "0.00")
                        TxtTotDr.Text = Format(Val(TxtTotDr.Text) + Val(DrOutStanding.Item("Credit") & ""), "0.00")
                        Msf.Item(Msf.Row, 5) = Format(Val(Msf.Item(Msf.Row, 4)) - Val(Msf.Item(Msf.Row, 3)), "0.00")
                        ' Zero cells are blanked for display; Val of an empty cell is 0, so a
                        ' later record added to the same row still sums correctly.
                        If Val(Msf.Item(Msf.Row, 3)) = 0 Then
                            Msf.Item(Msf.Row, 3) = ""
                        End If
                        If Val(Msf.Item(Msf.Row, 4)) = 0 Then
                            Msf.Item(Msf.Row, 4) = ""
                        End If
                        If Val(Msf.Item(Msf.Row, 5)) = 0 Then
                            Msf.Item(Msf.Row, 5) = ""
                        End If
                        ' Days is read from the stored value rather than recalculated.
                        Msf.Item(Msf.Row, 2) = Val(DrOutStanding.Item("Days") & "")
                        Msf.TopRow = 1
                    End While
                    TxtTotBal.Text = Format(Val(TxtTotCr.Text) - Val(TxtTotDr.Text), "0.00")
                End With
                ' The project combo is filled only with project code 9, and its first item is
                ' selected if there is one.
                cboProject = conset.FillComboBox(cboProject, "select ProjectName Name,ProjectCode Code from Project  where projectCode=9", conset.MainCon, "")
                If cboProject.Items.Count > 0 Then cboProject.Text = cboProject.Items(0) Else MsgBox("Project Name Empty")
                With LstName
                    .Items.Clear()
                    .Clear()
                    Dim DrCusList As SqlDataReader
                    ' The customer record is read from the main connection using the same parsed
                    ' party code.
                    DrCusList = conset.SKDATA("select * from Customer where cuscode=" & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))), conset.MainCon)
                    Dim StrIcn As String
                    R = 0
                    Do While DrCusList.Read
                        ' Each customer row clears the list and sets a single column headed by the
                        ' name, so only the last row read stays visible.
                        .Clear()
                        ' Each non-blank contact field is added as its own line in a fixed order.
                        .Columns.Add(IIf(DrCusList.Item("cusname") & "" = "", "", DrCusList.Item("cusname")), 500, HorizontalAlignment.Left)
                        StrIcn = ""
                        StrIcn = IIf(DrCusList.Item("sof") & "" = "", "", DrCusList.Item("sof"))
                        If Trim(StrIcn) <> "" Then .Items.Add(Trim(StrIcn))
                        StrIcn = ""
                        StrIcn = IIf(DrCusList.Item("cof") & "" = "", "", DrCusList.Item("cof"))
                        If Trim(StrIcn) <> "" Then .Items.Add(Trim(StrIcn))
                        StrIcn = ""
                        StrIcn = IIf(DrCusList.Item("doorno") & "" = "", "", DrCusList.Item("doorno"))
                        If Trim(StrIcn) <> "" Then .Items.Add(Trim(StrIcn))
                        StrIcn = ""
                        StrIcn = IIf(DrCusList.Item("add1") & "" = "", "", DrCusList.Item("add1"))
                        If Trim(StrIcn) <> "" Then .Items.Add(Trim(StrIcn))
                        StrIcn = ""
                        StrIcn = IIf(DrCusList.Item("add2") & "" = "", "", DrCusList.Item("add2"))
                        If Trim(StrIcn) <> "" Then .Items.Add(Trim(StrIcn))
                        StrIcn = ""
                        StrIcn = IIf(DrCusList.Item("add3") & "" = "", "", DrCusList.Item("add3"))
                        If Trim(StrIcn) <> "" Then .Items.Add(Trim(StrIcn))
                        StrIcn = ""
                        StrIcn = IIf(DrCusList.Item("area") & "" = "", "", DrCusList.Item("area"))
                        If Trim(StrIcn) <> "" Then .Items.Add(Trim(StrIcn))
                        StrIcn = ""
                        ' City and pincode are joined by three spaces; when both are blank the
                        ' text trims to empty and is skipped.
                        StrIcn = IIf(DrCusList.Item("city") & "" = "", "", DrCusList.Item("city")) & "   " & IIf(DrCusList.Item("pincode") & "" = "", "", DrCusList.Item("pincode"))
                        If Trim(StrIcn) <> "" Then .Items.Add(Trim(StrIcn))
                        StrIcn = ""
                        StrIcn = IIf(DrCusList.Item("phone") & "" = "", "", DrCusList.Item("phone"))
                        If Trim(StrIcn) <> "" Then .Items.Add(Trim(StrIcn))
                        StrIcn = ""
                        StrIcn = IIf(DrCusList.Item("cell") & "" = "", "", DrCusList.Item("cell"))
                        If Trim(StrIcn) <> "" Then .Items.Add(Trim(StrIcn))
                        R = R + 1
                    Loop
                    ' A zero count only shows a message, and the grids filled above are left in
                    ' place.
                    If R = 0 Then MsgBox("Party Name Invalid")
                    DrCusList.Close()
                End With
                ' After loading, the cursor is placed on the first data row in the Credit column
                ' (6), which no pass fills.
                ViewState = True
                Msf.Row = 1
                Msf.Col = 6
                Msf.Focus()
            End If
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 reloads the combo with Operator names whose cuscode has at least one DRI bill in
            ' the TRANDB outstanding table where receipts exceed issues, sorted by name.
            CmbParty = FillComboBox1(CmbParty, "select OperName Name,cuscode Code from Operator where cuscode in(Select distinct CusCode from " & TRANDB & ".Dbo.outstanding where isnull(flag,'')='DRI' and isnull(de,'')<>'Y'  group by BillNo,CusCode having  sum(case when reciss='R' then Amount else -Amount End)>0) Order by Name", MainCon, "", 1)
        End If
    End Sub
End Class
