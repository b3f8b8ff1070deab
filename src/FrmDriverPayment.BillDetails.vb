' Handles a click on a row of the Msf grid. It looks up the selected bill by bill number (column
' 7) and date (column 0), writes a short header file for it and calls the matching viewer. It then
' fills LstDetails with the outstanding entries for that bill and the chosen party, and shows the
' account name. A click only does this when ViewState is True and a data row is selected. Each
' lookup closes its reader on TranCon before the next query or viewer call.
Imports System.Data.SqlClient

Partial Public Class FrmDriverPayment
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Gates the click handler: while False, a click only clears C1FlexGrid2.
    ''' </summary>
    Dim ViewState As Boolean

    Private Sub Msf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Msf.Click
        Dim Dr As SqlDataReader
        With Msf
            C1FlexGrid2.Clear()
            ' A row index of zero or less ends the handler here, after C1FlexGrid2 has already
            ' been cleared, and the detail list is left as it was.
            If .Row <= 0 Or ViewState = False Then Exit Sub
            ' A value of 9 in column 9 chooses the travels path. Val turns a blank or non-numeric
            ' cell into 0, which goes to the purchase and sales search.
            If Val(.Item(.Row, 9)) = 9 Then
                ' Single quotes are doubled so both key values fit inside SQL string literals, and
                ' both the bill number and the date must match.
                Dr = SKDATA("Select * from TravelsBill where BillNo='" & Replace(Trim(.Item(.Row, 7)), "'", "''") & "' and Rdate='" & Replace(Trim(.Item(.Row, 0)), "'", "''") & "'", TranCon)
                If Dr.Read Then

                    ' Output mode starts the file afresh on each click. Each label is padded to 12
                    ' characters before the colon, for example "RefNo" plus 7 spaces and
                    ' "YearControl" plus 1 space.
                    FileOpen(1, SKCurDir & "\SupTravelsPrint.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
                    ' Appending "" before Val turns a null field into 0 instead of an error.
                    PrintLine(1, "RefNo" & Space(7) & ":" & Val(Dr!RefNo & ""))
                    PrintLine(1, "RecIssNo" & Space(4) & ":" & Val(Dr!RecIssNo & ""))
                    PrintLine(1, "BillType" & Space(4) & ":" & "I")
                    PrintLine(1, "YearControl" & Space(1) & ":" & Trim(Dr!YearControl & ""))
                    PrintLine(1, "BillDate" & Space(4) & ":" & Format(Dr!RDate, "dd/MMM/yyyy"))
                    FileClose(1)
                    ' The reader is closed before the viewer runs, so it is not left open on
                    ' TranCon.
                    Dr.Close()
                    ViewShowTravels()
                Else
                    Dr.Close()
                End If
            Else
                ' Non-travel rows try DPurchase, then Sales, then SalesReturn. The first table
                ' with a matching row picks the viewer, and all three write SupSalPrint.txt.
                Dr = SKDATA("Select * from DPurchase where BillNo='" & Replace(Trim(.Item(.Row, 7)), "'", "''") & "' and Rdate='" & Replace(Trim(.Item(.Row, 0)), "'", "''") & "'", TranCon)
                If Dr.Read Then

                    FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
                    PrintLine(1, "RefNo" & Space(7) & ":" & Val(Dr!RefNo & ""))
                    PrintLine(1, "RecIssNo" & Space(4) & ":" & Val(Dr!RecIssNo & ""))
                    PrintLine(1, "BillType" & Space(4) & ":" & "I")
                    PrintLine(1, "YearControl" & Space(1) & ":" & Trim(Dr!YearControl & ""))
                    PrintLine(1, "BillDate" & Space(4) & ":" & Format(Dr!RDate, "dd/MMM/yyyy"))
                    FileClose(1)

                    Dr.Close()
                    ViewShow()
                Else
                    Dr.Close()
                    ' The previous reader is closed first because Dr is reused for the next query
                    ' on the same connection.
                    Dr = SKDATA("Select * from Sales where BillNo='" & Replace(Trim(.Item(.Row, 7)), "'", "''") & "' and Rdate='" & Replace(Trim(.Item(.Row, 0)), "'", "''") & "'", TranCon)
                    If Dr.Read Then

                        FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
                        PrintLine(1, "RefNo" & Space(7) & ":" & Val(Dr!RefNo & ""))
                        PrintLine(1, "RecIssNo" & Space(4) & ":" & Val(Dr!RecIssNo & ""))
                        PrintLine(1, "BillType" & Space(4) & ":" & "I")
                        PrintLine(1, "YearControl" & Space(1) & ":" & Trim(Dr!YearControl & ""))
                        PrintLine(1, "BillDate" & Space(4) & ":" & Format(Dr!RDate, "dd/MMM/yyyy"))
                        FileClose(1)
                        Dr.Close()
                        ViewShowS()
                    Else
                        Dr.Close()
                        Dr = SKDATA("Select * from SalesReturn where BillNo='" & Replace(Trim(.Item(.Row, 7)), "'", "''") & "' and Rdate='" & Replace(Trim(.Item(.Row, 0)), "'", "''") & "'", TranCon)
                        If Dr.Read Then

                            FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
                            PrintLine(1, "RefNo" & Space(7) & ":" & Val(Dr!RefNo & ""))
                            PrintLine(1, "RecIssNo" & Space(4) & ":" & Val(Dr!RecIssNo & ""))
                            PrintLine(1, "BillType" & Space(4) & ":" & "I")
                            PrintLine(1, "YearControl" & Space(1) & ":" & Trim(Dr!YearControl & ""))
                            PrintLine(1, "BillDate" & Space(4) & ":" & Format(Dr!RDate, "dd/MMM/yyyy"))
                            FileClose(1)
                            Dr.Close()
                            ViewShowSR()
                        Else
                            ' When no table matches, no file is written and no viewer opens, but
                            ' the detail list below is still filled.
                            Dr.Close()
                        End If


                    End If
                End If
            End If
        End With
        With LstDetails
            ' Clear removes columns as well as items, so adding the columns again on each click
            ' does not duplicate them.
            .Clear()
            .Items.Clear()
            .Columns.Add("BillNo", 75, HorizontalAlignment.Left)
            .Columns.Add("Date", 100, HorizontalAlignment.Left)
            .Columns.Add("CAmount", 100, HorizontalAlignment.Right)
            .Columns.Add("DAmount", 100, HorizontalAlignment.Right)
            .Columns.Add("Details", 300, HorizontalAlignment.Left)
            .Columns.Add("Others", 300, HorizontalAlignment.Left)
        End With
        ' The customer code is the text after the first backtick in CmbParty, so "ABC`42" gives
        ' 42. With no backtick, InStr returns 0 and Val reads the whole text. Rows with de = 'Y'
        ' are skipped, a null de is kept, and rows come in date order.
        Dr = SKDATA("Select * from OutStanding where isnull(de,'')<>'Y' and  BillNo='" & Replace(Trim(Msf.Item(Msf.Row, 7)), "'", "''") & "' and CusCode=" & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) & " Order by Rdate", TranCon)
        While Dr.Read
            LstDetails.Items.Add(UCase(Trim(Msf.Item(Msf.Row, 1))))
            LstDetails.Items(LstDetails.Items.Count - 1).SubItems.Add(0).Text = Format(Dr!Rdate, "dd/MM/yy")
            If UCase(Trim(Dr!reciss & "")) = "R" Then
                ' The number passed to SubItems.Add only becomes the starting text, which the Text
                ' assignment replaces. A reciss of "R" puts the amount under CAmount, and any
                ' other value puts it under DAmount.
                LstDetails.Items(LstDetails.Items.Count - 1).SubItems.Add(1).Text = Format(Val(Trim(Dr!Amount & "")), "0.00")
                LstDetails.Items(LstDetails.Items.Count - 1).SubItems.Add(2).Text = ""
            Else
                LstDetails.Items(LstDetails.Items.Count - 1).SubItems.Add(1).Text = ""
                LstDetails.Items(LstDetails.Items.Count - 1).SubItems.Add(1).Text = Format(Val(Trim(Dr!Amount & "")), "0.00")
            End If
            LstDetails.Items(LstDetails.Items.Count - 1).SubItems.Add(4).Text = Trim(Dr!chqno & "")
            ' A cheque date, when present, is added to the cheque number after a hyphen.
            If Dr!Chqdate IsNot DBNull.Value Then LstDetails.Items(LstDetails.Items.Count - 1).SubItems(4).Text = LstDetails.Items(LstDetails.Items.Count - 1).SubItems(4).Text & "-" & Format(Dr!chqdate, "dd/MMM/yyyy")
            ' Shows the bill number followed by its flag in brackets, so BillNo 105 with Flag A
            ' gives "105[A]".
            LstDetails.Items(LstDetails.Items.Count - 1).SubItems.Add(5).Text = Trim(Dr!BillNo & "") & "[" & Trim(Dr!Flag & "") & "]"
        End While
        Dr.Close()
        LblAcName.Text = ""
        ' Column 8 of the grid row supplies the customer code, which is looked up on MainCon. The
        ' label stays blank when no customer matches.
        Dr = SKDATA("Select CusName from Customer where cuscode=" & Val(Trim(Msf.Item(Msf.Row, 8))) & "", MainCon)
        If Dr.Read Then LblAcName.Text = UCase(Trim(Dr!cusname & ""))
        Dr.Close()

    End Sub
End Class
