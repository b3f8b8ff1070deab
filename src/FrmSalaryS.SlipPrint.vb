' Draws salary slips for the ticked rows of the MsfReport grid onto printed pages, two slips side
' by side on each page. The SKPrint.PrintPage handler resumes after the row index held in currow
' and skips rows whose Sele cell is not "Y". Each slip is laid out from that row's named cells,
' partly by a flowing row counter and partly at fixed coordinates. Shared form state carries
' progress between pages: currow marks the last row printed, TotalRecord counts rows still to scan
' and pageno counts finished pages. HasTickedRowAfter lets the handler ask for another page only
' when a ticked row remains beyond the current one.
Partial Public Class FrmSalaryS
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Called once per page by the print system, which calls it again while HasMorePages is set
    ''' True. Each call starts with local z at 0, so the first ticked row found goes in the left
    ''' slip and the second in the right, after which the page ends. Fonts are borrowed from the
    ''' TxtAmount1, TxtAmount and TxtRed8U controls, so changing those controls' fonts also changes
    ''' the printed slip.
    ''' </summary>
    Private Sub SKPrint_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles SKPrint.PrintPage
        Dim PPR As System.Drawing.Pen
        Dim STN As String
        Dim Ind As Integer
        Dim CompanyHeading As String
        Dim CityLine As String
        Dim s1 As String

        Dim rowind As Integer
        Dim RowIndex As Integer
        Dim z As Integer
        Dim ROW As Integer
        Dim Dline As Integer

        ' Four company codes get a fixed heading and city line instead of the configured company
        ' name and city. The same four-code test is repeated below to pick labels and the rate
        ' text. LSet pads or cuts the heading to 50 characters and the city line to 53.
        Dim X1 As Boolean = (UCase(Trim(conset.compcode)) = "SOLRERA") Or (UCase(Trim(conset.compcode)) = "ANNA0") Or (UCase(Trim(conset.compcode)) = "KOVIL") Or (UCase(Trim(conset.compcode)) = "HOANN")
        If X1 = True Then
            CompanyHeading = LSet("MODEL TRADERS", 50)
            CityLine = LSet("EAST TOWN AND WEST TOWN", 53)
        Else
            CompanyHeading = LSet(conset.COM, 50)
            CityLine = LSet(conset.city, 53)
        End If

        ' One-pixel black pen for every box line; it is disposed after the loop, which runs both
        ' when the scan reaches the last row and after an early Exit For.
        PPR = New System.Drawing.Pen(Drawing.Color.Black, 1)


        ROW = 0
        rowind = 16
        z = 0

        STN = "MONTH : " & Format(DtpToDate.Value, "MMM/yyyy")

        ' currow holds the index of the last row already printed, so scanning resumes on the next
        ' row. For the zero test at the end to work, TotalRecord must equal the number of rows
        ' from currow + 1 to the last grid row.
        RowIndex = currow + 1

        For Ind = RowIndex To (MsfReport.Rows.Count - 1)

            ' Decremented for every scanned row, ticked or not, so it reaches 0 exactly when the
            ' last grid row has been scanned, given the starting count described above.
            TotalRecord -= 1
            If MsfReport(Ind, "Sele") = "Y" Then
                If z = 2 Then
                    z = 0

                End If

                ' z counts the slips on this page: 1 means the left slip and 2 the right slip.
                z += 1
                rowind = 16

                ' The left slip starts at x offset 10 and the right one at 575. Every slip is 525
                ' wide, so they span 10 to 535 and 575 to 1100.
                If z = 1 Or z = 3 Then
                    Dline = 10
                Else
                    Dline = 575

                End If

                ' Flowing rows are placed at y = ROW * 23 + rowind, so ROW 0 lands at 16 and ROW
                ' 19, the amount-in-words line, at 453. The fixed boxes begin at 480, so one more
                ' flowing row (476) would touch the first box line.
                ROW = 0

                ' The heading and city line are shifted right by 200 and 150 from the slip edge.
                ' They use the TxtAmount1 font, while every other text uses TxtAmount or TxtRed8U.
                s1 = CompanyHeading : e.Graphics.DrawString(s1, TxtAmount1.Font, Brushes.Black, Dline + 200, ROW * 23 + rowind)
                ROW = ROW + 1
                s1 = CityLine : e.Graphics.DrawString(s1, TxtAmount1.Font, Brushes.Black, Dline + 150, ROW * 23 + rowind)
                ROW = ROW + 1

                s1 = "MONTH" : e.Graphics.DrawString(s1, TxtAmount.Font, Brushes.Black, Dline + 0, ROW * 23 + rowind)
                s1 = Format(DtpToDate.Value, "MMM/yyyy") : e.Graphics.DrawString(s1, TxtAmount.Font, Brushes.Red, Dline + 75, ROW * 23 + rowind)


                s1 = "EMP ID No" : e.Graphics.DrawString(s1, TxtAmount.Font, Brushes.Black, Dline + 175, ROW * 23 + rowind)
                s1 = (": " & MsfReport(Ind, "AttnCode") & "") : e.Graphics.DrawString(s1, TxtAmount.Font, Brushes.Blue, Dline + 250, ROW * 23 + rowind) : ROW = ROW + 1

                s1 = "STAFF NAME" : e.Graphics.DrawString(s1, TxtAmount.Font, Brushes.Black, Dline + 0, ROW * 23 + rowind)
                s1 = (": " & MsfReport(Ind, "StaffName") & "") : e.Graphics.DrawString(s1, TxtAmount.Font, Brushes.Blue, Dline + 250, ROW * 23 + rowind) : ROW = ROW + 1

                s1 = "DESIGNATION" : e.Graphics.DrawString(s1, TxtAmount.Font, Brushes.Black, Dline + 0, ROW * 23 + rowind)
                s1 = (": " & MsfReport(Ind, "DESIGNATION") & "") : e.Graphics.DrawString(s1, TxtAmount.Font, Brushes.Black, Dline + 250, ROW * 23 + rowind) : ROW = ROW + 1

                s1 = "BRANCH" : e.Graphics.DrawString(s1, TxtAmount.Font, Brushes.Black, Dline + 0, ROW * 23 + rowind)
                s1 = (": " & MsfReport(Ind, "BRANCHName") & "") : e.Graphics.DrawString(s1, TxtAmount.Font, Brushes.Black, Dline + 250, ROW * 23 + rowind) : ROW = ROW + 1

                s1 = "DEPARTMENT" : e.Graphics.DrawString(s1, TxtAmount.Font, Brushes.Black, Dline + 0, ROW * 23 + rowind)
                s1 = (": " & MsfReport(Ind, "DEPARTMENT") & "") : e.Graphics.DrawString(s1, TxtAmount.Font, Brushes.Black, Dline + 250, ROW * 23 + rowind) : ROW = ROW + 1

                s1 = "ADDITIONS" : e.Graphics.DrawString(s1, TxtRed8U.Font, Brushes.Red, Dline + 225, ROW * 23 + rowind) : ROW = ROW + 1

                s1 = (Format(DtpToDate.Value, "MMM/yyyy"))
                e.Graphics.DrawString(s1, TxtAmount.Font, Brushes.Red, Dline + 0, ROW * 23 + rowind)

                s1 = "MONTHLY SALARY"
                e.Graphics.DrawString(s1, TxtAmount.Font, Brushes.Black, Dline + 75, ROW * 23 + rowind)
                ' Appending "" makes the cell a string before Val, so a blank cell reads as 0, and
                ' a zero amount prints as a bare ": " rather than ": 0". Format "0" rounds to
                ' whole units; for example, 15250.6 prints ": 15251".
                s1 = (": " & IIf(Val(MsfReport(Ind, "SALARY") & "") = 0, "", Format(Val(MsfReport(Ind, "SALARY") & ""), "0")))
                e.Graphics.DrawString(s1, TxtAmount.Font, Brushes.Black, Dline + 250, ROW * 23 + rowind)
                ROW = ROW + 1


                s1 = "LEAVE SALARY" : e.Graphics.DrawString(s1, TxtAmount.Font, Brushes.Black, Dline + 0, ROW * 23 + rowind)
                ' Days and the daily rate are printed in red between the label and the amount. For
                ' example, LEAVE 2.5 and SALPERDAY 400 give "2.5 @ 400". The rate is printed as
                ' Val returns it, without a format.
                s1 = IIf(Val(MsfReport(Ind, "LEAVE") & "") = 0, "", Format(Val(MsfReport(Ind, "LEAVE") & ""), "0.0") & " @ " & Val(MsfReport(Ind, "SALPERDAY") & ""))
                e.Graphics.DrawString(s1, TxtAmount.Font, Brushes.Red, Dline + 110, ROW * 23 + rowind)
                s1 = (": " & IIf(Val(MsfReport(Ind, "LEAVEAMT") & "") = 0, "", Format(Val(MsfReport(Ind, "LEAVEAMT") & ""), "0")))
                e.Graphics.DrawString(s1, TxtAmount.Font, Brushes.Black, Dline + 250, ROW * 23 + rowind)

                ROW = ROW + 1
                ' For SRR74, this row lists the EL, CL, AL and ML cells as text instead of the
                ' extra OT bata line. That is why its total salary below leaves BATAAMT out.
                If UCase(Trim(conset.compcode)) = "SRR74" Then
                    s1 = " EL : " & Trim(MsfReport(Ind, "EL") & "") & " CL : " & Trim(MsfReport(Ind, "CL") & "") & " AL : " & Trim(MsfReport(Ind, "AL") & "") & " ML : " & Trim(MsfReport(Ind, "ML") & "") : e.Graphics.DrawString(s1, TxtAmount.Font, Brushes.Black, Dline + 0, ROW * 23 + rowind)
                Else

                    s1 = "EXTRA OT BATA"
                    Dim X2 As Boolean = (UCase(Trim(conset.compcode)) = "SOLRERA") Or (UCase(Trim(conset.compcode)) = "ANNA0") Or (UCase(Trim(conset.compcode)) = "KOVIL") Or (UCase(Trim(conset.compcode)) = "HOANN")
                    ' The figure after "@" is a literal in the code, 50 for the four codes and 5
                    ' otherwise, not a grid cell. For example, NIGHTS 3 prints "3.0 @ 50" for
                    ' those codes.
                    If X2 = True Then
                        s1 = (IIf(Val(MsfReport(Ind, "NIGHTS") & "") = 0, "", Format(Val(MsfReport(Ind, "NIGHTS") & ""), "0.0") & " @ 50"))

                    Else
                        s1 = (IIf(Val(MsfReport(Ind, "NIGHTS") & "") = 0, "", Format(Val(MsfReport(Ind, "NIGHTS") & ""), "0.0") & " @ 5"))

                    End If

                    e.Graphics.DrawString(s1, TxtAmount.Font, Brushes.Red, Dline + 110, ROW * 23 + rowind)
                    s1 = (": " & IIf(Val(MsfReport(Ind, "BATAAMT") & "") = 0, "", Format(Val(MsfReport(Ind, "BATAAMT") & ""), "0")))
                    e.Graphics.DrawString(s1, TxtAmount.Font, Brushes.Black, Dline + 250, ROW * 23 + rowind)
                End If
                ROW = ROW + 1

                s1 = "TOTAL SALARY" : e.Graphics.DrawString(s1, TxtAmount.Font, Brushes.Black, Dline + 0, ROW * 23 + rowind)

                If UCase(Trim(conset.compcode)) = "SRR74" Then
                    ' Adds SALARY and LEAVEAMT only; for example, 12000 + 800 prints ": 12800".
                    s1 = (": " & IIf(Val(MsfReport(Ind, "SALARY") & "") + Val(MsfReport(Ind, "LEAVEAMT") & "") = 0, "", Format(Val(MsfReport(Ind, "SALARY") & "") + Val(MsfReport(Ind, "LEAVEAMT") & ""), "0")))
                    e.Graphics.DrawString(s1, TxtAmount.Font, Brushes.Black, Dline + 250, ROW * 23 + rowind)


                Else

                    ' Adds BATAAMT as well: 12000 + 800 + 250 prints ": 13050". The zero test and
                    ' the printed sum use the same three cells, so the field is blank only when
                    ' they sum to 0.
                    s1 = (": " & IIf(Val(MsfReport(Ind, "SALARY") & "") + Val(MsfReport(Ind, "LEAVEAMT") & "") + Val(MsfReport(Ind, "BATAAMT") & "") = 0, "", Format(Val(MsfReport(Ind, "SALARY") & "") + Val(MsfReport(Ind, "BATAAMT") & "") + Val(MsfReport(Ind, "LEAVEAMT") & ""), "0")))
                    e.Graphics.DrawString(s1, TxtAmount.Font, Brushes.Black, Dline + 250, ROW * 23 + rowind)
                End If

                ROW = ROW + 1
                s1 = "DEDUCTIONS" : e.Graphics.DrawString(s1, TxtRed8U.Font, Brushes.Red, Dline + 225, ROW * 23 + rowind) : ROW = ROW + 1

                Dim X3 As Boolean = (UCase(Trim(conset.compcode)) = "SOLRERA") Or (UCase(Trim(conset.compcode)) = "ANNA0") Or (UCase(Trim(conset.compcode)) = "KOVIL") Or (UCase(Trim(conset.compcode)) = "HOANN")

                ' Three-way label choice: the four codes, then SRR74, then everyone else. The
                ' amount beside it is the same two cells in every case.
                If X3 = True Then
                    s1 = "STAFF JEWEL BALANCE + ADVANCE"
                ElseIf (UCase(Trim(conset.compcode)) = "SRR74") Then
                    s1 = "STAFF FOOD & A/C & ADVANCE"
                Else

                    s1 = "STAFF PURCHASE BALANCE + ADVANCE"
                End If


                e.Graphics.DrawString(s1, TxtAmount.Font, Brushes.Black, Dline + 0, ROW * 23 + rowind)
                ' Prints one combined amount and not the individual figures. For example, ADJJEWEL
                ' 500 and ADJADVANCE 1000 print ": 1500".
                s1 = (": " & IIf(Val(MsfReport(Ind, "ADJJEWEL") & "") + Val(MsfReport(Ind, "ADJADVANCE") & "") = 0, "", Format(Val(MsfReport(Ind, "ADJJEWEL") & "") + Val(MsfReport(Ind, "ADJADVANCE") & ""), "0")))
                e.Graphics.DrawString(s1, TxtAmount.Font, Brushes.Black, Dline + 250, ROW * 23 + rowind)
                ROW = ROW + 1
                s1 = "EXTRA LEAVE ADJ" : e.Graphics.DrawString(s1, TxtAmount.Font, Brushes.Black, Dline + 0, ROW * 23 + rowind)
                s1 = IIf(Val(MsfReport(Ind, "LEAVEMINUS") & "") = 0, "", Format(Val(MsfReport(Ind, "LEAVEMINUS") & ""), "0.0") & " @ " & Val(MsfReport(Ind, "SALPERDAY") & ""))
                e.Graphics.DrawString(s1, TxtAmount.Font, Brushes.Red, Dline + 110, ROW * 23 + rowind)
                s1 = (": " & IIf(Val(MsfReport(Ind, "LEAVEMINUSAMT") & "") = 0, "", Format(Val(MsfReport(Ind, "LEAVEMINUSAMT") & ""), "0")))
                e.Graphics.DrawString(s1, TxtAmount.Font, Brushes.Black, Dline + 250, ROW * 23 + rowind)

                ROW = ROW + 1
                s1 = "PF" : e.Graphics.DrawString(s1, TxtAmount.Font, Brushes.Red, Dline + 0, ROW * 23 + rowind)
                s1 = IIf(Val(MsfReport(Ind, "PF") & "") = 0, "", Format(Val(MsfReport(Ind, "PF") & ""), "0"))
                e.Graphics.DrawString(s1, TxtAmount.Font, Brushes.Black, Dline + 20, ROW * 23 + rowind)
                s1 = "ESI" : e.Graphics.DrawString(s1, TxtAmount.Font, Brushes.Red, Dline + 65, ROW * 23 + rowind)
                s1 = IIf(Val(MsfReport(Ind, "ESI") & "") = 0, "", Format(Val(MsfReport(Ind, "ESI") & ""), "0"))
                e.Graphics.DrawString(s1, TxtAmount.Font, Brushes.Black, Dline + 95, ROW * 23 + rowind)

                s1 = "TOTAL" : e.Graphics.DrawString(s1, TxtAmount.Font, Brushes.Red, Dline + 140, ROW * 23 + rowind)
                ' PF + ESI is printed twice: beside the TOTAL label, and again in the amount
                ' column at offset 250 that the other deduction rows use.
                s1 = IIf(Val(MsfReport(Ind, "PF") & "") + Val(MsfReport(Ind, "ESI") & "") = 0, "", Format(Val(MsfReport(Ind, "PF") & "") + Val(MsfReport(Ind, "ESI") & ""), "0"))
                e.Graphics.DrawString(s1, TxtAmount.Font, Brushes.Black, Dline + 185, ROW * 23 + rowind)

                s1 = (": " & IIf(Val(MsfReport(Ind, "PF") & "") + Val(MsfReport(Ind, "ESI") & "") = 0, "", Format(Val(MsfReport(Ind, "PF") & "") + Val(MsfReport(Ind, "ESI") & ""), "0")))
                e.Graphics.DrawString(s1, TxtAmount.Font, Brushes.Black, Dline + 250, ROW * 23 + rowind)


                ROW = ROW + 1
                ' ADJTBANK appears both in the label text and in the amount column at offset 250.
                s1 = "BANK REMITTENCE - " & IIf(Val(MsfReport(Ind, "ADJTBANK") & "") = 0, "", Format(Val(MsfReport(Ind, "ADJTBANK") & ""), "0"))
                e.Graphics.DrawString(s1, TxtAmount.Font, Brushes.Black, Dline + 0, ROW * 23 + rowind)


                s1 = (": " & IIf(Val(MsfReport(Ind, "ADJTBANK") & "") = 0, "", Format(Val(MsfReport(Ind, "ADJTBANK") & ""), "0")))
                e.Graphics.DrawString(s1, TxtAmount.Font, Brushes.Black, Dline + 250, ROW * 23 + rowind)

                ROW = ROW + 1
                s1 = "AFTER TOTAL DEDUCTIONS" : e.Graphics.DrawString(s1, TxtAmount.Font, Brushes.Black, Dline + 0, ROW * 23 + rowind)
                ' SRR74 reads the TOTAL cell and other codes read AFTERTOTALDEDUCTIONS. Nothing
                ' here computes this figure from the deductions printed above.
                If UCase(Trim(conset.compcode)) = "SRR74" Then

                    s1 = (": " & IIf(Val(MsfReport(Ind, "TOTAL") & "") = 0, "", Format(Val(MsfReport(Ind, "TOTAL") & ""), "0")))
                Else

                    s1 = (": " & IIf(Val(MsfReport(Ind, "AFTERTOTALDEDUCTIONS") & "") = 0, "", Format(Val(MsfReport(Ind, "AFTERTOTALDEDUCTIONS") & ""), "0")))
                End If

                e.Graphics.DrawString(s1, TxtAmount.Font, Brushes.Black, Dline + 250, ROW * 23 + rowind)

                ROW = ROW + 1
                s1 = "BALANCE AMOUNT TO PAID" : e.Graphics.DrawString(s1, TxtAmount.Font, Brushes.Black, Dline + 0, ROW * 23 + rowind)
                s1 = (": " & IIf(Val(MsfReport(Ind, "BALANCE") & "") = 0, "", Format(Val(MsfReport(Ind, "BALANCE") & ""), "0")))
                e.Graphics.DrawString(s1, TxtAmount.Font, Brushes.Black, Dline + 250, ROW * 23 + rowind)

                ROW = ROW + 1
                ' A negative BALANCE is made positive before it is passed to
                ' conset.SKPer.NoToWord; for example, -1250 is passed as 1250. The text in
                ' parentheses therefore carries no sign, and the sign shows only in the figure on
                ' the row above.
                s1 = "(" & conset.SKPer.NoToWord(IIf(Val(MsfReport(Ind, "BALANCE") & "") < 0, Val(MsfReport(Ind, "BALANCE") & "") * -1, Val(MsfReport(Ind, "BALANCE") & ""))) & ")" : e.Graphics.DrawString(s1, TxtAmount.Font, Brushes.Black, Dline + 0, ROW * 23 + rowind)

                ROW = ROW + 1

                ' From here on, positions are absolute y values independent of ROW. The boxes are
                ' built from 25-pixel bands (title, column headings, values), with column lines at
                ' offsets 130, 260 and 390 inside a 525-wide frame. Moving one band means moving
                ' every y value below it.
                e.Graphics.DrawLine(PPR, Dline + 0, 480, Dline + 525, 480)
                e.Graphics.DrawLine(PPR, Dline + 0, 480, Dline + 0, 505)
                e.Graphics.DrawLine(PPR, Dline + 0, 505, Dline + 525, 505)
                e.Graphics.DrawLine(PPR, Dline + 525, 480, Dline + 525, 505)

                s1 = "LEAVE DETAILS DAY" : e.Graphics.DrawString(s1, TxtAmount.Font, Brushes.Red, Dline + 200, 485)
                s1 = "PREVIOUS" : e.Graphics.DrawString(s1, TxtAmount.Font, Brushes.Black, Dline + 30, 510)
                s1 = "PRESENT" : e.Graphics.DrawString(s1, TxtAmount.Font, Brushes.Black, Dline + 165, 510)
                s1 = "ADJUSTMENT" : e.Graphics.DrawString(s1, TxtAmount.Font, Brushes.Black, Dline + 285, 510)
                s1 = "BALANCE" : e.Graphics.DrawString(s1, TxtAmount.Font, Brushes.Black, Dline + 425, 510)

                e.Graphics.DrawLine(PPR, Dline + 0, 505, Dline + 0, 530)
                e.Graphics.DrawLine(PPR, Dline + 0, 530, Dline + 525, 530)
                e.Graphics.DrawLine(PPR, Dline + 130, 505, Dline + 130, 530)
                e.Graphics.DrawLine(PPR, Dline + 260, 505, Dline + 260, 530)
                e.Graphics.DrawLine(PPR, Dline + 390, 505, Dline + 390, 530)
                e.Graphics.DrawLine(PPR, Dline + 525, 505, Dline + 525, 530)

                ' RSet right-justifies each figure in a 16-character field, with two spaces
                ' between fields, so the values sit under the four column headings by character
                ' count. A zero figure becomes a field of blanks.
                s1 = (RSet(IIf(Val(MsfReport(Ind, "OpeLeave") & "") = 0, "", Val(MsfReport(Ind, "OpeLeave") & "")), 16) & "  " & RSet(IIf(Val(MsfReport(Ind, "CurLeave") & "") = 0, "", Val(MsfReport(Ind, "CurLeave") & "")), 16) & "  " & RSet(IIf(Val(MsfReport(Ind, "AdjLeave") & "") = 0, "", Val(MsfReport(Ind, "AdjLeave") & "")), 16) & "  " & RSet(IIf(Val(MsfReport(Ind, "BalLeave") & "") = 0, "", Val(MsfReport(Ind, "BalLeave") & "")), 16))
                e.Graphics.DrawString(s1, TxtAmount.Font, Brushes.Black, Dline + 0, 537)

                e.Graphics.DrawLine(PPR, Dline + 0, 530, Dline + 0, 555)
                e.Graphics.DrawLine(PPR, Dline + 0, 555, Dline + 525, 555)
                e.Graphics.DrawLine(PPR, Dline + 130, 530, Dline + 130, 555)
                e.Graphics.DrawLine(PPR, Dline + 260, 530, Dline + 260, 555)
                e.Graphics.DrawLine(PPR, Dline + 390, 530, Dline + 390, 555)
                e.Graphics.DrawLine(PPR, Dline + 525, 530, Dline + 525, 555)

                e.Graphics.DrawLine(PPR, Dline + 0, 555, Dline + 0, 580)
                e.Graphics.DrawLine(PPR, Dline + 0, 580, Dline + 525, 580)
                e.Graphics.DrawLine(PPR, Dline + 525, 555, Dline + 525, 580)

                s1 = "STAFF ADVANCE AMOUNT" : e.Graphics.DrawString(s1, TxtAmount.Font, Brushes.Red, Dline + 185, 560)
                s1 = "PREVIOUS" : e.Graphics.DrawString(s1, TxtAmount.Font, Brushes.Black, Dline + 30, 585)
                s1 = "PRESENT" : e.Graphics.DrawString(s1, TxtAmount.Font, Brushes.Black, Dline + 165, 585)
                s1 = "ADJUSTMENT" : e.Graphics.DrawString(s1, TxtAmount.Font, Brushes.Black, Dline + 285, 585)
                s1 = "BALANCE" : e.Graphics.DrawString(s1, TxtAmount.Font, Brushes.Black, Dline + 425, 585)

                e.Graphics.DrawLine(PPR, Dline + 0, 580, Dline + 0, 605)
                e.Graphics.DrawLine(PPR, Dline + 0, 605, Dline + 525, 605)
                e.Graphics.DrawLine(PPR, Dline + 130, 580, Dline + 130, 605)
                e.Graphics.DrawLine(PPR, Dline + 260, 580, Dline + 260, 605)
                e.Graphics.DrawLine(PPR, Dline + 390, 580, Dline + 390, 605)
                e.Graphics.DrawLine(PPR, Dline + 525, 580, Dline + 525, 605)

                s1 = (RSet(IIf(Val(MsfReport(Ind, "OpeAdvance") & "") = 0, "", Val(MsfReport(Ind, "OpeAdvance") & "")), 16) & "  " & RSet(IIf(Val(MsfReport(Ind, "CurAdvance") & "") = 0, "", Val(MsfReport(Ind, "CurAdvance") & "")), 16) & "  " & RSet(IIf(Val(MsfReport(Ind, "AdjAdvance") & "") = 0, "", Val(MsfReport(Ind, "AdjAdvance") & "")), 16) & "  " & RSet(IIf(Val(MsfReport(Ind, "BalAdvance") & "") = 0, "", Val(MsfReport(Ind, "BalAdvance") & "")), 16))
                e.Graphics.DrawString(s1, TxtAmount.Font, Brushes.Black, Dline + 0, 612)

                e.Graphics.DrawLine(PPR, Dline + 0, 605, Dline + 0, 630)
                e.Graphics.DrawLine(PPR, Dline + 0, 630, Dline + 525, 630)
                e.Graphics.DrawLine(PPR, Dline + 130, 605, Dline + 130, 630)
                e.Graphics.DrawLine(PPR, Dline + 260, 605, Dline + 260, 630)
                e.Graphics.DrawLine(PPR, Dline + 390, 605, Dline + 390, 630)
                e.Graphics.DrawLine(PPR, Dline + 525, 605, Dline + 525, 630)

                ' Outlines the band from 630 to 655 for every code. The title and rows inside it
                ' are added only when the code is not SRR74.
                e.Graphics.DrawLine(PPR, Dline + 0, 630, Dline + 0, 655)
                e.Graphics.DrawLine(PPR, Dline + 0, 655, Dline + 525, 655)
                e.Graphics.DrawLine(PPR, Dline + 525, 630, Dline + 525, 655)


                ' SRR74 draws no third box, only the outlined band above.
                If UCase(Trim(conset.compcode)) = "SRR74" Then


                Else


                    Dim X4 As Boolean = (UCase(Trim(conset.compcode)) = "SOLRERA") Or (UCase(Trim(conset.compcode)) = "ANNA0") Or (UCase(Trim(conset.compcode)) = "KOVIL") Or (UCase(Trim(conset.compcode)) = "HOANN")

                    ' Only the title changes with the company code. The four figures always come
                    ' from the OpeJewel, CurJewel, AdjJewel and BalJewel cells.
                    If X4 = True Then
                        s1 = "JEWEL PURCHASE BALANCE AMOUNT"
                    Else
                        s1 = "STAFF PURCHASE BALANCE AMOUNT"
                    End If

                    e.Graphics.DrawString(s1, TxtAmount.Font, Brushes.Red, Dline + 150, 635)
                    s1 = "PREVIOUS" : e.Graphics.DrawString(s1, TxtAmount.Font, Brushes.Black, Dline + 30, 660)
                    s1 = "PRESENT" : e.Graphics.DrawString(s1, TxtAmount.Font, Brushes.Black, Dline + 165, 660)
                    s1 = "ADJUSTMENT" : e.Graphics.DrawString(s1, TxtAmount.Font, Brushes.Black, Dline + 285, 660)
                    s1 = "BALANCE" : e.Graphics.DrawString(s1, TxtAmount.Font, Brushes.Black, Dline + 425, 660)

                    e.Graphics.DrawLine(PPR, Dline + 0, 655, Dline + 0, 680)
                    e.Graphics.DrawLine(PPR, Dline + 0, 680, Dline + 525, 680)
                    e.Graphics.DrawLine(PPR, Dline + 130, 655, Dline + 130, 680)
                    e.Graphics.DrawLine(PPR, Dline + 260, 655, Dline + 260, 680)
                    e.Graphics.DrawLine(PPR, Dline + 390, 655, Dline + 390, 680)
                    e.Graphics.DrawLine(PPR, Dline + 525, 655, Dline + 525, 680)

                    s1 = (RSet(IIf(Val(MsfReport(Ind, "OpeJewel") & "") = 0, "", Val(MsfReport(Ind, "OpeJewel") & "")), 16) & "  " & RSet(IIf(Val(MsfReport(Ind, "CurJewel") & "") = 0, "", Val(MsfReport(Ind, "CurJewel") & "")), 16) & "  " & RSet(IIf(Val(MsfReport(Ind, "AdjJewel") & "") = 0, "", Val(MsfReport(Ind, "AdjJewel") & "")), 16) & "  " & RSet(IIf(Val(MsfReport(Ind, "BalJewel") & "") = 0, "", Val(MsfReport(Ind, "BalJewel") & "")), 16))
                    e.Graphics.DrawString(s1, TxtAmount.Font, Brushes.Black, Dline + 0, 687)

                    e.Graphics.DrawLine(PPR, Dline + 0, 680, Dline + 0, 705)
                    e.Graphics.DrawLine(PPR, Dline + 0, 705, Dline + 525, 705)
                    e.Graphics.DrawLine(PPR, Dline + 130, 680, Dline + 130, 705)
                    e.Graphics.DrawLine(PPR, Dline + 260, 680, Dline + 260, 705)
                    e.Graphics.DrawLine(PPR, Dline + 390, 680, Dline + 390, 705)
                    e.Graphics.DrawLine(PPR, Dline + 525, 680, Dline + 525, 705)


                End If


                ' The footer sits at fixed y 740 and 760 whether or not the third box was drawn.
                ' RSet right-justifies the bracketed staff name in 35 characters and keeps only
                ' the leftmost 35 if it is longer.
                s1 = "ACCOUNTANT" : e.Graphics.DrawString(s1, TxtAmount.Font, Brushes.Black, Dline + 20, 740)
                s1 = RSet("(" & (MsfReport(Ind, "STAFFNAME") & "") & ")", 35) : e.Graphics.DrawString(s1, TxtAmount.Font, Brushes.Black, Dline + 250, 740)

                ROW = ROW + 2

                s1 = "IF ANY DIFFERENCE,  CONTACT OFFICE IMMEDIATELY" : e.Graphics.DrawString(s1, TxtAmount.Font, Brushes.Blue, Dline + 100, 760)
                ROW = ROW + 1

                ' After the right slip, the page is full. currow records this row so the next call
                ' resumes after it, pageno advances, and Exit For leaves the remaining rows for
                ' the next page.
                If z >= 2 Then
                    pageno += 1
                    ROW = 0
                    rowind = 16
                    ' For example, with rows 0, 2 and 5 ticked and currow at -1, the first page
                    ' prints rows 0 and 2 and sets currow to 2. Because row 5 is ticked, it asks
                    ' for another page, which starts scanning at row 3.
                    currow = Ind
                    ' Another page is requested only while unscanned rows remain and a ticked row is
                    ' among them.
                    If (TotalRecord > 0) AndAlso HasTickedRowAfter(Ind) Then
                        e.HasMorePages = True

                    End If
                    Exit For
                End If

            End If
        Next


        ' Reached after the scan runs to the last grid row, including when the final page holds
        ' only a left slip. No further page is requested then.
        If TotalRecord = 0 Then
            e.HasMorePages = False
        End If
        PPR.Dispose()

    End Sub

    ''' <summary>
    ''' Returns True at the first row after the given index whose Sele cell equals "Y". It returns
    ''' False when none remains, or when the index is already the last row, in which case the loop
    ''' does not run.
    ''' </summary>
    Private Function HasTickedRowAfter(ByVal row As Integer) As Boolean
        Dim r As Integer
        For r = row + 1 To MsfReport.Rows.Count - 1
            If MsfReport(r, "Sele") = "Y" Then Return True
        Next
        Return False
    End Function


End Class
