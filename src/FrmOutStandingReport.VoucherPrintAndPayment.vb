' Prints a voucher for one stored reference, and drives the Enter-key flow of the payment fields
' that builds the payment list. RecPrint reads the reference keys from Print.txt and fetches the
' matching DPurchase rows. It writes them as a 70-column text file wrapped in printer escape
' sequences, then sends that file to the printer through a batch file for as long as the user
' keeps answering Yes. Enter on the cheque number moves on to the cheque date and then the bank,
' or skips straight to remarks. Enter on remarks rebuilds LstAdd with one row whose account code
' comes from paramcontrol for the chosen collection mode, then runs calc(). File number 1 is
' reused throughout, so each FileOpen must be closed before the next.
Imports System.Data.SqlClient

Partial Public Class FrmOutStandingReport
    Inherits System.Windows.Forms.Form

    Private Sub RecPrint()
        ' MainArry carries the column texts of the line being printed, and only indices 0 to 3 are
        ' used. Every line resets all four before printing.
        Dim FPartyCode As Double, FPartyName As String, MainArry(10) As String
        FPartyCode = 0
        FPartyName = ""


        Dim SqlStr As String, aa As Integer, RemarksText As String
        Dim Fyear As String = ""

        FileOpen(1, SKCurDir & "\Print.txt", OpenMode.Input, OpenAccess.Read, OpenShare.Default, Len(1))
        aa = 0
        Dim RefNo As Double, RecIssNo As Double, BillType As String, BillDate As DateTime
        Dim sdate As DateTime
        Do While Not EOF(1)
            aa = aa + 1
            ap = LineInput(1)
            If aa = 1 Then
                ' Each value is the text after the first colon, so "RefNo:125" gives InStr 6 and
                ' Mid from 7, which is "125". A line with no colon yields the whole line, because
                ' InStr returns 0. RefNo, RecIssNo and BillDate must convert from that text or the
                ' assignment throws.
                RefNo = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf aa = 2 Then
                RecIssNo = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf aa = 3 Then
                BillType = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf aa = 4 Then
                Fyear = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf aa = 5 Then
                BillDate = Mid(ap, InStr(1, ap, ":") + 1)
                ' Formatting and re-parsing drops any time part, so sdate matches rdate as a plain
                ' date in the query below.
                sdate = CDate(BillDate.ToString("dd/MMM/yyyy"))
            End If
        Loop
        FileClose(1)
        ' RefNo and RecIssNo go through Val, so only numbers reach the SQL; Fyear has its quotes
        ' doubled. Rows marked 'D' in de are left out, and a null de counts as not marked.
        SqlStr = "select (select Branch from " & MAINDB & ".dbo.Branch where Branchcode=d.branch) BranchName,(select projectName from " & MAINDB & ".dbo.project where projectcode=d.projectcode) ProjectName,projectcode,Remarks,Rdate" & _
                ",Cuscode,BillDate,Billno,Amount,RecIss,(select top 1 cusname from " & MAINDB & ".dbo.customer where cuscode=d.cuscode) CusNAme from DPurchase D where refno=" & Val(RefNo) & " and RecIssNo=" & Val(RecIssNo) & " and yearcontrol='" & Replace(Trim(Fyear), "'", "''") & "' and isnull(de,'')<>'D' and rdate='" & sdate.ToString("dd/MMM/yyyy") & "' order by RecIss"

        ' Rows come back ordered by RecIss, so entries of one kind print together. The branch,
        ' project and customer names are null when their lookup finds no match.
        Dim ct As SqlDataReader
        ct = SKDATA(SqlStr, TranCon)

        ' ISSPrint.txt is overwritten on every run. Number 1 can be reused here only because
        ' Print.txt was closed above.
        FileOpen(1, SKCurDir & "\ISSPrint.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
        ' Each line opens with an ESC "!" sequence and most close with another. The header comes
        ' from the form-level company fields.
        PrintLine(1, Chr(27) & "! " & COM & Chr(27) & "!" & Chr(1))
        PrintLine(1, Chr(27) & "!" & Chr(14) & add1 & Chr(27) & "!" & Chr(1))
        PrintLine(1, Chr(27) & "!" & Chr(14) & add2 & Chr(27) & "!" & Chr(1))
        PrintLine(1, Chr(27) & "!" & Chr(14) & area & city & Chr(27) & "!" & Chr(1))
        PrintLine(1, Chr(27) & "!" & Chr(14) & phone & Chr(27) & "!" & Chr(1))

        PrintLine(1, Chr(27) & "!" & Chr(14) & "----------------------------------------------------------------------" & Chr(27) & "!" & Chr(1))
        Dim CreditTotal, DebitTotal As Double
        ' CreditTotal sums the Credit column and DebitTotal the Debit column.
        R = 0 : CreditTotal = 0 : DebitTotal = 0
        ' R is not declared here, so it is shared form state. Resetting it to 0 above is what
        ' makes the first row print the header block.
        While ct.Read
            ' The header block prints once, taking BillDate, BillNo, project and branch from the
            ' first row only. With no rows it never prints, leaving just the company header, an
            ' empty total line and the signatures.
            If R = 0 Then
                Dim BillDateText As String = ""
                If ct("BillDate") IsNot System.DBNull.Value Then
                    BillDateText = "BillDate : " & Format(ct("BillDate"), "dd/MMM/yyyy")
                End If
                ' The date shown comes from DtpTranDate, not from the BillDate read out of
                ' Print.txt.
                MainArry(0) = "Date : " & Format(DtpTranDate.Value, "dd/MMM/yyyy")
                MainArry(1) = "   No : " & RecIssNo
                MainArry(2) = "   " & BillDateText
                Dim BillNoText As String = ""
                If ct("BillNo") IsNot System.DBNull.Value Then
                    BillNoText = "BillNo : " & ct("BillNo")
                End If
                MainArry(3) = "   " & BillNoText
                PrintLine(1, Chr(27) & "!" & Chr(14) & MainArry(0) & Space(1) & MainArry(1) & Space(10) & MainArry(2) & MainArry(3))
                Dim ProjectText As String = ""
                If ct("ProjectName") IsNot System.DBNull.Value Then
                    ProjectText = ct("ProjectName")
                End If
                MainArry(0) = ProjectText
                MainArry(1) = ""
                MainArry(2) = ""
                MainArry(3) = ""

                Dim BranchText As String = ""
                If ct("BranchName") IsNot System.DBNull.Value Then
                    BranchText = ct("BranchName")
                End If
                ' RSet pads the branch name on the left to 40 characters and cuts anything longer,
                ' so it lines up at the right edge.
                MainArry(3) = RSet(Trim(BranchText), 40)
                PrintLine(1, Chr(27) & "!" & Chr(14) & MainArry(0) & Space(1) & MainArry(1) & Space(1) & MainArry(2) & MainArry(3))
                PrintLine(1, Chr(27) & "!" & Chr(14) & "----------------------------------------------------------------------" & Chr(27) & "!" & Chr(1))

                MainArry(0) = LSet("SNo", 5)
                MainArry(1) = LSet("Details", 34)
                MainArry(2) = RSet("Credit", 14)
                MainArry(3) = RSet("Debit", 14)
                PrintLine(1, Chr(27) & "!" & Chr(14) & MainArry(0) & Space(1) & MainArry(1) & Space(1) & MainArry(2) & Space(1) & MainArry(3))
                PrintLine(1, Chr(27) & "!" & Chr(14) & "----------------------------------------------------------------------" & Chr(27) & "!" & Chr(1))
            End If
            R = R + 1
            ' Each detail row is 5+1+34+1+14+1+14 = 70 characters, which matches the separator
            ' lines. LSet and RSet pad or cut each field to keep that width.
            MainArry(0) = LSet(R, 5)
            MainArry(1) = Space(34)
            MainArry(2) = Space(14)
            MainArry(3) = Space(14)
            If ct("CusName") IsNot System.DBNull.Value Then
                MainArry(1) = LSet(ct("cusname"), 34)
            End If
            Dim FAmount As String = ""
            If ct("Amount") IsNot System.DBNull.Value Then
                FAmount = ct("Amount")
            End If
            ' A blank or zero amount leaves both columns empty and adds nothing to either total.
            If Val(FAmount) <> 0 Then
                ' Only an RecIss of "R", in any case and after trimming, counts as credit; every
                ' other value goes to debit. For example, Amount 1250.5 with "r" prints "1250.50"
                ' right-aligned in 14 characters under Credit, and adds 1250.5 to CreditTotal.
                If UCase(Trim(ct("RecIss"))) = "R" Then
                    MainArry(2) = RSet(Format(Val(FAmount), "0.00"), 14)
                    CreditTotal = CreditTotal + Val(FAmount)
                Else
                    MainArry(3) = RSet(Format(Val(FAmount), "0.00"), 14)
                    DebitTotal = DebitTotal + Val(FAmount)
                End If
            End If
            RemarksText = ""
            If ct("Remarks") IsNot System.DBNull.Value Then
                RemarksText = ct("Remarks")
            End If
            PrintLine(1, Chr(27) & "!" & Chr(14) & MainArry(0) & Space(1) & MainArry(1) & Space(1) & MainArry(2) & Space(1) & MainArry(3) & Chr(27) & "!" & Chr(1))
            ' A non-blank remark prints on its own line without padding, under the row it belongs
            ' to.
            If Trim(RemarksText) <> "" Then
                PrintLine(1, Chr(27) & "!" & Chr(14) & RemarksText & Chr(27) & "!" & Chr(1))
            End If

        End While
        PrintLine(1, Chr(27) & "!" & Chr(14) & "----------------------------------------------------------------------" & Chr(27) & "!" & Chr(1))

        MainArry(0) = Space(5)
        MainArry(1) = Space(34)
        MainArry(2) = Space(14)
        MainArry(3) = Space(14)
        MainArry(1) = LSet("Total", 34)
        ' A total of zero prints as blanks rather than "0.00", the same as the detail rows.
        If Val(CreditTotal) <> 0 Then
            MainArry(2) = RSet(Format(Val(CreditTotal), "0.00"), 14)
        End If
        If Val(DebitTotal) <> 0 Then
            MainArry(3) = RSet(Format(Val(DebitTotal), "0.00"), 14)
        End If
        RemarksText = ""
        PrintLine(1, Chr(27) & "!" & Chr(14) & MainArry(0) & Space(1) & MainArry(1) & Space(1) & MainArry(2) & Space(1) & MainArry(3) & Chr(27) & "!" & Chr(1))

        PrintLine(1, Chr(27) & "!" & Chr(14) & "----------------------------------------------------------------------" & Chr(27) & "!" & Chr(1))
        PrintLine(1, " ")

        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, Chr(27) & "!" & Chr(14) & "     Receiver's Signature                      Cashier's Signature    " & Chr(27) & "!" & Chr(1))
        FileClose(1)


        ' The batch file is written only when it does not already exist, so an existing
        ' SKPrint.Bat is reused with whatever it contains. The one written here types ISSPrint.txt
        ' to Prn.
        If Dir(SKCurDir & "\SKPrint.Bat") = "" Then
            FileOpen(1, SKCurDir & "\SKPrint.Bat", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
            PrintLine(1, "type " & SKCurDir & "\ISSPrint.txt>Prn")
            PrintLine(1, "Exit")
            FileClose(1)
        End If
Start1:
        ' Every Yes runs the batch again and then asks again, so each Yes prints one more copy; No
        ' ends the loop. Shell starts the batch and does not wait for it.
        If MsgBox("Do You Want Print", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Shell(SKCurDir & "\SKPrint.Bat")
        Else
            GoTo Start2
        End If
        GoTo Start1
Start2:
    End Sub

    Private Sub TxtChqNo_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtChqNo.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtChqNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtChqNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' A blank cheque number skips the cheque date and bank fields and goes straight to
            ' remarks. The date is reset to now only while LstName has no items.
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

    Private Sub TxtRemarks_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtRemarks.Enter
        BackColorSk(sender, 1)
        ' The whole remark is selected on entry, so typing replaces it.
        TxtRemarks.SelectionStart = 0
        TxtRemarks.SelectionLength = Len(TxtRemarks.Text)
    End Sub

    Private Sub TxtRemarks_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRemarks.GotFocus

    End Sub

    Private Sub TxtRemarks_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRemarks.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Clear removes the columns as well as the items, so the columns are rebuilt on every
            ' Enter and the list holds at most one row. PartyCode, Flag and R/I have zero width,
            ' which keeps them hidden while still holding values.
            With LstAdd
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


                ' A blank or zero amount leaves the list with columns but no rows, and calc() is
                ' not run.
                If Val(TxtAmount.Text) = 0 Then Exit Sub

                Dim SqlStr As String, Mh As SqlDataReader, AccountCode As Double
                AccountCode = 0
                ' CboColl must read exactly CASH, CREDITCARD or CHEQUE after trimming. Any other
                ' text adds no row, but calc() still runs and focus still moves to TxtDiscount.
                If Trim(CboColl.Text) = "CASH" Then
                    SqlStr = "select * from paramcontrol where paramcode='CASHCODE'"
                    Mh = SKDATA(SqlStr, MainCon)
                    If Mh.Read Then
                        If Mh("paramlong") IsNot DBNull.Value Then
                            AccountCode = Mh("ParamLong")
                        End If
                    End If
                    ' A missing or zero ParamLong stops here with a message and focus on TxtBal.
                    ' The row is not added and calc() does not run.
                    If Val(AccountCode) = 0 Then
                        MsgBox("Please Fill ParamControl Set Cash Account Code")
                        TxtBal.Focus() : Exit Sub
                    End If

                    .Items.Add(.Items.Count + 1)
                    ' The argument to SubItems.Add only becomes the initial text and is
                    ' overwritten at once. Which column a value lands in follows the order of the
                    ' Add calls: PartyCode, Amount, Flag, R/I, Name, Remarks, ChqNo, ChqDate.
                    .Items(.Items.Count - 1).SubItems.Add(0).Text = Val(AccountCode)
                    .Items(.Items.Count - 1).SubItems.Add(1).Text = Val(TxtAmount.Text)  'Amount
                    ' Cash rows carry flag "C" and leave the cheque fields empty. R/I is "I" in
                    ' every mode.
                    .Items(.Items.Count - 1).SubItems.Add(2).Text = "C" 'Flag
                    .Items(.Items.Count - 1).SubItems.Add(3).Text = "I" 'R/I
                    .Items(.Items.Count - 1).SubItems.Add(4).Text = Trim(CboColl.Text)  'Name
                    .Items(.Items.Count - 1).SubItems.Add(5).Text = Trim(TxtRemarks.Text)
                    .Items(.Items.Count - 1).SubItems.Add(6).Text = ""
                    .Items(.Items.Count - 1).SubItems.Add(7).Text = ""

                ElseIf Trim(CboColl.Text) = "CREDITCARD" Then
                    AccountCode = 0
                    SqlStr = "select * from paramcontrol where paramcode='CREDITCARDCODE'"
                    Mh = SKDATA(SqlStr, MainCon)
                    If Mh.Read Then
                        If Mh("paramlong") IsNot DBNull.Value Then
                            AccountCode = Mh("ParamLong")
                        End If
                    End If
                    If Val(AccountCode) = 0 Then
                        MsgBox("Please Fill ParamControl Set CREDIT CARD Account Code")
                        TxtBal.Focus() : Exit Sub
                    End If

                    .Items.Add(.Items.Count + 1)
                    .Items(.Items.Count - 1).SubItems.Add(0).Text = Val(AccountCode)
                    .Items(.Items.Count - 1).SubItems.Add(1).Text = Val(TxtAmount.Text)  'Amount
                    ' Credit card rows carry flag "R" and keep the cheque number and date.
                    .Items(.Items.Count - 1).SubItems.Add(2).Text = "R" 'Flag
                    .Items(.Items.Count - 1).SubItems.Add(3).Text = "I" 'R/I
                    .Items(.Items.Count - 1).SubItems.Add(4).Text = Trim(CboColl.Text)  'Name
                    .Items(.Items.Count - 1).SubItems.Add(5).Text = Trim(TxtRemarks.Text)
                    .Items(.Items.Count - 1).SubItems.Add(6).Text = Trim(TxtChqNo.Text)  'ChqNo
                    .Items(.Items.Count - 1).SubItems.Add(7).Text = Format(DtpChqdate.Value, "dd/MMM/yyyy")

                ElseIf Trim(CboColl.Text) = "CHEQUE" Then
                    AccountCode = 0
                    SqlStr = "select * from paramcontrol where paramcode='BANKCODE'"
                    Mh = SKDATA(SqlStr, MainCon)
                    If Mh.Read Then
                        If Mh("paramlong") IsNot DBNull.Value Then
                            AccountCode = Mh("ParamLong")
                        End If
                    End If
                    If Val(AccountCode) = 0 Then
                        MsgBox("Please Fill ParamControl Set BANK Account Code")
                        TxtBal.Focus() : Exit Sub
                    End If

                    .Items.Add(.Items.Count + 1)
                    ' A bank entry with a backtick followed by a non-zero number overrides the
                    ' BANKCODE account. For example, "Bank A`1045" takes " 1045" after the
                    ' backtick, trims it and uses 1045. Without a backtick, or when the number
                    ' after it is 0, BANKCODE stays.
                    If InStr(Trim(CboBank.Text), "`") > 0 AndAlso Val(Trim(Mid(Trim(CboBank.Text), InStr(Trim(CboBank.Text), "`") + 1))) <> 0 Then
                        AccountCode = Val(Trim(Mid(Trim(CboBank.Text), InStr(Trim(CboBank.Text), "`") + 1)))
                    End If
                    .Items(.Items.Count - 1).SubItems.Add(0).Text = Val(AccountCode)
                    .Items(.Items.Count - 1).SubItems.Add(1).Text = Val(TxtAmount.Text)  'Amount
                    ' Cheque rows carry flag "Q".
                    .Items(.Items.Count - 1).SubItems.Add(2).Text = "Q" 'Flag
                    .Items(.Items.Count - 1).SubItems.Add(3).Text = "I" 'R/I
                    .Items(.Items.Count - 1).SubItems.Add(4).Text = Trim(CboColl.Text)  'Name
                    .Items(.Items.Count - 1).SubItems.Add(5).Text = Trim(TxtRemarks.Text)
                    .Items(.Items.Count - 1).SubItems.Add(6).Text = Trim(TxtChqNo.Text)  'ChqNo
                    .Items(.Items.Count - 1).SubItems.Add(7).Text = Format(DtpChqdate.Value, "dd/MMM/yyyy")

                End If
                ' calc() runs only after the row is in place. TxtDiscount is then cleared so the
                ' discount is entered fresh for this payment.
                calc()
                TxtDiscount.Text = ""
                TxtDiscount.Focus()
            End With
        End If
    End Sub

    ''' <summary>
    ''' Like the other Enter handlers here, this only moves focus forward; the remarks box then
    ''' builds the payment row on its own Enter.
    ''' </summary>
    Private Sub TxtWeight_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.Enter Then
            TxtRemarks.Focus()
        End If
    End Sub

    Private Sub CboBranch_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboBranch.Enter
        BackColorSk(sender, 1)
    End Sub


End Class
