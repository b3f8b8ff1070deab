' Builds a plain-text outstanding statement for the party chosen in CmbParty and sends it to the
' printer. It writes a header from the form-level company fields, then that customer's address
' from the customer table, then two passes over the Msf grid: one for column 3 amounts and one for
' column 4 amounts, each with its own total. A balance line follows. The text file is then sent to
' the printer device through a batch file. File number 1 is opened, closed and opened again in
' turn, so each step must finish before the next one starts.
Imports System.Data.SqlClient
Partial Public Class FrmAdd
    Inherits System.Windows.Forms.Form

    Private Sub OutPrint()

        ' Slots 0 to 4 hold fixed-width columns of 14, 11, 24, 1 and 16 characters, which adds up
        ' to the 66-character width used for centring further down.
        Dim ar(5) As String
        Dim ps As String
        ' The report goes to file number 1 in SKCurDir, so no other file may hold number 1 while
        ' this runs.
        FileOpen(1, SKCurDir & "\OutStandPrint.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
        ps = COM
        ' Because of operator precedence the padding is 24 minus half the name length, so a
        ' 10-character name gets 19 spaces, followed by escape-prefixed printer control sequences.
        PrintLine(1, Space(Format(24 - Len(Trim(ps)) / 2, "0")) & Chr(27) & "! " & Trim(ps) & Chr(27) & "!" & Chr(2))
        ' Address parts that are blank are left out, so a missing add1 leaves no stray comma.
        ps = IIf(Trim(add1) = "", "", add1 & ", ") & IIf(Trim(add2) = "", "", add2 & ",")
        ' LSet pads each part to its width or cuts it short, which keeps the right-hand column
        ' aligned.
        ar(0) = LSet(ps, 40)
        ar(1) = LSet("Tin No: 00000000000", 25)
        PrintLine(1, Chr(27) & Chr(14) & ar(0) & Space(1) & ar(1))
        ps = IIf(Trim(area) = "", "", area & ", ") & city
        ar(0) = LSet(ps, 40)
        ar(1) = LSet("Date  : " & Now.ToString("dd/MMM/yyyy"), 25)
        PrintLine(1, ar(0) & Space(1) & ar(1))
        ar(0) = LSet("PHONE: " & phone, 40)
        ' Hour, minute and second are not zero-padded, so 9:05:07 prints as 9:5:7.
        ar(1) = LSet("Time  : " & Trim(Now.Hour & ":" & Now.Minute & ":" & Now.Second), 25)
        PrintLine(1, ar(0) & Space(1) & ar(1))
        Dim rst As SqlDataReader
        ' The customer code is the text after the first backtick in the combo text. Val turns it
        ' into a number, and text that is not numeric gives 0.
        rst = SKDATA("Select * from customer where CusCode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))), MainCon)

        ' If no customer row comes back, the address block is left out but the rest of the report
        ' still prints.
        If rst.Read() Then
            ps = "------------------------------------------------------------------"
            PrintLine(1, ps)
            ps = rst("cuscode") & ""
            ' Each address field prints only when it is not blank, so empty fields add no empty
            ' lines.
            If Not Trim(ps) = "" Then
                ps = LSet(Trim(ps), 65)
                PrintLine(1, ps)
            End If

            ps = rst("cusname") & ""
            If Not Trim(ps) = "" Then
                ps = LSet(Trim(ps), 65)
                PrintLine(1, ps)
            End If
            ps = rst("doorno") & " " & rst("add1") & ""
            If Not Trim(ps) = "" Then
                ps = LSet(Trim(ps), 65)
                PrintLine(1, ps)
            End If
            ps = rst("add2") & ""
            If Not Trim(ps) = "" Then
                ps = LSet(Trim(ps), 65)
                PrintLine(1, ps)
            End If
            ps = rst("add3") & ""
            If Not Trim(ps) = "" Then
                ps = LSet(Trim(ps), 65)
                PrintLine(1, ps)
            End If
            ps = rst("area") & ""
            If Not Trim(ps) = "" Then
                ps = LSet(Trim(ps), 65)
                PrintLine(1, ps)
            End If

            ps = rst("city") & "" & rst("pincode") & ""
            If Not Trim(ps) = "" Then
                ps = LSet(Trim(ps), 65)
                PrintLine(1, ps)
            End If
            ps = rst("phone") & "" & rst("cell") & ""
            If Not Trim(ps) = "" Then
                ps = LSet(Trim(ps), 65)
                PrintLine(1, ps)
            End If

        End If
        rst.Close()
        ps = "------------------------------------------------------------------"
        PrintLine(1, ps)
        ps = "FineTrans Print"
        ' With this 15-character title the padding is (66 - 15) / 2 = 25.5, which Format rounds to
        ' a whole number of spaces.
        ps = Space(Format((66 - Len(ps)) / 2, "0")) & ps
        PrintLine(1, ps)

        ps = "------------------------------------------------------------------"
        PrintLine(1, ps)
        ar(0) = LSet("Date", 14)
        ar(1) = LSet("BillNo", 11)
        ar(2) = LSet("Details", 24)
        ar(3) = RSet("", 1)
        ar(4) = RSet("Amount", 16)
        ps = ar(0) & ar(1) & ar(2) & ar(3) & ar(4)
        PrintLine(1, ps)
        ps = "------------------------------------------------------------------"
        PrintLine(1, ps)
        Dim PaymentTotal As Double
        Dim ReceiptTotal As Double
        PaymentTotal = 0
        ReceiptTotal = 0
        With Msf
            ' Row 0 is skipped, so the loop starts at 1. This first pass lists only rows with a
            ' non-zero amount in column 3.
            For i As Integer = 1 To .Rows.Count - 1
                ar(0) = LSet(Trim(.Item(i, 0)), 14)
                If InStr(Trim(.Item(i, 7)), "-") > 0 Then
                    ' The bill number is the part of column 7 before the first dash, starting at
                    ' its 8th character. For example, SA00001234-1 gives SA00001234 and then 234.
                    ar(1) = LSet(Trim(Mid(Mid(Trim(.Item(i, 7)), 1, InStr(Trim(.Item(i, 7)), "-") - 1), 8)), 11)
                Else
                    ar(1) = LSet(Trim(.Item(i, 7)), 11)
                End If
                If Not Val(Trim(.Item(i, 3))) = 0 Then
                    ' The first two letters of column 7 choose the description, and any other
                    ' prefix is printed as it stands.
                    If UCase(Trim(Mid(Trim(.Item(i, 7)), 1, 2))) = "SA" Then
                        ar(2) = LSet("SALES", 24)
                    ElseIf UCase(Trim(Mid(Trim(.Item(i, 7)), 1, 2))) = "SR" Then
                        ar(2) = LSet("SALES RETURN", 24)
                    ElseIf UCase(Trim(Mid(Trim(.Item(i, 7)), 1, 2))) = "PU" Then
                        ar(2) = LSet("PURCHASE", 24)
                    ElseIf UCase(Trim(Mid(Trim(.Item(i, 7)), 1, 2))) = "PR" Then
                        ar(2) = LSet("PURCHASE RETURN", 24)
                    Else
                        ar(2) = LSet(UCase(Trim(Mid(Trim(.Item(i, 7)), 1, 2))), 24)
                    End If

                    ' Val reads the amount text, so text that is not numeric adds 0.
                    PaymentTotal = PaymentTotal + Val(Trim(.Item(i, 3)))
                    ar(3) = RSet("", 1)
                    ar(4) = RSet(Trim(.Item(i, 3)), 16)
                    ps = ar(0) & ar(1) & ar(2) & ar(3) & ar(4)
                    PrintLine(1, ps)
                End If

            Next

            ' The payment total block prints only when at least one non-zero amount was summed.
            If Not Val(PaymentTotal) = 0 Then
                ps = "------------------------------------------------------------------"
                PrintLine(1, ps)
                ar(0) = LSet("Total Payment", 14)
                ar(1) = LSet("", 11)
                ar(2) = RSet("", 24)
                ar(3) = RSet("", 1)
                ar(4) = RSet(Format(Val(PaymentTotal), "0.00"), 16)
                ps = ar(0) & ar(1) & ar(2) & ar(3) & ar(4)
                PrintLine(1, ps)
                ps = "------------------------------------------------------------------"
                PrintLine(1, ps)
                PrintLine(1, "")
            End If


            ' This second pass repeats the first but over column 4, and SA and PU rows are
            ' labelled RECEIPT and PAYMENT instead.
            For i As Integer = 1 To .Rows.Count - 1

                ar(0) = LSet(Trim(.Item(i, 0)), 14)
                If InStr(Trim(.Item(i, 7)), "-") > 0 Then
                    ar(1) = LSet(Trim(Mid(Mid(Trim(.Item(i, 7)), 1, InStr(Trim(.Item(i, 7)), "-") - 1), 8)), 11)
                Else
                    ar(1) = LSet(Trim(.Item(i, 7)), 11)
                End If
                If Not Val(Trim(.Item(i, 4))) = 0 Then
                    If UCase(Trim(Mid(Trim(.Item(i, 7)), 1, 2))) = "SA" Then
                        ar(2) = LSet("RECEIPT", 24)
                    ElseIf UCase(Trim(Mid(Trim(.Item(i, 7)), 1, 2))) = "SR" Then
                        ar(2) = LSet("SALES RETURN", 24)
                    ElseIf UCase(Trim(Mid(Trim(.Item(i, 7)), 1, 2))) = "PU" Then
                        ar(2) = LSet("PAYMENT", 24)
                    ElseIf UCase(Trim(Mid(Trim(.Item(i, 7)), 1, 2))) = "PR" Then
                        ar(2) = LSet("PURCHASE RETURN", 24)
                    Else
                        ar(2) = LSet(UCase(Trim(Mid(Trim(.Item(i, 7)), 1, 2))), 24)
                    End If

                    ReceiptTotal = ReceiptTotal + Val(Trim(.Item(i, 4)))
                    ar(3) = RSet("", 1)
                    ar(4) = RSet(Trim(.Item(i, 4)), 16)
                    ps = ar(0) & ar(1) & ar(2) & ar(3) & ar(4)
                    PrintLine(1, ps)
                End If

            Next
            If Not Val(ReceiptTotal) = 0 Then
                ps = "------------------------------------------------------------------"
                PrintLine(1, ps)
                ar(0) = LSet("Total Receipts", 14)
                ar(1) = LSet("", 11)
                ar(2) = RSet("", 24)
                ar(3) = RSet("", 1)
                ar(4) = RSet(Format(Val(ReceiptTotal), "0.00"), 16)
                ps = ar(0) & ar(1) & ar(2) & ar(3) & ar(4)
                PrintLine(1, ps)
                ps = "------------------------------------------------------------------"
                PrintLine(1, ps)
            End If

        End With

        ' The balance is printed as receipts minus payments and only when they differ. For
        ' example, payments of 1500 and receipts of 1000 print -500.00.
        If Not Val(PaymentTotal) - Val(ReceiptTotal) = 0 Then
            ar(0) = LSet("Balance", 14)
            ar(1) = LSet("", 11)
            ar(2) = RSet("", 24)
            ar(3) = RSet("", 1)
            ar(4) = RSet(Format(Val(ReceiptTotal) - Val(PaymentTotal), "0.00"), 16)
            ps = ar(0) & ar(1) & ar(2) & ar(3) & ar(4)
            PrintLine(1, ps)
            ps = "------------------------------------------------------------------"
            PrintLine(1, ps)
        End If

        ' Trailing lines and a final escape sequence end the printout before file 1 is closed.
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, ".")
        PrintLine(1, Chr(27) & Chr(105))
        FileClose(1)

        ' The batch file is written only when it does not already exist, so after that the path
        ' saved in it at creation is reused.
        If Dir(SKCurDir & "\OutStandPrint.Bat") = "" Then
            FileOpen(1, SKCurDir & "\OutStandPrint.Bat", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
            PrintLine(1, "type " & SKCurDir & "\OutStandPrint.txt>Prn")
            PrintLine(1, "Exit")
            FileClose(1)
        End If
        ' Shell starts the batch without waiting for it, so the method returns while the printing
        ' may still be going on.
        Shell(SKCurDir & "\OutStandPrint.Bat", AppWinStyle.MinimizedFocus)


    End Sub

End Class
