' Builds a plain-text outstanding statement for the party chosen in CmbParty and sends it to the
' printer. OutPrint writes, in order, the shop heading from the shared COM, add1, add2, area, city
' and phone values, then the customer's address read from the customer table, then every grid row
' of Msf with a payment amount, then every row with a receipt amount, then the totals and the
' balance. Body lines are built from fixed-width pieces in mhead that add up to 66 columns, the
' width of the dashed rules. The text file is closed first, and only then does a batch file copy
' it to PRN.
Partial Public Class FrmOutStandingMulty
    Inherits System.Windows.Forms.Form

    Private Sub CmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSave.Click
    End Sub
    Private Sub OutPrint()
        '-------------print------------------------
        Dim i As Integer
        ' Holds the column pieces of the line being built; the same slots are refilled for every
        ' line.
        Dim mhead(5) As String
        ' Output mode recreates the text file on each run, and file number 1 must not already be
        ' open elsewhere.
        FileOpen(1, SKCurDir + "\OutStandPrint.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
        Dim lStr As String
        lStr = COM
        ' Centres the name between ESC ! mode codes on 48 columns, as the other slips do. For
        ' example, a 10-character name gets 24-10/2 = 19 leading spaces.
        PrintLine(1, Space(Format(24 - Len(Trim(lStr)) / 2, "0")) + Chr(27) + "!" + " " + Trim(lStr) + Chr(27) + "!" + Chr(2))
        ' Empty address parts are dropped, so add1 "12 Main" with a blank add2 gives "12 Main, ".
        lStr = IIf(Trim(add1) = "", "", add1 + ", ") & IIf(Trim(add2) = "", "", add2 + ",")
        ' LSet pads or cuts to 40 characters, and 40 + 1 + 25 keeps the two heading columns inside
        ' 66.
        mhead(0) = LSet(lStr, 40)
        mhead(1) = LSet("Tin No: 12345678901", 25)
        PrintLine(1, Chr(27) + Chr(14) + mhead(0) + Space(1) + mhead(1))
        lStr = IIf(Trim(area) = "", "", area + ", ") & city
        mhead(0) = LSet(lStr, 40)
        mhead(1) = LSet("Date  : " + Now.ToString("dd/MMM/yyyy"), 25)
        PrintLine(1, mhead(0) + Space(1) + mhead(1))
        mhead(0) = LSet("PHONE: " + phone, 40)
        ' The time parts are not zero-padded, so 9:05:07 prints as "9:5:7".
        mhead(1) = LSet("Time  : " + Trim(Now.Hour() & ":" & Now.Minute & ":" & Now.Second()), 25)
        PrintLine(1, mhead(0) + Space(1) + mhead(1))
        Dim rsp As SqlClient.SqlDataReader
        ' The customer code is the text after the first backtick in CmbParty, so "ABC`102" looks
        ' up CusCode 102. With no backtick, InStr gives 0 and Val reads the whole text.
        rsp = SKDATA("Select * from customer where CusCode=" & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))), MainCon)
        ' Only the first matching row is printed. With no match, the address block is skipped, but
        ' the reader is still closed below.
        If rsp.Read = True Then
            PrintLine(1, "------------------------------------------------------------------")
            ' Appending "" turns a DBNull field into an empty string, and any field that trims to
            ' blank prints no line.
            lStr = rsp.Item("cuscode") & ""
            If Trim(lStr) <> "" Then PrintLine(1, LSet(Trim(lStr), 65))
            lStr = rsp.Item("cusname") & ""
            If Trim(lStr) <> "" Then PrintLine(1, LSet(Trim(lStr), 65))
            lStr = rsp.Item("doorno") & " " & rsp.Item("add1") & ""
            If Trim(lStr) <> "" Then PrintLine(1, LSet(Trim(lStr), 65))
            lStr = rsp.Item("add2") & ""
            If Trim(lStr) <> "" Then PrintLine(1, LSet(Trim(lStr), 65))
            lStr = rsp.Item("add3") & ""
            If Trim(lStr) <> "" Then PrintLine(1, LSet(Trim(lStr), 65))
            lStr = rsp.Item("area") & ""
            If Trim(lStr) <> "" Then PrintLine(1, LSet(Trim(lStr), 65))
            lStr = rsp.Item("city") & "" & rsp.Item("pincode") & ""
            If Trim(lStr) <> "" Then PrintLine(1, LSet(Trim(lStr), 65))
            lStr = rsp.Item("phone") & "" & rsp.Item("cell") & ""
            If Trim(lStr) <> "" Then PrintLine(1, LSet(Trim(lStr), 65))
        End If
        rsp.Close()
        lStr = "------------------------------------------------------------------"
        PrintLine(1, lStr)
        lStr = "OutStanding Print"
        ' Pads the title with half of the width left over so it sits centred in the 66 columns.
        lStr = Space(Format((66 - Len(lStr)) / 2, "0")) & lStr
        PrintLine(1, lStr)
        lStr = "------------------------------------------------------------------"
        PrintLine(1, lStr)
        ' 14 + 11 + 24 + 1 + 16 = 66 columns, and the same widths are used for the rows and total
        ' lines below.
        mhead(0) = LSet("Date", 14)
        mhead(1) = LSet("BillNo", 11)
        mhead(2) = LSet("Details", 24)
        mhead(3) = RSet("", 1)
        mhead(4) = RSet("Amount", 16)
        lStr = mhead(0) + mhead(1) + mhead(2) + mhead(3) + mhead(4)
        PrintLine(1, lStr)
        lStr = "------------------------------------------------------------------"
        PrintLine(1, lStr)
        Dim TotalPayment As Double
        Dim TotalReceipt As Double
        TotalPayment = 0
        TotalReceipt = 0

        With Msf
            ' Starts at row 1, so grid row 0 is never printed. Column 0 holds the date, 7 the bill
            ' reference, 3 the payment amount and 4 the receipt amount.
            For i = 1 To .Rows.Count - 1
                mhead(0) = LSet(Trim(.Item(i, 0)), 14)
                If InStr(Trim(.Item(i, 7)), "-") > 0 Then
                    ' Keeps the text before the first "-" from its 8th character on, so
                    ' "SAL0001X123-2" prints as "X123".
                    mhead(1) = LSet(Trim(Mid(Mid(Trim(.Item(i, 7)), 1, InStr(Trim(.Item(i, 7)), "-") - 1), 8)), 11)
                Else
                    mhead(1) = LSet(Trim(.Item(i, 7)), 11)
                End If


                ' Rows whose column 3 is zero or not numeric are left out of this section.
                If Val(Trim(.Item(i, 3))) <> 0 Then
                    ' The first two characters of the bill reference pick the label. An unknown
                    ' prefix is printed as it stands.
                    If UCase(Trim(Mid(Trim(.Item(i, 7)), 1, 2))) = "SA" Then
                        mhead(2) = LSet("SALES", 24)
                    ElseIf UCase(Trim(Mid(Trim(.Item(i, 7)), 1, 2))) = "SR" Then
                        mhead(2) = LSet("SALES RETURN", 24)
                    ElseIf UCase(Trim(Mid(Trim(.Item(i, 7)), 1, 2))) = "PU" Then
                        mhead(2) = LSet("PURCHASE", 24)
                    ElseIf UCase(Trim(Mid(Trim(.Item(i, 7)), 1, 2))) = "PR" Then
                        mhead(2) = LSet("PURCHASE RETURN", 24)
                    Else
                        mhead(2) = LSet(UCase(Trim(Mid(Trim(.Item(i, 7)), 1, 2))), 24)
                    End If
                    ' The total adds Val of the text, while the row shows the raw text, so a
                    ' non-numeric amount adds 0.
                    TotalPayment = TotalPayment + Val(Trim(.Item(i, 3)))
                    mhead(3) = RSet("", 1)
                    mhead(4) = RSet(Trim(.Item(i, 3)), 16)
                    lStr = mhead(0) + mhead(1) + mhead(2) + mhead(3) + mhead(4)
                    PrintLine(1, lStr)
                End If
            Next i
        End With
        ' The total block, with its blank line after it, appears only when some payment was
        ' summed.
        If Val(TotalPayment) <> 0 Then
            lStr = "------------------------------------------------------------------"
            PrintLine(1, lStr)

            mhead(0) = LSet("Total Payment", 14)
            mhead(1) = LSet("", 11)
            mhead(2) = RSet("", 24)
            mhead(3) = RSet("", 1)
            mhead(4) = RSet(Format(Val(TotalPayment), "0.00"), 16)
            lStr = mhead(0) + mhead(1) + mhead(2) + mhead(3) + mhead(4)
            PrintLine(1, lStr)

            lStr = "------------------------------------------------------------------"
            PrintLine(1, lStr)
            PrintLine(1, "")
        End If
        With Msf
            For i = 1 To .Rows.Count - 1
                mhead(0) = LSet(Trim(.Item(i, 0)), 14)
                If InStr(Trim(.Item(i, 7)), "-") > 0 Then
                    mhead(1) = LSet(Trim(Mid(Mid(Trim(.Item(i, 7)), 1, InStr(Trim(.Item(i, 7)), "-") - 1), 8)), 11)
                Else
                    mhead(1) = LSet(Trim(.Item(i, 7)), 11)
                End If
                If Val(Trim(.Item(i, 4))) <> 0 Then
                    ' The same prefixes get receipt-side labels here: SA prints RECEIPT and PU
                    ' prints PAYMENT.
                    If UCase(Trim(Mid(Trim(.Item(i, 7)), 1, 2))) = "SA" Then
                        mhead(2) = LSet("RECEIPT", 24)
                    ElseIf UCase(Trim(Mid(Trim(.Item(i, 7)), 1, 2))) = "SR" Then
                        mhead(2) = LSet("SALES RETURN", 24)
                    ElseIf UCase(Trim(Mid(Trim(.Item(i, 7)), 1, 2))) = "PU" Then
                        mhead(2) = LSet("PAYMENT", 24)
                    ElseIf UCase(Trim(Mid(Trim(.Item(i, 7)), 1, 2))) = "PR" Then
                        mhead(2) = LSet("PURCHASE RETURN", 24)
                    Else
                        mhead(2) = LSet(UCase(Trim(Mid(Trim(.Item(i, 7)), 1, 2))), 24)
                    End If
                    TotalReceipt = TotalReceipt + Val(Trim(.Item(i, 4)))
                    mhead(3) = RSet("", 1)
                    mhead(4) = RSet(Trim(.Item(i, 4)), 16)
                    lStr = mhead(0) + mhead(1) + mhead(2) + mhead(3) + mhead(4)
                    PrintLine(1, lStr)
                End If
            Next i
        End With
        If Val(TotalReceipt) <> 0 Then
            lStr = "------------------------------------------------------------------"
            PrintLine(1, lStr)
            mhead(0) = LSet("Total Receipts", 14)
            mhead(1) = LSet("", 11)
            mhead(2) = RSet("", 24)
            mhead(3) = RSet("", 1)
            mhead(4) = RSet(Format(Val(TotalReceipt), "0.00"), 16)
            lStr = mhead(0) + mhead(1) + mhead(2) + mhead(3) + mhead(4)
            PrintLine(1, lStr)
            lStr = "------------------------------------------------------------------"
            PrintLine(1, lStr)
        End If
        ' The balance is printed only when the totals differ, and its value is receipts minus
        ' payments, so payments 1500 and receipts 1000 print -500.00.
        If Val(TotalPayment) - Val(TotalReceipt) <> 0 Then
            mhead(0) = LSet("Balance", 14)
            mhead(1) = LSet("", 11)
            mhead(2) = RSet("", 24)
            mhead(3) = RSet("", 1)
            mhead(4) = RSet(Format((Val(TotalReceipt) - Val(TotalPayment)), "0.00"), 16)
            lStr = mhead(0) + mhead(1) + mhead(2) + mhead(3) + mhead(4)
            PrintLine(1, lStr)
            lStr = "------------------------------------------------------------------"
            PrintLine(1, lStr)
        End If
        ' Trailing blank lines, a dot and a printer control sequence follow the report body.
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, ".")
        PrintLine(1, Chr(27) + "i")
        ' The file must be closed before the batch reads it, or the printed copy may be
        ' incomplete.
        FileClose(1)
        ' The batch is written only when it does not exist yet, so later runs reuse whatever path
        ' it first held.
        If Dir(SKCurDir + "\OutStandPrint.Bat") = "" Then
            FileOpen(1, SKCurDir + "\OutStandPrint.Bat", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
            ' Copies the text file to the PRN device, and the quotes keep paths with spaces
            ' working.
            PrintLine(1, "type """ + SKCurDir + "\OutStandPrint.txt"">Prn")
            PrintLine(1, "Exit")
            FileClose(1)
        End If
        ' Wait is False, so OutPrint returns while the batch is still sending the file to the
        ' printer.
        Shell("""" + SKCurDir + "\OutStandPrint.Bat""", AppWinStyle.MinimizedFocus, False, -1)
        '--------------------------------------------------
    End Sub
End Class
