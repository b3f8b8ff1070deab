' Draws salary slips for the rows of the MsfReport grid marked "Y" in their Sele column, one
' PrintPage event at a time, on the printer page that SKPrint supplies. The handler reads each
' slip's values by column name from the grid and places text by coordinates. Its progress is held
' in form-level fields shared across events: currow marks where the next page resumes, and
' TotalRecord counts selected rows still to print. pageno rises once per finished page. CoverPrint
' picks the layout: four slips per page in a two-by-two grid, or one larger slip per page.
Imports System.Drawing.Printing

Partial Public Class FrmSalaryReportsQ
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Renders one page and sets e.HasMorePages. Before the first call, TotalRecord must equal the
    ''' number of selected rows, because that count alone decides whether another page is requested.
    ''' </summary>
    Private Sub SKPrint_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles SKPrint.PrintPage
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        Dim pos As Integer
        ' These are assigned only for company codes outside the second group tested below. That
        ' group also skips the drawing calls that use them, so they are never read unassigned.
        Dim CompName As String, CompAddr As String
        Dim Header As String
        Dim p As Integer
        Dim Sno As Integer

        ' Every .Item(pos, "Column") below reads a grid cell by row index and column name, and
        ' .Rows.Count bounds the row scan.
        With MsfReport

            ' For this group of company codes, the two heading lines are fixed strings, padded by
            ' LSet to 50 and 53 characters.
            If UCase(Trim(compcode)) = "SOLRERA" Or UCase(Trim(compcode)) = "ANNA0" Or UCase(Trim(compcode)) = "KOVIL" Or UCase(Trim(compcode)) = "HOANN" Then
                CompName = LSet("NORTHGATE GOLD HOUSE", 50)
                CompAddr = LSet("EASTFIELD AND WESTBROOK", 53)
            ElseIf UCase(Trim(compcode)) = "SRR34" Or UCase(Trim(compcode)) = "SRRM0" Or UCase(Trim(compcode)) = "SRRD2" Or UCase(Trim(compcode)) = "SRR50" Or UCase(Trim(compcode)) = "SRRA2" Or UCase(Trim(compcode)) = "SRR76" Or UCase(Trim(compcode)) = "SRR55" Or UCase(Trim(compcode)) = "SRR74" Or UCase(Trim(compcode)) = "SRR54" Or UCase(Trim(compcode)) = "KPAYR" Then
            Else
                ' For any other company code not in the second group, the heading comes from COM
                ' and city, padded to the same widths.
                CompName = LSet(COM, 50)
                CompAddr = LSet(city, 53)

            End If
            Dim pn As New Pen(Color.Black, 1)
            pn.Dispose()

            ' k counts text lines down a slip and j is the pixel offset added to every line. Sno
            ' is local, so each page begins its slip count at zero.
            k = 0
            j = 16
            Sno = 0
            Header = "MONTH : " & Format(DtpToDate.Value, "MMM/yyyy")
            ' Each PrintPage call resumes one row after currow and runs to the grid's last row.
            ' When a print job starts, currow must hold the row just before the first data row.
            For pos = currow + 1 To .Rows.Count - 1

                ' Rows not marked "Y" are passed over without drawing anything and without
                ' touching TotalRecord.
                If .Item(pos, "Sele") = "Y" Then

                    ' One is taken off the remaining count for each slip drawn; the page-end
                    ' checks compare this count with zero.
                    TotalRecord = TotalRecord - 1

                    ' In the four-up layout, Sno runs 1 to 4 across the page. The page always ends
                    ' when Sno reaches 4, so the reset to zero just below does not fire within one
                    ' event.
                    If Not CoverPrint Then
                        If Sno = 4 Then
                            Sno = 0
                        End If
                        Sno = Sno + 1
                        j = 16
                        ' Slips 1 and 3 go in the left column at x = 10, and slips 2 and 4 in the
                        ' right column at x = 575.
                        If Sno = 1 Or Sno = 3 Then
                            p = 10
                        Else
                            p = 575
                        End If
                        k = 0
                        ' The bottom pair starts fifteen lines down. Example for slip 3: k = 15,
                        ' so the first heading line sits at y = 15 × 23 + 16 = 361, and the second
                        ' at 384.
                        If Sno = 3 Or Sno = 4 Then
                            k = 15
                        End If

                        ' For this group of codes the slip has no company heading. Its first line
                        ' is MONTH at line k, which is 0 or 15.
                        If UCase(Trim(compcode)) = "SRR34" Or UCase(Trim(compcode)) = "SRRM0" Or UCase(Trim(compcode)) = "SRRD2" Or UCase(Trim(compcode)) = "SRR50" Or UCase(Trim(compcode)) = "SRRA2" Or UCase(Trim(compcode)) = "SRR76" Or UCase(Trim(compcode)) = "SRR55" Or UCase(Trim(compcode)) = "SRR74" Or UCase(Trim(compcode)) = "SRR54" Or UCase(Trim(compcode)) = "KPAYR" Then
                        Else
                            ' Every line of the slip is drawn at y = k × 23 + j, so each k = k + 1
                            ' moves down one 23-pixel line, with x measured from the column origin
                            ' p.
                            e.Graphics.DrawString(CompName, TxtAmount1.Font, Brushes.Black, p + 200, (k * 23) + j)
                            k = k + 1

                            e.Graphics.DrawString(CompAddr, TxtAmount1.Font, Brushes.Black, p + 150, (k * 23) + j)
                            k = k + 1
                        End If



                        e.Graphics.DrawString("MONTH", TxtAmount.Font, Brushes.Black, p + 0, (k * 23) + j)
                        e.Graphics.DrawString(Format(DtpToDate.Value, "MMM/yyyy"), TxtAmount.Font, Brushes.Red, p + 75, (k * 23) + j)

                        e.Graphics.DrawString("EMP ID No", TxtAmount.Font, Brushes.Black, p + 175, (k * 23) + j)
                        ' Appending "" makes the shown text a string even when the cell holds no
                        ' value.
                        e.Graphics.DrawString(": " & .Item(pos, "AttnCode") & "", TxtAmount.Font, Brushes.Blue, p + 250, (k * 23) + j)

                        k = k + 1

                        e.Graphics.DrawString("STAFF NAME", TxtAmount.Font, Brushes.Black, p + 0, (k * 23) + j)
                        e.Graphics.DrawString(": " & .Item(pos, "StaffName") & "", TxtAmount.Font, Brushes.Blue, p + 250, (k * 23) + j)

                        k = k + 1

                        e.Graphics.DrawString("DESIGNATION", TxtAmount.Font, Brushes.Black, p + 0, (k * 23) + j)
                        e.Graphics.DrawString(": " & .Item(pos, "DESIGNATION") & "", TxtAmount.Font, Brushes.Black, p + 250, (k * 23) + j)

                        k = k + 1

                        e.Graphics.DrawString("DEPARTMENT", TxtAmount.Font, Brushes.Black, p + 0, (k * 23) + j)
                        e.Graphics.DrawString(": " & .Item(pos, "DEPARTMENT") & "", TxtAmount.Font, Brushes.Black, p + 250, (k * 23) + j)

                        k = k + 1

                        e.Graphics.DrawString("PRESENT DAYS", TxtAmount.Font, Brushes.Black, p + 0, (k * 23) + j)
                        e.Graphics.DrawString(": " & .Item(pos, "OpeLeave") & "", TxtAmount.Font, Brushes.Black, p + 250, (k * 23) + j)
                        k = k + 1

                        e.Graphics.DrawString(Format(DtpToDate.Value, "MMM/yyyy"), TxtAmount.Font, Brushes.Red, p + 0, (k * 23) + j)

                        e.Graphics.DrawString("MONTHLY SALARY", TxtAmount.Font, Brushes.Black, p + 75, (k * 23) + j)
                        ' Money fields are read with Val(cell & ""), so an empty cell counts as
                        ' zero. A zero prints as a bare ": " and any other value is rounded to a
                        ' whole number.
                        e.Graphics.DrawString(": " & IIf(Val(.Item(pos, "SALARY") & "") = 0, "", Format(Val(.Item(pos, "SALARY") & ""), "0")), TxtAmount.Font, Brushes.Black, p + 250, (k * 23) + j)

                        k = k + 1

                        e.Graphics.DrawString("LEAVE SALARY", TxtAmount.Font, Brushes.Black, p + 0, (k * 23) + j)
                        ' The red middle text shows leave days to one decimal, then " @ ", then
                        ' the per-day figure. Example: LEAVE 2.5 and SALPERDAY 400 give "2.5 @
                        ' 400". The amount after the colon comes separately from LEAVEAMT.
                        e.Graphics.DrawString(IIf(Val(.Item(pos, "LEAVE") & "") = 0, "", Format(Val(.Item(pos, "LEAVE") & ""), "0.0") & " @ " & Val(.Item(pos, "SALPERDAY") & "")), TxtAmount.Font, Brushes.Red, p + 110, (k * 23) + j)
                        e.Graphics.DrawString(": " & IIf(Val(.Item(pos, "LEAVEAMT") & "") = 0, "", Format(Val(.Item(pos, "LEAVEAMT") & ""), "0")), TxtAmount.Font, Brushes.Black, p + 250, (k * 23) + j)
                        k = k + 1

                        e.Graphics.DrawString("ADVANCE", TxtAmount.Font, Brushes.Black, p + 0, (k * 23) + j)
                        ' ADVANCE shows the sum of two columns with a leading minus. Example:
                        ' ADJJEWEL 500 and ADJADVANCE 250 print ": -750", while a zero sum prints
                        ' a bare ": ".
                        e.Graphics.DrawString(": " & IIf(Val(.Item(pos, "ADJJEWEL") & "") + Val(.Item(pos, "ADJADVANCE") & "") = 0, "", "-" & Format(Val(.Item(pos, "ADJJEWEL") & "") + Val(.Item(pos, "ADJADVANCE") & ""), "0")), TxtAmount.Font, Brushes.Black, p + 250, (k * 23) + j)

                        k = k + 1

                        e.Graphics.DrawString("FINE", TxtAmount.Font, Brushes.Black, p + 0, (k * 23) + j)
                        e.Graphics.DrawString(": " & IIf(Val(.Item(pos, "Fine") & "") = 0, "", "-" & Format(Val(.Item(pos, "Fine") & ""), "0")), TxtAmount.Font, Brushes.Black, p + 250, (k * 23) + j)
                        k = k + 1

                        e.Graphics.DrawString("BATA", TxtAmount.Font, Brushes.Black, p + 0, (k * 23) + j)
                        ' The red suffix after the NIGHTS count differs between the first company
                        ' group and all other codes. The amount after the colon always comes from
                        ' BATAAMT.
                        If UCase(Trim(compcode)) = "SOLRERA" Or UCase(Trim(compcode)) = "ANNA0" Or UCase(Trim(compcode)) = "KOVIL" Or UCase(Trim(compcode)) = "HOANN" Then
                            e.Graphics.DrawString(IIf(Val(.Item(pos, "NIGHTS") & "") = 0, "", Format(Val(.Item(pos, "NIGHTS") & ""), "0.0") & " @ 50"), TxtAmount.Font, Brushes.Red, p + 110, (k * 23) + j)
                        Else
                            e.Graphics.DrawString(IIf(Val(.Item(pos, "NIGHTS") & "") = 0, "", Format(Val(.Item(pos, "NIGHTS") & ""), "0.0") & " @ 5"), TxtAmount.Font, Brushes.Red, p + 110, (k * 23) + j)
                        End If

                        e.Graphics.DrawString(": " & IIf(Val(.Item(pos, "BATAAMT") & "") = 0, "", Format(Val(.Item(pos, "BATAAMT") & ""), "0")), TxtAmount.Font, Brushes.Black, p + 250, (k * 23) + j)
                        k = k + 1

                        ' The PF line appears only when PF is non-zero, and then its value is
                        ' negated, so 120 prints ": -120". When it is left out, every later line
                        ' moves up one line.
                        If Val(.Item(pos, "PF") & "") <> 0 Then
                            e.Graphics.DrawString("PF", TxtAmount.Font, Brushes.Black, p + 0, (k * 23) + j)
                            e.Graphics.DrawString(": " & Val(.Item(pos, "PF") & "") * -1 & "", TxtAmount.Font, Brushes.Black, p + 250, (k * 23) + j)
                            k = k + 1
                        End If
                        ' BANK.PAY is also printed only when non-zero, so the inner zero test
                        ' always takes its second branch here.
                        If Val(.Item(pos, "AdjtBank") & "") <> 0 Then
                            e.Graphics.DrawString("BANK.PAY", TxtAmount.Font, Brushes.Black, p + 0, (k * 23) + j)
                            e.Graphics.DrawString(": " & IIf(Val(.Item(pos, "AdjtBank") & "") = 0, "", Format(Val(.Item(pos, "AdjtBank") & ""), "0")), TxtAmount.Font, Brushes.Black, p + 250, (k * 23) + j)
                            k = k + 1
                        End If
                        e.Graphics.DrawString("NET.PAY", TxtAmount.Font, Brushes.Black, p + 0, (k * 23) + j)
                        e.Graphics.DrawString(": " & IIf(Val(.Item(pos, "Balance") & "") = 0, "", Format(Val(.Item(pos, "Balance") & ""), "0")), TxtAmount.Font, Brushes.Black, p + 250, (k * 23) + j)

                        k = k + 1

                        ' The fourth slip fills the page. currow saves this row so that the next
                        ' event's loop starts at the row after it.
                        If Sno >= 4 Then
                            pageno = pageno + 1
                            k = 0
                            j = 16
                            currow = pos
                            ' Another page is asked for only while selected rows remain. Otherwise
                            ' HasMorePages keeps its default, and the job ends.
                            If TotalRecord > 0 Then
                                e.HasMorePages = True
                            End If
                            Exit Sub
                        End If
                    Else
                        ' The one-per-page layout draws with Arial fonts created here and disposed
                        ' once the slip is drawn, rather than the text boxes' fonts used above.
                        Dim Printfont As New Font("Arial", 8, FontStyle.Regular)
                        Dim Printfontb As New Font("Arial", 8, FontStyle.Bold)
                        Dim Printfontbig As New Font("Arial", 10, FontStyle.Regular)
                        Dim Printfontbigbold As New Font("Arial", 12, FontStyle.Bold)
                        Dim Printfontdetailbold As New Font("Arial", 10, FontStyle.Bold)
                        Dim Printfontbiggest As New Font("Arial", 12, FontStyle.Regular)
                        ' Sno is always 1 in this branch, so the slip sits at x = 100 with k
                        ' starting at 1.
                        Sno = 0

                        'Printing Headers
                        'title
                        Sno = Sno + 1

                        ' With j = -24 and a 25-pixel line step, the first line lands at y = 1 ×
                        ' 25 − 24 = 1. Each later line is 25 pixels lower.
                        j = -24
                        If Sno = 1 Or Sno = 3 Then
                            p = 100
                        Else
                            p = 575
                        End If
                        k = 1
                        If Sno = 3 Or Sno = 4 Then
                            k = 15
                        End If

                        ' The same company group as above omits the two heading lines here as
                        ' well.
                        If UCase(Trim(compcode)) = "SRR34" Or UCase(Trim(compcode)) = "SRRM0" Or UCase(Trim(compcode)) = "SRRD2" Or UCase(Trim(compcode)) = "SRR50" Or UCase(Trim(compcode)) = "SRRA2" Or UCase(Trim(compcode)) = "SRR76" Or UCase(Trim(compcode)) = "SRR55" Or UCase(Trim(compcode)) = "SRR74" Or UCase(Trim(compcode)) = "SRR54" Or UCase(Trim(compcode)) = "KPAYR" Then
                        Else
                            e.Graphics.DrawString(CompName, Printfontbigbold, Brushes.Black, p + 200, (k * 25) + j)
                            k = k + 1

                            e.Graphics.DrawString(CompAddr, Printfontbigbold, Brushes.Black, p + 150, (k * 25) + j)
                            k = k + 1
                        End If


                        ' The slip body repeats the four-up rows and their rules for zero, sign
                        ' and optional lines, using a larger bold font and 25-pixel spacing.
                        e.Graphics.DrawString("MONTH", Printfontdetailbold, Brushes.Black, p + 0, (k * 25) + j)
                        e.Graphics.DrawString(Format(DtpToDate.Value, "MMM/yyyy"), Printfontdetailbold, Brushes.Red, p + 75, (k * 25) + j)

                        e.Graphics.DrawString("EMP ID No", Printfontdetailbold, Brushes.Black, p + 175, (k * 25) + j)
                        e.Graphics.DrawString(": " & .Item(pos, "AttnCode") & "", Printfontdetailbold, Brushes.Blue, p + 250, (k * 25) + j)

                        k = k + 1

                        e.Graphics.DrawString("STAFF NAME", Printfontdetailbold, Brushes.Black, p + 0, (k * 25) + j)
                        e.Graphics.DrawString(": " & .Item(pos, "StaffName") & "", Printfontdetailbold, Brushes.Blue, p + 250, (k * 25) + j)

                        k = k + 1

                        e.Graphics.DrawString("DESIGNATION", Printfontdetailbold, Brushes.Black, p + 0, (k * 25) + j)
                        e.Graphics.DrawString(": " & .Item(pos, "DESIGNATION") & "", Printfontdetailbold, Brushes.IndianRed, p + 250, (k * 25) + j)

                        k = k + 1

                        e.Graphics.DrawString("DEPARTMENT", Printfontdetailbold, Brushes.Black, p + 0, (k * 25) + j)
                        e.Graphics.DrawString(": " & .Item(pos, "DEPARTMENT") & "", Printfontdetailbold, Brushes.Chartreuse, p + 250, (k * 25) + j)

                        k = k + 1

                        e.Graphics.DrawString("PRESENT DAYS", Printfontdetailbold, Brushes.Black, p + 0, (k * 25) + j)
                        e.Graphics.DrawString(": " & .Item(pos, "OpeLeave") & "", Printfontdetailbold, Brushes.Black, p + 250, (k * 25) + j)
                        k = k + 1

                        e.Graphics.DrawString(Format(DtpToDate.Value, "MMM/yyyy"), Printfontdetailbold, Brushes.Red, p + 0, (k * 25) + j)
                        e.Graphics.DrawString("MONTHLY SALARY", Printfontdetailbold, Brushes.Black, p + 75, (k * 25) + j)
                        e.Graphics.DrawString(": " & IIf(Val(.Item(pos, "SALARY") & "") = 0, "", Format(Val(.Item(pos, "SALARY") & ""), "0")), Printfontdetailbold, Brushes.Black, p + 250, (k * 25) + j)

                        k = k + 1

                        e.Graphics.DrawString("LEAVE SALARY", Printfontdetailbold, Brushes.Black, p + 0, (k * 25) + j)
                        e.Graphics.DrawString(IIf(Val(.Item(pos, "LEAVE") & "") = 0, "", Format(Val(.Item(pos, "LEAVE") & ""), "0.0") & " @ " & Val(.Item(pos, "SALPERDAY") & "")), Printfontdetailbold, Brushes.Red, p + 110, (k * 25) + j)
                        e.Graphics.DrawString(": " & IIf(Val(.Item(pos, "LEAVEAMT") & "") = 0, "", Format(Val(.Item(pos, "LEAVEAMT") & ""), "0")), Printfontdetailbold, Brushes.Black, p + 250, (k * 25) + j)
                        k = k + 1

                        e.Graphics.DrawString("ADVANCE", Printfontdetailbold, Brushes.Black, p + 0, (k * 25) + j)
                        e.Graphics.DrawString(": " & IIf(Val(.Item(pos, "ADJJEWEL") & "") + Val(.Item(pos, "ADJADVANCE") & "") = 0, "", "-" & Format(Val(.Item(pos, "ADJJEWEL") & "") + Val(.Item(pos, "ADJADVANCE") & ""), "0")), Printfontdetailbold, Brushes.Black, p + 250, (k * 25) + j)

                        k = k + 1

                        e.Graphics.DrawString("FINE", Printfontdetailbold, Brushes.Black, p + 0, (k * 25) + j)
                        e.Graphics.DrawString(": " & IIf(Val(.Item(pos, "Fine") & "") = 0, "", "-" & Format(Val(.Item(pos, "Fine") & ""), "0")), Printfontdetailbold, Brushes.Black, p + 250, (k * 25) + j)

                        k = k + 1

                        e.Graphics.DrawString("BATA", Printfontdetailbold, Brushes.Black, p + 0, (k * 25) + j)

                        ' The BATA suffix again depends on the same first company group.
                        If UCase(Trim(compcode)) = "SOLRERA" Or UCase(Trim(compcode)) = "ANNA0" Or UCase(Trim(compcode)) = "KOVIL" Or UCase(Trim(compcode)) = "HOANN" Then
                            e.Graphics.DrawString(IIf(Val(.Item(pos, "NIGHTS") & "") = 0, "", Format(Val(.Item(pos, "NIGHTS") & ""), "0.0") & " @ 50"), Printfontdetailbold, Brushes.Red, p + 110, (k * 25) + j)
                        Else
                            e.Graphics.DrawString(IIf(Val(.Item(pos, "NIGHTS") & "") = 0, "", Format(Val(.Item(pos, "NIGHTS") & ""), "0.0") & " @ 5"), Printfontdetailbold, Brushes.Red, p + 110, (k * 25) + j)
                        End If
                        e.Graphics.DrawString(": " & IIf(Val(.Item(pos, "BATAAMT") & "") = 0, "", Format(Val(.Item(pos, "BATAAMT") & ""), "0")), Printfontdetailbold, Brushes.Black, p + 250, (k * 25) + j)
                        k = k + 1


                        ' The optional PF and BANK.PAY lines follow the same rules as in the
                        ' four-up layout.
                        If Val(.Item(pos, "PF") & "") <> 0 Then
                            e.Graphics.DrawString("PF", Printfontdetailbold, Brushes.Black, p + 0, (k * 25) + j)
                            e.Graphics.DrawString(": " & Val(.Item(pos, "PF") & "") * -1 & "", Printfontdetailbold, Brushes.Black, p + 250, (k * 25) + j)
                            k = k + 1
                        End If
                        If Val(.Item(pos, "AdjtBANK") & "") <> 0 Then
                            e.Graphics.DrawString("BANK.PAY", Printfontdetailbold, Brushes.Black, p + 0, (k * 25) + j)
                            e.Graphics.DrawString(": " & IIf(Val(.Item(pos, "AdjtBANK") & "") = 0, "", Format(Val(.Item(pos, "AdjtBANK") & ""), "0")), Printfontdetailbold, Brushes.Black, p + 250, (k * 25) + j)
                            k = k + 1
                        End If
                        e.Graphics.DrawString("NET.PAY", Printfontdetailbold, Brushes.Black, p + 0, (k * 25) + j)
                        e.Graphics.DrawString(": " & IIf(Val(.Item(pos, "Balance") & "") = 0, "", Format(Val(.Item(pos, "Balance") & ""), "0")), Printfontdetailbold, Brushes.Black, p + 250, (k * 25) + j)
                        k = k + 1
                        ' All six fonts are released before the event returns, including the ones
                        ' that are never drawn with.
                        Printfont.Dispose()
                        Printfontb.Dispose()
                        Printfontbig.Dispose()
                        Printfontbigbold.Dispose()
                        Printfontdetailbold.Dispose()
                        Printfontbiggest.Dispose()
                        ' In this layout each selected row ends its own page, so currow moves on
                        ' by exactly one slip per event.
                        pageno = pageno + 1
                        k = 0
                        j = 16
                        currow = pos
                        If TotalRecord > 0 Then
                            e.HasMorePages = True
                        End If
                        Exit Sub
                    End If
                End If

            Next

        End With

        ' This is reached when the scan passes the last grid row before a page fills, for example
        ' a final page holding one to three four-up slips. The job then ends once no selected rows
        ' remain.
        If TotalRecord = 0 Then
            e.HasMorePages = False
        End If
    End Sub
End Class
