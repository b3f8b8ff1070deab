' Builds an on-screen, print-style preview of one travels bill in C1FlexGrid2. It first reads the
' bill's keys from SupTravelsPrint.txt in the SKCurDir folder, one "label:value" pair per line in
' a fixed order. It then runs a customer lookup through SKDATA on MainCon to fill the address
' block. Next it reads the TravelsBill rows on TranCon, with the year control passed as @YearCon,
' and adds a title, fare and charge lines, and an optional km/hours/waiting/oil table. A last
' query on the same keys adds a footer row with counter, time and operator name. Text is padded
' with LSet/RSet so columns line up like a 46-character printed slip.
Imports System.Data.SqlClient
Partial Public Class FrmOutStandingReport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The caller must first write SupTravelsPrint.txt with reference number, issue number, fleet
    ''' code, year control and bill date on lines one to five. File number 1 must not already be
    ''' open when this runs.
    ''' </summary>
    Private Sub ViewShowTravels()
        ' Any runtime error in the method, such as a missing file or a value that cannot be
        ' converted, jumps to ErrorHand. The grid then keeps whatever rows were already added.
        On Error GoTo ErrorHand
        Dim RefNo As Double
        Dim RDate As Date
        Dim RLNO As Double
        Dim YearCon As String
        Dim StrSelect As String
        Dim Rs As SqlDataReader
        Dim Rscus As SqlDataReader
        Dim Cmd As SqlCommand
        Dim TMP As String
        ' The file is opened read-only under the fixed file number 1, so SKFileClose(1) in the
        ' error handler can close the same handle.
        FileOpen(1, SKCurDir & "\SupTravelsPrint.txt", OpenMode.Input, OpenAccess.Read, , Len(1))
        Dim I As Integer = 0

        Dim Fleetcode As String
        YearCon = ""
        ' Values are picked by line position, not by label. Lines after the fifth are read and
        ' ignored. If the file has fewer lines, the missing values keep their defaults, for
        ' example RefNo stays 0.
        While Not EOF(1)
            I = I + 1
            ' ap is declared outside this method, so each line read here is held in shared
            ' form-level state.
            ap = LineInput(1)
            ' Each value is the text after the first colon, so "Ref No:1234" gives "1234". If a
            ' line has no colon, InStr returns 0 and Mid starts at 1, giving the whole line. Text
            ' that is not numeric fails the implicit Double conversion and goes to ErrorHand.
            If I = 1 Then RefNo = Mid(ap, InStr(1, ap, ":") + 1)
            If I = 2 Then RLNO = Mid(ap, InStr(1, ap, ":") + 1)
            If I = 3 Then Fleetcode = Mid(ap, InStr(1, ap, ":") + 1)
            If I = 4 Then YearCon = Mid(ap, InStr(1, ap, ":") + 1)
            If I = 5 Then
                ' The value is parsed as a date, formatted as dd/MMM/yyyy and parsed back. This
                ' drops any time of day, so RDate matches the date-only text that the queries
                ' below build with the same pattern.
                Dim Idt As Date = CDate(Mid(ap, InStr(1, ap, ":") + 1))
                RDate = CDate(Idt.ToString("dd/MMM/yyyy"))
            End If
        End While
        FileClose(1)


        ' Clear followed by Rows.Count = 1 leaves only the first row, so a second call rebuilds
        ' the preview instead of appending to it.
        C1FlexGrid2.Clear()
        C1FlexGrid2.Rows.Count = 1
        ' Six columns are used. Column 0 holds labels and the address, column 3 holds a second
        ' text or the amount, and columns 1, 2, 4 and 5 hold the numeric cells of the details
        ' table.
        C1FlexGrid2.Cols.Count = 6
        C1FlexGrid2.Width = 575
        C1FlexGrid2.Cols(0).Width = 250
        C1FlexGrid2.Cols(1).Width = 75
        C1FlexGrid2.Cols(2).Width = 75
        C1FlexGrid2.Cols(3).Width = 150
        C1FlexGrid2.Cols(4).Width = 75
        C1FlexGrid2.Cols(5).Width = 75
        Dim S As C1.Win.C1FlexGrid.CellStyle
        S = Nothing
        S = C1FlexGrid2.Styles.Add("Yellow")
        S.BackColor = Color.Yellow
        ' The customer is found through the cusCode of the first TravelsBill row in the TRANDB
        ' database that matches the five keys. Rows whose de flag is 'Y' are skipped, and a null
        ' de counts as ''. Single quotes in the year control are doubled so the text stays one SQL
        ' string literal.
        Rscus = SKDATA("Select * from customer  with (nolock) where CusCode=(Select top 1 cusCode from " & TRANDB & ".Dbo.TravelsBill S  with (nolock) where refno=" & Val(RefNo) & " and RecIssNo=" & Val(RLNO) & " and yearcontrol='" & Replace(Trim(YearCon), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & RDate.ToString("dd/MMM/yyyy") & "') ", MainCon)
        ' If no bill or customer matches, no address rows are added, and the preview starts
        ' directly with the bill section.
        If Rscus.Read Then

            TMP = "------------------------------------------------------------"

            ' Each customer field becomes its own row only when it is not blank, and & "" turns a
            ' DBNull into an empty string. The code goes through Val, so leading zeros are
            ' dropped: "00123" is shown as 123.
            TMP = Rscus("cuscode") & ""
            If Trim(TMP) <> "" Then
                TMP = LSet(Val(Trim(TMP)), 46)
                C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
                C1FlexGrid2.Row = C1FlexGrid2.Rows.Count - 1
                C1FlexGrid2.Item(C1FlexGrid2.Row, 0) = TMP
            End If

            TMP = Rscus("cusname") & ""
            If Trim(TMP) <> "" Then
                TMP = LSet(Trim(TMP), 46)
                C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
                C1FlexGrid2.Row = C1FlexGrid2.Rows.Count - 1
                C1FlexGrid2.Item(C1FlexGrid2.Row, 0) = TMP
            End If

            ' The door number and first address line are joined with a space. If both are empty,
            ' Trim leaves a blank string and the row is skipped.
            TMP = Rscus("doorno") & " " & Rscus("add1") & ""
            If Trim(TMP) <> "" Then
                TMP = LSet(Trim(TMP), 46)
                C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
                C1FlexGrid2.Row = C1FlexGrid2.Rows.Count - 1
                C1FlexGrid2.Item(C1FlexGrid2.Row, 0) = TMP
            End If

            TMP = Rscus("add2") & ""
            If Trim(TMP) <> "" Then
                TMP = LSet(Trim(TMP), 46)
                C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
                C1FlexGrid2.Row = C1FlexGrid2.Rows.Count - 1
                C1FlexGrid2.Item(C1FlexGrid2.Row, 0) = TMP
            End If

            TMP = Rscus("add3") & ""
            If Trim(TMP) <> "" Then
                TMP = LSet(Trim(TMP), 46)
                C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
                C1FlexGrid2.Row = C1FlexGrid2.Rows.Count - 1
                C1FlexGrid2.Item(C1FlexGrid2.Row, 0) = TMP
            End If

            TMP = Rscus("area") & ""
            If Trim(TMP) <> "" Then
                TMP = LSet(Trim(TMP), 46)
                C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
                C1FlexGrid2.Row = C1FlexGrid2.Rows.Count - 1
                C1FlexGrid2.Item(C1FlexGrid2.Row, 0) = TMP
            End If

            ' The hyphen is added only when the pincode is not blank. City "CityA" with pincode
            ' "600001" gives "CityA-600001". With a blank pincode it gives just "CityA".
            TMP = Rscus("city") & IIf(Trim(Rscus("pincode") & "") = "", "", "-") & Rscus("pincode") & ""
            If Trim(TMP) <> "" Then
                TMP = LSet(Trim(TMP), 46)
                C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
                C1FlexGrid2.Row = C1FlexGrid2.Rows.Count - 1
                C1FlexGrid2.Item(C1FlexGrid2.Row, 0) = TMP
            End If


            ' Phone and cell are joined with no separator, and the row appears if either one has
            ' text.
            TMP = Rscus("phone") & "" & Rscus("cell") & ""
            If Trim(TMP) <> "" Then
                TMP = LSet(Trim(TMP), 46)
                C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
                C1FlexGrid2.Row = C1FlexGrid2.Rows.Count - 1
                C1FlexGrid2.Item(C1FlexGrid2.Row, 0) = TMP
            End If

        End If
        ' The customer reader is closed here, before the bill queries open their own readers.
        Rscus.Close()

        ' Uses the same five-key filter as the customer lookup, but reads every matching
        ' TravelsBill row. Each row also gets the scheme name from MAINDB's vehiclescheme table
        ' through its schemecode.
        StrSelect = "select (select top 1 schemename from " & MAINDB & ".Dbo.vehiclescheme where schemecode=s.schemecode) SchemeName,* from TravelsBill S  with (nolock) where refno=" & Val(RefNo) & " and RecIssNo=" & Val(RLNO) & " and yearcontrol=@YearCon and isnull(de,'')<>'Y' and rdate='" & RDate.ToString("dd/MMM/yyyy") & "' "

        Cmd = New SqlCommand(StrSelect, TranCon)
        ' The year control is trimmed and sent as a parameter, so its quotes need no escaping
        ' here.
        Cmd.Parameters.AddWithValue("@YearCon", Trim(YearCon))
        ' Any state other than Closed is closed first, so Open never runs against a connection
        ' left open by an earlier call.
        If Cmd.Connection.State <> ConnectionState.Closed Then Cmd.Connection.Close()
        Cmd.Connection.Open()
        Cmd.ExecuteNonQuery()
        ' The reader stays open on TranCon for the whole loop, and the connection is closed only
        ' after the footer query.
        Rs = Cmd.ExecuteReader
        I = 9
        Dim BilCount As Integer = 0
        ' Ns is a six-slot scratch array reused for every row. In amount rows, slot 0 is the label
        ' and slot 1 the value. In the details table, slots 0 to 5 map directly to grid columns 0
        ' to 5.
        Dim Ns(5) As String
        Dim PM As String
        While Rs.Read
            ' The title block is added only for the first matching row; BilCount stops it
            ' repeating for later rows. The row added before the title is left empty as a spacer.
            If BilCount = 0 Then
                C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
                C1FlexGrid2.Row = C1FlexGrid2.Rows.Count - 1
                TMP = "TRAVELS BILL"
                If Trim(Rs("OrderNo") & "") <> "" Then
                    TMP = "TRAVELS ORDER BILL"
                End If
                ' Centres the title in a 46-character line. "TRAVELS BILL" has 12 characters, so
                ' (46 - 12) / 2 gives 17 leading spaces. "TRAVELS ORDER BILL" has 18, giving 14.
                TMP = Space(Format((46 - Len(TMP)) / 2, "0")) & TMP
                C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
                C1FlexGrid2.Row = C1FlexGrid2.Rows.Count - 1
                C1FlexGrid2.Item(C1FlexGrid2.Row, 0) = TMP
                If Trim(Rs("OrderNo") & "") <> "" Then
                    ' For order bills, the order date goes in column 0 and the order number in
                    ' column 3 of one row.
                    Ns(0) = RSet("Date  : " & Format(Rs("OrderDate"), "dd/MMM/yyyy"), 20)
                    Ns(1) = LSet("OrdNo: " & Trim(Rs("orderNo")), 27)
                    C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
                    C1FlexGrid2.Row = C1FlexGrid2.Rows.Count - 1
                    C1FlexGrid2.Item(C1FlexGrid2.Row, 0) = Ns(0)
                    C1FlexGrid2.Item(C1FlexGrid2.Row, 3) = Ns(1)
                End If
                TMP = "------------------------------------------------------------"
                C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
                C1FlexGrid2.Row = C1FlexGrid2.Rows.Count - 1
                C1FlexGrid2.Item(C1FlexGrid2.Row, 0) = TMP

            End If
            BilCount = BilCount + 1
            ' Only a trimmed, case-insensitive "Y" counts as AC, so "y" and " Y " both qualify.
            ' Any other value, including null, is shown as NON AC beside the scheme name.
            Ns(2) = IIf(UCase(Trim(Rs("acnonac") & "")) = "Y", "AC", "NON AC")


            TMP = "Scheme Name : " & Trim(Rs("Schemename") & "")

            C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
            C1FlexGrid2.Row = C1FlexGrid2.Rows.Count - 1
            C1FlexGrid2.Item(C1FlexGrid2.Row, 0) = TMP

            C1FlexGrid2.Item(C1FlexGrid2.Row, 3) = Ns(2)

            TMP = Trim(Rs("StartPlace") & "")
            Ns(0) = LSet(TMP, 23)

            TMP = Trim(Rs("endPlace") & "")
            Ns(1) = LSet(TMP, 22)

            ' Adding two rows leaves a blank spacer row above the start and end place row.
            C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 2
            C1FlexGrid2.Row = C1FlexGrid2.Rows.Count - 1
            C1FlexGrid2.Item(C1FlexGrid2.Row, 0) = Ns(0)

            C1FlexGrid2.Item(C1FlexGrid2.Row, 3) = Ns(1)

            TMP = "KM : "
            ' Val turns a blank or null km field into 0. The numbers are then right-aligned in
            ' 11-character cells for columns 1 to 3.
            TMP = Val(Rs("frkm") & "")
            Ns(0) = RSet(TMP, 11)

            TMP = Val(Rs("tokm") & "")
            Ns(1) = RSet(TMP, 11)

            TMP = Val(Rs("km") & "")
            TMP = RSet(TMP, 11)

            C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
            C1FlexGrid2.Row = C1FlexGrid2.Rows.Count - 1
            C1FlexGrid2.Item(C1FlexGrid2.Row, 0) = "KiloMeter "
            C1FlexGrid2.Item(C1FlexGrid2.Row, 1) = Ns(0)
            C1FlexGrid2.Item(C1FlexGrid2.Row, 2) = Ns(1)
            C1FlexGrid2.Item(C1FlexGrid2.Row, 3) = TMP

            ' Every amount line follows the same pattern: a label padded to 35, and the value
            ' right-aligned to 11, in columns 0 and 3. The row is added only when the value is not
            ' zero. Val skips the leading pad spaces, so Startamt 250 gives "        250" and is
            ' shown, while a blank gives "0" and is skipped.
            TMP = "Start Amount"
            Ns(0) = LSet(TMP, 35)
            TMP = Val(Rs("Startamt") & "")
            Ns(1) = RSet(TMP, 11)
            TMP = Ns(0) & Ns(1)

            If Val(Ns(1)) <> 0 Then
                C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
                C1FlexGrid2.Row = C1FlexGrid2.Rows.Count - 1
                C1FlexGrid2.Item(C1FlexGrid2.Row, 0) = Ns(0)
                C1FlexGrid2.Item(C1FlexGrid2.Row, 3) = Ns(1)
            End If

            TMP = "Amount"
            Ns(0) = LSet(TMP, 35)
            TMP = Val(Rs("amount") & "")
            Ns(1) = RSet(TMP, 11)
            TMP = Ns(0) & Ns(1)

            If Val(Ns(1)) <> 0 Then
                C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
                C1FlexGrid2.Row = C1FlexGrid2.Rows.Count - 1
                C1FlexGrid2.Item(C1FlexGrid2.Row, 0) = Ns(0)
                C1FlexGrid2.Item(C1FlexGrid2.Row, 3) = Ns(1)
            End If


            TMP = "Excess Amount"
            Ns(0) = LSet(TMP, 35)
            TMP = Val(Rs("ExAmount") & "")
            Ns(1) = RSet(TMP, 11)
            TMP = Ns(0) & Ns(1)

            If Val(Ns(1)) <> 0 Then
                C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
                C1FlexGrid2.Row = C1FlexGrid2.Rows.Count - 1
                C1FlexGrid2.Item(C1FlexGrid2.Row, 0) = Ns(0)
                C1FlexGrid2.Item(C1FlexGrid2.Row, 3) = Ns(1)
            End If


            TMP = "Driver Bata"
            Ns(0) = LSet(TMP, 35)
            TMP = Val(Rs("DriverBata") & "")
            Ns(1) = RSet(TMP, 11)
            TMP = Ns(0) & Ns(1)

            If Val(Ns(1)) <> 0 Then
                C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
                C1FlexGrid2.Row = C1FlexGrid2.Rows.Count - 1
                C1FlexGrid2.Item(C1FlexGrid2.Row, 0) = Ns(0)
                C1FlexGrid2.Item(C1FlexGrid2.Row, 3) = Ns(1)
            End If

            TMP = "Toll Gate "
            Ns(0) = LSet(TMP, 35)
            TMP = Val(Rs("TollGateAmt") & "")
            Ns(1) = RSet(TMP, 11)
            TMP = Ns(0) & Ns(1)

            If Val(Ns(1)) <> 0 Then
                C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
                C1FlexGrid2.Row = C1FlexGrid2.Rows.Count - 1
                C1FlexGrid2.Item(C1FlexGrid2.Row, 0) = Ns(0)
                C1FlexGrid2.Item(C1FlexGrid2.Row, 3) = Ns(1)
            End If

            TMP = "Halt"
            Ns(0) = LSet(TMP, 35)
            TMP = Val(Rs("Halt") & "")
            Ns(1) = RSet(TMP, 11)
            TMP = Ns(0) & Ns(1)

            If Val(Ns(1)) <> 0 Then
                C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
                C1FlexGrid2.Row = C1FlexGrid2.Rows.Count - 1
                C1FlexGrid2.Item(C1FlexGrid2.Row, 0) = Ns(0)
                C1FlexGrid2.Item(C1FlexGrid2.Row, 3) = Ns(1)
            End If

            TMP = "Extras"
            Ns(0) = LSet(TMP, 35)
            TMP = Val(Rs("Extras") & "")
            Ns(1) = RSet(TMP, 11)
            TMP = Ns(0) & Ns(1)

            If Val(Ns(1)) <> 0 Then
                C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
                C1FlexGrid2.Row = C1FlexGrid2.Rows.Count - 1
                C1FlexGrid2.Item(C1FlexGrid2.Row, 0) = Ns(0)
                C1FlexGrid2.Item(C1FlexGrid2.Row, 3) = Ns(1)
            End If

            TMP = "Oil"
            Ns(0) = LSet(TMP, 35)
            TMP = Val(Rs("OilAmt") & "")
            Ns(1) = RSet(TMP, 11)
            TMP = Ns(0) & Ns(1)

            If Val(Ns(1)) <> 0 Then
                C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
                C1FlexGrid2.Row = C1FlexGrid2.Rows.Count - 1
                C1FlexGrid2.Item(C1FlexGrid2.Row, 0) = Ns(0)
                C1FlexGrid2.Item(C1FlexGrid2.Row, 3) = Ns(1)
            End If

            TMP = "Total Amount"
            Ns(0) = LSet(TMP, 35)
            TMP = Val(Rs("TotalAmt") & "")
            Ns(1) = RSet(TMP, 11)

            If Val(Ns(1)) <> 0 Then
                ' The total line adds two rows, which leaves a blank spacer above it.
                C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 2
                C1FlexGrid2.Row = C1FlexGrid2.Rows.Count - 1
                C1FlexGrid2.Item(C1FlexGrid2.Row, 0) = Ns(0)
                C1FlexGrid2.Item(C1FlexGrid2.Row, 3) = Ns(1)
            End If

            TMP = "Advance"
            Ns(0) = LSet(TMP, 35)
            TMP = Val(Rs("Advance") & "")
            Ns(1) = RSet(TMP, 11)
            TMP = Ns(0) & Ns(1)

            If Val(Ns(1)) <> 0 Then
                C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
                C1FlexGrid2.Row = C1FlexGrid2.Rows.Count - 1
                C1FlexGrid2.Item(C1FlexGrid2.Row, 0) = Ns(0)
                C1FlexGrid2.Item(C1FlexGrid2.Row, 3) = Ns(1)
                ' From Advance down to Balance, each shown line also adds an empty row after
                ' itself, so these lines come out double-spaced.
                C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
            End If
            TMP = "Net Amount"
            Ns(0) = LSet(TMP, 35)
            TMP = Val(Rs("NetAmt") & "")
            Ns(1) = RSet(TMP, 11)
            TMP = Ns(0) & Ns(1)

            If Val(Ns(1)) <> 0 Then
                C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
                C1FlexGrid2.Row = C1FlexGrid2.Rows.Count - 1
                C1FlexGrid2.Item(C1FlexGrid2.Row, 0) = Ns(0)
                C1FlexGrid2.Item(C1FlexGrid2.Row, 3) = Ns(1)
                C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
            End If
            TMP = "Offer Amt"
            Ns(0) = LSet(TMP, 35)
            TMP = Val(Rs("OfferAmt") & "")
            Ns(1) = RSet(TMP, 11)
            TMP = Ns(0) & Ns(1)

            If Val(Ns(1)) <> 0 Then
                C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
                C1FlexGrid2.Row = C1FlexGrid2.Rows.Count - 1
                C1FlexGrid2.Item(C1FlexGrid2.Row, 0) = Ns(0)
                C1FlexGrid2.Item(C1FlexGrid2.Row, 3) = Ns(1)
                C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
            End If
            TMP = "Discount"
            Ns(0) = LSet(TMP, 35)
            TMP = Val(Rs("Discount") & "")
            Ns(1) = RSet(TMP, 11)
            TMP = Ns(0) & Ns(1)

            If Val(Ns(1)) <> 0 Then
                C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
                C1FlexGrid2.Row = C1FlexGrid2.Rows.Count - 1
                C1FlexGrid2.Item(C1FlexGrid2.Row, 0) = Ns(0)
                C1FlexGrid2.Item(C1FlexGrid2.Row, 3) = Ns(1)
                C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
            End If
            TMP = "Received"
            Ns(0) = LSet(TMP, 35)
            TMP = Val(Rs("Receive") & "")
            Ns(1) = RSet(TMP, 11)
            TMP = Ns(0) & Ns(1)

            If Val(Ns(1)) <> 0 Then
                C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
                C1FlexGrid2.Row = C1FlexGrid2.Rows.Count - 1
                C1FlexGrid2.Item(C1FlexGrid2.Row, 0) = Ns(0)
                C1FlexGrid2.Item(C1FlexGrid2.Row, 3) = Ns(1)
                C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
            End If

            TMP = "Balance"
            Ns(0) = LSet(TMP, 35)
            TMP = Val(Rs("BalAmt") & "")
            Ns(1) = RSet(TMP, 11)
            TMP = Ns(0) & Ns(1)

            If Val(Ns(1)) <> 0 Then
                C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
                C1FlexGrid2.Row = C1FlexGrid2.Rows.Count - 1
                C1FlexGrid2.Item(C1FlexGrid2.Row, 0) = Ns(0)
                C1FlexGrid2.Item(C1FlexGrid2.Row, 3) = Ns(1)
                C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
            End If

            ' The details table appears only when at least one of oil, waiting, excess-hours or
            ' excess-km amounts is non-zero. The header cell widths of 10, 7, 8, 7, 7 and 9 match
            ' the padding used for the data rows below.
            If Val(Trim(Rs("OilAmt") & "")) <> 0 Or Val(Trim(Rs("WaitingAmt") & "")) <> 0 Or Val(Trim(Rs("ExAmountHrs") & "")) <> 0 Or Val(Trim(Rs("ExAmountKM") & "")) <> 0 Then
                TMP = "Details"
                Ns(0) = LSet(TMP, 10)
                TMP = "KM/Hrs"
                Ns(1) = RSet(TMP, 7)
                TMP = "Allowed"
                Ns(2) = RSet(TMP, 8)
                TMP = "Excess"
                Ns(3) = RSet(TMP, 7)
                TMP = "Rate"
                Ns(4) = RSet(TMP, 7)
                TMP = "Amount"
                Ns(5) = RSet(TMP, 9)
                C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
                C1FlexGrid2.Row = C1FlexGrid2.Rows.Count - 1
                C1FlexGrid2.Item(C1FlexGrid2.Row, 0) = Ns(0)
                C1FlexGrid2.Item(C1FlexGrid2.Row, 1) = Ns(1)
                C1FlexGrid2.Item(C1FlexGrid2.Row, 2) = Ns(2)
                C1FlexGrid2.Item(C1FlexGrid2.Row, 3) = Ns(3)
                C1FlexGrid2.Item(C1FlexGrid2.Row, 4) = Ns(4)
                C1FlexGrid2.Item(C1FlexGrid2.Row, 5) = Ns(5)
                C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1


                TMP = "KILO METER"
                Ns(0) = LSet(TMP, 10)
                TMP = Trim(Rs("KM") & "")
                ' Numeric cells are shown with two decimals, and zero or blank shows as an empty
                ' cell. "12.5" becomes "12.50", right-aligned to 7 as "  12.50". RSet cuts text
                ' longer than its width down to that width.
                Ns(1) = RSet(IIf(Val(TMP) = 0, "", Format(Val(TMP), "0.00")), 7)
                TMP = Trim(Rs("freekm") & "")
                Ns(2) = RSet(IIf(Val(TMP) = 0, "", Format(Val(TMP), "0.00")), 8)
                TMP = Trim(Rs("Exkm") & "")
                Ns(3) = RSet(IIf(Val(TMP) = 0, "", Format(Val(TMP), "0.00")), 7)

                TMP = Trim(Rs("ExAmtPerKM") & "")
                Ns(4) = RSet(IIf(Val(TMP) = 0, "", Format(Val(TMP), "0.00")), 7)

                TMP = Trim(Rs("ExAmountKM") & "")
                Ns(5) = RSet(IIf(Val(TMP) = 0, "", Format(Val(TMP), "0.00")), 9)
                TMP = Ns(0) & Ns(1) & Ns(2) & Ns(3) & Ns(4) & Ns(5)
                ' Each details row is added only when its amount in slot 5 is non-zero. Val("") is
                ' 0, so a blank amount hides the whole row.
                If Val(Ns(5)) <> 0 Then
                    C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
                    C1FlexGrid2.Row = C1FlexGrid2.Rows.Count - 1
                    C1FlexGrid2.Item(C1FlexGrid2.Row, 0) = Ns(0)
                    C1FlexGrid2.Item(C1FlexGrid2.Row, 1) = Ns(1)
                    C1FlexGrid2.Item(C1FlexGrid2.Row, 2) = Ns(2)
                    C1FlexGrid2.Item(C1FlexGrid2.Row, 3) = Ns(3)
                    C1FlexGrid2.Item(C1FlexGrid2.Row, 4) = Ns(4)
                    C1FlexGrid2.Item(C1FlexGrid2.Row, 5) = Ns(5)
                    C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
                End If

                TMP = "HOURS"
                Ns(0) = LSet(TMP, 10)
                TMP = Trim(Rs("Hrs") & "")
                Ns(1) = RSet(IIf(Val(TMP) = 0, "", Format(Val(TMP), "0.00")), 7)

                TMP = Trim(Rs("freeHrs") & "")
                Ns(2) = RSet(IIf(Val(TMP) = 0, "", Format(Val(TMP), "0.00")), 8)

                TMP = Trim(Rs("ExHrs") & "")
                Ns(3) = RSet(IIf(Val(TMP) = 0, "", Format(Val(TMP), "0.00")), 7)

                TMP = Trim(Rs("ExAmtPerHrs") & "")
                Ns(4) = RSet(IIf(Val(TMP) = 0, "", Format(Val(TMP), "0.00")), 7)

                TMP = Trim(Rs("ExAmountHrs") & "")
                Ns(5) = RSet(IIf(Val(TMP) = 0, "", Format(Val(TMP), "0.00")), 9)

                TMP = Ns(0) & Ns(1) & Ns(2) & Ns(3) & Ns(4) & Ns(5)
                If Val(Ns(5)) <> 0 Then
                    C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
                    C1FlexGrid2.Row = C1FlexGrid2.Rows.Count - 1
                    C1FlexGrid2.Item(C1FlexGrid2.Row, 0) = Ns(0)
                    C1FlexGrid2.Item(C1FlexGrid2.Row, 1) = Ns(1)
                    C1FlexGrid2.Item(C1FlexGrid2.Row, 2) = Ns(2)
                    C1FlexGrid2.Item(C1FlexGrid2.Row, 3) = Ns(3)
                    C1FlexGrid2.Item(C1FlexGrid2.Row, 4) = Ns(4)
                    C1FlexGrid2.Item(C1FlexGrid2.Row, 5) = Ns(5)
                    C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
                End If

                ' The waiting row has no allowed or excess figure. Formatting an empty TMP gives
                ' "", which leaves those two columns blank.
                TMP = "WAIT_HOURS"
                Ns(0) = LSet(TMP, 10)
                TMP = Trim(Rs("WaitingHrs") & "")
                Ns(1) = RSet(IIf(Val(TMP) = 0, "", Format(Val(TMP), "0.00")), 7)

                TMP = ""
                Ns(2) = RSet(IIf(Val(TMP) = 0, "", Format(Val(TMP), "0.00")), 8)

                TMP = ""
                Ns(3) = RSet(IIf(Val(TMP) = 0, "", Format(Val(TMP), "0.00")), 7)

                TMP = Trim(Rs("WaitingAmtPerHrs") & "")
                Ns(4) = RSet(IIf(Val(TMP) = 0, "", Format(Val(TMP), "0.00")), 7)

                TMP = Trim(Rs("WaitingAmt") & "")
                Ns(5) = RSet(IIf(Val(TMP) = 0, "", Format(Val(TMP), "0.00")), 9)

                TMP = Ns(0) & Ns(1) & Ns(2) & Ns(3) & Ns(4) & Ns(5)
                If Val(Ns(5)) <> 0 Then
                    C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
                    C1FlexGrid2.Row = C1FlexGrid2.Rows.Count - 1
                    C1FlexGrid2.Item(C1FlexGrid2.Row, 0) = Ns(0)
                    C1FlexGrid2.Item(C1FlexGrid2.Row, 1) = Ns(1)
                    C1FlexGrid2.Item(C1FlexGrid2.Row, 2) = Ns(2)
                    C1FlexGrid2.Item(C1FlexGrid2.Row, 3) = Ns(3)
                    C1FlexGrid2.Item(C1FlexGrid2.Row, 4) = Ns(4)
                    C1FlexGrid2.Item(C1FlexGrid2.Row, 5) = Ns(5)
                    C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
                End If

                ' In the oil row, the km value sits under KM/Hrs and the litres under the Excess
                ' column, next to the rate and amount.
                TMP = "OILDETAIL"
                Ns(0) = LSet(TMP, 10)
                TMP = Trim(Rs("OilKM") & "")
                Ns(1) = RSet(IIf(Val(TMP) = 0, "", Format(Val(TMP), "0.00")), 7)

                TMP = ""
                Ns(2) = RSet(IIf(Val(TMP) = 0, "", Format(Val(TMP), "0.00")), 8)

                TMP = Trim(Rs("OilLtr") & "")
                Ns(3) = RSet(IIf(Val(TMP) = 0, "", Format(Val(TMP), "0.00")), 7)

                TMP = Trim(Rs("OilRate") & "")
                Ns(4) = RSet(IIf(Val(TMP) = 0, "", Format(Val(TMP), "0.00")), 7)

                TMP = Trim(Rs("OilAmt") & "")
                Ns(5) = RSet(IIf(Val(TMP) = 0, "", Format(Val(TMP), "0.00")), 9)

                TMP = Ns(0) & Ns(1) & Ns(2) & Ns(3) & Ns(4) & Ns(5)
                If Val(Ns(5)) <> 0 Then
                    C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
                    C1FlexGrid2.Row = C1FlexGrid2.Rows.Count - 1
                    C1FlexGrid2.Item(C1FlexGrid2.Row, 0) = Ns(0)
                    C1FlexGrid2.Item(C1FlexGrid2.Row, 1) = Ns(1)
                    C1FlexGrid2.Item(C1FlexGrid2.Row, 2) = Ns(2)
                    C1FlexGrid2.Item(C1FlexGrid2.Row, 3) = Ns(3)
                    C1FlexGrid2.Item(C1FlexGrid2.Row, 4) = Ns(4)
                    C1FlexGrid2.Item(C1FlexGrid2.Row, 5) = Ns(5)
                    C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
                End If
                I = I + 1
                ' Adds a blank spacer after the details table, before the next bill row or the
                ' footer.
                If Val(Trim(Rs("OilAmt") & "")) <> 0 Or Val(Trim(Rs("WaitingAmt") & "")) <> 0 Or Val(Trim(Rs("ExAmountHrs") & "")) <> 0 Or Val(Trim(Rs("ExAmountKM") & "")) <> 0 Then
                    C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
                End If
            End If
        End While

        ' The footer query reuses the same keys and filter. It reads only the first row, taking
        ' the operator name from MAINDB's Operator table through upstaff.
        C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
        StrSelect = "select (select top 1 OperName from " & MAINDB & ".Dbo.Operator where oper_code=S.upstaff) OperName,* from TravelsBill S  with (nolock) where refno=" & Val(RefNo) & " and RecIssNo=" & Val(RLNO) & " and yearcontrol=@YearCon and isnull(de,'')<>'Y' and rdate='" & RDate.ToString("dd/MMM/yyyy") & "' "
        Cmd = New SqlCommand(StrSelect, TranCon)
        Cmd.Parameters.AddWithValue("@YearCon", Trim(YearCon))
        If Cmd.Connection.State <> ConnectionState.Closed Then Cmd.Connection.Close()
        Cmd.Connection.Open()
        Cmd.ExecuteNonQuery()
        Rs = Cmd.ExecuteReader
        If Rs.Read Then
            TMP = ""
            ' Each footer field is checked for DBNull before use and stays empty when null. The
            ' cash counter code goes in column 0, the update time as HH:mm in column 1, and the
            ' operator name in column 3.
            If Not Rs("CashCountercode") Is System.DBNull.Value Then
                TMP = Rs("CashCountercode")
            End If
            Ns(0) = TMP


            TMP = ""
            If Not Rs("UPTIME") Is System.DBNull.Value Then TMP = Format(Rs("UPTIME"), "HH:mm")
            Ns(1) = TMP

            PM = ""
            If Not Rs("OperName") Is System.DBNull.Value Then
                PM = Rs("OperName")
            End If

            C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
            C1FlexGrid2.Row = C1FlexGrid2.Rows.Count - 1
            C1FlexGrid2.Item(C1FlexGrid2.Row, 0) = Ns(0)
            C1FlexGrid2.Item(C1FlexGrid2.Row, 1) = Ns(1)
            C1FlexGrid2.Item(C1FlexGrid2.Row, 3) = PM


        End If
        ' On the normal path, the reader and TranCon are closed here, and Exit Sub keeps control
        ' out of the error handler.
        Rs.Close()
        Cmd.Connection.Close()
        Exit Sub
' Shows the error text, clears it, and closes file number 1 in case the failure happened while the
' input file was still open.
ErrorHand:
        MsgBox(Err.Description)
        Err.Description = ""
        SKFileClose(1)
    End Sub

End Class
