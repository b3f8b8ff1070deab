' Builds a plain-text statement for the party picked in CmbParty and sends it to the printer port
' through a batch file. OutPrint writes a company header, then the customer's address from the
' customer table. It then lists the nonzero amounts from grid columns 3 and 4 of Msf in two
' passes, each with its own total, and finally prints the balance. The text file is closed before
' the batch file is written or run, because both use file number 1.
Imports System.Data.SqlClient

Partial Public Class FrmIncentive
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Grid whose rows OutPrint reads. Column 0 holds the date, columns 3 and 4 hold the two
    ''' amounts, and column 7 holds a reference whose first two letters choose the description.
    ''' </summary>
    Friend WithEvents Msf As C1.Win.C1FlexGrid.C1FlexGrid

#Region "OutPrint"
    Private Sub OutPrint()
        Dim k As Integer
        Dim Rs As SqlDataReader
        Dim Pt(5) As String
        FileOpen(1, SKCurDir & "\OutStandPrint.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
        Dim MyStr As String
        Dim TotalPayment As Double
        Dim TotalReceipt As Double

        MyStr = COM
        ' The indent is 24 minus half the name's length, because division binds before
        ' subtraction. A 10-character name gets 19 spaces. The name is wrapped in ESC-prefixed
        ' control sequences that the printer receives unchanged.
        PrintLine(1, Space(Format(24 - Len(Trim(MyStr)) / 2, "0")) & Chr(27) & "!" & " " & Trim(MyStr) & Chr(27) & "!" & Chr(2))
        ' Each address part is added with its separator only when it is not blank, so a missing
        ' part leaves no stray comma.
        MyStr = IIf(Trim(add1) = "", "", add1 & ", ") & IIf(Trim(add2) = "", "", add2 & ",")
        Pt(0) = LSet(MyStr, 40)
        Pt(1) = LSet("Tin No: " & "12345678901", 25)
        PrintLine(1, Chr(27) & Chr(14) & Pt(0) & Space(1) & Pt(1))
        MyStr = IIf(Trim(area) = "", "", area & ", ") & city
        Pt(0) = LSet(MyStr, 40)
        Pt(1) = LSet("Date  : " & Now.ToString("dd/MMM/yyyy"), 25)
        PrintLine(1, Pt(0) & Space(1) & Pt(1))
        Pt(0) = LSet("PHONE: " & phone, 40)
        Pt(1) = LSet("Time  : " & Trim(Now.Hour() & ":" & Now.Minute & ":" & Now.Second), 25)
        PrintLine(1, Pt(0) & Space(1) & Pt(1))
        ' The customer code is whatever follows the backtick in the combo text. "ABC`42" gives 42.
        ' Without a backtick, InStr returns 0, so Mid starts at 1 and Val reads the leading digits
        ' of the whole text.
        Rs = SKDATA("Select * from customer where CusCode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))), MainCon)

        ' If no customer row matches, the address block is skipped and only the separator lines
        ' appear.
        If Rs.Read Then
            MyStr = "------------------------------------------------------------------"
            PrintLine(1, MyStr)
            ' Appending "" turns a DBNull column into an empty string, so the blank check below
            ' also skips null fields.
            MyStr = Rs.Item("cuscode") & ""
            If Trim(MyStr) <> "" Then
                MyStr = LSet(Trim(MyStr), 65)
                PrintLine(1, MyStr)
            End If
            MyStr = Rs.Item("cusname") & ""
            If Trim(MyStr) <> "" Then
                MyStr = LSet(Trim(MyStr), 65)
                PrintLine(1, MyStr)
            End If
            MyStr = Rs.Item("doorno") & " " & Rs.Item("add1") & ""
            If Trim(MyStr) <> "" Then
                MyStr = LSet(Trim(MyStr), 65)
                PrintLine(1, MyStr)
            End If
            MyStr = Rs.Item("add2") & ""
            If Trim(MyStr) <> "" Then
                MyStr = LSet(Trim(MyStr), 65)
                PrintLine(1, MyStr)
            End If
            MyStr = Rs.Item("add3") & ""
            If Trim(MyStr) <> "" Then
                MyStr = LSet(Trim(MyStr), 65)
                PrintLine(1, MyStr)
            End If
            MyStr = Rs.Item("area") & ""
            If Trim(MyStr) <> "" Then
                MyStr = LSet(Trim(MyStr), 65)
                PrintLine(1, MyStr)
            End If
            MyStr = Rs.Item("city") & "" & Rs.Item("pincode") & ""
            If Trim(MyStr) <> "" Then
                MyStr = LSet(Trim(MyStr), 65)
                PrintLine(1, MyStr)
            End If
            MyStr = Rs.Item("phone") & "" & Rs.Item("cell") & ""
            If Trim(MyStr) <> "" Then
                MyStr = LSet(Trim(MyStr), 65)
                PrintLine(1, MyStr)
            End If
        End If
        ' The reader is closed on both paths before the grid is printed.
        Rs.Close()
        MyStr = "------------------------------------------------------------------"
        PrintLine(1, MyStr)
        MyStr = "StaffCommission Print"
        ' Centres the title on the 66-character ruled width, with Format rounding half of the
        ' leftover space.
        MyStr = Space(Format((66 - Len(MyStr)) / 2, "0")) & MyStr
        PrintLine(1, MyStr)
        MyStr = "------------------------------------------------------------------"
        PrintLine(1, MyStr)
        ' The column widths 14, 11, 24, 1 and 16 add up to the 66 characters of the ruled lines.
        ' Each detail and total row reuses them so the columns line up.
        Pt(0) = LSet("Date", 14)
        Pt(1) = LSet("BillNo", 11)
        Pt(2) = LSet("Details", 24)
        Pt(3) = RSet("", 1)
        Pt(4) = RSet("Amount", 16)
        MyStr = Pt(0) & Pt(1) & Pt(2) & Pt(3) & Pt(4)
        PrintLine(1, MyStr)
        MyStr = "------------------------------------------------------------------"
        PrintLine(1, MyStr)
        TotalPayment = 0.0
        TotalReceipt = 0.0
        With Msf
            ' Row 0 is skipped. Only rows with a nonzero column 3 are printed and added to
            ' TotalPayment.
            For k = 1 To .Rows.Count - 1
                Pt(0) = LSet(Trim(.Item(k, 0)), 14)
                If InStr(Trim(.Item(k, 7)), "-") > 0 Then
                    ' The part before the first dash is cut to start at its 8th character.
                    ' "SA0000123-5" becomes "SA0000123", which becomes "23". A reference without a
                    ' dash is printed whole.
                    Pt(1) = LSet(Trim(Mid(Mid(Trim(.Item(k, 7)), 1, InStr(Trim(.Item(k, 7)), "-") - 1), 8)), 11)
                Else
                    Pt(1) = LSet(Trim(.Item(k, 7)), 11)
                End If
                If Val(Trim(.Item(k, 3))) <> 0 Then
                    If UCase(Trim(Mid(Trim(.Item(k, 7)), 1, 2))) = "SA" Then
                        Pt(2) = LSet("SALES", 24)

                    ElseIf UCase(Trim(Mid(Trim(.Item(k, 7)), 1, 2))) = "SR" Then
                        Pt(2) = LSet("SALES RETURN", 24)

                    ElseIf UCase(Trim(Mid(Trim(.Item(k, 7)), 1, 2))) = "PU" Then
                        Pt(2) = LSet("PURCHASE", 24)

                    ElseIf UCase(Trim(Mid(Trim(.Item(k, 7)), 1, 2))) = "PR" Then
                        Pt(2) = LSet("PURCHASE RETURN", 24)

                    Else
                        ' An unknown prefix is printed in uppercase as its own description.
                        Pt(2) = LSet(UCase(Trim(Mid(Trim(.Item(k, 7)), 1, 2))), 24)

                    End If
                    TotalPayment = TotalPayment + Val(Trim(.Item(k, 3)))
                    Pt(3) = RSet("", 1)
                    Pt(4) = RSet(Trim(.Item(k, 3)), 16)
                    MyStr = Pt(0) & Pt(1) & Pt(2) & Pt(3) & Pt(4)
                    PrintLine(1, MyStr)
                End If
            Next
            ' The payment total block appears only when at least one payment amount was added.
            If Val(TotalPayment) <> 0 Then
                MyStr = "------------------------------------------------------------------"
                PrintLine(1, MyStr)
                Pt(0) = LSet("Total Payment", 14)
                Pt(1) = LSet("", 11)
                Pt(2) = RSet("", 24)
                Pt(3) = RSet("", 1)
                Pt(4) = RSet(Format(Val(TotalPayment), "0.00"), 16)
                MyStr = Pt(0) & Pt(1) & Pt(2) & Pt(3) & Pt(4)
                PrintLine(1, MyStr)
                MyStr = "------------------------------------------------------------------"
                PrintLine(1, MyStr)
                PrintLine(1, "")
            End If
            ' This second pass reads column 4 into TotalReceipt. It uses the same bill-number
            ' logic, but the SA and PU prefixes read RECEIPT and PAYMENT here.
            For k = 1 To .Rows.Count - 1
                Pt(0) = LSet(Trim(.Item(k, 0)), 14)
                If InStr(Trim(.Item(k, 7)), "-") > 0 Then
                    Pt(1) = LSet(Trim(Mid(Mid(Trim(.Item(k, 7)), 1, InStr(Trim(.Item(k, 7)), "-") - 1), 8)), 11)
                Else
                    Pt(1) = LSet(Trim(.Item(k, 7)), 11)
                End If
                If Val(Trim(.Item(k, 4))) <> 0 Then
                    If UCase(Trim(Mid(Trim(.Item(k, 7)), 1, 2))) = "SA" Then
                        Pt(2) = LSet("RECEIPT", 24)

                    ElseIf UCase(Trim(Mid(Trim(.Item(k, 7)), 1, 2))) = "SR" Then
                        Pt(2) = LSet("SALES RETURN", 24)

                    ElseIf UCase(Trim(Mid(Trim(.Item(k, 7)), 1, 2))) = "PU" Then
                        Pt(2) = LSet("PAYMENT", 24)

                    ElseIf UCase(Trim(Mid(Trim(.Item(k, 7)), 1, 2))) = "PR" Then
                        Pt(2) = LSet("PURCHASE RETURN", 24)

                    Else
                        Pt(2) = LSet(UCase(Trim(Mid(Trim(.Item(k, 7)), 1, 2))), 24)

                    End If
                    TotalReceipt = TotalReceipt + Val(Trim(.Item(k, 4)))
                    Pt(3) = RSet("", 1)
                    Pt(4) = RSet(Trim(.Item(k, 4)), 16)
                    MyStr = Pt(0) & Pt(1) & Pt(2) & Pt(3) & Pt(4)
                    PrintLine(1, MyStr)
                End If
            Next
            If Val(TotalReceipt) <> 0 Then
                MyStr = "------------------------------------------------------------------"
                PrintLine(1, MyStr)
                Pt(0) = LSet("Total Receipts", 14)
                Pt(1) = LSet("", 11)
                Pt(2) = RSet("", 24)
                Pt(3) = RSet("", 1)
                Pt(4) = RSet(Format(Val(TotalReceipt), "0.00"), 16)
                MyStr = Pt(0) & Pt(1) & Pt(2) & Pt(3) & Pt(4)
                PrintLine(1, MyStr)
                MyStr = "------------------------------------------------------------------"
                PrintLine(1, MyStr)
            End If

        End With
        ' The balance is shown only when the totals differ, and it is printed as receipts minus
        ' payments. A payment of 500 and a receipt of 200 print -300.00.
        If Val(TotalPayment) - Val(TotalReceipt) <> 0 Then
            Pt(0) = LSet("Balance", 14)
            Pt(1) = LSet("", 11)
            Pt(2) = RSet("", 24)
            Pt(3) = RSet("", 1)
            Pt(4) = RSet(Format(Val(TotalReceipt) - Val(TotalPayment), "0.00"), 16)
            MyStr = Pt(0) & Pt(1) & Pt(2) & Pt(3) & Pt(4)
            PrintLine(1, MyStr)
            MyStr = "------------------------------------------------------------------"
            PrintLine(1, MyStr)
        End If
        ' Blank lines, a dot and a final ESC sequence end the output before the file is closed.
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, ".")
        PrintLine(1, Chr(27) & "i")
        FileClose(1)
        ' The batch file is written only when it is missing. Any change to its command text takes
        ' effect only after the existing file is deleted.
        If Dir(SKCurDir & "\OutStandPrint.Bat") = "" Then
            FileOpen(1, SKCurDir & "\OutStandPrint.Bat", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
            ' The batch file copies the text file to the printer device with type and redirection,
            ' and then exits its console window.
            PrintLine(1, "type " & SKCurDir & "\OutStandPrint.txt>" & "Prn")
            PrintLine(1, "Exit")
            FileClose(1)
        End If
        ' Shell starts the batch file and returns without waiting for printing to finish.
        Shell((SKCurDir & "\OutStandPrint.Bat"), AppWinStyle.MinimizedFocus)
    End Sub
#End Region


End Class
