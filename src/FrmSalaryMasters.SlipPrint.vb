' Prints salary slips for the MsfReport grid rows whose Sele cell is "Y", two slips per page side
' by side. The SKPrint PrintPage handler resumes scanning at the row after currow. For each ticked
' row it draws a header, additions, deductions, the net balance and three boxed tables at fixed
' positions, and it stops after the second slip. HasTickedRowAfter then decides whether another
' page is requested. The form fields currow, TotalRecord and pageno carry state from one PrintPage
' call to the next, so they must be set before printing starts. Labels, and which figures go into
' the totals, depend on conset.compcode.
Partial Public Class FrmSalaryMasters
    Inherits System.Windows.Forms.Form

    Private Sub SKPrint_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles SKPrint.PrintPage
        Dim Line As String
        ' One-pixel black pen used for every box line. The Exit For below still reaches the
        ' Dispose at the end, so the pen is released on both ways out of the loop.
        Dim pn1 As New System.Drawing.Pen(Color.Black, 1)
        Dim c As Integer
        Dim Mymonth As String
        Dim slipTop As Integer
        Dim columnSpace As Integer
        Dim COMP_NAME As String
        Dim COMP_ADDR1 As String

        ' The four listed codes get a fixed heading, and any other code prints conset.COM and
        ' conset.city. LSet pads or cuts these to 50 and 53 characters, so both heading lines have
        ' a fixed width.
        If UCase(Trim(conset.compcode)) = "SOLRERA" Or UCase(Trim(conset.compcode)) = "ANNA0" Or UCase(Trim(conset.compcode)) = "KOVIL" Or UCase(Trim(conset.compcode)) = "HOANN" Then
            COMP_NAME = LSet("EXAMPLE GOLD HOUSE", 50)
            COMP_ADDR1 = LSet("NORTHTOWN AND SOUTHTOWN", 53)
        Else
            COMP_NAME = LSet(conset.COM, 50)
            COMP_ADDR1 = LSet(conset.city, 53)
        End If

        Dim i As Integer
        i = 0
        ' Top margin of every slip. Text rows sit at y = i * 23 + slipTop, so the first row is at
        ' 16 and each later row is 23 pixels lower.
        slipTop = 16

        Dim childcount As Integer

        childcount = 0
        Mymonth = "MONTH : " & Format(DtpToDate.Value, "MMM/yyyy")
        ' Resumes at the row after currow, which is the last row printed on the previous page.
        ' Every row visited lowers TotalRecord by one, whether or not it is ticked, so TotalRecord
        ' counts grid rows rather than slips.
        For c = currow + 1 To MsfReport.Rows.Count - 1
            TotalRecord = TotalRecord - 1
            If MsfReport(c, "Sele") = "Y" Then
                ' childcount runs 1 then 2 on each page. It drives both the column choice and the
                ' page-full test below.
                If childcount = 2 Then childcount = 0
                childcount = childcount + 1
                slipTop = 16
                ' The first slip goes on the left with offset 10 and the second on the right with
                ' offset 600 - 25 = 575. With 525-wide boxes, the left slip spans x 10 to 535 and
                ' the right one spans 575 to 1100.
                If childcount = 1 Or childcount = 3 Then
                    columnSpace = 10
                Else
                    columnSpace = 600 - 25
                End If
                ' Each slip restarts its row counter, so matching rows of the two slips line up at
                ' the same heights.
                i = 0
                Line = COMP_NAME
                ' The heading uses TxtAmount1's font, the body uses TxtAmount's, and the section
                ' titles use TxtRed8U's. These form controls only lend their fonts to the printout
                ' here.
                e.Graphics.DrawString(Line, TxtAmount1.Font, Brushes.Black, 200 + columnSpace, i * 23 + slipTop)
                i = i + 1
                Line = COMP_ADDR1
                e.Graphics.DrawString(Line, TxtAmount1.Font, Brushes.Black, 150 + columnSpace, i * 23 + slipTop)
                i = i + 1
                Line = "MONTH"
                ' Row i = 2 (y 62) holds the month label, the red month text, and the employee ID
                ' label and value at x 175 and 250.
                e.Graphics.DrawString(Line, TxtAmount.Font, Brushes.Black, 0 + columnSpace, i * 23 + slipTop)
                Line = Format(DtpToDate.Value, "MMM/yyyy")
                e.Graphics.DrawString(Line, TxtAmount.Font, Brushes.Red, 75 + columnSpace, i * 23 + slipTop)
                Line = "EMP ID No"
                e.Graphics.DrawString(Line, TxtAmount.Font, Brushes.Black, 175 + columnSpace, i * 23 + slipTop)
                ' Cells are read from row c by column key. Every value column on the slip starts
                ' at x 250 plus the offset.
                Line = ": " & MsfReport(c, "AttnCode") & ""
                e.Graphics.DrawString(Line, TxtAmount.Font, Brushes.Blue, 250 + columnSpace, i * 23 + slipTop)
                i = i + 1
                Line = "STAFF NAME"
                e.Graphics.DrawString(Line, TxtAmount.Font, Brushes.Black, 0 + columnSpace, i * 23 + slipTop)
                Line = ": " & MsfReport(c, "StaffName") & ""
                e.Graphics.DrawString(Line, TxtAmount.Font, Brushes.Blue, 250 + columnSpace, i * 23 + slipTop)
                i = i + 1
                Line = "DESIGNATION"
                e.Graphics.DrawString(Line, TxtAmount.Font, Brushes.Black, 0 + columnSpace, i * 23 + slipTop)
                Line = ": " & MsfReport(c, "DESIGNATION") & ""
                e.Graphics.DrawString(Line, TxtAmount.Font, Brushes.Black, 250 + columnSpace, i * 23 + slipTop)
                i = i + 1
                Line = "BRANCH"
                e.Graphics.DrawString(Line, TxtAmount.Font, Brushes.Black, 0 + columnSpace, i * 23 + slipTop)
                Line = ": " & MsfReport(c, "BRANCHName") & ""
                e.Graphics.DrawString(Line, TxtAmount.Font, Brushes.Black, 250 + columnSpace, i * 23 + slipTop)
                i = i + 1
                Line = "DEPARTMENT"
                e.Graphics.DrawString(Line, TxtAmount.Font, Brushes.Black, 0 + columnSpace, i * 23 + slipTop)
                Line = ": " & MsfReport(c, "DEPARTMENT") & ""
                e.Graphics.DrawString(Line, TxtAmount.Font, Brushes.Black, 250 + columnSpace, i * 23 + slipTop)
                i = i + 1
                ' Section title for the earnings rows that follow. The DEDUCTIONS title later in
                ' the slip uses the same font and x position.
                Line = "ADDITIONS"
                e.Graphics.DrawString(Line, TxtRed8U.Font, Brushes.Red, 225 + columnSpace, i * 23 + slipTop)
                i = i + 1
                Line = Format(DtpToDate.Value, "MMM/yyyy")
                e.Graphics.DrawString(Line, TxtAmount.Font, Brushes.Red, 0 + columnSpace, i * 23 + slipTop)
                Line = "MONTHLY SALARY"
                e.Graphics.DrawString(Line, TxtAmount.Font, Brushes.Black, 75 + columnSpace, i * 23 + slipTop)
                ' Val gives 0 for both zero and non-numeric text, so such amounts print as a bare
                ' colon. Non-zero amounts are rounded to whole units by the "0" format, so 12000.6
                ' prints as 12001.
                Line = ": " & IIf(Val(MsfReport(c, "SALARY") & "") = 0, "", Format(Val(MsfReport(c, "SALARY") & ""), "0"))
                e.Graphics.DrawString(Line, TxtAmount.Font, Brushes.Black, 250 + columnSpace, i * 23 + slipTop)
                i = i + 1
                Line = "LEAVE SALARY"
                e.Graphics.DrawString(Line, TxtAmount.Font, Brushes.Black, 0 + columnSpace, i * 23 + slipTop)
                ' Shows days and day rate in red between the label and the amount. LEAVE 1.5 with
                ' SALPERDAY 400 prints "1.5 @ 400". The amount itself comes from LEAVEAMT and is
                ' not computed here.
                Line = IIf(Val(MsfReport(c, "LEAVE") & "") = 0, "", Format(Val(MsfReport(c, "LEAVE") & ""), "0.0") & " @ " & Val(MsfReport(c, "SALPERDAY") & ""))
                e.Graphics.DrawString(Line, TxtAmount.Font, Brushes.Red, 110 + columnSpace, i * 23 + slipTop)
                Line = ": " & IIf(Val(MsfReport(c, "LEAVEAMT") & "") = 0, "", Format(Val(MsfReport(c, "LEAVEAMT") & ""), "0"))
                e.Graphics.DrawString(Line, TxtAmount.Font, Brushes.Black, 250 + columnSpace, i * 23 + slipTop)
                i = i + 1
                ' For this one code the row shows four leave counts (EL, CL, AL, ML) instead of
                ' the overtime figures. Its TOTAL SALARY below also leaves out BATAAMT.
                If UCase(Trim(conset.compcode)) = "SRR74" Then
                    Line = " EL : " & Trim(MsfReport(c, "EL") & "") & " CL : " & Trim(MsfReport(c, "CL") & "") & " AL : " & Trim(MsfReport(c, "AL") & "") & " ML : " & Trim(MsfReport(c, "ML") & "")
                    e.Graphics.DrawString(Line, TxtAmount.Font, Brushes.Black, 0 + columnSpace, i * 23 + slipTop)
                Else
                    Line = "EXTRA OT BATA"
                    ' The rate text after "@" is a fixed string that differs between the four-code
                    ' group and other codes. BATAAMT is printed as stored and is not derived from
                    ' NIGHTS here.
                    If UCase(Trim(conset.compcode)) = "SOLRERA" Or UCase(Trim(conset.compcode)) = "ANNA0" Or UCase(Trim(conset.compcode)) = "KOVIL" Or UCase(Trim(conset.compcode)) = "HOANN" Then
                        Line = IIf(Val(MsfReport(c, "NIGHTS") & "") = 0, "", Format(Val(MsfReport(c, "NIGHTS") & ""), "0.0") & " @ " & "50")
                    Else
                        Line = IIf(Val(MsfReport(c, "NIGHTS") & "") = 0, "", Format(Val(MsfReport(c, "NIGHTS") & ""), "0.0") & " @ " & "5")
                    End If
                    e.Graphics.DrawString(Line, TxtAmount.Font, Brushes.Red, 110 + columnSpace, i * 23 + slipTop)
                    Line = ": " & IIf(Val(MsfReport(c, "BATAAMT") & "") = 0, "", Format(Val(MsfReport(c, "BATAAMT") & ""), "0"))
                    e.Graphics.DrawString(Line, TxtAmount.Font, Brushes.Black, 250 + columnSpace, i * 23 + slipTop)
                End If
                i = i + 1
                Line = "TOTAL SALARY"
                e.Graphics.DrawString(Line, TxtAmount.Font, Brushes.Black, 0 + columnSpace, i * 23 + slipTop)
                ' Gross is summed at print time from grid values. With SALARY 12000, LEAVEAMT 800
                ' and BATAAMT 250, other codes print 13050, while the single-code branch prints
                ' 12800 because it leaves out BATAAMT.
                If UCase(Trim(conset.compcode)) = "SRR74" Then
                    Line = ": " & IIf(Val(MsfReport(c, "SALARY") & "") + Val(MsfReport(c, "LEAVEAMT") & "") = 0, "", Format(Val(MsfReport(c, "SALARY") & "") + Val(MsfReport(c, "LEAVEAMT") & ""), "0"))
                Else
                    Line = ": " & IIf(Val(MsfReport(c, "SALARY") & "") + Val(MsfReport(c, "LEAVEAMT") & "") + Val(MsfReport(c, "BATAAMT") & "") = 0, "", Format(Val(MsfReport(c, "SALARY") & "") + Val(MsfReport(c, "BATAAMT") & "") + Val(MsfReport(c, "LEAVEAMT") & ""), "0"))
                End If
                e.Graphics.DrawString(Line, TxtAmount.Font, Brushes.Black, 250 + columnSpace, i * 23 + slipTop)
                i = i + 1
                Line = "DEDUCTIONS"
                e.Graphics.DrawString(Line, TxtRed8U.Font, Brushes.Red, 225 + columnSpace, i * 23 + slipTop)
                i = i + 1
                ' Only the label changes by code. The amount is always ADJJEWEL + ADJADVANCE, for
                ' example 1500 + 2000 prints 3500.
                If UCase(Trim(conset.compcode)) = "SOLRERA" Or UCase(Trim(conset.compcode)) = "ANNA0" Or UCase(Trim(conset.compcode)) = "KOVIL" Or UCase(Trim(conset.compcode)) = "HOANN" Then
                    Line = "STAFF JEWEL BALANCE + ADVANCE"
                ElseIf UCase(Trim(conset.compcode)) = "SRR74" Then
                    Line = "STAFF FOOD & A/C & ADVANCE"
                Else
                    Line = "STAFF PURCHASE BALANCE + ADVANCE"
                End If
                e.Graphics.DrawString(Line, TxtAmount.Font, Brushes.Black, 0 + columnSpace, i * 23 + slipTop)
                Line = ": " & IIf(Val(MsfReport(c, "ADJJEWEL") & "") + Val(MsfReport(c, "ADJADVANCE") & "") = 0, "", Format(Val(MsfReport(c, "ADJJEWEL") & "") + Val(MsfReport(c, "ADJADVANCE") & ""), "0"))
                e.Graphics.DrawString(Line, TxtAmount.Font, Brushes.Black, 250 + columnSpace, i * 23 + slipTop)
                i = i + 1
                Line = "EXTRA LEAVE ADJ"
                e.Graphics.DrawString(Line, TxtAmount.Font, Brushes.Black, 0 + columnSpace, i * 23 + slipTop)
                ' Mirrors the leave-salary row: LEAVEMINUS days at the SALPERDAY rate in red, with
                ' the amount read from LEAVEMINUSAMT.
                Line = IIf(Val(MsfReport(c, "LEAVEMINUS") & "") = 0, "", Format(Val(MsfReport(c, "LEAVEMINUS") & ""), "0.0") & " @ " & Val(MsfReport(c, "SALPERDAY") & ""))
                e.Graphics.DrawString(Line, TxtAmount.Font, Brushes.Red, 110 + columnSpace, i * 23 + slipTop)
                Line = ": " & IIf(Val(MsfReport(c, "LEAVEMINUSAMT") & "") = 0, "", Format(Val(MsfReport(c, "LEAVEMINUSAMT") & ""), "0"))
                e.Graphics.DrawString(Line, TxtAmount.Font, Brushes.Black, 250 + columnSpace, i * 23 + slipTop)
                i = i + 1
                ' PF, ESI and their sum share one row at narrow x steps (20, 95, 185). The same
                ' sum is repeated in the amount column at 250. For example, PF 1800 and ESI 300
                ' print 2100 in both places.
                Line = "PF"
                e.Graphics.DrawString(Line, TxtAmount.Font, Brushes.Red, 0 + columnSpace, i * 23 + slipTop)
                Line = IIf(Val(MsfReport(c, "PF") & "") = 0, "", Format(Val(MsfReport(c, "PF") & ""), "0"))
                e.Graphics.DrawString(Line, TxtAmount.Font, Brushes.Black, 20 + columnSpace, i * 23 + slipTop)
                Line = "ESI"
                e.Graphics.DrawString(Line, TxtAmount.Font, Brushes.Red, 65 + columnSpace, i * 23 + slipTop)
                Line = IIf(Val(MsfReport(c, "ESI") & "") = 0, "", Format(Val(MsfReport(c, "ESI") & ""), "0"))
                e.Graphics.DrawString(Line, TxtAmount.Font, Brushes.Black, 95 + columnSpace, i * 23 + slipTop)
                Line = "TOTAL"
                e.Graphics.DrawString(Line, TxtAmount.Font, Brushes.Red, 140 + columnSpace, i * 23 + slipTop)
                Line = IIf(Val(MsfReport(c, "PF") & "") + Val(MsfReport(c, "ESI") & "") = 0, "", Format(Val(MsfReport(c, "PF") & "") + Val(MsfReport(c, "ESI") & ""), "0"))
                e.Graphics.DrawString(Line, TxtAmount.Font, Brushes.Black, 185 + columnSpace, i * 23 + slipTop)
                Line = ": " & IIf(Val(MsfReport(c, "PF") & "") + Val(MsfReport(c, "ESI") & "") = 0, "", Format(Val(MsfReport(c, "PF") & "") + Val(MsfReport(c, "ESI") & ""), "0"))
                e.Graphics.DrawString(Line, TxtAmount.Font, Brushes.Black, 250 + columnSpace, i * 23 + slipTop)
                i = i + 1
                ' The ADJTBANK amount appears both inside the label text and in the amount column.
                Line = "BANK REMITTENCE - " & IIf(Val(MsfReport(c, "ADJTBANK") & "") = 0, "", Format(Val(MsfReport(c, "ADJTBANK") & ""), "0"))
                e.Graphics.DrawString(Line, TxtAmount.Font, Brushes.Black, 0 + columnSpace, i * 23 + slipTop)
                Line = ": " & IIf(Val(MsfReport(c, "ADJTBANK") & "") = 0, "", Format(Val(MsfReport(c, "ADJTBANK") & ""), "0"))
                e.Graphics.DrawString(Line, TxtAmount.Font, Brushes.Black, 250 + columnSpace, i * 23 + slipTop)
                i = i + 1
                Line = "AFTER TOTAL DEDUCTIONS"
                e.Graphics.DrawString(Line, TxtAmount.Font, Brushes.Black, 0 + columnSpace, i * 23 + slipTop)
                ' The net figure comes from the TOTAL column for this one code and from
                ' AFTERTOTALDEDUCTIONS for every other code. Neither is recomputed from the rows
                ' above.
                If UCase(Trim(conset.compcode)) = "SRR74" Then
                    Line = ": " & IIf(Val(MsfReport(c, "TOTAL") & "") = 0, "", Format(Val(MsfReport(c, "TOTAL") & ""), "0"))
                Else
                    Line = ": " & IIf(Val(MsfReport(c, "AFTERTOTALDEDUCTIONS") & "") = 0, "", Format(Val(MsfReport(c, "AFTERTOTALDEDUCTIONS") & ""), "0"))
                End If
                e.Graphics.DrawString(Line, TxtAmount.Font, Brushes.Black, 250 + columnSpace, i * 23 + slipTop)
                i = i + 1
                Line = "BALANCE AMOUNT TO PAID"
                e.Graphics.DrawString(Line, TxtAmount.Font, Brushes.Black, 0 + columnSpace, i * 23 + slipTop)
                ' Printed on row i = 18 (y 430). The words line that follows is the last text row
                ' at i = 19, y 453, just above the first box at 480. Adding rows above this point
                ' pushes text into the fixed boxes.
                Line = ": " & IIf(Val(MsfReport(c, "BALANCE") & "") = 0, "", Format(Val(MsfReport(c, "BALANCE") & ""), "0"))
                e.Graphics.DrawString(Line, TxtAmount.Font, Brushes.Black, 250 + columnSpace, i * 23 + slipTop)
                i = i + 1
                ' A negative balance is made positive before being passed to NoToWord, so -2500
                ' and 2500 both pass 2500. The result is wrapped in parentheses.
                Line = "(" & conset.SKPer.NoToWord(IIf(Val(MsfReport(c, "BALANCE") & "") < 0, Val(MsfReport(c, "BALANCE") & "") * -1, Val(MsfReport(c, "BALANCE") & ""))) & ")"
                e.Graphics.DrawString(Line, TxtAmount.Font, Brushes.Black, 0 + columnSpace, i * 23 + slipTop)
                i = i + 1
                ' From here every position is an absolute y value instead of one derived from i.
                ' The bands are 25 high starting at 480, and inner column lines fall at 130, 260
                ' and 390 across the 525 width.
                e.Graphics.DrawLine(pn1, 0 + columnSpace, 480, 525 + columnSpace, 480)
                e.Graphics.DrawLine(pn1, 0 + columnSpace, 480, 0 + columnSpace, 505)
                e.Graphics.DrawLine(pn1, 0 + columnSpace, 505, 525 + columnSpace, 505) 'TOP TOTAL
                e.Graphics.DrawLine(pn1, 525 + columnSpace, 480, 525 + columnSpace, 505)
                Line = "LEAVE DETAILS DAY"
                ' Title band 480 to 505, headings band 505 to 530, figures band 530 to 555. The
                ' advance and purchase tables repeat this pattern 75 pixels lower each time.
                e.Graphics.DrawString(Line, TxtAmount.Font, Brushes.Red, 200 + columnSpace, 485)
                Line = "PREVIOUS"
                e.Graphics.DrawString(Line, TxtAmount.Font, Brushes.Black, 30 + columnSpace, 510)
                Line = "PRESENT"
                e.Graphics.DrawString(Line, TxtAmount.Font, Brushes.Black, 165 + columnSpace, 510)
                Line = "ADJUSTMENT"
                e.Graphics.DrawString(Line, TxtAmount.Font, Brushes.Black, 285 + columnSpace, 510)
                Line = "BALANCE"
                e.Graphics.DrawString(Line, TxtAmount.Font, Brushes.Black, 425 + columnSpace, 510)
                e.Graphics.DrawLine(pn1, 0 + columnSpace, 505, 0 + columnSpace, 530)
                e.Graphics.DrawLine(pn1, 0 + columnSpace, 530, 525 + columnSpace, 530) 'TOP TOTAL
                e.Graphics.DrawLine(pn1, 0 + 130 + columnSpace, 505, 0 + 130 + columnSpace, 530)
                e.Graphics.DrawLine(pn1, 0 + 260 + columnSpace, 505, 0 + 260 + columnSpace, 530)
                e.Graphics.DrawLine(pn1, 0 + 130 + 260 + columnSpace, 505, 0 + 130 + 260 + columnSpace, 530)
                e.Graphics.DrawLine(pn1, 525 + columnSpace, 505, 525 + columnSpace, 530)
                ' Builds four right-aligned fields of 16 characters joined by two spaces, meant to
                ' sit under PREVIOUS, PRESENT, ADJUSTMENT and BALANCE. Zero values print as
                ' blanks, and RSet cuts any value longer than 16 characters.
                Line = RSet(IIf(Val(MsfReport(c, "OpeLeave") & "") = 0, "", Val(MsfReport(c, "OpeLeave") & "")), 16) & "  " & RSet(IIf(Val(MsfReport(c, "CurLeave") & "") = 0, "", Val(MsfReport(c, "CurLeave") & "")), 16) & "  " & RSet(IIf(Val(MsfReport(c, "AdjLeave") & "") = 0, "", Val(MsfReport(c, "AdjLeave") & "")), 16) & "  " & RSet(IIf(Val(MsfReport(c, "BalLeave") & "") = 0, "", Val(MsfReport(c, "BalLeave") & "")), 16)
                e.Graphics.DrawString(Line, TxtAmount.Font, Brushes.Black, 0 + columnSpace, 537)
                'SEPERATION OF ADVANCE
                e.Graphics.DrawLine(pn1, 0 + columnSpace, 530, 0 + columnSpace, 555)
                e.Graphics.DrawLine(pn1, 0 + columnSpace, 555, 525 + columnSpace, 555) 'TOP TOTAL
                e.Graphics.DrawLine(pn1, 0 + 130 + columnSpace, 530, 0 + 130 + columnSpace, 555)
                e.Graphics.DrawLine(pn1, 0 + 260 + columnSpace, 530, 0 + 260 + columnSpace, 555)
                e.Graphics.DrawLine(pn1, 0 + 130 + 260 + columnSpace, 530, 0 + 130 + 260 + columnSpace, 555)
                e.Graphics.DrawLine(pn1, 525 + columnSpace, 530, 525 + columnSpace, 555)
                e.Graphics.DrawLine(pn1, 0 + columnSpace, 555, 0 + columnSpace, 580)
                e.Graphics.DrawLine(pn1, 0 + columnSpace, 580, 525 + columnSpace, 580) 'TOP TOTAL
                e.Graphics.DrawLine(pn1, 525 + columnSpace, 555, 525 + columnSpace, 580)
                ' Advance table: title at 560 inside band 555 to 580, headings at 585, figures at
                ' 612 inside band 605 to 630.
                Line = "STAFF ADVANCE AMOUNT"
                e.Graphics.DrawString(Line, TxtAmount.Font, Brushes.Red, 185 + columnSpace, 560)
                Line = "PREVIOUS"
                e.Graphics.DrawString(Line, TxtAmount.Font, Brushes.Black, 30 + columnSpace, 585)
                Line = "PRESENT"
                e.Graphics.DrawString(Line, TxtAmount.Font, Brushes.Black, 165 + columnSpace, 585)
                Line = "ADJUSTMENT"
                e.Graphics.DrawString(Line, TxtAmount.Font, Brushes.Black, 285 + columnSpace, 585)
                Line = "BALANCE"
                e.Graphics.DrawString(Line, TxtAmount.Font, Brushes.Black, 425 + columnSpace, 585)
                e.Graphics.DrawLine(pn1, 0 + columnSpace, 580, 0 + columnSpace, 605)
                e.Graphics.DrawLine(pn1, 0 + columnSpace, 605, 525 + columnSpace, 605) 'TOP TOTAL
                e.Graphics.DrawLine(pn1, 0 + 130 + columnSpace, 580, 0 + 130 + columnSpace, 605)
                e.Graphics.DrawLine(pn1, 0 + 260 + columnSpace, 580, 0 + 260 + columnSpace, 605)
                e.Graphics.DrawLine(pn1, 0 + 130 + 260 + columnSpace, 580, 0 + 130 + 260 + columnSpace, 605)
                e.Graphics.DrawLine(pn1, 525 + columnSpace, 580, 525 + columnSpace, 605)
                ' Same four-field layout as the leave row, using the OpeAdvance, CurAdvance,
                ' AdjAdvance and BalAdvance cells.
                Line = RSet(IIf(Val(MsfReport(c, "OpeAdvance") & "") = 0, "", Val(MsfReport(c, "OpeAdvance") & "")), 16) & "  " & RSet(IIf(Val(MsfReport(c, "CurAdvance") & "") = 0, "", Val(MsfReport(c, "CurAdvance") & "")), 16) & "  " & RSet(IIf(Val(MsfReport(c, "AdjAdvance") & "") = 0, "", Val(MsfReport(c, "AdjAdvance") & "")), 16) & "  " & RSet(IIf(Val(MsfReport(c, "BalAdvance") & "") = 0, "", Val(MsfReport(c, "BalAdvance") & "")), 16)
                e.Graphics.DrawString(Line, TxtAmount.Font, Brushes.Black, 0 + columnSpace, 612)
                e.Graphics.DrawLine(pn1, 0 + columnSpace, 605, 0 + columnSpace, 630)
                e.Graphics.DrawLine(pn1, 0 + columnSpace, 630, 525 + columnSpace, 630)
                e.Graphics.DrawLine(pn1, 0 + 130 + columnSpace, 605, 0 + 130 + columnSpace, 630)
                e.Graphics.DrawLine(pn1, 0 + 260 + columnSpace, 605, 0 + 260 + columnSpace, 630)
                e.Graphics.DrawLine(pn1, 0 + 130 + 260 + columnSpace, 605, 0 + 130 + 260 + columnSpace, 630)
                e.Graphics.DrawLine(pn1, 525 + columnSpace, 605, 525 + columnSpace, 630)
                e.Graphics.DrawLine(pn1, 0 + columnSpace, 630, 0 + columnSpace, 655)
                e.Graphics.DrawLine(pn1, 0 + columnSpace, 655, 525 + columnSpace, 655) 'TOP TOTAL
                e.Graphics.DrawLine(pn1, 525 + columnSpace, 630, 525 + columnSpace, 655)
                ' The single-code branch draws nothing here, leaving the band from 630 to 705 with
                ' only the empty box drawn above. The signature lines at 740 print for every code.
                If UCase(Trim(conset.compcode)) = "SRR74" Then
                Else
                    If UCase(Trim(conset.compcode)) = "SOLRERA" Or UCase(Trim(conset.compcode)) = "ANNA0" Or UCase(Trim(conset.compcode)) = "KOVIL" Or UCase(Trim(conset.compcode)) = "HOANN" Then
                        ' Only the title changes between codes. The figures always come from the
                        ' OpeJewel, CurJewel, AdjJewel and BalJewel cells.
                        Line = "JEWEL PURCHASE BALANCE AMOUNT"
                    Else
                        Line = "STAFF PURCHASE BALANCE AMOUNT"
                    End If
                    e.Graphics.DrawString(Line, TxtAmount.Font, Brushes.Red, 150 + columnSpace, 635)
                    Line = "PREVIOUS"
                    e.Graphics.DrawString(Line, TxtAmount.Font, Brushes.Black, 30 + columnSpace, 660)
                    Line = "PRESENT"
                    e.Graphics.DrawString(Line, TxtAmount.Font, Brushes.Black, 165 + columnSpace, 660)
                    Line = "ADJUSTMENT"
                    e.Graphics.DrawString(Line, TxtAmount.Font, Brushes.Black, 285 + columnSpace, 660)
                    Line = "BALANCE"
                    e.Graphics.DrawString(Line, TxtAmount.Font, Brushes.Black, 425 + columnSpace, 660)
                    e.Graphics.DrawLine(pn1, 0 + columnSpace, 655, 0 + columnSpace, 680)
                    e.Graphics.DrawLine(pn1, 0 + columnSpace, 680, 525 + columnSpace, 680)
                    e.Graphics.DrawLine(pn1, 0 + 130 + columnSpace, 655, 0 + 130 + columnSpace, 680)
                    e.Graphics.DrawLine(pn1, 0 + 260 + columnSpace, 655, 0 + 260 + columnSpace, 680)
                    e.Graphics.DrawLine(pn1, 0 + 130 + 260 + columnSpace, 655, 0 + 130 + 260 + columnSpace, 680)
                    e.Graphics.DrawLine(pn1, 525 + columnSpace, 655, 525 + columnSpace, 680)
                    ' Purchase figures use the same 16-character right-aligned fields, drawn at y
                    ' 687 inside band 680 to 705.
                    Line = RSet(IIf(Val(MsfReport(c, "OpeJewel") & "") = 0, "", Val(MsfReport(c, "OpeJewel") & "")), 16) & "  " & RSet(IIf(Val(MsfReport(c, "CurJewel") & "") = 0, "", Val(MsfReport(c, "CurJewel") & "")), 16) & "  " & RSet(IIf(Val(MsfReport(c, "AdjJewel") & "") = 0, "", Val(MsfReport(c, "AdjJewel") & "")), 16) & "  " & RSet(IIf(Val(MsfReport(c, "BalJewel") & "") = 0, "", Val(MsfReport(c, "BalJewel") & "")), 16)
                    e.Graphics.DrawString(Line, TxtAmount.Font, Brushes.Black, 0 + columnSpace, 687)
                    e.Graphics.DrawLine(pn1, 0 + columnSpace, 680, 0 + columnSpace, 705)
                    e.Graphics.DrawLine(pn1, 0 + columnSpace, 705, 525 + columnSpace, 705) 'TOP TOTAL
                    e.Graphics.DrawLine(pn1, 0 + 130 + columnSpace, 680, 0 + 130 + columnSpace, 705)
                    e.Graphics.DrawLine(pn1, 0 + 260 + columnSpace, 680, 0 + 260 + columnSpace, 705)
                    e.Graphics.DrawLine(pn1, 0 + 130 + 260 + columnSpace, 680, 0 + 130 + 260 + columnSpace, 705)
                    e.Graphics.DrawLine(pn1, 525 + columnSpace, 680, 525 + columnSpace, 705)

                End If

                ' Signature row at a fixed y of 740. The left side is the accountant label, and
                ' the right side is the staff name in parentheses, right-aligned into 35
                ' characters.
                Line = "ACCOUNTANT"
                e.Graphics.DrawString(Line, TxtAmount.Font, Brushes.Black, 0 + 20 + columnSpace, 740)
                Line = RSet("(" & (MsfReport(c, "STAFFNAME") & "") & ")", 35)
                e.Graphics.DrawString(Line, TxtAmount.Font, Brushes.Black, 0 + 250 + columnSpace, 740)
                i = i + 2
                Line = "IF ANY DIFFERENCE,  CONTACT OFFICE IMMEDIATELY"
                ' Footer notice at y 760, the lowest text on the slip. Later changes to i no
                ' longer affect any position.
                e.Graphics.DrawString(Line, TxtAmount.Font, Brushes.Blue, 0 + 100 + columnSpace, 760)
                i = i + 1
                ' After the second slip the page is full. currow keeps this row so the next call
                ' starts below it, and another page is requested only while TotalRecord is above
                ' zero and a ticked row remains below it.
                If childcount >= 2 Then
                    ' pageno is only incremented here and is not read anywhere in this handler.
                    pageno = pageno + 1
                    i = 0
                    slipTop = 16
                    ' The second slip's row becomes the restart point, so the next PrintPage call
                    ' begins at c + 1.
                    currow = c
                    If TotalRecord > 0 AndAlso HasTickedRowAfter(c) Then e.HasMorePages = True
                    ' Leaving the loop here is required. If it continued, the next ticked row
                    ' would reset childcount to 1 and draw over the left slip on this same page.
                    Exit For
                End If

            End If

        Next

        ' Once every grid row has been counted off, no further page is requested. A loop that
        ' reaches the grid end with only one slip drawn also leaves HasMorePages false, so that
        ' slip's page is the last one.
        If TotalRecord = 0 Then e.HasMorePages = False
        pn1.Dispose()

    End Sub

    ''' <summary>
    ''' Scans the rows after the given index for another "Y" in Sele, so a page is not requested
    ''' when only unticked rows remain. When row is the last grid index the loop does not run and
    ''' the function returns False.
    ''' </summary>
    Private Function HasTickedRowAfter(ByVal row As Integer) As Boolean
        Dim r As Integer
        For r = row + 1 To MsfReport.Rows.Count - 1
            If MsfReport(r, "Sele") = "Y" Then Return True
        Next
        Return False
    End Function

End Class
