' Builds a plain-text outstanding statement for the party chosen in CmbParty and sends it to the
' printer. The header uses the company fields COM, add1, add2, area, city and phone. The customer
' block comes from one customer row read through SKDATA on MainCon. The body walks grid Msf twice,
' first for column 3 amounts and then for column 4 amounts, and prints a total after each pass and
' a balance at the end. File number 1 is used first for the text file and then for the batch file,
' so it must be closed between the two.
Imports System.Data.SqlClient

Partial Public Class FrmFine
    Inherits System.Windows.Forms.Form

    Private Sub OutPrint()
        Dim Ino As Integer
        Dim RsPurchase As SqlDataReader
        Dim ReceiptTotal As Double
        Dim RowBuff(5), Str1 As String
        Dim PaymentTotal As Double
        Dim Out As Double
        ' Output mode truncates any earlier statement, and every PrintLine below writes to file
        ' number 1 until it is closed after the cutter line.
        FileOpen(1, SKCurDir & "\OutStandPrint.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
        Str1 = COM
        ' Centres the name around column 24: a 10-character name gets 24 - 5 = 19 leading spaces.
        ' The ESC sequences are printer control codes wrapped around the name.
        PrintLine(1, Space(Format(24 - (Len(Trim(Str1)) / 2), "0")) & Chr(27) & "!" & " " & Trim(Str1) & Chr(27) & "!" & Chr(2))
        ' Each address part gets a trailing comma only when it is not blank, so a missing part
        ' leaves no stray separator.
        Str1 = IIf(Trim(add1) = "", "", add1 & ", ") & IIf(Trim(add2) = "", "", add2 & ",")
        RowBuff(0) = LSet(Str1, 40)
        RowBuff(1) = LSet("Tin No: " & "12345678901", 25)
        PrintLine(1, Chr(27) & Chr(14) & RowBuff(0) & Space(1) & RowBuff(1))

        Str1 = IIf(Trim(area) = "", "", area & ", ") & city
        RowBuff(0) = LSet(Str1, 40)
        RowBuff(1) = LSet("Date  : " & Now.ToString("dd/MMM/yyyy"), 25)
        PrintLine(1, RowBuff(0) & Space(1) & RowBuff(1))

        RowBuff(0) = LSet("PHONE: " & phone, 40)
        ' The hour, minute and second are not zero-padded, so 9:05:03 prints as "9:5:3".
        RowBuff(1) = LSet("Time  : " & Trim(Now.Hour & ":" & Now.Minute & ":" & Now.Second), 25)
        PrintLine(1, RowBuff(0) & Space(1) & RowBuff(1))

        ' The customer code is the number after the first backtick in the combo text: "ABC `42"
        ' gives 42. Without a backtick InStr returns 0, Val reads the whole text, and "ABC" gives
        ' 0.
        RsPurchase = SKDATA("Select * from customer where " & _
                      "CusCode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))), MainCon)
        ' Only the first matching row is printed. If no customer matches, the block is skipped but
        ' the reader is still closed.
        If RsPurchase.Read Then
            Str1 = "------------------------------------------------------------------"
            PrintLine(1, Str1)
            ' Appending "" turns a DBNull field into an empty string, so the blank check that
            ' follows skips it instead of failing.
            Str1 = RsPurchase.Item("cuscode") & ""
            If Not Trim(Str1) = "" Then
                Str1 = LSet(Trim(Str1), 65)
                PrintLine(1, Str1)
            End If
            Str1 = RsPurchase.Item("cusname") & ""
            If Not Trim(Str1) = "" Then
                Str1 = LSet(Trim(Str1), 65)
                PrintLine(1, Str1)
            End If
            Str1 = RsPurchase.Item("doorno") & " " & RsPurchase.Item("add1") & ""
            If Not Trim(Str1) = "" Then
                Str1 = LSet(Trim(Str1), 65)
                PrintLine(1, Str1)
            End If
            Str1 = RsPurchase.Item("add2") & ""
            If Not Trim(Str1) = "" Then
                Str1 = LSet(Trim(Str1), 65)
                PrintLine(1, Str1)
            End If
            Str1 = RsPurchase.Item("add3") & ""
            If Not Trim(Str1) = "" Then
                Str1 = LSet(Trim(Str1), 65)
                PrintLine(1, Str1)
            End If
            Str1 = RsPurchase.Item("area") & ""
            If Not Trim(Str1) = "" Then
                Str1 = LSet(Trim(Str1), 65)
                PrintLine(1, Str1)
            End If
            ' City and pincode are joined with no separator, and so are phone and cell below.
            Str1 = RsPurchase.Item("city") & "" & RsPurchase.Item("pincode") & ""
            If Not Trim(Str1) = "" Then
                Str1 = LSet(Trim(Str1), 65)
                PrintLine(1, Str1)
            End If
            Str1 = RsPurchase.Item("phone") & "" & RsPurchase.Item("cell") & ""
            If Not Trim(Str1) = "" Then
                Str1 = LSet(Trim(Str1), 65)
                PrintLine(1, Str1)
            End If
        End If
        RsPurchase.Close()
        Str1 = "------------------------------------------------------------------"
        PrintLine(1, Str1)
        Str1 = "FineTrans Print"
        Str1 = Space((Format((66 - Len(Str1)) / 2, "0"))) & Str1
        PrintLine(1, Str1)

        Str1 = "------------------------------------------------------------------"
        PrintLine(1, Str1)
        ' The widths 14 + 11 + 24 + 1 + 16 add up to 66, the length of the dashed rule, so the
        ' amounts end flush with it.
        RowBuff(0) = LSet("Date", 14)
        RowBuff(1) = LSet("BillNo", 11)
        RowBuff(2) = LSet("Details", 24)
        RowBuff(3) = RSet("", 1)
        RowBuff(4) = RSet("Amount", 16)
        PrintLine(1, RowBuff(0) & RowBuff(1) & RowBuff(2) & RowBuff(3) & RowBuff(4))
        Str1 = "------------------------------------------------------------------"
        PrintLine(1, Str1)

        PaymentTotal = 0
        ReceiptTotal = 0
        With Msf
            ' Row 0 is skipped as the grid header, and the last row index is Count - 1.
            For Ino = 1 To .Rows.Count - 1
                RowBuff(0) = LSet(Trim(.Item(Ino, 0)), 14)
                If InStr(Trim(.Item(Ino, 7)), "-") > 0 Then
                    ' The bill number is the text before the first '-' in column 7, taken from its
                    ' 8th character: "SA00012345-2" gives "345".
                    RowBuff(1) = LSet(Trim(Mid(Mid(Trim(.Item(Ino, 7)), 1, InStr(Trim(.Item(Ino, 7)), "-") - 1), 8)), 11)
                Else
                    RowBuff(1) = LSet(Trim(.Item(Ino, 7)), 11)
                End If
                ' Only rows with a non-zero column 3 are printed and summed. Text that Val cannot
                ' read counts as 0 and is skipped.
                If Not (Val(Trim(.Item(Ino, 3))) = 0) Then

                    ' The first two characters of column 7 choose the label. Any other prefix is
                    ' printed as itself in upper case.
                    If UCase(Trim(Mid(Trim(.Item(Ino, 7)), 1, 2))) = "SA" Then
                        RowBuff(2) = LSet("SALES", 24)
                    ElseIf UCase(Trim(Mid(Trim(.Item(Ino, 7)), 1, 2))) = "SR" Then
                        RowBuff(2) = LSet("SALES RETURN", 24)
                    ElseIf UCase(Trim(Mid(Trim(.Item(Ino, 7)), 1, 2))) = "PU" Then
                        RowBuff(2) = LSet("PURCHASE", 24)
                    ElseIf UCase(Trim(Mid(Trim(.Item(Ino, 7)), 1, 2))) = "PR" Then
                        RowBuff(2) = LSet("PURCHASE RETURN", 24)
                    Else
                        RowBuff(2) = LSet(UCase(Trim(Mid(Trim(.Item(Ino, 7)), 1, 2))), 24)
                    End If

                    PaymentTotal = PaymentTotal + Val(Trim(.Item(Ino, 3)))
                    RowBuff(3) = RSet("", 1)
                    ' The raw cell text is printed here, while the total uses Val and "0.00", so
                    ' the row and total formats can differ.
                    RowBuff(4) = RSet(Trim(.Item(Ino, 3)), 16)
                    PrintLine(1, RowBuff(0) & RowBuff(1) & RowBuff(2) & RowBuff(3) & RowBuff(4))
                End If
            Next
            ' The total block and its blank line appear only when some column 3 amount was
            ' non-zero.
            If Not Val(PaymentTotal) = 0 Then
                Str1 = "------------------------------------------------------------------"
                PrintLine(1, Str1)
                RowBuff(0) = LSet("Total Payment", 14)
                RowBuff(1) = LSet("", 11)
                RowBuff(2) = RSet("", 24)
                RowBuff(3) = RSet("", 1)
                RowBuff(4) = RSet(Format(Val(PaymentTotal), "0.00"), 16)
                PrintLine(1, RowBuff(0) & RowBuff(1) & RowBuff(2) & RowBuff(3) & RowBuff(4))
                Str1 = "------------------------------------------------------------------"
                PrintLine(1, Str1)
                PrintLine(1, "")
            End If
            ' The second pass uses the same layout over column 4, but the SA and PU prefixes are
            ' labelled RECEIPT and PAYMENT here.
            For Ino = 1 To .Rows.Count - 1
                RowBuff(0) = LSet(Trim(.Item(Ino, 0)), 14)
                If InStr(Trim(.Item(Ino, 7)), "-") > 0 Then
                    RowBuff(1) = LSet(Trim(Mid(Mid(Trim(.Item(Ino, 7)), 1, InStr(Trim(.Item(Ino, 7)), "-") - 1), 8)), 11)
                Else
                    RowBuff(1) = LSet(Trim(.Item(Ino, 7)), 11)
                End If
                If Not (Val(Trim(.Item(Ino, 4))) = 0) Then
                    If UCase(Trim(Mid(Trim(.Item(Ino, 7)), 1, 2))) = "SA" Then
                        RowBuff(2) = LSet("RECEIPT", 24)
                    ElseIf UCase(Trim(Mid(Trim(.Item(Ino, 7)), 1, 2))) = "SR" Then
                        RowBuff(2) = LSet("SALES RETURN", 24)
                    ElseIf UCase(Trim(Mid(Trim(.Item(Ino, 7)), 1, 2))) = "PU" Then
                        RowBuff(2) = LSet("PAYMENT", 24)
                    ElseIf UCase(Trim(Mid(Trim(.Item(Ino, 7)), 1, 2))) = "PR" Then
                        RowBuff(2) = LSet("PURCHASE RETURN", 24)
                    Else
                        RowBuff(2) = LSet(UCase(Trim(Mid(Trim(.Item(Ino, 7)), 1, 2))), 24)
                    End If
                    ReceiptTotal = ReceiptTotal + Val(Trim(.Item(Ino, 4)))
                    RowBuff(3) = RSet("", 1)
                    RowBuff(4) = RSet(Trim(.Item(Ino, 4)), 16)
                    PrintLine(1, RowBuff(0) & RowBuff(1) & RowBuff(2) & RowBuff(3) & RowBuff(4))
                End If
            Next
            If Not Val(ReceiptTotal) = 0 Then
                Str1 = "------------------------------------------------------------------"
                PrintLine(1, Str1)
                RowBuff(0) = LSet("Total Receipts", 14)
                RowBuff(1) = LSet("", 11)
                RowBuff(2) = RSet("", 24)
                RowBuff(3) = RSet("", 1)
                RowBuff(4) = RSet(Format(Val(ReceiptTotal), "0.00"), 16)
                PrintLine(1, RowBuff(0) & RowBuff(1) & RowBuff(2) & RowBuff(3) & RowBuff(4))
                Str1 = "------------------------------------------------------------------"
                PrintLine(1, Str1)
            End If
        End With
        ' Not applies to the whole comparison, so this block runs whenever the two totals differ.
        If Not (Val(PaymentTotal)) - Val(ReceiptTotal) = 0 Then
            RowBuff(0) = LSet("Balance", 14)
            RowBuff(1) = LSet("", 11)
            RowBuff(2) = RSet("", 24)
            RowBuff(3) = RSet("", 1)
            ' The balance is receipts minus payments: receipts 500 and payments 200 give 300.00,
            ' and larger payments give a negative figure.
            RowBuff(4) = RSet(Format(Val(ReceiptTotal) - Val(PaymentTotal), "0.00"), 16)
            PrintLine(1, RowBuff(0) & RowBuff(1) & RowBuff(2) & RowBuff(3) & RowBuff(4))
            Str1 = "------------------------------------------------------------------"
            PrintLine(1, Str1)
        End If
        ' The blank lines and the final dot feed the paper past the last line before the cutter
        ' code.
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, ".")
        PrintLine(1, Chr(27) & "i") 'cutter
        FileClose(1)
        ' The batch file is written only when it does not already exist, and it then stays
        ' unchanged. It types the text file to the Prn device and exits.
        If Not Dir(SKCurDir & "\OutStandPrint.Bat", FileAttribute.Normal) <> "" Then
            FileOpen(1, SKCurDir & "\OutStandPrint.Bat", OpenMode.Output, OpenAccess.Write, , Len(1))
            PrintLine(1, "type """ & SKCurDir & "\OutStandPrint." & "txt" & """>Prn")
            PrintLine(1, "Exit")
            FileClose(1)
        End If
        ' Shell starts the batch without waiting for it, so printing continues after this method
        ' returns.
        Shell("""" & SKCurDir & "\OutStandPrint.Bat""")
    End Sub

End Class
