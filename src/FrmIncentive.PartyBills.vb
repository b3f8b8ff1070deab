' Loads a party's open incentive bills and contact details when the user presses Enter in
' CmbParty, and refills or bulk-processes the party list on F1 or F3. The Enter branch reads the
' numeric party code after the backtick in the combo text. It then puts StaffCommission rows for
' bills that do not net to zero into one Msf row per bill, with running totals, and lists that
' party's Customer fields in LstName. F3 refills CmbParty with operator-linked customers and runs
' each entry through this same handler before calling SAVE with BulkUpdate raised. F1 only refills
' the combo, with the query chosen by compcode or CboCategory. Leaving the combo calls
' BackColorSk.
Partial Public Class FrmIncentive
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' These three totals are rebuilt on each Enter load: Dr sums non-'R' amounts, Cr sums 'R'
    ''' amounts, and Bal is Cr minus Dr.
    ''' </summary>
    Friend WithEvents TxtTotDr As System.Windows.Forms.TextBox
    Friend WithEvents TxtTotBal As System.Windows.Forms.TextBox
    Friend WithEvents TxtTotCr As System.Windows.Forms.TextBox

    ''' <summary>
    ''' The F3 loop calls this handler directly with E1 for every listed party, so whichever branch
    ''' E1's key selects runs once per party.
    ''' </summary>
    Private Sub CmbParty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbParty.KeyDown
        Dim BILL As String
        Dim FirstDate As Date
        If e.KeyCode = Keys.Enter Then
            ' The code is taken from the text after the first backtick, e.g. "RAVI `12" gives 12.
            ' With no backtick, InStr returns 0, Mid starts at 1, and Val("RAVI") is 0, so the
            ' entry is rejected.
            If Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) = 0 Then
                MsgBox("Party Name Invalid") : CmbParty.Focus() : Exit Sub
            End If
            ' Blanking the totals lets the Val calls below start each accumulation from 0.
            TxtTotCr.Text = ""
            TxtTotDr.Text = ""
            TxtTotBal.Text = ""
            Dim DR As SqlClient.SqlDataReader
            Dim CMD As String
            ' The subquery keeps only bills whose receipts minus other amounts are nonzero, and
            ' blank bill numbers are dropped. Ordering by BillNo then RDate keeps each bill's rows
            ' together, which the grouping below depends on.
            CMD = "Select * from StaffCommission Where  EntryPoint='INCENTIVE TRANS' and isnull(de,'')<>'Y' and CusCode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & " and Billno in(Select distinct Billno from StaffCommission where  EntryPoint='INCENTIVE TRANS' and isnull(de,'')<>'Y'  and CusCode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & " group by billno having sum(case when reciss='R' then amount else -amount end)<>0) and isnull(Billno,'')<>'' Order by  BillNo,RDate"
            DR = SkDATA(CMD, TranCon)
            With Msf
                .Clear()
                .Rows.Count = 1
                ' Row 0 is the header. Column 7 keeps BillNo but is hidden by its zero width.
                .Cols.Count = 8
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = "RDate"
                .Item(.Row, 1) = "InvNo"
                .Item(.Row, 3) = "Payment"
                .Item(.Row, 4) = "Receipt"
                .Item(.Row, 5) = "Balance"
                .Item(.Row, 2) = "Days"
                .Item(.Row, 6) = "Credit"
                .Item(.Row, 7) = "BillNo"
                .Cols(7).Width = 0
                BILL = ""
                While DR.Read
                    ' A new grid row starts only when the bill number changes, compared trimmed
                    ' and case-insensitively. If one bill's rows were not consecutive, it would
                    ' get two rows.
                    If UCase(Trim(BILL)) <> UCase(Trim(DR("billno") & "")) Then
                        FirstDate = Format(DR("Rdate"), "dd/MMM/yyyy")
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        ' FirstDate keeps the first, and so earliest, RDate of the bill. Days is counted
                        ' from it to DtpTranDate, e.g. 01/Mar to 31/Mar gives 30.
                        FirstDate = Format(DR("Rdate"), "dd/MMM/yyyy")
                        BILL = DR("billno") & ""
                        .Item(.Row, 0) = Format(DR("RDate"), "dd/MMM/yyyy")
                        .Item(.Row, 7) = DR("BillNo") & ""
                        .Item(.Row, 1) = DR("RecIssNo") & ""
                    End If
                    ' 'R' rows go to Receipt and the credit total. Any other RecIss value,
                    ' including blank, goes to Payment and the debit total.
                    If Trim(UCase(DR("RecIss") & "")) = "R" Then
                        .Item(.Row, 4) = Format(Val(.Item(.Row, 4)) + Val(DR("Amount") & ""), "0.00")
                        TxtTotCr.Text = Format(Val(TxtTotCr.Text) + Val(DR("Amount") & ""), "0.00")
                    Else
                        .Item(.Row, 3) = Format(Val(.Item(.Row, 3)) + Val(DR("Amount") & ""), "0.00")
                        TxtTotDr.Text = Format(Val(TxtTotDr.Text) + Val(DR("Amount") & ""), "0.00")
                    End If
                    ' Balance is recomputed after every row, so the last row of a bill leaves its
                    ' net. For example, receipt 500 and payment 200 gives 300.00.
                    .Item(.Row, 5) = Format(Val(.Item(.Row, 4)) - Val(.Item(.Row, 3)), "0.00")
                    ' FirstDate is fixed for the whole bill, so every row of the bill writes the
                    ' same Days value.
                    .Item(.Row, 2) = DateDiff(DateInterval.Day, FirstDate, DtpTranDate.Value)
                End While
                ' This is the grand balance over all listed bills, credit minus debit.
                TxtTotBal.Text = Format(Val(TxtTotCr.Text) - Val(TxtTotDr.Text), "0.00")
                DR.Close()
            End With

            With LstName
                .Items.Clear()
                .Clear()
                ' The Customer lookup uses the same parsed party code as the bill query.
                DR = SkDATA("select * from Customer where cuscode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & "", MainCon)
                ' R counts matching customer rows. Zero means the code has no Customer record,
                ' even if bills were shown.
                R = 0
                While DR.Read
                    ' ListView.Clear removes both the columns and the items. If several rows
                    ' matched, only the last row's details remain.
                    .Clear()
                    ' The customer name becomes the single column header, and each non-empty
                    ' contact field below becomes one item line.
                    .Columns.Add(IIf(DR("cusname") & "" = "", "", DR("cusname")), 500, HorizontalAlignment.Left)
                    CMD = ""
                    CMD = IIf(DR("sof") & "" = "", "", DR("sof"))
                    If Trim(CMD) <> "" Then .Items.Add(Trim(CMD))
                    CMD = ""
                    CMD = IIf(DR("cof") & "" = "", "", DR("cof"))
                    If Trim(CMD) <> "" Then .Items.Add(Trim(CMD))
                    CMD = ""
                    CMD = IIf(DR("doorno") & "" = "", "", DR("doorno"))
                    If Trim(CMD) <> "" Then .Items.Add(Trim(CMD))
                    CMD = ""
                    CMD = IIf(DR("add1") & "" = "", "", DR("add1"))
                    If Trim(CMD) <> "" Then .Items.Add(Trim(CMD))
                    CMD = ""
                    CMD = IIf(DR("add2") & "" = "", "", DR("add2"))
                    If Trim(CMD) <> "" Then .Items.Add(Trim(CMD))
                    CMD = ""
                    CMD = IIf(DR("add3") & "" = "", "", DR("add3"))
                    If Trim(CMD) <> "" Then .Items.Add(Trim(CMD))
                    CMD = ""
                    CMD = IIf(DR("area") & "" = "", "", DR("area"))
                    If Trim(CMD) <> "" Then .Items.Add(Trim(CMD))
                    CMD = ""
                    ' City and pincode share one line, three spaces apart. If both are empty, the
                    ' trimmed result is empty and the line is skipped.
                    CMD = IIf(DR("city") & "" = "", "", DR("city")) & "   " & IIf(DR("pincode") & "" = "", "", DR("pincode"))
                    If Trim(CMD) <> "" Then .Items.Add(Trim(CMD))
                    CMD = ""
                    CMD = IIf(DR("phone") & "" = "", "", DR("phone"))
                    If Trim(CMD) <> "" Then .Items.Add(Trim(CMD))
                    CMD = ""
                    CMD = IIf(DR("cell") & "" = "", "", DR("cell"))
                    If Trim(CMD) <> "" Then .Items.Add(Trim(CMD))
                    R = R + 1
                End While
                If R = 0 Then MsgBox("Party Name Invalid")
                DR.Close()
            End With
            TxtAmount.Focus()
        ElseIf e.KeyCode = Keys.F3 Then
            ' The No button is the default, so pressing Enter at this prompt cancels the bulk run.
            If MsgBox("Are You Confirm UpDate Incentive Bulk", MsgBoxStyle.Critical + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "R.Kannan") = MsgBoxResult.Yes Then
                Dim INCAMT As Double
                Dim CMD As String = ""
                INCAMT = 0
                ' Cancelling the input box or typing text gives Val of 0, which the check below
                ' rejects.
                INCAMT = Val(InputBox("Enter then Incentive Amount"))
                If Val(INCAMT) = 0 Then
                    MsgBox("Invalid Incentive Amount")
                    Exit Sub
                End If
                ' The filter excludes retired staff unless the checkbox is ticked. It adds a
                ' department condition only when a code greater than 0 follows the backtick.
                If ChkRetdStaff.Checked = False Then
                    CMD = " and isnull(Retd,'')<>'Y' "
                End If
                If Val(Trim(Mid(CboDepartment.Text, InStr(Trim(CboDepartment.Text), "`") + 1))) > 0 Then
                    CMD = CMD & " and DepartmentCode=" & Val(Mid(Trim(CboDepartment.Text), InStr(Trim(CboDepartment.Text), "`") + 1)) & " "
                End If
                CmbParty = FillComboBox1(CmbParty, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y' and CUSCODE IN(SELECT CUSCODE FROM OPERATOR WHERE ISNULL(DE,'')<>'Y' " & CMD & ") Order by CusName", MainCon, "", 1)
                With CmbParty
                    ' Each item is loaded through the Enter path, then given the same amount and
                    ' the remark "Bulk UpDate" before SAVE.
                    For I As Integer = 0 To .Items.Count - 1
                        CmbParty.Text = CmbParty.Items.Item(I)
                        CmbParty_KeyDown(CmbParty, E1)
                        TxtAmount.Text = INCAMT
                        TxtRemarks.Text = "Bulk UpDate"
                        ' BulkUpdate stays True across all iterations and is cleared only after
                        ' the loop ends.
                        BulkUpdate = True
                        SAVE()
                    Next
                End With
                BulkUpdate = False
            End If
        ElseIf e.KeyCode = Keys.F1 Then
            ' CMD may be left unset here. VB string concatenation treats Nothing as empty, so the
            ' query still forms.
            Dim CMD As String
            If ChkRetdStaff.Checked = False Then
                CMD = " and isnull(Retd,'')<>'Y' "
            End If
            If Val(Trim(Mid(CboDepartment.Text, InStr(Trim(CboDepartment.Text), "`") + 1))) > 0 Then
                CMD = CMD & " and DepartmentCode=" & Val(Mid(Trim(CboDepartment.Text), InStr(Trim(CboDepartment.Text), "`") + 1)) & " "
            End If
            ' The listed company codes get the operator-filtered list built from the retired and
            ' department conditions. All other codes filter by category instead.
            If UCase(Trim(compcode)) = "ANNAI" Or UCase(Trim(compcode)) = "ANNA0" Or _
               UCase(Trim(compcode)) = "HOANN" Or _
               UCase(Trim(compcode)) = "KOVIL" Or _
               UCase(Trim(compcode)) = "SRR34" Or _
               UCase(Trim(compcode)) = "SRRM0" Or _
                UCase(Trim(compcode)) = "SRRD2" Or _
                UCase(Trim(compcode)) = "SRR50" Or _
                UCase(Trim(compcode)) = "SRRA2" Or _
               UCase(Trim(compcode)) = "SRR76" Or _
               UCase(Trim(compcode)) = "SRR55" Or _
               UCase(Trim(compcode)) = "SRR74" Or _
                UCase(Trim(compcode)) = "SRR54" Or _
                UCase(Trim(compcode)) = "KPAYR" Then
                CmbParty = FillComboBox1(CmbParty, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y' and CUSCODE IN(SELECT CUSCODE FROM OPERATOR WHERE ISNULL(DE,'')<>'Y' " & CMD & ") Order by CusName", MainCon, "", 1)
            ElseIf Trim(CboCategory.Text) = "" Or Trim(CboCategory.Text) = "ALL" Then
                CmbParty = FillComboBox1(CmbParty, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y'  Order by CusName", MainCon, "", 1)
            Else
                ' Single quotes in the category are doubled so they stay part of the SQL literal.
                CmbParty = FillComboBox1(CmbParty, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y' and category='" & Replace(Trim(CboCategory.Text), "'", "''") & "' Order by CusName", MainCon, "", 1)
            End If
        End If
    End Sub

    Private Sub CmbParty_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Leave
        ' BackColorSk is passed the combo with 0 when focus leaves it.
        BackColorSk(sender, 0)
    End Sub

End Class
