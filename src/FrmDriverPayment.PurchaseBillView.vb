' Builds an on-screen preview of a driver purchase bill in C1FlexGrid2 from the bill keys saved in
' SupSalPrint.txt. ViewShow reads those keys first, then uses them in every query. It fills the
' grid from top to bottom: the date, whether the bill is a cash or credit bill, a column header,
' one row per product line, a totals row and the customer's details. The two handlers let the user
' leave the preview: a click parks the cursor in the hidden column, and Escape hides the grid.
Imports C1.Win.C1FlexGrid

Partial Public Class FrmDriverPayment
    Inherits System.Windows.Forms.Form

    Private Sub ViewShow()
        Dim str As String
        Dim rdr As SqlClient.SqlDataReader
        Dim Ii As Integer, Fy As String
        Dim rBillType As String, BillDate As Date

        Dim rRefNo, rBillNo As Double
        Dim Pamt(5) As String

        Dim TotAmt As Double
        Dim TotP, TotPC As Double
        Dim TotPCS, TotA As Double
        Dim Cmd As SqlClient.SqlCommand
        Dim PCS As Double

        ' Only the first five lines of the file are used, in fixed order: reference number, bill
        ' number, bill type, financial year and bill date. Each value is the text after the first
        ' colon, so "RefNo:123" gives "123". A line with no colon makes InStr return 0, and the
        ' whole line is taken.
        FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Input, OpenAccess.Read, , Len(1))
        Ii = 0
        Fy = ""
        While Not EOF(1)
            Ii = Ii + 1
            ap = LineInput(1)
            If Ii = 1 Then
                rRefNo = Mid(ap, InStr(1, ap, ":") + 1)

            ElseIf Ii = 2 Then
                rBillNo = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf Ii = 3 Then
                rBillType = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf Ii = 4 Then
                Fy = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf Ii = 5 Then
                BillDate = Mid(ap, InStr(1, ap, ":") + 1)
                ' Formatting to dd/MMM/yyyy and parsing back keeps only the calendar date, so the
                ' later rdate comparisons match on the day.
                BillDate = CDate(BillDate.ToString("dd/MMM/yyyy"))
            End If
        End While
        FileClose(1)

        ''''''''''BILL PRINT

        With C1FlexGrid2
            .Clear()
            .Rows.Count = 0
            .Cols.Count = 0
            ' Column 0 gets zero width and stays hidden. Columns 1 to 5 hold product name, pieces,
            ' MRP, rate and amount, and their widths add up to the grid's 575.
            .Cols.Count = 6
            .Width = 575
            .Cols(0).Width = 0
            .Cols(1).Width = 250
            .Cols(2).Width = 50
            .Cols(3).Width = 75
            .Cols(4).Width = 75
            .Cols(5).Width = 100

            .Rows.Count = .Rows.Count + 1
            .Item(.Rows.Count - 1, 1) = Format(BillDate, "dd/MMM/yyyy")
            Dim Cinv As CellStyle = Nothing
            Cinv = .Styles.Add("Yellow")
            Cinv.BackColor = Color.Yellow
            .SetCellStyle(.Rows.Count - 1, 1, Cinv)
            .SetCellStyle(.Rows.Count - 1, 2, Cinv)
            .SetCellStyle(.Rows.Count - 1, 3, Cinv)
            .SetCellStyle(.Rows.Count - 1, 4, Cinv)
            .SetCellStyle(.Rows.Count - 1, 5, Cinv)

            ' A bill counts as credit if any of its undeleted rows has BillType 'CR'. Otherwise it
            ' is shown as a cash bill. The single quotes in the year are doubled so the SQL
            ' literal stays intact.
            str = "Select * from Dpurchase S where refno=" & Val(rRefNo) & " and RecIssNo=" & Val(rBillNo) & " and yearcontrol='" & Replace(Trim(Fy), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & BillDate.ToString("dd/MMM/yyyy") & "' and isnull(BillType,'')='CR'"
            rdr = SKDATA(str, TranCon)
            If rdr.Read Then
                str = "CREDIT BILL"
            Else
                rdr.Close()
                str = "CASH BILL"
            End If
            .Rows.Count = .Rows.Count + 1
            .Item(.Rows.Count - 1, 1) = str
            Dim Ract As CellStyle = Nothing
            Ract = .Styles.Add("blue")
            Ract.BackColor = Color.Blue
            Ract.ForeColor = Color.White
            .SetCellStyle(.Rows.Count - 1, 1, Ract)

            Pamt(0) = "Product Name"
            Pamt(1) = "Pcs"
            Pamt(2) = "MRP"
            Pamt(3) = "Rate"
            Pamt(4) = "Amount"
            .Rows.Count = .Rows.Count + 1
            .Item(.Rows.Count - 1, 1) = Pamt(0)
            .Item(.Rows.Count - 1, 2) = Pamt(1)
            .Item(.Rows.Count - 1, 3) = Pamt(2)
            .Item(.Rows.Count - 1, 4) = Pamt(3)
            .Item(.Rows.Count - 1, 5) = Pamt(4)
            Cinv = Nothing
            Cinv = .Styles.Add("Yellow")
            Cinv.BackColor = Color.Yellow
            .SetCellStyle(.Rows.Count - 1, 1, Cinv)
            .SetCellStyle(.Rows.Count - 1, 2, Cinv)
            .SetCellStyle(.Rows.Count - 1, 3, Cinv)
            .SetCellStyle(.Rows.Count - 1, 4, Cinv)
            .SetCellStyle(.Rows.Count - 1, 5, Cinv)

            ' The detail rows are the bill's flag 'D' rows that have a non-zero subcode, in Rno
            ' order. The product name comes from the first SubProduct row in the main database
            ' with a matching subcode.
            str = "select (Select Top 1 SubProname from " & MAINDB & ".Dbo.SubProduct where subcode=S.SubCode) PName,* from Dpurchase S where refno=" & Val(rRefNo) & " and RecIssNo=" & Val(rBillNo) & " and yearcontrol='" & Replace(Trim(Fy), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & BillDate.ToString("dd/MMM/yyyy") & "' and flag in('D') and isnull(subcode,0)<>0 order by Rno"

            Cmd = New SqlClient.SqlCommand(str, TranCon)
            ' State converts to True for any state other than Closed, so the connection is always
            ' reopened fresh before the command runs.
            If Cmd.Connection.State Then
                Cmd.Connection.Close()
            End If
            Cmd.Connection.Open()
            Cmd.ExecuteNonQuery()
            rdr = Cmd.ExecuteReader

            Ii = 9
            While rdr.Read
                ' TotPC counts the detail rows for the "Tot.Items" figure, including rows whose
                ' pieces are blank.
                TotPC = TotPC + 1
                Ii = Ii + 1
                str = IIf(rdr("PName") & "" = "", "", rdr("PName"))
                Pamt(0) = str

                str = IIf(rdr("Pieces") & "" = "", "", rdr("Pieces"))
                PCS = 0
                ' A zero or empty value (Val of "" is 0) leaves the cell blank. Otherwise pieces
                ' are rounded to a whole number, and that rounded value is added to TotP.
                If Val(str) = 0 Then
                    str = ""
                Else
                    str = Format(Val(str), "0")
                    PCS = Val(str)
                    TotP = Val(TotP) + Val(str)
                End If
                Pamt(1) = str

                str = IIf(rdr("MRP") & "" = "", "", rdr("MRP"))
                If Val(str) = 0 Then
                    str = ""
                Else
                    str = Format(Val(str), "0.00")
                    If Val(PCS) > 0 Then
                        TotAmt = Val(TotAmt) + Val(PCS) * Val(str)
                    End If
                End If
                Pamt(2) = str


                str = IIf(rdr("Rate") & "" = "", "", rdr("Rate"))
                ' Rate is shown with two decimals and does not feed any total.
                If Val(str) = 0 Then
                    str = ""
                Else
                    str = Format(Val(str), "0.00")
                End If
                Pamt(3) = str


                str = IIf(rdr("TotalAmt") & "" = "", "", rdr("TotalAmt"))
                If Val(str) = 0 Then
                    str = ""
                Else
                    str = Format(Val(str), "0.00")
                    ' Positive amounts add up in TotPCS, and negative amounts add their absolute
                    ' value to TotA. The footer shows TotPCS - TotA, so lines of 100.00 and -20.00
                    ' give 80.00.
                    If Val(str) > 0 Then
                        TotPCS = Val(TotPCS) + Val(str)
                    Else
                        TotA = Val(TotA) + Val(Val(str) * -1)
                    End If
                End If
                Pamt(4) = str

                .Rows.Count = .Rows.Count + 1
                .Item(.Rows.Count - 1, 1) = Pamt(0)
                .Item(.Rows.Count - 1, 2) = Pamt(1)
                .Item(.Rows.Count - 1, 3) = Pamt(2)
                .Item(.Rows.Count - 1, 4) = Pamt(3)
                .Item(.Rows.Count - 1, 5) = Pamt(4)
            End While
            rdr.Close()
            ' The totals row puts the item count after its label in column 1, the piece total in
            ' column 2 and the net amount in column 5.
            Ii = Ii + 1
            Pamt(0) = "Tot.Items: "
            Pamt(1) = TotPC
            Pamt(2) = "       Tot.Pcs. "
            Pamt(3) = Val(TotP)
            Pamt(4) = " Total:"
            Pamt(5) = Format(TotPCS - TotA, "0.00")
            .Rows.Count = .Rows.Count + 1
            .Item(.Rows.Count - 1, 1) = Pamt(0) & Pamt(1)
            .Item(.Rows.Count - 1, 2) = Pamt(3)
            .Item(.Rows.Count - 1, 5) = Pamt(5)
            Cinv = Nothing
            Cinv = .Styles.Add("Yellow")
            Cinv.BackColor = Color.Yellow
            .SetCellStyle(.Rows.Count - 1, 1, Cinv)
            .SetCellStyle(.Rows.Count - 1, 2, Cinv)
            .SetCellStyle(.Rows.Count - 1, 3, Cinv)
            .SetCellStyle(.Rows.Count - 1, 4, Cinv)
            .SetCellStyle(.Rows.Count - 1, 5, Cinv)

            ' This blank row separates the totals from the customer block.
            .Rows.Count = .Rows.Count + 1
            ' The customer is looked up through the main connection, using the CusCode on the
            ' first matching 'D' row of the bill in the transaction database. If no customer
            ' matches, nothing more is added below the blank row.
            str = "Select * from customer where CusCode=(Select top 1 CusCode from " & TRANDB & ".Dbo.DPurchase S where refno=" & Val(rRefNo) & " and RecIssNo=" & Val(rBillNo) & " and yearcontrol='" & Replace(Trim(Fy), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & BillDate.ToString("dd/MMM/yyyy") & "' and flag='D') "
            rdr = SKDATA(str, MainCon)
            If rdr.Read Then
                str = rdr("cuscode") & ""
                ' Each customer field gets its own row in column 1, but only if it is not blank
                ' after trimming. That keeps the address block compact when fields are missing.
                If Trim(str) <> "" Then

                    .Rows.Count = .Rows.Count + 1
                    .Item(.Rows.Count - 1, 1) = " " & str
                End If
                str = rdr("cusname") & ""
                If Trim(str) <> "" Then
                    .Rows.Count = .Rows.Count + 1
                    .Item(.Rows.Count - 1, 1) = str

                    Ract = Nothing
                    ' The customer name row is highlighted green with yellow text so it stands out
                    ' from the address lines.
                    Ract = .Styles.Add("Green")
                    Ract.BackColor = Color.Green
                    Ract.ForeColor = Color.Yellow
                    .SetCellStyle(.Rows.Count - 1, 1, Ract)
                End If

                str = rdr("doorno") & " " & rdr("add1") & ""


                If Trim(str) <> "" Then
                    .Rows.Count = .Rows.Count + 1
                    .Item(.Rows.Count - 1, 1) = str
                End If
                str = rdr("add2") & ""

                If Trim(str) <> "" Then
                    .Rows.Count = .Rows.Count + 1
                    .Item(.Rows.Count - 1, 1) = str
                End If
                str = rdr("add3") & ""
                If Trim(str) <> "" Then
                    .Rows.Count = .Rows.Count + 1
                    .Item(.Rows.Count - 1, 1) = str
                End If
                str = rdr("area") & ""
                If Trim(str) <> "" Then
                    .Rows.Count = .Rows.Count + 1
                    .Item(.Rows.Count - 1, 1) = str
                End If
                ' City and pincode are joined directly into one line, and so are phone and cell.
                ' The line is skipped only when both parts are blank.
                str = rdr("city") & "" & rdr("pincode") & ""

                If Trim(str) <> "" Then
                    .Rows.Count = .Rows.Count + 1
                    .Item(.Rows.Count - 1, 1) = str
                End If
                str = rdr("phone") & "" & rdr("cell") & ""
                If Trim(str) <> "" Then
                    .Rows.Count = .Rows.Count + 1
                    .Item(.Rows.Count - 1, 1) = str
                End If

            End If
            rdr.Close()

        End With

    End Sub

    Private Sub C1FlexGrid2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles C1FlexGrid2.Click
        ' Moving the cursor to the zero-width column 0 keeps the highlight away from the visible
        ' bill cells.
        C1FlexGrid2.Col = 0

    End Sub

    Private Sub C1FlexGrid2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        ' Escape hides the preview grid and gives focus back to Msf.
        If e.KeyCode = Keys.Escape Then
            C1FlexGrid2.Visible = False
            Msf.Focus()


        End If
    End Sub

End Class
