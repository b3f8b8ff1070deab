' Builds a salary slip as plain text for a narrow printer and sends it to the printer through a
' batch file. A six-line header file supplies the slip's keys. The company, operator and
' SalaryTran rows for those keys are then formatted into SupSales.txt. A nonzero CREDIT adds the
' matching Outstanding bills, and the slip ends with the credit or debit balance. Every step
' reuses file number 1, so each FileOpen must follow the FileClose of the file before it.
Imports System.Data.SqlClient

Partial Public Class frmSalary
    Inherits System.Windows.Forms.Form

    Private Sub Print2()
        ' Values read from the header arrive as text and are converted implicitly on assignment,
        ' so non-numeric text on the first two lines throws here rather than becoming 0.
        Dim xfromdate As Date, xbillno, xref As Double
        Dim Crbal, Cramt As Double
        Dim ds As SqlDataReader, xopername As String, xcmd As SqlCommand
        Dim strArray(5) As String
        Dim totsalary, Deduct As Double, xleavetaken As Integer
        Dim xbilldate As Date
        Dim xoperator As String

        ' The header is read as "label:value" lines. Only the text after the first colon is kept,
        ' and a line without a colon keeps the whole line because InStr returns 0.
        FileOpen(1, conset.SKCurDir + "\" + "SupSalPrint.txt", OpenMode.Input, OpenAccess.Read, , Len(1))
        Dim ctr As Integer = 0, yearcontrol As String = "", xtrandate As String
        xtrandate = ""
        xoperator = ""


        ' Lines are matched by position, not by label. Lines after the sixth are read and ignored,
        ' and a missing line leaves its variable at its default.
        While Not EOF(1)
            ctr = ctr + 1
            conset.ap = LineInput(1)
            If ctr = 1 Then
                ' The reference number goes into the SalaryTran filter later, through Val.
                xref = Mid(conset.ap, InStr(1, conset.ap, ":") + 1)
            ElseIf ctr = 2 Then
                xbillno = Mid(conset.ap, InStr(1, conset.ap, ":") + 1)
            ElseIf ctr = 3 Then
                ' The operator code stays text here and is turned into a number with Val at each
                ' query.
                xoperator = Mid(conset.ap, InStr(1, conset.ap, ":") + 1)
            ElseIf ctr = 4 Then
                yearcontrol = Mid(conset.ap, InStr(1, conset.ap, ":") + 1)
            ElseIf ctr = 5 Then
                ' Formatting to "dd/MMM/yyyy" and parsing back with CDate drops any time of day,
                ' so fromdate compares as a whole day.
                xbilldate = Mid(conset.ap, InStr(1, conset.ap, ":") + 1) : xfromdate = CDate(xbilldate.ToString("dd/MMM/yyyy"))
            ElseIf ctr = 6 Then
                ' Line six reuses xbilldate, but only its "dd/MMM/yyyy" text is kept, and that
                ' text is printed as the slip date.
                xbilldate = Mid(conset.ap, InStr(1, conset.ap, ":") + 1) : xtrandate = xbilldate.ToString("dd/MMM/yyyy")
            End If
        End While


        FileClose(1)
        ' OpenMode.Output truncates SupSales.txt, so each run replaces the previous slip.
        FileOpen(1, conset.SKCurDir + "\" + "SupSales.txt", OpenMode.Output, OpenAccess.Write, , Len(1))

        'print Company Name

        xopername = conset.COM

        ' Names of up to 20 characters are centred in 22 columns. The half-width is a Double that
        ' Space rounds to even: 10 characters give 6 spaces, 11 give 5.5 → 6, and 13 give 4.5 → 4.
        If Len(xopername) <= 20 Then
            ' Printer control bytes wrap the name.
            PrintLine(1, Chr(&H1B) & "!" & " " & Space((22 - Len(xopername)) / 2) & xopername & Chr(&H1B) & "!" & Chr(&H1))
        Else
            PrintLine(1, Chr(&H1B) & "!" & " " & xopername & Chr(&H1B) & "!" & Chr(&H1))
        End If


        ' Blank address parts are skipped, so an empty add1 leaves only add2 and its trailing
        ' comma.
        xopername = IIf(Trim(conset.add1) = "", "", conset.add1 & ", ") & IIf(Trim(conset.add2) = "", "", conset.add2 & ",")

        ' The two-column header layout is a 26-column left part plus a 20-column right part. LSet
        ' pads short text and cuts long text to exactly that width.
        strArray(0) = LSet(xopername, 26)
        strArray(1) = LSet("Tin No: 12345678901", 20)

        ' The control bytes prefix only this address line.
        PrintLine(1, Chr(&H1B) & "!" & Chr(&HE) & strArray(0) & strArray(1))

        xopername = IIf(Trim(conset.area) = "", "", conset.area & ", ") & conset.city

        strArray(0) = LSet(xopername, 26)
        ' The trimmed text from header line six is printed as the date.
        strArray(1) = LSet("Date  : " & Trim(xtrandate), 20)
        PrintLine(1, strArray(0) & strArray(1))


        strArray(0) = LSet("PHONE: " & conset.phone, 26)
        strArray(1) = LSet("Billno: " & Trim(xbillno), 20)
        PrintLine(1, strArray(0) & strArray(1))

        ' Val turns the operator text into a number, giving 0 when it does not start with digits,
        ' so the SQL text always holds a number here.
        ds = conset.SKDATA("Select * from Operator where Oper_Code=" & Val(xoperator) & " ", conset.MainCon)

        ' The separator and the operator name are printed only when the operator row exists. A
        ' blank name prints the separator alone.
        If ds.Read = True Then
            xopername = "----------------------------------------" : PrintLine(1, xopername)
            xopername = ds("Opername") & ""

            If Trim(xopername) <> "" Then
                ' Longer names are cut to the 40-column slip width.
                xopername = LSet(Trim(xopername), 40) : PrintLine(1, xopername)

            End If

        End If

        ' This reader must be closed before MainCon is reused for the salary query.
        ds.Close()


        ' The 40 dashes match the 24 + 2 + 14 columns of the addition rows.
        xopername = "----------------------------------------" : PrintLine(1, xopername)

        xopername = "SALARY SLIP"
        xopername = Space(Format((66 - Len(xopername)) / 2, "0")) & xopername
        ' The derived Deduct column is Total minus NetAmt, with NULLs counted as 0. Rows marked de
        ' = 'Y' are excluded, and the year and date go in as parameters.
        xopername = "select isnull(Total,0)-isnull(NetAmt,0) Deduct,* from SalaryTran S where RefNo=" & Val(xref) & " and Oper_Code=" & Val(Trim(xoperator)) & " and yearcontrol=@yearcontrol and isnull(de,'')<>'Y' and fromdate=@fromdate "

        xcmd = New SqlCommand(xopername, conset.MainCon)
        xcmd.Parameters.AddWithValue("@yearcontrol", Trim(yearcontrol))
        ' fromdate is sent as a Date value, so it does not depend on the current culture.
        xcmd.Parameters.AddWithValue("@fromdate", xfromdate)

        ' Whatever state the connection was left in, it is closed first so Open does not throw on
        ' an already open connection.
        If xcmd.Connection.State <> ConnectionState.Closed Then xcmd.Connection.Close()
        xcmd.Connection.Open()
        xcmd.ExecuteNonQuery()
        ds = xcmd.ExecuteReader
        ' The accumulators start at zero, so a missing row leaves the balance section below with
        ' nothing to print.
        totsalary = 0 : Deduct = 0 : xleavetaken = 0 : Crbal = 0 : Cramt = 0

        ' Only the first matching SalaryTran row is printed, and any further matches are ignored.
        If ds.Read = True Then
            ' The four leave columns are summed, and Val makes NULL or blank values count as 0.
            xleavetaken = xleavetaken + Val(Trim(ds("leavetakencl") & ""))
            xleavetaken = xleavetaken + Val(Trim(ds("leavetakenel") & ""))
            xleavetaken = xleavetaken + Val(Trim(ds("leavetakenml") & ""))
            xleavetaken = xleavetaken + Val(Trim(ds("leavetakensl") & ""))
            ' The balance figures are copied out now because ds is replaced by the Outstanding
            ' reader before the balance is printed.
            Crbal = Val(Trim(ds("CrBal") & ""))
            Cramt = Val(Trim(ds("Credit") & ""))
            ' The heading shows the period, with the Salary column right-aligned in 12 columns
            ' after it.
            xopername = "SALARY " & Format(ds("FromDate"), "dd/MMM/yy") : xopername = xopername & " - " & Format(ds("ToDate"), "dd/MMM/yy")
            strArray(1) = Format(Val(Trim(ds("Salary") & "")), "0.00")
            strArray(2) = RSet(Trim(strArray(1)), 12)
            xopername = xopername & strArray(2) : PrintLine(1, xopername)
            xopername = "----------------------------------------" : PrintLine(1, xopername)
            xopername = "Addition" : PrintLine(1, xopername)
            xopername = "--------" : PrintLine(1, xopername)
            ' Each addition row follows one pattern: a 24-column label, 2 spaces and a 14-column
            ' right-aligned amount. A zero or NULL amount becomes blank, so its row is skipped and
            ' it adds 0 to totsalary.
            xopername = "BASIC" : strArray(0) = LSet(xopername, 24)
            xopername = IIf(ds("Basic") & "" = "", "", ds("Basic"))
            If Val(xopername) = 0 Then
                xopername = ""
            Else
                ' "0.00" has no group separator, so Val reads the full amount back from
                ' strArray(1); for example 12500 becomes "12500.00" and Val returns 12500.
                xopername = Format(Val(xopername), "0.00")
            End If

            strArray(1) = RSet(xopername, 14)
            xopername = strArray(0) & Space(2) & strArray(1)
            If Val(strArray(1)) <> 0 Then PrintLine(1, xopername)
            ' The total is summed from the printed text, so it matches the amounts shown on the
            ' slip.
            totsalary = totsalary + Val(strArray(1))
            xopername = "DA" : strArray(0) = LSet(xopername, 24)
            xopername = IIf(ds("DA") & "" = "", "", ds("DA"))
            If Val(xopername) = 0 Then
                xopername = ""
            Else
                xopername = Format(Val(xopername), "0.00")
            End If

            strArray(1) = RSet(xopername, 14)
            xopername = strArray(0) & Space(2) & strArray(1)
            If Val(strArray(1)) <> 0 Then PrintLine(1, xopername)
            totsalary = totsalary + Val(strArray(1))

            xopername = "HRA" : strArray(0) = LSet(xopername, 24)
            xopername = IIf(ds("HRA") & "" = "", "", ds("HRA"))
            If Val(xopername) = 0 Then
                xopername = ""
            Else
                xopername = Format(Val(xopername), "0.00")
            End If

            strArray(1) = RSet(xopername, 14)
            xopername = strArray(0) & Space(2) & strArray(1)
            If Val(strArray(1)) <> 0 Then PrintLine(1, xopername)
            totsalary = totsalary + Val(strArray(1))

            xopername = "PF" : strArray(0) = LSet(xopername, 24)
            xopername = IIf(ds("PF") & "" = "", "", ds("PF"))
            If Val(xopername) = 0 Then
                xopername = ""
            Else
                xopername = Format(Val(xopername), "0.00")
            End If

            strArray(1) = RSet(xopername, 14)
            xopername = strArray(0) & Space(2) & strArray(1)
            If Val(strArray(1)) <> 0 Then PrintLine(1, xopername)
            totsalary = totsalary + Val(strArray(1))

            xopername = "ESI" : strArray(0) = LSet(xopername, 24)
            xopername = IIf(ds("ESI") & "" = "", "", ds("ESI"))
            If Val(xopername) = 0 Then
                xopername = ""
            Else
                xopername = Format(Val(xopername), "0.00")
            End If

            strArray(1) = RSet(xopername, 14)
            xopername = strArray(0) & Space(2) & strArray(1)
            If Val(strArray(1)) <> 0 Then PrintLine(1, xopername)
            totsalary = totsalary + Val(strArray(1))

            xopername = "CONVEYANCE" : strArray(0) = LSet(xopername, 24)
            xopername = IIf(ds("CONVEYANCE") & "" = "", "", ds("CONVEYANCE"))
            If Val(xopername) = 0 Then
                xopername = ""
            Else
                xopername = Format(Val(xopername), "0.00")
            End If

            strArray(1) = RSet(xopername, 14)
            xopername = strArray(0) & Space(2) & strArray(1)
            If Val(strArray(1)) <> 0 Then PrintLine(1, xopername)
            totsalary = totsalary + Val(strArray(1))

            xopername = "LEAVE SALARY" : strArray(0) = LSet(xopername, 24)
            xopername = IIf(ds("LEAVESALARY") & "" = "", "", ds("LEAVESALARY"))
            If Val(xopername) = 0 Then
                xopername = ""
            Else
                xopername = Format(Val(xopername), "0.00")
            End If

            strArray(1) = RSet(xopername, 14)
            xopername = strArray(0) & Space(2) & strArray(1)
            ' On a single-line If, the colon makes both statements conditional, so leave salary is
            ' printed and added only when positive; a negative value is handled in the deduction
            ' section.
            If Val(strArray(1)) > 0 Then PrintLine(1, xopername) : totsalary = totsalary + Val(strArray(1))

            xopername = "OTHERS" : strArray(0) = LSet(xopername, 24)
            xopername = IIf(ds("OTHERS") & "" = "", "", ds("OTHERS"))
            If Val(xopername) = 0 Then
                xopername = ""
            Else
                xopername = Format(Val(xopername), "0.00")
            End If

            strArray(1) = RSet(xopername, 14)
            xopername = strArray(0) & Space(2) & strArray(1)
            If Val(strArray(1)) <> 0 Then PrintLine(1, xopername)
            totsalary = totsalary + Val(strArray(1))

            ' Free-text reason for additions, printed unpadded when not blank.
            xopername = IIf(ds("REASONADD") & "" = "", "", ds("REASONADD")) : If Trim(xopername) <> "" Then PrintLine(1, xopername)

            xopername = "----------------------------------------" : PrintLine(1, xopername)

            xopername = "Salary" : strArray(0) = LSet(xopername, 24)

            ' Assigning the Double to a String converts it, and the same blank-when-zero rule then
            ' applies to the total.
            xopername = totsalary : If Val(xopername) = 0 Then
                xopername = ""
            Else
                xopername = Format(Val(xopername), "0.00")
            End If

            strArray(1) = RSet(xopername, 14)
            xopername = strArray(0) & Space(2) & strArray(1) : PrintLine(1, xopername)

            PrintLine(1, "")

            xopername = IIf(ds("Deduct") & "" = "", "", ds("Deduct"))

            ' The deduction block appears when the derived Deduct is nonzero, or when leave salary
            ' is negative even if Deduct is zero.
            If (Val(xopername) <> 0) Or Val(IIf(ds("LEAVESALARY") & "" = "", "", ds("LEAVESALARY"))) < 0 Then

                xopername = "Deduction" : PrintLine(1, xopername)
                xopername = "---------" : PrintLine(1, xopername)

                ' Deduction rows use a 14-column label, so each row is 30 columns wide, not 40.
                xopername = "PFDEDUCT" : strArray(0) = LSet(xopername, 14)
                xopername = IIf(ds("PFDEDUCT") & "" = "", "", ds("PFDEDUCT"))
                If Val(xopername) = 0 Then
                    xopername = ""
                Else
                    xopername = Format(Val(xopername), "0.00")
                End If

                strArray(1) = RSet(xopername, 14)
                xopername = strArray(0) & Space(2) & strArray(1)
                If Val(strArray(1)) <> 0 Then PrintLine(1, xopername)
                ' Each deduction adds its printed value to Deduct. A blank row adds 0 because Val
                ' of spaces is 0.
                Deduct = Deduct + Val(strArray(1))

                xopername = "ESIDEDUCT" : strArray(0) = LSet(xopername, 14)
                xopername = IIf(ds("ESIDEDUCT") & "" = "", "", ds("ESIDEDUCT"))
                If Val(xopername) = 0 Then
                    xopername = ""
                Else
                    xopername = Format(Val(xopername), "0.00")
                End If

                strArray(1) = RSet(xopername, 14)
                xopername = strArray(0) & Space(2) & strArray(1)
                If Val(strArray(1)) <> 0 Then PrintLine(1, xopername)
                Deduct = Deduct + Val(strArray(1))

                xopername = "CREDIT" : strArray(0) = LSet(xopername, 14)
                xopername = IIf(ds("CREDIT") & "" = "", "", ds("CREDIT"))
                If Val(xopername) = 0 Then
                    xopername = ""
                Else
                    xopername = Format(Val(xopername), "0.00")
                End If

                strArray(1) = RSet(xopername, 14)
                xopername = strArray(0) & Space(2) & strArray(1)
                If Val(strArray(1)) <> 0 Then PrintLine(1, xopername)
                Deduct = Deduct + Val(strArray(1))

                xopername = "OTHERDUDUCT" : strArray(0) = LSet(xopername, 14)
                xopername = IIf(ds("OTHERDUDUCT") & "" = "", "", ds("OTHERDUDUCT"))
                If Val(xopername) = 0 Then
                    xopername = ""
                Else
                    xopername = Format(Val(xopername), "0.00")
                End If

                strArray(1) = RSet(xopername, 14)
                xopername = strArray(0) & Space(2) & strArray(1)
                If Val(strArray(1)) <> 0 Then PrintLine(1, xopername)
                Deduct = Deduct + Val(strArray(1))


                ' Free-text reason for deductions, printed unpadded when not blank.
                xopername = IIf(ds("REASONDEDUCT") & "" = "", "", ds("REASONDEDUCT"))
                If Trim(xopername) <> "" Then PrintLine(1, xopername)
                xopername = "LEAVE SALARY" : strArray(0) = LSet(xopername, 14)
                xopername = IIf(ds("LEAVESALARY") & "" = "", "", ds("LEAVESALARY"))
                If Val(xopername) = 0 Then
                    xopername = ""
                Else
                    xopername = Format(Val(xopername), "0.00")
                End If

                strArray(1) = RSet(xopername, 14)
                xopername = strArray(0) & Space(2) & strArray(1)
                ' Only negative leave salary prints here. Its sign is flipped before adding:
                ' "-300.00" times -1 converts to 300, so Deduct grows by 300.
                If Val(strArray(1)) < 0 Then PrintLine(1, xopername) : Deduct = Deduct + Val(strArray(1) * -1)

                xopername = "----------------------------------------" : PrintLine(1, xopername)

                xopername = "Deduct" : strArray(0) = LSet(xopername, 24)

                ' Deduct is reused here as the printed total of the rows above, not the query's
                ' Total minus NetAmt.
                xopername = Deduct

                If Val(xopername) = 0 Then
                    xopername = ""
                Else
                    xopername = Format(Val(xopername), "0.00")
                End If

                strArray(1) = RSet(xopername, 14)
                xopername = strArray(0) & Space(2) & strArray(1) : PrintLine(1, xopername)
                ' The 26 spaces align this underline with the 14-column amount of 40-column rows.
                xopername = Space(26) & "--------------" : PrintLine(1, xopername)
            End If

            xopername = "Total" : strArray(0) = LSet(xopername, 24)

            ' The net total comes straight from NetAmt and is not recomputed from totsalary and
            ' Deduct. A zero NetAmt prints as a blank amount.
            xopername = IIf(ds("NetAmt") & "" = "", "", ds("NetAmt"))
            If Val(xopername) = 0 Then
                xopername = ""
            Else
                xopername = Format(Val(xopername), "0.00")
            End If

            strArray(1) = RSet(xopername, 14)
            xopername = strArray(0) & Space(2) & strArray(1) : PrintLine(1, xopername)
            xopername = Space(26) & "--------------" : PrintLine(1, xopername)
            ' The leave line reads "Leave [allowance-taken] * perday = amount". With Leavepermonth
            ' 2, leave taken 3, salaryperday 500 and Leavesalaryaddded -500, it prints "Leave
            ' [2-3] * 500 = -500".
            If Val(ds("Leavesalaryaddded") & "") < 0 Then
                PrintLine(1, "Leave [" & Val(ds("Leavepermonth") & "") & "-" & Val(xleavetaken) & "] * " & Val(ds("salaryperday") & "") & " = " & Val(ds("Leavesalaryaddded") & ""))
            ElseIf Val(ds("Leavesalaryaddded") & "") > 0 Then
                PrintLine(1, "Leave [" & Val(ds("Leavepermonth") & "") & "-" & Val(xleavetaken) & "] * " & Val(ds("salaryperday") & "") & " = " & Val(ds("Leavesalaryaddded") & ""))
                ' The bonus line is printed only in the positive-leave-salary branch, and only
                ' when Leavebonus is nonzero.
                If Val(ds("Leavebonus") & "") <> 0 Then
                    PrintLine(1, "Bonus [" & Val(ds("Leavepermonth") & "") & "-" & Val(xleavetaken) & "] * " & Val(ds("leavebonusperday") & "") & " = " & Val(ds("Leavebonus") & ""))
                End If
            Else
                ' With zero leave salary, only the allowance and the leave taken are shown.
                PrintLine(1, "Leave [" & Val(ds("Leavepermonth") & "") & "-" & Val(xleavetaken) & "] ")
            End If

            ' Outstanding bills print only when CREDIT is nonzero. The query reads its keys from
            ' the current SalaryTran row, closes that reader, and then runs on TranCon. Single
            ' quotes in text keys are doubled, and RDate is compared as "dd/MMM/yyyy" text.
            If Val(Trim(ds("credit") & "")) <> 0 Then
                PrintLine(1, "")
                xopername = "Select * from Outstanding where isnull(de,'')<>'Y' and Refno=" & Val(Trim(ds("refno") & "")) & " and recissno=" & Val(Trim(ds("recissno") & "")) &
            " and branch=" & Val(Trim(ds("branch") & "")) & " and cashcountercode='" & Replace(Trim(ds("cashcountercode") & ""), "'", "''") & "' and node_id='" & Replace(Trim(ds("node_id") & ""), "'", "''") & "'" &
            " and yearcontrol='" & Replace(Trim(ds("yearcontrol") & ""), "'", "''") & "' and RDate='" & Format(ds("RDate"), "dd/MMM/yyyy") & "'"
                ' The query text must be fully built from the current row before this Close,
                ' because reading fields from a closed reader throws.
                ds.Close()
                ds = conset.SKDATA(xopername, conset.TranCon)
                While ds.Read = True
                    ' Each bill row is a 10-column date, a 12-column amount and a 16-column type,
                    ' joined by single spaces into 40 columns.
                    xopername = Format(ds("Billdate"), "dd/MMM/yy") : strArray(0) = LSet(xopername, 10)
                    xopername = IIf(ds("Amount") & "" = "", "", ds("Amount"))
                    If Val(xopername) = 0 Then
                        xopername = ""
                    Else
                        ' Rows whose reciss is "I" are shown with a negative amount.
                        If UCase(Trim(ds("reciss") & "")) = "I" Then xopername = Val(xopername) * -1
                        xopername = Format(Val(xopername), "0.00")
                    End If

                    strArray(1) = RSet(xopername, 12)
                    xopername = Trim(ds("billno") & "")


                    ' The type label comes from the first two characters of the bill number. An
                    ' unknown prefix is printed as those two letters in uppercase.
                    If UCase(Trim(Mid(Trim(xopername), 1, 2))) = "SA" Then
                        strArray(2) = LSet("SALES", 16)
                    ElseIf UCase(Trim(Mid(Trim(xopername), 1, 2))) = "SR" Then
                        strArray(2) = LSet("SALES RETURN", 16)
                    ElseIf UCase(Trim(Mid(Trim(xopername), 1, 2))) = "PU" Then
                        strArray(2) = LSet("PURCHASE", 16)
                    ElseIf UCase(Trim(Mid(Trim(xopername), 1, 2))) = "PR" Then
                        strArray(2) = LSet("PURCHASE RETURN", 16)
                    ElseIf UCase(Trim(Mid(Trim(xopername), 1, 2))) = "CR" Then
                        strArray(2) = LSet("CREDIT", 16)
                    Else
                        strArray(2) = LSet(UCase(Trim(Mid(Trim(xopername), 1, 2))), 16)
                    End If

                    PrintLine(1, strArray(0) & Space(1) & strArray(1) & Space(1) & strArray(2))
                End While
            End If
        End If


        ' Crbal + Cramt decides the closing line: a positive sum prints "Credit Bal", a negative
        ' one prints "Debit Bal" with its minus sign, and zero prints nothing. For example, -1200
        ' + 200 gives "Debit Bal  " followed by a right-aligned "-1000.00".
        If Val(Crbal) + Val(Cramt) > 0 Then
            PrintLine(1, " ")
            xopername = LSet("Credit Bal ", 11) : xopername = xopername & RSet(Format(Val(Crbal) + Val(Cramt), "0.00"), 12)
            PrintLine(1, xopername)
        Else
            If Val(Crbal) + Val(Cramt) < 0 Then
                PrintLine(1, " ")
                xopername = LSet("Debit Bal ", 11) : xopername = xopername & RSet(Format(Val(Crbal) + Val(Cramt), "0.00"), 12)
                PrintLine(1, xopername)
            End If
        End If

        ' This closes whichever reader ds holds at this point: the Outstanding reader if bills
        ' were listed, otherwise the SalaryTran reader.
        ds.Close()

        ' Blank lines and a dot, then a final control sequence, end the slip.
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, ".")
        PrintLine(1, Chr(&H1B) & Chr(&H69))
        ' SupSales.txt must be closed here so the batch file reads complete content.
        FileClose(1)


        'batch file
        If Dir(conset.SKCurDir + "\" + "SupSalPrint.Bat", vbNormal) = "" Then
            ' The local batch is written only when missing, so an existing SupSalPrint.Bat keeps
            ' whatever path it was first written with.
            FileOpen(1, conset.SKCurDir + "\" + "SupSalPrint.Bat", OpenMode.Output, OpenAccess.Write, , Len(1))
            ' "type ... >Prn" copies the text file unchanged to the PRN device.
            PrintLine(1, "type """ + conset.SKCurDir + "\SupSales.txt"">Prn")
            PrintLine(1, "Exit")
            FileClose(1)
        End If

        ' The default button is No, so pressing Enter prints locally.
        If MsgBox("Do You Want Network Printer", vbYesNo + vbDefaultButton2) = vbYes Then
            ' Cancelling the dialog leaves the slip in SupSales.txt without printing it.
            If SKPrintDialog.ShowDialog() <> DialogResult.OK Then Exit Sub
            ' The network batch is rewritten on each run, so it always names the printer just
            ' chosen.
            FileOpen(1, conset.SKCurDir + "\" + "SupSalPrintNet.Bat", OpenMode.Output, OpenAccess.Write, , Len(1))
            PrintLine(1, "type """ + conset.SKCurDir + "\SupSales.txt"">""" + SKPrintDialog.PrinterSettings.PrinterName + """")
            PrintLine(1, "Exit")
            FileClose(1)
            ' Shell starts the batch and returns without waiting, so the method ends while
            ' printing may still be in progress.
            Shell("""" + conset.SKCurDir + "\" + "SupSalPrintNet.Bat""")
        Else
            Shell("""" + conset.SKCurDir + "\" + "SupSalPrint.Bat""")
        End If


    End Sub

    ' Format 3 has no layout of its own: it prints the compact slip of Print2.
    Private Sub Print3()
        Print2()
    End Sub

End Class
