Imports System.Data.SqlClient
Partial Public Class FrmDriverPayment
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds a text receipt in ISSPrint.txt for the collection entries named in the first five
    ''' lines of Print.txt, then offers to send it to the printer through SKPrint.Bat. Rows with
    ''' RecIss 'R' fill the Credit column, all other rows fill the Debit column, and both columns
    ''' are totalled at the end.
    ''' </summary>
    Private Sub RecPrint()
        Dim RecNo, Total, credit, debit As Double
        Dim RefNo As Double
        Dim I As Integer
        Dim S As SqlDataReader
        Dim Qry, tmp As String
        Dim A, O(10), vyear As String
        Dim TranDate As Date
        Total = 0
        tmp = ""
        vyear = ""
        ' File number 1 reads Print.txt here and is reused to write ISSPrint.txt and SKPrint.Bat,
        ' so each FileClose must run before the next FileOpen.
        FileOpen(1, SKCurDir + "\" + "Print.txt", OpenMode.Input, OpenAccess.Read, , Len(1))
        I = 0
        Do While Not EOF(1)
            I = I + 1
            ap = LineInput(1)
            ' Each of the first five lines is read as "label:value", keeping only the text after
            ' the first colon. A line with no colon is kept whole, and any line after the fifth is
            ' ignored.
            If I = 1 Then
                RefNo = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf I = 2 Then
                RecNo = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf I = 3 Then
                tmp = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf I = 4 Then
                vyear = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf I = 5 Then
                Dim ss As Date
                ss = Mid(ap, InStr(1, ap, ":") + 1)
                ' Formatting to "dd/MMM/yyyy" text and assigning it back to a Date drops the time
                ' of day, so the rdate filter below matches on the calendar day only.
                TranDate = ss.ToString("dd/MMM/yyyy")
            End If
        Loop
        FileClose(1)

        ' Branch, project and customer names are looked up in mainDB for each collection row.
        ' Ordering by RecIss groups the entries by their R/I kind, and rows whose de is 'D' are
        ' left out.
        Qry = "select (select Branch from " & mainDB & ".dbo.Branch where Branchcode=d.branch) BranchName,(select projectName from " & mainDB & ".dbo.project where projectcode=d.projectcode) ProjectName,projectcode,Remarks,Rdate,Cuscode,BillDate,Billno,Amount,RecIss,(select top 1 cusname from " & mainDB & ".dbo.customer where cuscode=d.cuscode) CusNAme from Collection D where refno=" & Val(RefNo) & " and RecIssNo=" & Val(RecNo) & " and yearcontrol='" & Replace(Trim(vyear), "'", "''") & "' and isnull(de,'')<>'D' and rdate='" & TranDate.ToString("dd/MMM/yyyy") & "' order by RecIss"
        S = SKDATA(Qry, TranCon)
        FileOpen(1, SKCurDir + "\" + "ISSPrint.txt", OpenMode.Output, OpenAccess.Write, , Len(1))

        ' Every printed line is wrapped in the same control-code prefix and suffix. The first five
        ' lines print COM, add1, add2, area joined to city, and phone.
        PrintLine(1, Chr(27) + "! " & COM & Chr(27) + "!" & Chr(1))
        PrintLine(1, Chr(27) + "!" & Chr(14) & add1 & Chr(27) + "!" & Chr(1))
        PrintLine(1, Chr(27) + "!" & Chr(14) & add2 & Chr(27) + "!" & Chr(1))
        PrintLine(1, Chr(27) + "!" & Chr(14) & area & city & Chr(27) + "!" & Chr(1))
        PrintLine(1, Chr(27) + "!" & Chr(14) & phone & Chr(27) + "!" & Chr(1))
        PrintLine(1, Chr(27) + "!" & Chr(14) & "----------------------------------------------------------------------" & Chr(27) + "!" & Chr(1))
        ' R is the serial number printed on each detail line. The header block is written only
        ' while R is still 0, that is, just before the first row.
        R = 0
        credit = 0
        debit = 0
        Do While S.Read
            ' The header takes BillDate and BillNo from the first row only. The printed date comes
            ' from DtpTranDate, not from the date read from Print.txt.
            If R = 0 Then
                A = ""
                If Not S("BillDate") Is DBNull.Value Then A = "BillDate : " & Format(S("BillDate"), "dd/MMM/yyyy")
                O(0) = "Date : " & Format(DtpTranDate.Value, "dd/MMM/yyyy")
                O(1) = "   No : " & RecNo
                O(2) = "   " & A
                A = ""
                If Not S("BillNo") Is DBNull.Value Then A = "BillNo : " & S("BillNo")
                O(3) = "   " & A
                PrintLine(1, Chr(27) + "!" & Chr(14) & O(0) & Space(1) & O(1) & Space(10) & O(2) & O(3))
                A = ""
                If Not S("ProjectName") Is DBNull.Value Then A = S("ProjectName")
                O(0) = A
                O(1) = ""
                O(2) = ""
                O(3) = ""
                A = ""
                If Not S("BranchName") Is DBNull.Value Then A = S("BranchName")
                ' The branch name is right-aligned in 40 characters after the project name on the
                ' same line.
                O(3) = RSet(Trim(A), 40)
                PrintLine(1, Chr(27) + "!" & Chr(14) & O(0) & Space(1) & O(1) & Space(1) & O(2) & O(3))
                PrintLine(1, Chr(27) + "!" & Chr(14) & "----------------------------------------------------------------------" & Chr(27) + "!" & Chr(1))
                ' Widths 5, 34, 14 and 14 plus the single spaces between them add up to 70
                ' characters per row.
                O(0) = LSet("SNo", 5)
                O(1) = LSet("Details", 34)
                O(2) = RSet("Credit", 14)
                O(3) = RSet("Debit", 14)
                PrintLine(1, Chr(27) + "!" & Chr(14) & O(0) & Space(1) & O(1) & Space(1) & O(2) & Space(1) & O(3))
                PrintLine(1, Chr(27) + "!" & Chr(14) & "----------------------------------------------------------------------" & Chr(27) + "!" & Chr(1))
            End If
            R = R + 1
            ' LSet pads or cuts the serial number to 5 characters, so the Details column always
            ' starts at the same place.
            O(0) = LSet(R, 5)
            O(1) = Space(34)
            O(2) = Space(14)
            O(3) = Space(14)
            ' Names longer than 34 characters are cut by LSet, which keeps the amount columns
            ' aligned.
            If Not S("CusName") Is DBNull.Value Then O(1) = LSet(S("cusname"), 34)
            A = ""
            If Not S("Amount") Is DBNull.Value Then A = S("Amount")
            If Val(A) <> 0 Then
                If UCase(Trim(S("RecIss"))) = "R" Then
                    O(2) = RSet(Format(Val(A), "0.00"), 14)
                    credit = credit + Val(A)
                Else
                    O(3) = RSet(Format(Val(A), "0.00"), 14)
                    debit = debit + Val(A)
                End If
            End If
            A = ""
            If Not S("Remarks") Is DBNull.Value Then A = S("Remarks")
            PrintLine(1, Chr(27) + "!" & Chr(14) & O(0) & Space(1) & O(1) & Space(1) & O(2) & Space(1) & O(3) & Chr(27) + "!" & Chr(1))
            ' Non-blank remarks print on their own line under the entry.
            If Trim(A) <> "" Then
                PrintLine(1, Chr(27) + "!" & Chr(14) & A & Chr(27) + "!" & Chr(1))
            End If
        Loop
        PrintLine(1, Chr(27) + "!" & Chr(14) & "----------------------------------------------------------------------" & Chr(27) + "!" & Chr(1))
        O(0) = Space(5)
        O(1) = Space(34)
        O(2) = Space(14)
        O(3) = Space(14)
        O(1) = LSet("Total", 34)
        ' A zero total leaves its column blank in the totals line.
        If Val(credit) <> 0 Then O(2) = RSet(Format(Val(credit), "0.00"), 14)
        If Val(debit) <> 0 Then O(3) = RSet(Format(Val(debit), "0.00"), 14)
        A = ""
        PrintLine(1, Chr(27) + "!" & Chr(14) & O(0) & Space(1) & O(1) & Space(1) & O(2) & Space(1) & O(3) & Chr(27) + "!" & Chr(1))
        PrintLine(1, Chr(27) + "!" & Chr(14) & "----------------------------------------------------------------------" & Chr(27) + "!" & Chr(1))
        ' Four blank lines leave room above the signature line.
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, Chr(27) + "!" & Chr(14) & "     Receiver's Signature                      Cashier's Signature    " & Chr(27) + "!" & Chr(1))

        FileClose(1)
        ' The batch file is written only when it does not exist yet, so an existing SKPrint.Bat is
        ' reused as it is. It copies ISSPrint.txt to the Prn device with type.
        If Dir(SKCurDir + "\" + "SKPrint.Bat") = "" Then
            FileOpen(1, SKCurDir + "\" + "SKPrint.Bat", OpenMode.Output, OpenAccess.Write, , Len(1))
            PrintLine(1, "type """ & SKCurDir & "\" + "ISSPrint.txt" & """>Prn")
            PrintLine(1, "Exit")
            FileClose(1)
        End If
        ' Each Yes runs the batch file again and asks again, so one receipt can be printed several
        ' times. No is the default button and ends the loop.
        Do While MsgBox("Do You Want Print", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "J.Prakash") = vbYes
            Shell("""" + SKCurDir + "\" + "SKPrint.Bat""")
        Loop
    End Sub

    Private Sub TxtChqNo_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles TxtChqNo.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' When a cheque number is entered, Enter moves to the cheque date, and resets that date to now
    ''' only while LstName is empty. With no cheque number, Enter goes straight to remarks.
    ''' </summary>
    Private Sub TxtChqNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtChqNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(TxtChqNo.Text) <> "" Then
                If LstName.Items.Count < 1 Then
                    DtpChqdate.Value = Now
                End If
                DtpChqdate.Focus()
            Else
                TxtRemarks.Focus()
            End If
        End If
    End Sub

    Private Sub CboBank_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles CboBank.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboBank_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBank.KeyDown
        ' F1 reloads the bank list from BankMaster, leaving out banks marked inactive and banks
        ' with no account code. Enter moves on to the discount box.
        If e.KeyCode = Keys.F1 Then
            CboBank = FillComboBox1(CboBank, "Select BankName Name,BankAcCode code from BankMaster where isnull(Active,'')<>'N' and isnull(BankAcCode,0)<>0 order by BankName", MainCon, "", 1)
        ElseIf e.KeyCode = Keys.Enter Then
            TxtDiscount.Focus()
        End If
    End Sub

    Private Sub DtpBillDate_KeyDown1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.Enter Then
            TxtChqNo.Focus()
        End If
    End Sub

    Private Sub DtpChqdate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpChqdate.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboBank.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Entering the remarks box selects all of its text, so typing replaces it.
    ''' </summary>
    Private Sub TxtRemarks_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles TxtRemarks.Enter
        BackColorSk(sender, 1)
        TxtRemarks.SelectionStart = 0
        TxtRemarks.SelectionLength = Len(TxtRemarks.Text)
    End Sub

    Private Sub TxtRemarks_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles TxtRemarks.GotFocus

    End Sub

    ''' <summary>
    ''' Enter rebuilds LstAdd as a single entry for the collection mode chosen in CboColl, then
    ''' calls SAVE. Zero-width columns carry the party code, flag and R/I values without showing
    ''' them.
    ''' </summary>
    Private Sub TxtRemarks_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRemarks.KeyDown
        If e.KeyCode = Keys.Enter Then
            With LstAdd
                Dim AcCode As Double
                Dim S As SqlDataReader
                Dim Qry As String
                .Clear()
                .Columns.Add("Nos", 35, HorizontalAlignment.Right)
                .Columns.Add("PartyCode", 0, HorizontalAlignment.Right)
                .Columns.Add("Amount", 105, HorizontalAlignment.Right)
                .Columns.Add("Flag", 0, HorizontalAlignment.Right)
                .Columns.Add("R/I", 0, HorizontalAlignment.Right)
                .Columns.Add("Name", 100, HorizontalAlignment.Left)
                .Columns.Add("Remarks", 300, HorizontalAlignment.Left)
                .Columns.Add("ChqNo", 100, HorizontalAlignment.Left)
                .Columns.Add("ChqDate", 100, HorizontalAlignment.Left)
                ' Each mode takes its account code from paramcontrol.paramlong. A missing or zero
                ' code shows a message, moves focus to TxtBal and returns before SAVE, leaving
                ' LstAdd with only its columns.
                Dim CashAcCode As Double = 0
                If Trim(CboColl.Text) = "CASH" Or Trim(CboColl.Text) = "PETTYCASH" Then
                    Qry = "select * from paramcontrol where paramcode='CASHCODE'"
                    S = SKDATA(Qry, MainCon)
                    If S.Read Then
                        If Not S("paramlong") Is DBNull.Value Then CashAcCode = S("ParamLong")
                    End If
                    If Val(CashAcCode) = 0 Then
                        MsgBox("Please Fill ParamControl Set Cash Account Code")
                        TxtBal.Focus()
                        Exit Sub
                    End If
                    ' The first column holds the row number. The subitems then follow the column
                    ' order: account code, amount, flag, R/I, mode name, remarks, cheque number
                    ' and cheque date. Cash and petty cash entries get flag C and blank cheque
                    ' fields.
                    .Items.Add(.Items.Count + 1)
                    .Items(.Items.Count - 1).SubItems.Add(0).Text = Val(CashAcCode)
                    .Items(.Items.Count - 1).SubItems.Add(1).Text = Val(TxtAmount.Text)
                    .Items(.Items.Count - 1).SubItems.Add(2).Text = "C"
                    .Items(.Items.Count - 1).SubItems.Add(3).Text = "I"
                    .Items(.Items.Count - 1).SubItems.Add(4).Text = Trim(CboColl.Text)
                    .Items(.Items.Count - 1).SubItems.Add(5).Text = Trim(TxtRemarks.Text)
                    .Items(.Items.Count - 1).SubItems.Add(6).Text = ""
                    .Items(.Items.Count - 1).SubItems.Add(7).Text = ""
                ElseIf Trim(CboColl.Text) = "CREDITCARD" Then
                    AcCode = 0
                    Qry = "select * from paramcontrol where paramcode='CREDITCARDCODE'"
                    S = SKDATA(Qry, MainCon)
                    If S.Read Then
                        If Not S("paramlong") Is DBNull.Value Then AcCode = S("ParamLong")
                    End If
                    If Val(AcCode) = 0 Then
                        MsgBox("Please Fill ParamControl Set CREDIT CARD Account Code")
                        TxtBal.Focus()
                        Exit Sub
                    End If
                    .Items.Add(.Items.Count + 1)
                    .Items(.Items.Count - 1).SubItems.Add(0).Text = Val(AcCode)
                    .Items(.Items.Count - 1).SubItems.Add(1).Text = Val(TxtAmount.Text)
                    ' Card entries get flag R and keep the cheque number and cheque date fields.
                    .Items(.Items.Count - 1).SubItems.Add(2).Text = "R"
                    .Items(.Items.Count - 1).SubItems.Add(3).Text = "I"
                    .Items(.Items.Count - 1).SubItems.Add(4).Text = Trim(CboColl.Text)
                    .Items(.Items.Count - 1).SubItems.Add(5).Text = Trim(TxtRemarks.Text)
                    .Items(.Items.Count - 1).SubItems.Add(6).Text = Trim(TxtChqNo.Text)
                    .Items(.Items.Count - 1).SubItems.Add(7).Text = Format(DtpChqdate.Value, "dd/MMM/yyyy")
                ElseIf Trim(CboColl.Text) = "CHEQUE" Then
                    AcCode = 0
                    Qry = "select * from paramcontrol where paramcode='BANKCODE'"
                    S = SKDATA(Qry, MainCon)
                    If S.Read Then
                        If Not S("paramlong") Is DBNull.Value Then AcCode = S("ParamLong")
                    End If
                    If Val(AcCode) = 0 Then
                        MsgBox("Please Fill ParamControl Set BANK Account Code")
                        TxtBal.Focus()
                        Exit Sub
                    End If
                    .Items.Add(.Items.Count + 1)
                    ' For cheques, a nonzero number after a backtick in the bank text replaces the
                    ' BANKCODE account. For example, "Bank`1205" uses account 1205.
                    If InStr(Trim(CboBank.Text), "`") > 0 AndAlso Val(Trim(Mid(Trim(CboBank.Text), InStr(Trim(CboBank.Text), "`") + 1))) <> 0 Then
                        AcCode = Val(Trim(Mid(Trim(CboBank.Text), InStr(Trim(CboBank.Text), "`") + 1)))
                    End If
                    .Items(.Items.Count - 1).SubItems.Add(0).Text = Val(AcCode)
                    .Items(.Items.Count - 1).SubItems.Add(1).Text = Val(TxtAmount.Text)
                    ' Cheque entries get flag Q and, like card entries, the cheque number and
                    ' cheque date.
                    .Items(.Items.Count - 1).SubItems.Add(2).Text = "Q"
                    .Items(.Items.Count - 1).SubItems.Add(3).Text = "I"
                    .Items(.Items.Count - 1).SubItems.Add(4).Text = Trim(CboColl.Text)
                    .Items(.Items.Count - 1).SubItems.Add(5).Text = Trim(TxtRemarks.Text)
                    .Items(.Items.Count - 1).SubItems.Add(6).Text = Trim(TxtChqNo.Text)
                    .Items(.Items.Count - 1).SubItems.Add(7).Text = Format(DtpChqdate.Value, "dd/MMM/yyyy")
                End If

                ' SAVE also runs when CboColl matches none of the three modes, and LstAdd then
                ' holds no entries.
                SAVE()

            End With
        End If
    End Sub

    Private Sub TxtWeight_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.Enter Then
            TxtRemarks.Focus()
        End If
    End Sub

    Private Sub CboBranch_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles CboBranch.Enter
        BackColorSk(sender, 1)
    End Sub


End Class
