' Prints a salary slip for one operator and pay period as fixed-width text and sends it to a
' printer through a batch file. SalPrint first hands off to Print3 or Print2 unless the print
' format is 1. It then reads the slip's keys from SupSalPrint.txt and writes SupSales.txt: a
' company header, the operator name, and the earnings, deductions and total from the first
' matching SalaryTran row. It adds any Outstanding entries and the running balance, then runs a
' batch that copies the text file to the local or a chosen network printer. File number 1 is
' reused for every file, so each FileClose must come before the next FileOpen.
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid
Partial Public Class frmSalary
    Inherits System.Windows.Forms.Form

#Region " User Defined Functions "

    ''' <summary>
    ''' Builds SupSales.txt from the key file and the database, then starts printing without waiting
    ''' for it to finish. Column widths are fixed by LSet/RSet, which pad or cut text to an exact
    ''' length, so labels and right-aligned amounts line up on the printout.
    ''' </summary>
    Private Sub SalPrint()
        ' Only format 1 is printed by the code below. Format 3 goes to Print3, and every other
        ' value goes to Print2. Val returns 0 for a blank or non-numeric setting, so such a
        ' setting also goes to Print2.
        If Val(conset.PrintFormat) = 1 Then
        ElseIf Val(conset.PrintFormat) = 3 Then
            Print3()
            Exit Sub
        Else
            Print2()
            Exit Sub
        End If
        Dim tmp(5) As String
        Dim i As Integer

        Dim FromDate, tdate As Date
        Dim todate As String
        Dim tranno As Double
        Dim comp As String
        ' The key file is read line by line. Only its first six lines matter, and any later lines
        ' are read and ignored.
        FileOpen(1, conset.SKCurDir & "\SupSalPrint.txt", OpenMode.Input, OpenAccess.Read, , Len(1))
        Dim retstr As String
        i = 0
        Dim yearcontrol As String = ""
        Dim oper As String = ""
        Dim partycode As Double = 0
        Do While Not EOF(1)
            i = i + 1
            conset.ap = LineInput(1)
            If i = 1 Then
                ' Each key is the text after the first colon of its line, so "RefNo:15" gives 15.
                ' If a line has no colon, InStr returns 0 and Mid starts at 1, so the whole line
                ' is taken.
                tranno = Mid(conset.ap, InStr(1, conset.ap, ":") + 1)
            ElseIf i = 2 Then
                partycode = Mid(conset.ap, InStr(1, conset.ap, ":") + 1)
            ElseIf i = 3 Then
                oper = Mid(conset.ap, InStr(1, conset.ap, ":") + 1)
            ElseIf i = 4 Then
                yearcontrol = Mid(conset.ap, InStr(1, conset.ap, ":") + 1)
            ElseIf i = 5 Then
                tdate = CDate(Mid(conset.ap, InStr(1, conset.ap, ":") + 1))
                FromDate = CDate(tdate.ToString("dd/MMM/yyyy"))
            ElseIf i = 6 Then
                tdate = CDate(Mid(conset.ap, InStr(1, conset.ap, ":") + 1))
                todate = tdate.ToString("dd/MMM/yyyy")
            End If
        Loop
        FileClose(1)
        ' Opening for Output replaces any earlier slip text in SupSales.txt.
        FileOpen(1, conset.SKCurDir & "\SupSales.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
        comp = conset.COM
        ' The indent is 24 minus half the name length. Division binds before subtraction, so a
        ' 20-character name gets 24 - 10 = 14 spaces. Escape characters around the name are
        ' printer control codes written straight into the text.
        PrintLine(1, Space(CInt(Format(24 - Len(Trim$(comp)) / 2, "0"))) & Chr(27) & "!" & " " & Trim$(comp) & Chr(27) & "!" & Chr(2))
        ' Each address part is added only when it is non-blank and is followed by a comma. With
        ' both parts blank, the line is left as spaces.
        comp = IIf(Trim$(conset.add1) = "", "", conset.add1 & ", ") & IIf(Trim$(conset.add2) = "", "", conset.add2 & ",")
        tmp(0) = LSet(comp, 40)
        tmp(1) = LSet("Tin No: " & "12345678901", 25)
        PrintLine(1, Chr(27) & Chr(14) & tmp(0) & Space(1) & tmp(1))
        comp = IIf(Trim$(conset.area) = "", "", conset.area & ", ") & conset.city
        tmp(0) = LSet(comp, 40)
        ' The header date is the period start from the key file, not the date of printing.
        tmp(1) = LSet("Date  : " & Format(FromDate, "dd/MMM/yyyy"), 25)
        PrintLine(1, tmp(0) & Space(1) & tmp(1))
        tmp(0) = LSet("PHONE: " & conset.phone, 40)
        tmp(1) = LSet("", 25)
        PrintLine(1, tmp(0) & Space(1) & tmp(1))

        'Print Report
        'Print Operator Part
        Dim orig_Dset As SqlDataReader
        ' The operator code passes through Val, so only a number reaches the SQL text. If the
        ' operator is not found, the rule and name are skipped and only the next rule prints.
        orig_Dset = conset.SKDATA("Select * from Operator where Oper_Code=" & Val(oper) & " ", conset.MainCon)
        If orig_Dset.Read Then
            comp = "------------------------------------------------------------------"
            PrintLine(1, comp)
            comp = orig_Dset.Item("Opername") & ""
            If Not Trim(comp) = "" Then
                comp = LSet(Trim(comp), 65)
                PrintLine(1, comp)
            End If
        End If
        ' The reader is closed here because the same MainCon connection is closed and reopened for
        ' the slip query below.
        orig_Dset.Close()
        comp = "------------------------------------------------------------------"
        PrintLine(1, comp)
        comp = "SALARY SLIP"
        ' The title is centred on the 66-character rule width: (66 - 11) / 2 = 27.5, which Format
        ' turns into a whole number of spaces.
        comp = Space(CInt(Format((66 - Len(comp)) / 2, "0"))) & comp
        PrintLine(1, comp)
        comp = "------------------------------------------------------------------"
        PrintLine(1, comp)

        Dim Mycmd As SqlCommand
        ' Deduct is computed in SQL as Total minus NetAmt, with nulls counted as 0. Rows whose de
        ' flag is 'Y' are excluded. The refno and operator values are inserted after Val, while
        ' year control and from date are sent as parameters.
        comp = "select isnull(Total,0)-isnull(NetAmt,0) Deduct,* from SalaryTran S where RefNo=" & Val(tranno) & " and Oper_Code=" & Val(Trim(oper)) _
        & " and yearcontrol=@yearcontrol and isnull(de,'')<>'Y'" _
        & " and fromdate=@fromdate "


        Mycmd = New SqlCommand(comp, conset.MainCon)
        Mycmd.Parameters.AddWithValue("@yearcontrol", Trim(yearcontrol))
        ' The date is sent as a Date value, so it does not depend on the current culture.
        Mycmd.Parameters.AddWithValue("@fromdate", FromDate)
        ' The connection is closed if it is in any non-closed state, then opened again, so the
        ' commands below always run on a freshly opened connection.
        If Not Mycmd.Connection.State = ConnectionState.Closed Then
            Mycmd.Connection.Close()
        End If
        Mycmd.Connection.Open()
        Mycmd.ExecuteNonQuery()
        orig_Dset = Mycmd.ExecuteReader
        i = 9
        Dim tsalary, tdeduct As Double
        Dim leavetaken As Integer
        Dim BalAmt, Receipt As Double
        tsalary = 0
        tdeduct = 0
        BalAmt = 0
        Receipt = 0
        leavetaken = 0
        ' Only the first matching row is printed. If no row matches, the file holds just the
        ' header, rules and footer, and is still sent to the printer.
        If orig_Dset.Read Then
            ' The four leave-taken columns are added as numbers. Blank or null columns count as 0
            ' because of the appended empty string and Val.
            leavetaken = leavetaken + Val(Trim(orig_Dset.Item("leavetakencl") & ""))
            leavetaken = leavetaken + Val(Trim(orig_Dset.Item("leavetakenel") & ""))
            leavetaken = leavetaken + Val(Trim(orig_Dset.Item("leavetakenml") & ""))
            leavetaken = leavetaken + Val(Trim(orig_Dset.Item("leavetakensl") & ""))
            ' CrBal and Credit are kept for the balance line at the end of the slip. Credit also
            ' decides whether Outstanding entries are listed.
            BalAmt = Val(Trim(orig_Dset.Item("CrBal") & ""))
            Receipt = Val(Trim(orig_Dset.Item("Credit") & ""))
            comp = Format(orig_Dset.Item("FromDate"), "dd/MMM/yyyy")
            tmp(0) = LSet(comp, 15)
            comp = Format(orig_Dset.Item("ToDate"), "dd/MMM/yyyy")
            tmp(1) = RSet(comp, 15)
            ' The period line shows the from and to dates plus the stored Salary, which is printed
            ' separately from the computed total of additions.
            comp = Format(Val(Trim(orig_Dset.Item("Salary") & "")), "0.00")
            tmp(2) = RSet(comp, 14)
            PrintLine(1, tmp(0) & " To " & tmp(1) & Space(1) & tmp(2))

            comp = "------------------------------------------------------------------"
            PrintLine(1, comp)


            comp = "Addition"
            PrintLine(1, comp)
            comp = "------------------------------------------------------------------"
            PrintLine(1, comp)
            comp = "BASIC"
            tmp(0) = LSet(comp, 30)
            ' Every addition follows the same pattern. A null or zero value becomes an empty
            ' string, RSet pads it to 14 spaces, Val of that is 0, and the line is skipped without
            ' adding to tsalary. A value of 1500 becomes "1500.00", right-aligned, printed, and
            ' added to tsalary.
            comp = "" & IIf(orig_Dset.Item("Basic") & "" = "", "", orig_Dset.Item("Basic"))
            If Val(comp) = 0 Then
                comp = ""
            Else
                comp = Format(Val(comp), "0.00")
            End If
            tmp(1) = RSet(comp, 14)
            comp = tmp(0) & Space(2) & tmp(1)
            If Not Val(tmp(1)) = 0 Then PrintLine(1, comp)
            tsalary = tsalary + Val(tmp(1))
            '
            comp = "DA"
            tmp(0) = LSet(comp, 30)
            comp = "" & IIf(orig_Dset.Item("DA") & "" = "", "", orig_Dset.Item("DA"))
            If Val(comp) = 0 Then
                comp = ""
            Else
                comp = Format(Val(comp), "0.00")
            End If
            tmp(1) = RSet(comp, 14)
            comp = tmp(0) & Space(2) & tmp(1)
            If Not Val(tmp(1)) = 0 Then PrintLine(1, comp)
            tsalary = tsalary + Val(tmp(1))

            comp = "HRA"
            tmp(0) = LSet(comp, 30)
            comp = "" & IIf(orig_Dset.Item("HRA") & "" = "", "", orig_Dset.Item("HRA"))
            If Val(comp) = 0 Then
                comp = ""
            Else
                comp = Format(Val(comp), "0.00")
            End If
            tmp(1) = RSet(comp, 14)
            comp = tmp(0) & Space(2) & tmp(1)
            If Not Val(tmp(1)) = 0 Then PrintLine(1, comp)
            tsalary = tsalary + Val(tmp(1))

            comp = "PF"
            tmp(0) = LSet(comp, 30)
            comp = "" & IIf(orig_Dset.Item("PF") & "" = "", "", orig_Dset.Item("PF"))
            If Val(comp) = 0 Then
                comp = ""
            Else
                comp = Format(Val(comp), "0.00")
            End If
            tmp(1) = RSet(comp, 14)
            comp = tmp(0) & Space(2) & tmp(1)
            If Not Val(tmp(1)) = 0 Then PrintLine(1, comp)
            tsalary = tsalary + Val(tmp(1))

            comp = "ESI"
            tmp(0) = LSet(comp, 30)
            comp = "" & IIf(orig_Dset.Item("ESI") & "" = "", "", orig_Dset.Item("ESI"))
            If Val(comp) = 0 Then
                comp = ""
            Else
                comp = Format(Val(comp), "0.00")
            End If
            tmp(1) = RSet(comp, 14)
            comp = tmp(0) & Space(2) & tmp(1)
            If Not Val(tmp(1)) = 0 Then PrintLine(1, comp)
            tsalary = tsalary + Val(tmp(1))

            comp = "CONVEYANCE"
            tmp(0) = LSet(comp, 30)
            comp = "" & IIf(orig_Dset.Item("CONVEYANCE") & "" = "", "", orig_Dset.Item("CONVEYANCE"))
            If Val(comp) = 0 Then
                comp = ""
            Else
                comp = Format(Val(comp), "0.00")
            End If
            tmp(1) = RSet(comp, 14)
            comp = tmp(0) & Space(2) & tmp(1)
            If Not Val(tmp(1)) = 0 Then PrintLine(1, comp)
            tsalary = tsalary + Val(tmp(1))

            ' Leave salary is counted as an addition only when it is positive. A negative value is
            ' handled in the deduction section instead.
            comp = "LEAVE SALARY"
            tmp(0) = LSet(comp, 30)
            comp = "" & IIf(orig_Dset.Item("LEAVESALARY") & "" = "", "", orig_Dset.Item("LEAVESALARY"))
            If Val(comp) = 0 Then
                comp = ""
            Else
                comp = Format(Val(comp), "0.00")
            End If
            tmp(1) = RSet(comp, 14)
            comp = tmp(0) & Space(2) & tmp(1)
            If Val(tmp(1)) > 0 Then
                PrintLine(1, comp)
                tsalary = tsalary + Val(tmp(1))
            End If

            comp = "OTHERS"
            tmp(0) = LSet(comp, 30)
            comp = "" & IIf(orig_Dset.Item("OTHERS") & "" = "", "", orig_Dset.Item("OTHERS"))
            If Val(comp) = 0 Then
                comp = ""
            Else
                comp = Format(Val(comp), "0.00")
            End If
            tmp(1) = RSet(comp, 14)
            comp = tmp(0) & Space(2) & tmp(1)
            If Not Val(tmp(1)) = 0 Then PrintLine(1, comp)
            tsalary = tsalary + Val(tmp(1))

            ' The free-text reason for additions is printed as-is under the addition lines when it
            ' is non-blank.
            comp = "" & IIf(orig_Dset.Item("REASONADD") & "" = "", "", orig_Dset.Item("REASONADD"))

            If Not Trim(comp) = "" Then PrintLine(1, comp)


            comp = "------------------------------------------------------------------"
            PrintLine(1, comp)
            comp = "Salary"
            tmp(0) = LSet(comp, 30)
            ' The Salary line always prints, even when tsalary is 0, in which case the amount
            ' column is blank. It shows the sum of the addition lines actually printed above.
            comp = "" & tsalary
            If Val(comp) = 0 Then
                comp = ""
            Else
                comp = Format(Val(comp), "0.00")
            End If
            tmp(1) = RSet(comp, 14)
            comp = tmp(0) & Space(2) & tmp(1)
            PrintLine(1, comp)
            PrintLine(1, "")
            comp = "" & IIf(orig_Dset.Item("Deduct") & "" = "", "", orig_Dset.Item("Deduct"))
            ' The whole deduction section appears only when the SQL Deduct value (Total minus
            ' NetAmt) is non-zero. The deduction labels use a 20-wide column instead of 30.
            If Not Val(comp) = 0 Then
                comp = "Deduction"
                PrintLine(1, comp)
                comp = "------------------------------------------------------------------"
                PrintLine(1, comp)
                ' Each deduction uses the same skip-on-zero pattern as the additions and adds to
                ' tdeduct.
                comp = "PFDEDUCT"
                tmp(0) = LSet(comp, 20)
                comp = "" & IIf(orig_Dset.Item("PFDEDUCT") & "" = "", "", orig_Dset.Item("PFDEDUCT"))
                If Val(comp) = 0 Then
                    comp = ""
                Else
                    comp = Format(Val(comp), "0.00")
                End If
                tmp(1) = RSet(comp, 14)
                comp = tmp(0) & Space(2) & tmp(1)
                If Not Val(tmp(1)) = 0 Then PrintLine(1, comp)
                tdeduct = tdeduct + Val(tmp(1))
                '

                comp = "ESIDEDUCT"
                tmp(0) = LSet(comp, 20)
                comp = "" & IIf(orig_Dset.Item("ESIDEDUCT") & "" = "", "", orig_Dset.Item("ESIDEDUCT"))
                If Val(comp) = 0 Then
                    comp = ""
                Else
                    comp = Format(Val(comp), "0.00")
                End If
                tmp(1) = RSet(comp, 14)
                comp = tmp(0) & Space(2) & tmp(1)
                If Not Val(tmp(1)) = 0 Then PrintLine(1, comp)
                tdeduct = tdeduct + Val(tmp(1))

                comp = "CREDIT"
                tmp(0) = LSet(comp, 20)
                comp = "" & IIf(orig_Dset.Item("CREDIT") & "" = "", "", orig_Dset.Item("CREDIT"))
                If Val(comp) = 0 Then
                    comp = ""
                Else
                    comp = Format(Val(comp), "0.00")
                End If
                tmp(1) = RSet(comp, 14)
                comp = tmp(0) & Space(2) & tmp(1)
                If Not Val(tmp(1)) = 0 Then PrintLine(1, comp)
                tdeduct = tdeduct + Val(tmp(1))

                comp = "OTHERDUDUCT"
                tmp(0) = LSet(comp, 20)
                comp = "" & IIf(orig_Dset.Item("OTHERDUDUCT") & "" = "", "", orig_Dset.Item("OTHERDUDUCT"))
                If Val(comp) = 0 Then
                    comp = ""
                Else
                    comp = Format(Val(comp), "0.00")
                End If
                tmp(1) = RSet(comp, 14)
                comp = tmp(0) & Space(2) & tmp(1)
                If Not Val(tmp(1)) = 0 Then PrintLine(1, comp)
                tdeduct = tdeduct + Val(tmp(1))

                comp = "" & IIf(orig_Dset.Item("REASONDEDUCT") & "" = "", "", orig_Dset.Item("REASONDEDUCT"))

                If Not Trim(comp) = "" Then PrintLine(1, comp)

                comp = "LEAVE SALARY"
                tmp(0) = LSet(comp, 20)
                comp = "" & IIf(orig_Dset.Item("LEAVESALARY") & "" = "", "", orig_Dset.Item("LEAVESALARY"))
                If Val(comp) = 0 Then
                    comp = ""
                Else
                    comp = Format(Val(comp), "0.00")
                End If
                tmp(1) = RSet(comp, 14)
                comp = tmp(0) & Space(2) & tmp(1)
                ' A negative leave salary is shown here with its sign and added to tdeduct as a
                ' positive amount, so -250 increases the deduction total by 250.
                If Val(tmp(1)) < 0 Then
                    PrintLine(1, comp)
                    tdeduct = tdeduct + Val(tmp(1) * -1)
                End If

                comp = "------------------------------------------------------------------"
                PrintLine(1, comp)
                comp = "Deduct"
                tmp(0) = LSet(comp, 30)
                ' The Deduct line totals the printed deduction lines. It is not the SQL Deduct
                ' value that opened this section.
                comp = "" & tdeduct
                If Val(comp) = 0 Then
                    comp = ""
                Else
                    comp = Format(Val(comp), "0.00")
                End If
                tmp(1) = RSet(comp, 14)
                comp = tmp(0) & Space(2) & tmp(1)
                PrintLine(1, comp)
                comp = "------------------------------------------------------------------"
                PrintLine(1, comp)
            End If
            ' Total prints the stored NetAmt, not tsalary minus tdeduct, so it can differ from the
            ' two printed subtotals.
            comp = "Total"
            tmp(0) = LSet(comp, 30)
            comp = "" & IIf(orig_Dset.Item("NetAmt") & "" = "", "", orig_Dset.Item("NetAmt"))
            If Val(comp) = 0 Then
                comp = ""
            Else
                comp = Format(Val(comp), "0.00")
            End If
            tmp(1) = RSet(comp, 14)
            comp = tmp(0) & Space(2) & tmp(1)
            PrintLine(1, comp)
            comp = "------------------------------------------------------------------"
            PrintLine(1, comp)
            ' leavetaken is the sum of the four leave-taken columns. With 2 allowed, 3 taken and 500
            ' per day, the line reads "Leave [2-3] * 500 = -500". The amount shown is the stored
            ' Leavesalaryaddded.
            If Val(orig_Dset.Item("Leavesalaryaddded") & "") < 0 Then
                PrintLine(1, "Leave [" & Val(orig_Dset.Item("Leavepermonth") & "") & "-" & Val(leavetaken) & "] * " & Val(orig_Dset.Item("salaryperday") & "") & " = " & Val(orig_Dset.Item("Leavesalaryaddded") & ""))
            ElseIf Val(orig_Dset.Item("Leavesalaryaddded") & "") > 0 Then
                PrintLine(1, "Leave [" & Val(orig_Dset.Item("Leavepermonth") & "") & "-" & Val(leavetaken) & "] * " & Val(orig_Dset.Item("salaryperday") & "") & " = " & Val(orig_Dset.Item("Leavesalaryaddded") & ""))
                If Val(orig_Dset.Item("Leavebonus") & "") <> 0 Then
                    PrintLine(1, "Bonus [" & Val(orig_Dset.Item("Leavepermonth") & "") & "-" & Val(leavetaken) & "] * " & Val(orig_Dset.Item("leavebonusperday") & "") & " = " & Val(orig_Dset.Item("Leavebonus") & ""))
                End If
            Else
                PrintLine(1, "Leave [" & Val(orig_Dset.Item("Leavepermonth") & "") & "-" & Val(leavetaken) & "] ")
            End If
            ' Outstanding entries are listed only when the salary row has a non-zero credit. They
            ' are matched on the salary row's own keys and read through TranCon rather than
            ' MainCon.
            If Not Val(Trim(orig_Dset.Item("credit") & "")) = 0 Then
                PrintLine(1, "")
                ' Quotes in text keys are doubled so they stay inside the SQL string literals.
                ' RDate is compared as dd/MMM/yyyy text.
                retstr = "Select * from Outstanding where isnull(de,'')<>'Y' and Refno=" & Val(Trim(orig_Dset.Item("refno") & "")) & " and recissno=" & Val(Trim(orig_Dset.Item("recissno") & "")) & " and branch=" & Val(Trim(orig_Dset.Item("branch") & "")) & " and cashcountercode='" & Replace(Trim(orig_Dset.Item("cashcountercode") & ""), "'", "''") & "' and node_id='" & Replace(Trim(orig_Dset.Item("node_id") & ""), "'", "''") & "' and yearcontrol='" & Replace(Trim(orig_Dset.Item("yearcontrol") & ""), "'", "''") & "' and RDate='" & Format(orig_Dset.Item("RDate"), "dd/MMM/yyyy") & "'"
                Dim rsout As SqlDataReader
                rsout = conset.SKDATA(retstr, conset.TranCon)
                Do While rsout.Read
                    comp = Format(rsout.Item("Billdate"), "dd/MMM/yyyy")
                    tmp(0) = LSet(comp, 15)
                    comp = "" & IIf(rsout.Item("Amount") & "" = "", "", rsout.Item("Amount"))
                    If Val(comp) = 0 Then
                        comp = ""
                    Else
                        ' Entries marked "I" are printed with their sign flipped, so an issued 400
                        ' shows as -400.00, while other entries keep their stored sign.
                        If UCase(Trim(rsout.Item("reciss") & "")) = "I" Then
                            comp = Val(comp) * -1
                        End If
                        comp = Format(Val(comp), "0.00")
                    End If

                    tmp(1) = RSet(comp, 14)
                    comp = Trim(rsout.Item("billno") & "")
                    ' The first two characters of the bill number choose the label, ignoring case:
                    ' "sa102" prints SALES. An unknown prefix such as "JV7" prints JV.
                    If UCase(Trim(Mid(Trim(comp), 1, 2))) = "SA" Then
                        tmp(2) = LSet("SALES", 24)
                    ElseIf UCase(Trim(Mid(Trim(comp), 1, 2))) = "SR" Then
                        tmp(2) = LSet("SALES RETURN", 24)
                    ElseIf UCase(Trim(Mid(Trim(comp), 1, 2))) = "PU" Then
                        tmp(2) = LSet("PURCHASE", 24)
                    ElseIf UCase(Trim(Mid(Trim(comp), 1, 2))) = "PR" Then
                        tmp(2) = LSet("PURCHASE RETURN", 24)
                    ElseIf UCase(Trim(Mid(Trim(comp), 1, 2))) = "CR" Then
                        tmp(2) = LSet("CREDIT", 24)
                    Else
                        tmp(2) = LSet("" & UCase(Trim(Mid(Trim(comp), 1, 2))), 24)
                    End If
                    comp = tmp(0) & Space(2) & tmp(1) & Space(2) & tmp(2)
                    PrintLine(1, comp)
                Loop
                rsout.Close()
            End If
            ' The balance line is the stored balance plus credit. For example, CrBal -300 and
            ' Credit 500 give 200 and print "Credit Bal". A negative sum prints "Debit Bal" with
            ' its minus sign, and a sum of exactly 0 prints nothing.
            If Val(BalAmt) + Val(Receipt) > 0 Then
                PrintLine(1, " ")
                comp = LSet("Credit Bal ", 15)
                comp = comp & Space(2) & RSet(Format((Val(BalAmt) + Val(Receipt)), "0.00"), 14)
                PrintLine(1, comp)
            ElseIf Val(BalAmt) + Val(Receipt) < 0 Then
                PrintLine(1, " ")
                comp = LSet("Debit Bal ", 15)
                comp = comp & Space(2) & RSet(Format((Val(BalAmt) + Val(Receipt)), "0.00"), 14)
                PrintLine(1, comp)
            End If
        End If
        ' The closing lines feed paper and end with further printer control characters before the
        ' file is closed. The file must be closed before a batch command reads it.
        orig_Dset.Close()
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, ".")
        PrintLine(1, Chr(27) & "i")
        FileClose(1)
        ' The local batch is written only when it does not yet exist, so an existing
        ' SupSalPrint.Bat is run unchanged, whatever it contains.
        If Dir(conset.SKCurDir & "\SupSalPrint.Bat", FileAttribute.Normal) = "" Then
            FileOpen(1, conset.SKCurDir & "\SupSalPrint.Bat", OpenMode.Output, OpenAccess.Write, , Len(1))
            PrintLine(1, "type """ & conset.SKCurDir & "\SupSales.txt"">Prn")
            PrintLine(1, "Exit")
            FileClose(1)
        End If
        ' No is the default button, so pressing Enter prints to the local port.
        If MsgBox("Do You Want Network Printer", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2) = MsgBoxResult.Yes Then
            ' Cancelling the dialog leaves SupSales.txt written but unprinted.
            If SKPrintDialog.ShowDialog() <> DialogResult.OK Then Exit Sub
            ' The network batch is rewritten each time so it uses the printer just chosen. The
            ' printer name is quoted because it may contain spaces.
            FileOpen(1, conset.SKCurDir & "\SupSalPrintNet.Bat", OpenMode.Output, OpenAccess.Write, , Len(1))
            PrintLine(1, "type """ & conset.SKCurDir & "\SupSales.txt"">""" & SKPrintDialog.PrinterSettings.PrinterName & """")
            PrintLine(1, "Exit")
            FileClose(1)
            ' Shell starts the batch and returns at once, so this method can finish before
            ' printing does.
            Shell("""" & conset.SKCurDir & "\SupSalPrintNet.Bat""", AppWinStyle.MinimizedFocus)
        Else
            Shell("""" & conset.SKCurDir & "\SupSalPrint.Bat""", AppWinStyle.MinimizedFocus)
        End If
    End Sub

#End Region


End Class
