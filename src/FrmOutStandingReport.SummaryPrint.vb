' Writes an outstanding-amounts report to a text file and sends it to the printer through a batch
' file. SumPrint prints a header from the company fields (COM, add1, add2, area, city, phone) with
' the current date and time. It then prints one row per row of the grid Msf, plus a total line
' when the amounts sum to nonzero. File number 1 is used for both the text file and the batch
' file, so the text file must be closed before the batch file is opened.
Partial Public Class FrmOutStandingReport
    Inherits System.Windows.Forms.Form

#Region " ANNEXUREMAIN REPORT PRINTING "

    Private Sub SumPrint()
        Dim Headline(5) As String
        Dim LineText As String
        ' The Finally block closes file number 1 even if writing fails, so the batch step can
        ' reuse that number.
        FileOpen(1, SKCurDir & "\OutStandPrint.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
        Try
        Dim I As Integer
        Dim qur As SqlClient.SqlDataReader
        Dim Tot As Double
        Dim Roll As Double
        Dim coll As Double

        LineText = COM
        ' Centres the company name within 24 columns, wrapped in ESC printer control sequences;
        ' for example, a 10-character name gets 24 - 5 = 19 leading spaces.
        PrintLine(1, Space(Format(24 - (Len(Trim(LineText)) / 2), "0")) & Chr(27) & "!" & " " & Trim(LineText) & Chr(27) & "!" & Chr(2))
        LineText = IIf(Trim(add1) = "", "", add1 & ", ") & IIf(Trim(add2) = "", "", add2 & ",")
        Headline(0) = LSet(LineText, 40)
        Headline(1) = LSet("Tin No: " & "33100000001", 25)
        PrintLine(1, Chr(27) & Chr(14) & Headline(0) & Space(1) & Headline(1))

        LineText = IIf(Trim(area) = "", "", area & ", ") & city
        Headline(0) = LSet(LineText, 40)
        Headline(1) = LSet("Date  : " & Now.ToString("dd/MMM/yyyy"), 25)
        PrintLine(1, Headline(0) & Space(1) & Headline(1))

        Headline(0) = LSet("PHONE: " & phone, 40)
        Headline(1) = LSet("Time  : " & Trim(Now.Hour & ":" & Now.Minute & ":" & Now.Second), 25)
        PrintLine(1, Headline(0) & Space(1) & Headline(1))

        LineText = "------------------------------------------------------------------"
        PrintLine(1, LineText)

        LineText = "OutStanding Print"
        ' Centres the title within the 66-character width of the dashed rules.
        LineText = Space(Format((66 - Len(LineText)) / 2, "0")) & LineText
        PrintLine(1, LineText)

        LineText = "------------------------------------------------------------------"
        PrintLine(1, LineText)


        ' The column widths 14 + 1 + 34 + 1 + 16 add up to 66, matching the rule lines.
        Headline(0) = LSet("Date", 14)
        Headline(1) = LSet("", 1)
        Headline(2) = LSet("Name", 34)
        Headline(3) = RSet("", 1)
        Headline(4) = RSet("Amount", 16)
        LineText = Headline(0) & Headline(1) & Headline(2) & Headline(3) & Headline(4)
        PrintLine(1, LineText)

        LineText = "------------------------------------------------------------------"
        PrintLine(1, LineText)
        Tot = 0
        coll = 0
        With Msf
            ' Starts at row 1, which skips grid row 0, and reads column 0 for the date, column 2
            ' for the name (cut to 34 characters) and column 5 for the amount.
            For I = 1 To .Rows.Count - 1
                Headline(0) = LSet(Trim(.Item(I, 0)), 14)
                Headline(1) = LSet("", 1)
                Headline(2) = LSet(UCase(Trim(Mid(Trim(.Item(I, 2)), 1, 34))), 34)
                If Val(Trim(.Item(I, 5))) <> 0 Then
                    ' The grid amount is printed with its sign flipped, so -250 prints and totals
                    ' as 250. A zero or non-numeric amount leaves the cell blank and adds nothing.
                    Tot = Tot + (Val(Trim(.Item(I, 5))) * -1)
                    Headline(3) = RSet("", 1)
                    Headline(4) = RSet(Val(Trim(.Item(I, 5))) * -1, 16)
                Else
                    Headline(3) = RSet("", 1)
                    Headline(4) = RSet("", 16)
                End If

                LineText = Headline(0) & Headline(1) & Headline(2) & Headline(3) & Headline(4)
                PrintLine(1, LineText)
            Next I

            If Val(Tot) <> 0 Then
                LineText = "------------------------------------------------------------------"
                PrintLine(1, LineText)
                ' The total row also spans 14 + 11 + 24 + 1 + 16 = 66 characters.
                Headline(0) = LSet("Total ", 14)
                Headline(1) = LSet("", 11)
                Headline(2) = RSet("", 24)
                Headline(3) = RSet("", 1)
                Headline(4) = RSet(Format(Val(Tot), "0.00"), 16)
                LineText = Headline(0) & Headline(1) & Headline(2) & Headline(3) & Headline(4)
                PrintLine(1, LineText)

                LineText = "------------------------------------------------------------------"
                PrintLine(1, LineText)

                PrintLine(1, "")

            End If
        End With

        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, ".")
        PrintLine(1, Chr(27) & "i")
        Finally
            FileClose(1)
        End Try
        ' The batch file is written only when it does not already exist, so an existing one is
        ' reused as it is. It copies the text file to the Prn device.
        If Dir(SKCurDir & "\OutStandPrint.Bat", FileAttribute.Normal) = "" Then
            FileOpen(1, SKCurDir & "\OutStandPrint.Bat", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
            PrintLine(1, "type """ & (SKCurDir & "\OutStandPrint.txt") & """>Prn")
            PrintLine(1, "Exit")
            FileClose(1)
        End If
        ' Runs after Finally has closed the text file, so the batch file reads the complete
        ' report.
        Shell("""" & SKCurDir & "\OutStandPrint.Bat""", vbMinimizedFocus)
    End Sub
#End Region
End Class
