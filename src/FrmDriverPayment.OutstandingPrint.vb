' Builds a plain-text outstanding statement for the party chosen in CmbParty and hands it to the
' printer. OutPrint writes a centred shop header, then the party's address block from the customer
' table, then two passes over the Msf grid. The first pass lists and totals rows with a nonzero
' amount in column 4 as receipts, the second does the same for column 3 as payments, and a balance
' line follows. The text goes to OutStandPrint.txt under SKCurDir through file number 1, and a
' batch file that types it to Prn is created if absent and then launched.
Imports System.Data.SqlClient
Partial Public Class FrmDriverPayment
    Inherits System.Windows.Forms.Form

    Private Sub CmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSave.Click

    End Sub
    ''' <summary>
    ''' Takes no parameters; everything comes from form state (CmbParty, Msf) and the shared values
    ''' COM, add1, add2, area, city, phone and SKCurDir.
    ''' </summary>
    Private Sub OutPrint()
        Dim Dist, AddLin(5) As String
        Dim TotalReceipt As Double
        Dim TotalPayment As Double
        Dim Totbal As Double
        Dim I As Integer
        ' OpenMode.Output replaces any earlier print file, and FileOpen raises an error if file
        ' number 1 is already open when this runs.
        FileOpen(1, SKCurDir & "\OutStandPrint.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
        'Printing Shop Name
        Dist = COM
        ' Centres the shop name on a 48-column half-width: a 10-character name gets 24 - 5 = 19
        ' leading spaces before the escape-wrapped text.
        PrintLine(1, Space(Format(((48 / 2) - (Len(Trim(Dist)) / 2)), "0")) & Chr(27) & "!" & " " & Trim(Dist) & Chr(27) & "!" & Chr(2))
        ' Each address part gets its comma separator only when it is nonblank, so a missing add1
        ' leaves no stray leading comma.
        Dist = IIf(Trim(add1) = "", "", add1 & ", ") & IIf(Trim(add2) = "", "", add2 & ",")
        ' LSet pads or cuts to 40 characters so the right-hand column (Tin, Date, Time) always
        ' starts at the same position.
        AddLin(0) = LSet(Dist, 40)
        AddLin(1) = LSet("Tin No: 12345678901", 25)
        PrintLine(1, Chr(27) & Chr(14) & AddLin(0) & Space(1) & AddLin(1))
        Dist = IIf(Trim(area) = "", "", area & ", ") & city
        AddLin(0) = LSet(Dist, 40)
        AddLin(1) = LSet("Date  : " & Now.ToString("dd/MMM/yyyy"), 25)
        PrintLine(1, AddLin(0) & Space(1) & AddLin(1))
        AddLin(0) = LSet("PHONE: " & phone, 40)
        ' Hour, minute and second are not zero-padded, so 9:05:03 prints as 9:5:3.
        AddLin(1) = LSet("Time  : " & Trim(Now.Hour & ":" & Now.Minute & ":" & Now.Second), 25)
        PrintLine(1, AddLin(0) & Space(1) & AddLin(1))
        Dim cusrs As SqlDataReader
        ' The customer code is the text after the first backtick in CmbParty, so "ABC`17" queries
        ' CusCode=17. With no backtick, InStr gives 0, Mid starts at 1, and Val reads the leading
        ' digits of the whole text.
        cusrs = SKDATA("Select * from customer where CusCode=" & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))), MainCon)
        ' Only the first matching record is printed; with no match the address block is skipped
        ' but the reader is still closed below.
        If cusrs.Read Then
            Dist = "------------------------------------------------------------------"
            PrintLine(1, Dist)
            Dist = cusrs("cuscode") & ""
            ' Each field prints only when nonblank after trimming, so absent parts leave no empty
            ' line, and LSet caps each at 65 characters.
            If Trim(Dist) <> "" Then
                Dist = LSet(Trim(Dist), 65)
                PrintLine(1, Dist)
            End If
            Dist = cusrs("cusname") & ""
            If Trim(Dist) <> "" Then
                Dist = LSet(Trim(Dist), 65)
                PrintLine(1, Dist)
            End If
            Dist = cusrs("doorno") & " " & cusrs("add1") & ""
            If Trim(Dist) <> "" Then
                Dist = LSet(Trim(Dist), 65)
                PrintLine(1, Dist)
            End If
            Dist = cusrs("add2") & ""
            If Trim(Dist) <> "" Then
                Dist = LSet(Trim(Dist), 65)
                PrintLine(1, Dist)
            End If
            Dist = cusrs("add3") & ""
            If Trim(Dist) <> "" Then
                Dist = LSet(Trim(Dist), 65)
                PrintLine(1, Dist)
            End If
            Dist = cusrs("area") & ""
            If Trim(Dist) <> "" Then
                Dist = LSet(Trim(Dist), 65)
                PrintLine(1, Dist)
            End If
            ' City and pincode are joined with no separator between them.
            Dist = cusrs("city") & "" & cusrs("pincode") & ""
            If Trim(Dist) <> "" Then
                Dist = LSet(Trim(Dist), 65)
                PrintLine(1, Dist)
            End If
            Dist = cusrs("phone") & "" & cusrs("cell") & ""
            If Trim(Dist) <> "" Then
                Dist = LSet(Trim(Dist), 65)
                PrintLine(1, Dist)
            End If
        End If
        cusrs.Close()
        Dist = "------------------------------------------------------------------"
        PrintLine(1, Dist)
        Dist = "OutStanding Print"
        Dist = Space(Format(((66 - Len(Dist)) / 2), "0")) & Dist
        PrintLine(1, Dist)
        Dist = "------------------------------------------------------------------"
        PrintLine(1, Dist)
        ' Column widths 14 + 11 + 24 + 1 + 16 add up to 66, the same width the title line is
        ' centred on, so every row lines up under these headings.
        AddLin(0) = LSet("Date", 14)
        AddLin(1) = LSet("BillNo", 11)
        AddLin(2) = LSet("Details", 24)
        AddLin(3) = RSet("", 1)
        AddLin(4) = RSet("Amount", 16)
        Dist = AddLin(0) & AddLin(1) & AddLin(2) & AddLin(3) & AddLin(4)
        PrintLine(1, Dist)
        Dist = "------------------------------------------------------------------"
        PrintLine(1, Dist)
        TotalPayment = 0 : TotalReceipt = 0
        With Msf
            ' Row 0 is skipped as the grid header; column 0 holds the date, column 7 the
            ' reference, and columns 4 and 3 the amounts.
            For I = 1 To .Rows.Count - 1
                AddLin(0) = LSet(Trim(.Item(I, 0)), 14)
                If InStr(Trim(.Item(I, 7)), "-") > 0 Then
                    ' The bill number is the part before the first dash, taken from its 8th
                    ' character: "SA000001234-1" becomes "SA000001234" and then "1234". Without a
                    ' dash the whole reference is kept, cut to 11 characters.
                    AddLin(1) = LSet(Trim(Mid(Mid(Trim(.Item(I, 7)), 1, InStr(Trim(.Item(I, 7)), "-") - 1), 8)), 11)
                Else
                    AddLin(1) = LSet(Trim(.Item(I, 7)), 11)
                End If
                If Val(Trim(.Item(I, 4))) <> 0 Then
                    ' The first two characters of the reference choose the label; an unrecognised
                    ' prefix is printed in upper case as its own label.
                    If UCase(Trim(Mid(Trim(.Item(I, 7)), 1, 2))) = "SA" Then
                        AddLin(2) = LSet("RECEIPT", 24)
                    ElseIf UCase(Trim(Mid(Trim(.Item(I, 7)), 1, 2))) = "SR" Then
                        AddLin(2) = LSet("SALES RETURN", 24)
                    ElseIf UCase(Trim(Mid(Trim(.Item(I, 7)), 1, 2))) = "PU" Then
                        AddLin(2) = LSet("PURCHASE", 24)
                    ElseIf UCase(Trim(Mid(Trim(.Item(I, 7)), 1, 2))) = "PR" Then
                        AddLin(2) = LSet("PURCHASE RETURN", 24)
                    Else
                        AddLin(2) = LSet(UCase(Trim(Mid(Trim(.Item(I, 7)), 1, 2))), 24)
                    End If
                    ' The total uses Val, so non-numeric text adds 0, while the printed amount
                    ' below is the raw trimmed cell text.
                    TotalReceipt = TotalReceipt + Val(Trim(.Item(I, 4)))
                    AddLin(3) = RSet("", 1)
                    AddLin(4) = RSet(Trim(.Item(I, 4)), 16)
                    Dist = AddLin(0) & AddLin(1) & AddLin(2) & AddLin(3) & AddLin(4)
                    PrintLine(1, Dist)
                End If
            Next
            ' The total block is left out entirely when the receipts sum to zero.
            If Val(TotalReceipt) <> 0 Then
                Dist = "------------------------------------------------------------------"
                PrintLine(1, Dist)
                AddLin(0) = LSet("Total Receipt", 14)
                AddLin(1) = LSet("", 11)
                AddLin(2) = RSet("", 24)
                AddLin(3) = RSet("", 1)
                AddLin(4) = RSet(Format(Val(TotalReceipt), "0.00"), 16)
                Dist = AddLin(0) & AddLin(1) & AddLin(2) & AddLin(3) & AddLin(4)
                PrintLine(1, Dist)
                Dist = "------------------------------------------------------------------"
                PrintLine(1, Dist)
            End If
            ' The second pass uses the same layout on column 3, but the SA and PU prefixes get the
            ' labels SALES and PAYMENT instead.
            For I = 1 To .Rows.Count - 1
                AddLin(0) = LSet(Trim(.Item(I, 0)), 14)
                If InStr(Trim(.Item(I, 7)), "-") > 0 Then
                    AddLin(1) = LSet(Trim(Mid(Mid(Trim(.Item(I, 7)), 1, InStr(Trim(.Item(I, 7)), "-") - 1), 8)), 11)
                Else
                    AddLin(1) = LSet(Trim(.Item(I, 7)), 11)
                End If
                If Val(Trim(.Item(I, 3))) <> 0 Then
                    If UCase(Trim(Mid(Trim(.Item(I, 7)), 1, 2))) = "SA" Then
                        AddLin(2) = LSet("SALES", 24)
                    ElseIf UCase(Trim(Mid(Trim(.Item(I, 7)), 1, 2))) = "SR" Then
                        AddLin(2) = LSet("SALES RETURN", 24)
                    ElseIf UCase(Trim(Mid(Trim(.Item(I, 7)), 1, 2))) = "PU" Then
                        AddLin(2) = LSet("PAYMENT", 24)
                    ElseIf UCase(Trim(Mid(Trim(.Item(I, 7)), 1, 2))) = "PR" Then
                        AddLin(2) = LSet("PURCHASE RETURN", 24)
                    Else
                        AddLin(2) = LSet(UCase(Trim(Mid(Trim(.Item(I, 7)), 1, 2))), 24)
                    End If
                    TotalPayment = TotalPayment + Val(Trim(.Item(I, 3)))
                    AddLin(3) = RSet("", 1)
                    AddLin(4) = RSet(Trim(.Item(I, 3)), 16)
                    Dist = AddLin(0) & AddLin(1) & AddLin(2) & AddLin(3) & AddLin(4)
                    PrintLine(1, Dist)
                End If
            Next
            If Val(TotalPayment) <> 0 Then
                Dist = "------------------------------------------------------------------"
                PrintLine(1, Dist)
                AddLin(0) = LSet("Total Payment", 14)
                AddLin(1) = LSet("", 11)
                AddLin(2) = RSet("", 24)
                AddLin(3) = RSet("", 1)
                AddLin(4) = RSet(Format(Val(TotalPayment), "0.00"), 16)
                Dist = AddLin(0) & AddLin(1) & AddLin(2) & AddLin(3) & AddLin(4)
                PrintLine(1, Dist)
                Dist = "------------------------------------------------------------------"
                PrintLine(1, Dist)
                PrintLine(1, "")
            End If
        End With
        ' Printed only when the two totals differ. The value shown is receipts minus payments, so
        ' receipts of 500 against payments of 1200 print -700.00.
        If Val(TotalPayment) - Val(TotalReceipt) <> 0 Then
            AddLin(0) = LSet("Balance", 14)
            AddLin(1) = LSet("", 11)
            AddLin(2) = RSet("", 24)
            AddLin(3) = RSet("", 1)
            AddLin(4) = RSet(Format(Val(TotalReceipt) - Val(TotalPayment), "0.00"), 16)
            Dist = AddLin(0) & AddLin(1) & AddLin(2) & AddLin(3) & AddLin(4)
            PrintLine(1, Dist)
            Dist = "------------------------------------------------------------------"
            PrintLine(1, Dist)
        End If
        ' Trailing blank lines, a dot and a final escape sequence end the output before the file
        ' is closed.
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, ".")
        PrintLine(1, Chr(27) & "i")
        ' The file must be closed so its contents are flushed before the batch types it.
        FileClose(1)
        ' The batch file is written only when missing; an existing one is reused as it stands.
        If Dir(SKCurDir & "\OutStandPrint.Bat", FileAttribute.Normal) = "" Then
            FileOpen(1, SKCurDir & "\OutStandPrint.Bat", OpenMode.Output, OpenAccess.Write, , Len(1))
            PrintLine(1, "type """ & SKCurDir & "\OutStandPrint.txt"">Prn")
            PrintLine(1, "Exit")
            FileClose(1)
        End If
        ' The quotes keep paths with spaces intact, and Wait set to False returns at once without
        ' waiting for printing to finish.
        Shell("""" & SKCurDir & "\OutStandPrint.Bat""", AppWinStyle.MinimizedFocus, False)
    End Sub
End Class
