' Shows a saved travels bill as a text-style preview in C1FlexGrid2. The bill's keys come first
' from the first five lines of SupTravelsPrint.txt, and every later query depends on them. The
' customer's address block is built next from the customer table, then one block per matching
' TravelsBill row with its charges and excess details, and finally a footer with the counter,
' entry time and operator. The grid is rebuilt from scratch on each call. Every row is appended
' the same way: grow Rows.Count, point Row at the new last row, then fill cells.
Imports System.Data.SqlClient

Partial Public Class FrmDriverPayment
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Needs SupTravelsPrint.txt in SKCurDir to hold, in order, the reference number, receipt/issue
    ''' number, bill mode, year control and bill date, each after a colon; a missing file or
    ''' unparsable value ends in the error handler.
    ''' </summary>
    Private Sub ViewShowTravels()
        ' Any runtime error, including a failed Double or Date conversion of a file value, jumps
        ' to ERR1 instead of escaping to the caller.
        On Error GoTo ERR1
        Dim RowI As Integer, LnCount As Integer
        Dim dr As SqlDataReader
        Dim ss As String
        Dim Sqlcom As SqlCommand
        Dim AllAmount As Double
        ' Six reusable text slots, one per grid column, that hold padded cell values before they
        ' are written to a row.
        Dim FmtFld(5) As String
        Dim Str As String
        Dim BillMode As String, RecIssNo As Double, DDate As Date
        Dim RefNo As Double, YearControl As String
        Dim MdlRowI As Integer, CashCounter As String
        Dim Children As Double = 0, Hotel As Double = 0, Train As Double = 0, Mess As Double = 0
        AllAmount = 0 : MdlRowI = 0 : CashCounter = "" : Hotel = 0 : Train = 0 : Mess = 0 : Children = 0
        FileOpen(1, SKCurDir + "\SupTravelsPrint.txt", OpenMode.Input, OpenAccess.Read, , Len(1))
        LnCount = 0
        YearControl = ""
        ' Every line is read, but only lines one to five are used; anything after the fifth is
        ' ignored.
        Do While Not EOF(1)
            LnCount = LnCount + 1
            ap = LineInput(1)
            If LnCount = 1 Then
                ' Takes the text after the first colon, so "RefNo:1234" gives "1234"; with no
                ' colon InStr returns 0 and Mid from position 1 takes the whole line. The string
                ' is converted implicitly to Double, so non-numeric text raises an error.
                RefNo = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf LnCount = 2 Then
                RecIssNo = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf LnCount = 3 Then
                BillMode = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf LnCount = 4 Then
                YearControl = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf LnCount = 5 Then
                DDate = Mid(ap, InStr(1, ap, ":") + 1)
                ' Formatting to dd/MMM/yyyy and parsing back keeps only the calendar day, and that
                ' same text form is what the rdate filters below compare against.
                DDate = CDate(DDate.ToString("dd/MMM/yyyy"))
            End If
        Loop
        ' The file is closed before any database work, so file number 1 is free again; the error
        ' handler closes it too if reading fails partway.
        FileClose(1)
        With C1FlexGrid2
            ' Clear plus Rows.Count = 1 leaves only row 0, so each call starts the preview over
            ' rather than appending to an earlier bill.
            .Clear()
            .Rows.Count = 1 : .Cols.Count = 6 : .Width = 575
            .Cols(0).Width = 250 : .Cols(1).Width = 75 : .Cols(2).Width = 75 : .Cols(3).Width = 150 : .Cols(4).Width = 75 : .Cols(5).Width = 75
            Dim cels As C1.Win.C1FlexGrid.CellStyle = Nothing
            cels = .Styles.Add("Yellow") : cels.BackColor = Color.Yellow

            ' The customer is found through the cusCode of the first TravelsBill row matching all
            ' four keys, skipping rows whose de flag is 'Y'; single quotes in YearControl are
            ' doubled so they stay inside the SQL literal.
            dr = SKDATA("Select * from customer  with (nolock) where CusCode=(Select top 1 cusCode from " & TRANDB & ".Dbo.TravelsBill S  with (nolock) where refno=" & Val(RefNo) & " and RecIssNo=" & Val(RecIssNo) & " and yearcontrol='" & Replace(Trim(YearControl), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & DDate.ToString("dd/MMM/yyyy") & "') ", MainCon)
            ' When no bill row or customer matches, the address block is skipped and the bill body
            ' still follows.
            If dr.Read Then
                Str = "------------------------------------------------------------"
                Str = "" & dr.Item("cuscode") & ""
                If Trim(Str) <> "" Then
                    ' The code is passed through Val, so a stored "00123" prints as "123"; LSet
                    ' pads or cuts the text to 46 characters before it goes into column 0 of a new
                    ' row.
                    Str = LSet(Val(Trim(Str)), 46) : .Rows.Count = .Rows.Count + 1 : .Row = .Rows.Count - 1 : .Item(.Row, 0) = Str
                End If
                Str = "" & dr.Item("cusname") & ""
                If Trim(Str) <> "" Then
                    Str = LSet(Trim(Str), 46) : .Rows.Count = .Rows.Count + 1 : .Row = .Rows.Count - 1 : .Item(.Row, 0) = Str
                End If
                ' Door number and first address line share one row; a row is only added when the
                ' combined text is not blank.
                Str = "" & dr.Item("doorno") & " " & dr.Item("add1") & ""
                If Trim(Str) <> "" Then
                    Str = LSet(Trim(Str), 46) : .Rows.Count = .Rows.Count + 1 : .Row = .Rows.Count - 1 : .Item(.Row, 0) = Str
                End If
                Str = "" & dr.Item("add2") & ""
                If Trim(Str) <> "" Then
                    Str = LSet(Trim(Str), 46) : .Rows.Count = .Rows.Count + 1 : .Row = .Rows.Count - 1 : .Item(.Row, 0) = Str
                End If
                Str = "" & dr.Item("add3") & ""
                If Trim(Str) <> "" Then
                    Str = LSet(Trim(Str), 46) : .Rows.Count = .Rows.Count + 1 : .Row = .Rows.Count - 1 : .Item(.Row, 0) = Str
                End If
                Str = "" & dr.Item("area") & ""
                If Trim(Str) <> "" Then
                    Str = LSet(Trim(Str), 46) : .Rows.Count = .Rows.Count + 1 : .Row = .Rows.Count - 1 : .Item(.Row, 0) = Str
                End If
                ' The dash is added only when a pincode exists, so "Chennai" and "600001" give
                ' "Chennai-600001", while a blank pincode leaves just the city.
                Str = "" & dr.Item("city") & "" & IIf(Trim("" & dr.Item("pincode") & "") = "", "", "-") & "" & dr.Item("pincode") & ""
                If Trim(Str) <> "" Then
                    Str = LSet(Trim(Str), 46) : .Rows.Count = .Rows.Count + 1 : .Row = .Rows.Count - 1 : .Item(.Row, 0) = Str
                End If
                ' Phone and cell are joined with no separator between them.
                Str = "" & dr.Item("phone") & "" & dr.Item("cell") & ""
                If Trim(Str) <> "" Then
                    Str = LSet(Trim(Str), 46) : .Rows.Count = .Rows.Count + 1 : .Row = .Rows.Count - 1 : .Item(.Row, 0) = Str
                End If
            End If : dr.Close()


            ' Uses the same filters as the customer lookup, but YearControl goes in as the
            ' @YearControl parameter, and the scheme name is pulled per row from the vehiclescheme
            ' table in MAINDB.
            Str = "select (select top 1 schemename from " & MAINDB & ".Dbo.vehiclescheme where schemecode=s.schemecode) SchemeName,* from TravelsBill S  with (nolock) where refno=" & Val(RefNo) & " and RecIssNo=" & Val(RecIssNo) & " and yearcontrol=@YearControl and isnull(de,'')<>'Y' and rdate='" & DDate.ToString("dd/MMM/yyyy") & "' "
            ' State is nonzero whenever the connection is not closed, so an already open TranCon
            ' is closed first; Open would otherwise throw on a connection that is already open.
            Sqlcom = New SqlClient.SqlCommand(Str, TranCon) : If Sqlcom.Connection.State Then Sqlcom.Connection.Close()
            Sqlcom.Parameters.AddWithValue("@YearControl", Trim(YearControl))
            Sqlcom.Connection.Open() : Sqlcom.ExecuteNonQuery()
            dr = Sqlcom.ExecuteReader
            ' RowI counts bill rows read, so the title and order lines are written once, above the
            ' first row only.
            LnCount = 9 : RowI = 0
            Do While dr.Read
                If RowI = 0 Then
                    ' The first added row stays blank as a spacer above the title.
                    .Rows.Count = .Rows.Count + 1 : .Row = .Rows.Count - 1
                    Str = "TRAVELS BILL"
                    ' Any non-blank OrderNo switches the title to the order form of the bill.
                    If Trim("" & dr.Item("OrderNo") & "") <> "" Then Str = "TRAVELS ORDER BILL"
                    ' Centres the title in 46 characters: "TRAVELS BILL" is 12 long, so (46 - 12)
                    ' / 2 gives 17 leading spaces; "TRAVELS ORDER BILL" gets 14.
                    Str = Space(Format((46 - Len(Str)) / 2, "0")) & Str
                    .Rows.Count = .Rows.Count + 1 : .Row = .Rows.Count - 1 : .Item(.Row, 0) = Str
                    If Trim("" & dr.Item("OrderNo") & "") <> "" Then
                        ' The order date is right-aligned in 20 characters in column 0, and the
                        ' order number is left-aligned in 27 characters in column 3 of the same
                        ' row.
                        FmtFld(0) = RSet("Date  : " & Format(dr.Item("OrderDate"), "dd/MMM/yyyy"), 20)
                        FmtFld(1) = LSet("OrdNo: " & Trim(dr!orderNo), 27)
                        .Rows.Count = .Rows.Count + 1 : .Row = .Rows.Count - 1 : .Item(.Row, 0) = FmtFld(0) : .Item(.Row, 3) = FmtFld(1)
                    End If
                    Str = "------------------------------------------------------------"
                    .Rows.Count = .Rows.Count + 1 : .Row = .Rows.Count - 1 : .Item(.Row, 0) = Str
                End If
                RowI = RowI + 1
                ' Only a stored "y" or "Y" (case and spaces ignored) reads as AC; anything else,
                ' blank included, shows NON AC.
                FmtFld(2) = IIf(UCase(Trim("" & dr.Item("acnonac") & "")) = "Y", "AC", "NON AC")
                Str = "Scheme Name : " & Trim("" & dr.Item("Schemename") & "")
                .Rows.Count = .Rows.Count + 1 : .Row = .Rows.Count - 1 : .Item(.Row, 0) = Str : .Item(.Row, 3) = FmtFld(2)

                Str = Trim("" & dr.Item("StartPlace") & "") : FmtFld(0) = LSet(Str, 23)
                Str = Trim("" & dr.Item("endPlace") & "") : FmtFld(1) = LSet(Str, 22)
                ' Adding two rows leaves a blank line between the scheme row and the start/end
                ' places row.
                .Rows.Count = .Rows.Count + 2 : .Row = .Rows.Count - 1 : .Item(.Row, 0) = FmtFld(0) : .Item(.Row, 3) = FmtFld(1)

                Str = "KM : "
                ' From, to and total km each go through Val and are right-aligned in 11
                ' characters, filling columns 1, 2 and 3 beside the label.
                Str = Val("" & dr.Item("frkm") & "") : FmtFld(0) = RSet(Str, 11)
                Str = Val("" & dr.Item("tokm") & "") : FmtFld(1) = RSet(Str, 11)
                Str = Val("" & dr.Item("km") & "") : Str = RSet(Str, 11)
                .Rows.Count = .Rows.Count + 1 : .Row = .Rows.Count - 1 : .Item(.Row, 0) = "KiloMeter " : .Item(.Row, 1) = FmtFld(0) : .Item(.Row, 2) = FmtFld(1) : .Item(.Row, 3) = Str

                ' Each charge follows one pattern: label left-aligned in 35 characters in column
                ' 0, value right-aligned in 11 in column 3.
                Str = "Start Amount" : FmtFld(0) = LSet(Str, 35)
                Str = Val("" & dr.Item("Startamt") & "")
                FmtFld(1) = RSet(Str, 11)
                Str = FmtFld(0) & FmtFld(1)
                ' Val ignores the leading padding, so a Startamt of 1500 becomes "       1500" and
                ' gets a row, while zero or null becomes "0" and is left out.
                If Val(FmtFld(1)) <> 0 Then .Rows.Count = .Rows.Count + 1 : .Row = .Rows.Count - 1 : .Item(.Row, 0) = FmtFld(0) : .Item(.Row, 3) = FmtFld(1)

                Str = "Amount" : FmtFld(0) = LSet(Str, 35)
                Str = Val("" & dr.Item("amount") & "")
                FmtFld(1) = RSet(Str, 11)
                Str = FmtFld(0) & FmtFld(1)
                If Val(FmtFld(1)) <> 0 Then .Rows.Count = .Rows.Count + 1 : .Row = .Rows.Count - 1 : .Item(.Row, 0) = FmtFld(0) : .Item(.Row, 3) = FmtFld(1)

                Str = "Excess Amount" : FmtFld(0) = LSet(Str, 35)
                Str = Val("" & dr.Item("ExAmount") & "")
                FmtFld(1) = RSet(Str, 11)
                Str = FmtFld(0) & FmtFld(1)
                If Val(FmtFld(1)) <> 0 Then .Rows.Count = .Rows.Count + 1 : .Row = .Rows.Count - 1 : .Item(.Row, 0) = FmtFld(0) : .Item(.Row, 3) = FmtFld(1)

                Str = "Driver Bata" : FmtFld(0) = LSet(Str, 35)
                Str = Val("" & dr.Item("DriverBata") & "")
                FmtFld(1) = RSet(Str, 11)
                Str = FmtFld(0) & FmtFld(1)
                If Val(FmtFld(1)) <> 0 Then .Rows.Count = .Rows.Count + 1 : .Row = .Rows.Count - 1 : .Item(.Row, 0) = FmtFld(0) : .Item(.Row, 3) = FmtFld(1)

                Str = "Toll Gate " : FmtFld(0) = LSet(Str, 35)
                Str = Val("" & dr.Item("TollGateAmt") & "")
                FmtFld(1) = RSet(Str, 11)
                Str = FmtFld(0) & FmtFld(1)
                If Val(FmtFld(1)) <> 0 Then .Rows.Count = .Rows.Count + 1 : .Row = .Rows.Count - 1 : .Item(.Row, 0) = FmtFld(0) : .Item(.Row, 3) = FmtFld(1)

                Str = "Halt" : FmtFld(0) = LSet(Str, 35)
                Str = Val("" & dr.Item("Halt") & "")
                FmtFld(1) = RSet(Str, 11)
                Str = FmtFld(0) & FmtFld(1)
                If Val(FmtFld(1)) <> 0 Then .Rows.Count = .Rows.Count + 1 : .Row = .Rows.Count - 1 : .Item(.Row, 0) = FmtFld(0) : .Item(.Row, 3) = FmtFld(1)

                Str = "Extras" : FmtFld(0) = LSet(Str, 35)
                Str = Val("" & dr.Item("Extras") & "")
                FmtFld(1) = RSet(Str, 11)
                Str = FmtFld(0) & FmtFld(1)
                If Val(FmtFld(1)) <> 0 Then .Rows.Count = .Rows.Count + 1 : .Row = .Rows.Count - 1 : .Item(.Row, 0) = FmtFld(0) : .Item(.Row, 3) = FmtFld(1)

                Str = "Oil" : FmtFld(0) = LSet(Str, 35)
                Str = Val("" & dr.Item("OilAmt") & "")
                FmtFld(1) = RSet(Str, 11)
                Str = FmtFld(0) & FmtFld(1)
                If Val(FmtFld(1)) <> 0 Then .Rows.Count = .Rows.Count + 1 : .Row = .Rows.Count - 1 : .Item(.Row, 0) = FmtFld(0) : .Item(.Row, 3) = FmtFld(1)

                Str = "Total Amount" : FmtFld(0) = LSet(Str, 35)
                Str = Val("" & dr.Item("TotalAmt") & "")
                FmtFld(1) = RSet(Str, 11)
                ' Total gets two new rows, leaving a blank line above it to set it apart from the
                ' charges.
                If Val(FmtFld(1)) <> 0 Then .Rows.Count = .Rows.Count + 2 : .Row = .Rows.Count - 1 : .Item(.Row, 0) = FmtFld(0) : .Item(.Row, 3) = FmtFld(1)

                Str = "Advance" : FmtFld(0) = LSet(Str, 35)
                Str = Val("" & dr.Item("Advance") & "")
                FmtFld(1) = RSet(Str, 11)
                Str = FmtFld(0) & FmtFld(1)
                ' From Advance on, each printed amount is followed by an extra blank row.
                If Val(FmtFld(1)) <> 0 Then .Rows.Count = .Rows.Count + 1 : .Row = .Rows.Count - 1 : .Item(.Row, 0) = FmtFld(0) : .Item(.Row, 3) = FmtFld(1) : .Rows.Count = .Rows.Count + 1

                Str = "Net Amount" : FmtFld(0) = LSet(Str, 35)
                Str = Val("" & dr.Item("NetAmt") & "")
                FmtFld(1) = RSet(Str, 11)
                Str = FmtFld(0) & FmtFld(1)
                If Val(FmtFld(1)) <> 0 Then .Rows.Count = .Rows.Count + 1 : .Row = .Rows.Count - 1 : .Item(.Row, 0) = FmtFld(0) : .Item(.Row, 3) = FmtFld(1) : .Rows.Count = .Rows.Count + 1

                Str = "Offer Amt" : FmtFld(0) = LSet(Str, 35)
                Str = Val("" & dr.Item("OfferAmt") & "")
                FmtFld(1) = RSet(Str, 11)
                Str = FmtFld(0) & FmtFld(1)
                If Val(FmtFld(1)) <> 0 Then .Rows.Count = .Rows.Count + 1 : .Row = .Rows.Count - 1 : .Item(.Row, 0) = FmtFld(0) : .Item(.Row, 3) = FmtFld(1) : .Rows.Count = .Rows.Count + 1

                Str = "Discount" : FmtFld(0) = LSet(Str, 35)
                Str = Val("" & dr.Item("Discount") & "")
                FmtFld(1) = RSet(Str, 11)
                Str = FmtFld(0) & FmtFld(1)
                If Val(FmtFld(1)) <> 0 Then .Rows.Count = .Rows.Count + 1 : .Row = .Rows.Count - 1 : .Item(.Row, 0) = FmtFld(0) : .Item(.Row, 3) = FmtFld(1) : .Rows.Count = .Rows.Count + 1

                Str = "Received" : FmtFld(0) = LSet(Str, 35)
                Str = Val("" & dr.Item("Receive") & "")
                FmtFld(1) = RSet(Str, 11)
                Str = FmtFld(0) & FmtFld(1)
                If Val(FmtFld(1)) <> 0 Then .Rows.Count = .Rows.Count + 1 : .Row = .Rows.Count - 1 : .Item(.Row, 0) = FmtFld(0) : .Item(.Row, 3) = FmtFld(1) : .Rows.Count = .Rows.Count + 1

                Str = "Balance" : FmtFld(0) = LSet(Str, 35)
                Str = Val("" & dr.Item("BalAmt") & "")
                FmtFld(1) = RSet(Str, 11)
                Str = FmtFld(0) & FmtFld(1)
                If Val(FmtFld(1)) <> 0 Then .Rows.Count = .Rows.Count + 1 : .Row = .Rows.Count - 1 : .Item(.Row, 0) = FmtFld(0) : .Item(.Row, 3) = FmtFld(1) : .Rows.Count = .Rows.Count + 1


                ' The details table appears only when at least one of oil, waiting, hourly-excess
                ' or km-excess amounts is nonzero.
                If Val(Trim("" & dr.Item("OilAmt") & "")) <> 0 Or Val(Trim("" & dr.Item("WaitingAmt") & "")) <> 0 Or Val(Trim("" & dr.Item("ExAmountHrs") & "")) <> 0 Or Val(Trim("" & dr.Item("ExAmountKM") & "")) <> 0 Then
                    Str = "Details" : FmtFld(0) = LSet(Str, 10)
                    Str = "KM/Hrs" : FmtFld(1) = RSet(Str, 7)
                    Str = "Allowed" : FmtFld(2) = RSet(Str, 8)
                    Str = "Excess" : FmtFld(3) = RSet(Str, 7)
                    Str = "Rate" : FmtFld(4) = RSet(Str, 7)
                    Str = "Amount" : FmtFld(5) = RSet(Str, 9)

                    ' The header row uses all six columns and is followed by a blank row.
                    .Rows.Count = .Rows.Count + 1 : .Row = .Rows.Count - 1 : .Item(.Row, 0) = FmtFld(0) : .Item(.Row, 1) = FmtFld(1) : .Item(.Row, 2) = FmtFld(2) : .Item(.Row, 3) = FmtFld(3) : .Item(.Row, 4) = FmtFld(4) : .Item(.Row, 5) = FmtFld(5) : .Rows.Count = .Rows.Count + 1
                    Str = "KILO METER" : FmtFld(0) = LSet(Str, 10)
                    ' Blank or zero values print as empty cells and others with two decimals, so a
                    ' km of 12.5 shows as "  12.50" in seven characters.
                    Str = Trim("" & dr.Item("KM") & "") : FmtFld(1) = RSet(IIf(Val(Str) = 0, "", Format(Val(Str), "0.00")), 7)
                    Str = Trim("" & dr.Item("freekm") & "") : FmtFld(2) = RSet(IIf(Val(Str) = 0, "", Format(Val(Str), "0.00")), 8)
                    Str = Trim("" & dr.Item("Exkm") & "") : FmtFld(3) = RSet(IIf(Val(Str) = 0, "", Format(Val(Str), "0.00")), 7)
                    Str = Trim("" & dr.Item("ExAmtPerKM") & "") : FmtFld(4) = RSet(IIf(Val(Str) = 0, "", Format(Val(Str), "0.00")), 7)
                    Str = Trim("" & dr.Item("ExAmountKM") & "") : FmtFld(5) = RSet(IIf(Val(Str) = 0, "", Format(Val(Str), "0.00")), 9)
                    Str = FmtFld(0) & FmtFld(1) & FmtFld(2) & FmtFld(3) & FmtFld(4) & FmtFld(5)
                    ' A details line is added only when its amount cell is nonzero; an empty
                    ' amount cell gives Val 0, so the line is dropped.
                    If Val(FmtFld(5)) <> 0 Then
                        .Rows.Count = .Rows.Count + 1 : .Row = .Rows.Count - 1 : .Item(.Row, 0) = FmtFld(0) : .Item(.Row, 1) = FmtFld(1) : .Item(.Row, 2) = FmtFld(2) : .Item(.Row, 3) = FmtFld(3) : .Item(.Row, 4) = FmtFld(4) : .Item(.Row, 5) = FmtFld(5) : .Rows.Count = .Rows.Count + 1
                    End If

                    Str = "HOURS" : FmtFld(0) = LSet(Str, 10)
                    Str = Trim("" & dr.Item("Hrs") & "") : FmtFld(1) = RSet(IIf(Val(Str) = 0, "", Format(Val(Str), "0.00")), 7)
                    Str = Trim("" & dr.Item("freeHrs") & "") : FmtFld(2) = RSet(IIf(Val(Str) = 0, "", Format(Val(Str), "0.00")), 8)
                    Str = Trim("" & dr.Item("ExHrs") & "") : FmtFld(3) = RSet(IIf(Val(Str) = 0, "", Format(Val(Str), "0.00")), 7)
                    Str = Trim("" & dr.Item("ExAmtPerHrs") & "") : FmtFld(4) = RSet(IIf(Val(Str) = 0, "", Format(Val(Str), "0.00")), 7)
                    Str = Trim("" & dr.Item("ExAmountHrs") & "") : FmtFld(5) = RSet(IIf(Val(Str) = 0, "", Format(Val(Str), "0.00")), 9)
                    Str = FmtFld(0) & FmtFld(1) & FmtFld(2) & FmtFld(3) & FmtFld(4) & FmtFld(5)
                    If Val(FmtFld(5)) <> 0 Then
                        .Rows.Count = .Rows.Count + 1 : .Row = .Rows.Count - 1 : .Item(.Row, 0) = FmtFld(0) : .Item(.Row, 1) = FmtFld(1) : .Item(.Row, 2) = FmtFld(2) : .Item(.Row, 3) = FmtFld(3) : .Item(.Row, 4) = FmtFld(4) : .Item(.Row, 5) = FmtFld(5) : .Rows.Count = .Rows.Count + 1
                    End If

                    Str = "WAIT_HOURS" : FmtFld(0) = LSet(Str, 10)
                    Str = Trim("" & dr.Item("WaitingHrs") & "") : FmtFld(1) = RSet(IIf(Val(Str) = 0, "", Format(Val(Str), "0.00")), 7)
                    ' Waiting hours have no allowed or excess figures, so those two cells are
                    ' built from an empty string and always come out blank.
                    Str = "" : FmtFld(2) = RSet(IIf(Val(Str) = 0, "", Format(Val(Str), "0.00")), 8)
                    Str = "" : FmtFld(3) = RSet(IIf(Val(Str) = 0, "", Format(Val(Str), "0.00")), 7)
                    Str = Trim("" & dr.Item("WaitingAmtPerHrs") & "") : FmtFld(4) = RSet(IIf(Val(Str) = 0, "", Format(Val(Str), "0.00")), 7)
                    Str = Trim("" & dr.Item("WaitingAmt") & "") : FmtFld(5) = RSet(IIf(Val(Str) = 0, "", Format(Val(Str), "0.00")), 9)
                    Str = FmtFld(0) & FmtFld(1) & FmtFld(2) & FmtFld(3) & FmtFld(4) & FmtFld(5)
                    If Val(FmtFld(5)) <> 0 Then
                        .Rows.Count = .Rows.Count + 1 : .Row = .Rows.Count - 1 : .Item(.Row, 0) = FmtFld(0) : .Item(.Row, 1) = FmtFld(1) : .Item(.Row, 2) = FmtFld(2) : .Item(.Row, 3) = FmtFld(3) : .Item(.Row, 4) = FmtFld(4) : .Item(.Row, 5) = FmtFld(5) : .Rows.Count = .Rows.Count + 1
                    End If

                    ' For oil, the third column holds litres and the fourth the rate per litre,
                    ' and the allowed column stays blank.
                    Str = "OILDETAIL" : FmtFld(0) = LSet(Str, 10)
                    Str = Trim("" & dr.Item("OilKM") & "") : FmtFld(1) = RSet(IIf(Val(Str) = 0, "", Format(Val(Str), "0.00")), 7)
                    Str = "" : FmtFld(2) = RSet(IIf(Val(Str) = 0, "", Format(Val(Str), "0.00")), 8)
                    Str = Trim("" & dr.Item("OilLtr") & "") : FmtFld(3) = RSet(IIf(Val(Str) = 0, "", Format(Val(Str), "0.00")), 7)
                    Str = Trim("" & dr.Item("OilRate") & "") : FmtFld(4) = RSet(IIf(Val(Str) = 0, "", Format(Val(Str), "0.00")), 7)
                    Str = Trim("" & dr.Item("OilAmt") & "") : FmtFld(5) = RSet(IIf(Val(Str) = 0, "", Format(Val(Str), "0.00")), 9)
                    Str = FmtFld(0) & FmtFld(1) & FmtFld(2) & FmtFld(3) & FmtFld(4) & FmtFld(5)
                    If Val(FmtFld(5)) <> 0 Then
                        .Rows.Count = .Rows.Count + 1 : .Row = .Rows.Count - 1 : .Item(.Row, 0) = FmtFld(0) : .Item(.Row, 1) = FmtFld(1) : .Item(.Row, 2) = FmtFld(2) : .Item(.Row, 3) = FmtFld(3) : .Item(.Row, 4) = FmtFld(4) : .Item(.Row, 5) = FmtFld(5) : .Rows.Count = .Rows.Count + 1
                    End If
                    LnCount = LnCount + 1

                    ' A blank row closes each details block before the next bill row starts.
                    If Val(Trim("" & dr.Item("OilAmt") & "")) <> 0 Or Val(Trim("" & dr.Item("WaitingAmt") & "")) <> 0 Or Val(Trim("" & dr.Item("ExAmountHrs") & "")) <> 0 Or Val(Trim("" & dr.Item("ExAmountKM") & "")) <> 0 Then
                        .Rows.Count = .Rows.Count + 1
                    End If
                End If
            Loop
            ' Blank row between the last bill block and the footer.
            .Rows.Count = .Rows.Count + 1
            ' Runs the same filtered query again, this time with the operator name found from
            ' upstaff in MAINDB's Operator table; only the first row feeds the footer.
            Str = "select (select top 1 OperName from " & MAINDB & ".Dbo.Operator where oper_code=S.upstaff) OperName,* from TravelsBill S  with (nolock) where refno=" & Val(RefNo) & " and RecIssNo=" & Val(RecIssNo) & " and yearcontrol=@YearControl and isnull(de,'')<>'Y' and rdate='" & DDate.ToString("dd/MMM/yyyy") & "' "
            ' The earlier reader is still open on TranCon here, and this close also releases it
            ' before the connection is reopened.
            Sqlcom = New SqlClient.SqlCommand(Str, TranCon) : If Sqlcom.Connection.State Then Sqlcom.Connection.Close()
            Sqlcom.Parameters.AddWithValue("@YearControl", Trim(YearControl))
            Sqlcom.Connection.Open() : Sqlcom.ExecuteNonQuery()
            dr = Sqlcom.ExecuteReader
            If dr.Read Then
                Str = ""
                ' Null fields leave their footer cells empty rather than failing on the
                ' DBNull-to-string conversion.
                If dr("CashCountercode") IsNot System.DBNull.Value Then Str = dr("CashCountercode")
                FmtFld(0) = Str
                Str = ""
                ' Shows only the 24-hour time of UPTIME, so a value of 14:05:30 displays as
                ' "14:05".
                If dr("UPTIME") IsNot System.DBNull.Value Then Str = Format(dr("UPTIME"), "HH:mm")
                FmtFld(1) = Str
                Str = ""
                If dr("OperName") IsNot System.DBNull.Value Then Str = dr("OperName")
                ' Counter code goes in column 0, time in column 1 and operator name in column 3 of
                ' one footer row.
                .Rows.Count = .Rows.Count + 1 : .Row = .Rows.Count - 1 : .Item(.Row, 0) = FmtFld(0) : .Item(.Row, 1) = FmtFld(1) : .Item(.Row, 3) = Str
            End If
            dr.Close() : Sqlcom.Connection.Close()

        End With
        ' Stops before the handler, so a successful run never shows a message box.
        Exit Sub
' Any error, including a missing file, shows its message, closes file number 1 and releases any
' open reader and connection. The grid keeps whatever rows were added before the error.
ERR1:   MsgBox(Err.Description)
        Err.Description = "" : SKFileClose(1)
        If dr IsNot Nothing AndAlso Not dr.IsClosed Then dr.Close()
        If Sqlcom IsNot Nothing Then Sqlcom.Connection.Close()
    End Sub

End Class
