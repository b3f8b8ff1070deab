' Builds an on-screen bill slip in C1FlexGrid2 from a slip key saved in SupSalPrint.txt under
' SKCurDir. ViewShow reads the reference, slip number, year and date from that file. It then
' queries Dpurchase on TranCon for the bill label and item rows, and totals pieces and amounts as
' it goes. Last, it looks up the customer on MainCon to append address rows. The grid handlers
' move the cursor to hidden column 0 and hide the grid on Escape, and Msf row/column changes are
' passed on to Msf_Click.
Imports System.Data.OleDb
Imports System.Data
Imports System.Data.SqlClient
Partial Public Class FrmOutStandingReport
    Inherits System.Windows.Forms.Form

    Private Sub ViewShow()
        Dim I1, PcsAmt, tMRPAmt As Double
        Dim BRowNo As Integer
        Dim BillType As String
        Dim BillDate As Date
        Dim rs As SqlDataReader

        Dim selrate, seramount, RefNo As Double
        Dim RecIssNo As Double
        Dim cmd As SqlCommand
        Dim TRate As Double, tPcs As Double


        Dim arr(5) As String
        TRate = 0
        Dim tmpStr As String
        PcsAmt = 0
        tPcs = 0
        selrate = 0
        seramount = 0
        ' File number 1 must be free when this runs, and it is released by FileClose after the
        ' loop.
        FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Input, OpenAccess.Read, OpenShare.Default, Len(1))
        BRowNo = 0
        Dim YearControl As String = ""
        ' Only the first five lines are used, by position: reference, slip number, bill type,
        ' year and date. Any further lines are read and ignored.
        While Not EOF(1)
            BRowNo = BRowNo + 1
            ap = LineInput(1)
            If BRowNo = 1 Then
                ' Each value is the text after the first colon on its line, so "Ref:125" gives
                ' 125. With no colon, InStr returns 0 and the whole line is taken.
                RefNo = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf BRowNo = 2 Then
                RecIssNo = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf BRowNo = 3 Then
                BillType = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf BRowNo = 4 Then
                YearControl = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf BRowNo = 5 Then
                ' Parsing, formatting to dd/MMM/yyyy and parsing again drops any time of day, so
                ' the rdate comparisons below match on the day only.
                BillDate = CDate(CDate(Mid(ap, InStr(1, ap, ":") + 1)).ToString("dd/MMM/yyyy"))
            End If
        End While
        FileClose(1)
        ' The grid is rebuilt from empty on each call. Column 0 has zero width, and columns 1 to 5
        ' hold name, pieces, MRP, rate and amount.
        With C1FlexGrid2
            .Clear()
            .Rows.Count = 0 : .Cols.Count = 0
            .Cols.Count = 6 : .Width = 575
            .Cols(0).Width = 0 : .Cols(1).Width = 250
            .Cols(2).Width = 50 : .Cols(3).Width = 75
            .Cols(4).Width = 75 : .Cols(5).Width = 100
            .Rows.Count = .Rows.Count + 1
            .Item(.Rows.Count - 1, 1) = Format(BillDate, "dd/MMM/yyyy")
            Dim stlg2 As C1.Win.C1FlexGrid.CellStyle = Nothing
            ' Only columns 1 to 5 of the date row are painted yellow. The header and totals rows
            ' repeat this pattern.
            stlg2 = .Styles.Add("Yellow")
            stlg2.BackColor = Color.Yellow
            .SetCellStyle(.Rows.Count - 1, 1, stlg2)
            .SetCellStyle(.Rows.Count - 1, 2, stlg2)
            .SetCellStyle(.Rows.Count - 1, 3, stlg2)
            .SetCellStyle(.Rows.Count - 1, 4, stlg2)
            .SetCellStyle(.Rows.Count - 1, 5, stlg2)

            ' The slip is labelled CREDIT BILL only if some matching row not marked de='Y' has
            ' BillType 'CR'. The same refno, RecIssNo, yearcontrol, de and rdate filters recur in
            ' the item and customer queries, so a change to one must be made in all three.
            rs = SKDATA("Select * from Dpurchase S where refno=" & Val(RefNo) & " and RecIssNo=" & Val(RecIssNo) & " and yearcontrol='" & Replace(Trim(YearControl), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & BillDate.ToString("dd/MMM/yyyy") & "' and isnull(BillType,'')='CR'", TranCon)
            If rs.Read = True Then
                tmpStr = "CREDIT BILL"
            Else
                rs.Close()
                tmpStr = "CASH BILL"
            End If

            .Rows.Count = .Rows.Count + 1
            .Item(.Rows.Count - 1, 1) = tmpStr

            Dim stlg5 As C1.Win.C1FlexGrid.CellStyle = Nothing
            stlg5 = .Styles.Add("blue")
            stlg5.BackColor = Color.Blue
            stlg5.ForeColor = Color.White
            .SetCellStyle(.Rows.Count - 1, 1, stlg5)
            arr(0) = "Product Name"
            arr(1) = "Pcs"
            arr(2) = "MRP"
            arr(3) = "Rate"
            arr(4) = "Amount"
            .Rows.Count = .Rows.Count + 1
            .Item(.Rows.Count - 1, 1) = arr(0)
            .Item(.Rows.Count - 1, 2) = arr(1)
            .Item(.Rows.Count - 1, 3) = arr(2)
            .Item(.Rows.Count - 1, 4) = arr(3)
            .Item(.Rows.Count - 1, 5) = arr(4)

            stlg2 = Nothing
            stlg2 = .Styles.Add("Yellow")
            stlg2.BackColor = Color.Yellow
            .SetCellStyle(.Rows.Count - 1, 1, stlg2)
            .SetCellStyle(.Rows.Count - 1, 2, stlg2)
            .SetCellStyle(.Rows.Count - 1, 3, stlg2)
            .SetCellStyle(.Rows.Count - 1, 4, stlg2)
            .SetCellStyle(.Rows.Count - 1, 5, stlg2)
            ' Items are only flag 'D' rows with a nonzero SubCode, in Rno order. The product name
            ' comes from the first SubProduct row in MAINDB with the same subcode.
            tmpStr = "select (Select Top 1 SubProname from " & MAINDB & ".Dbo.SubProduct where subcode=S.SubCode) PName,* from Dpurchase S where refno=" & Val(RefNo) & " and RecIssNo=" & Val(RecIssNo) & " and yearcontrol='" & Replace(Trim(YearControl), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & BillDate.ToString("dd/MMM/yyyy") & "' and flag in('D') and isnull(subcode,0)<>0 order by Rno"
            cmd = New SqlClient.SqlCommand(tmpStr, TranCon)
            If cmd.Connection.State <> ConnectionState.Closed Then cmd.Connection.Close()
            cmd.Connection.Open()
            cmd.ExecuteNonQuery()
            rs = cmd.ExecuteReader
            ' BRowNo is reused as a counter from 9 here. Grid rows are always appended through
            ' Rows.Count, so it does not place anything.
            BRowNo = 9
            Do While rs.Read = True
                ' tPcs counts item rows, not pieces, and is shown after Tot.Items. PcsAmt holds
                ' the piece sum.
                tPcs = tPcs + 1
                BRowNo = BRowNo + 1
                tmpStr = IIf((rs("PName") & "") = "", "", rs("PName"))
                arr(0) = tmpStr
                tmpStr = IIf((rs("Pieces") & "") = "", "", rs("Pieces"))
                I1 = 0
                ' Zero, empty or non-numeric values show as blank cells. Pieces are rounded to a
                ' whole number by Format "0", so 2.6 shows as 3, and I1 keeps that rounded count
                ' for the MRP product.
                If Val(tmpStr) = 0 Then
                    tmpStr = ""
                Else
                    tmpStr = Format(Val(tmpStr), "0")
                    I1 = Val(tmpStr)
                    PcsAmt = Val(PcsAmt) + Val(tmpStr)
                End If
                arr(1) = tmpStr
                tmpStr = IIf((rs("MRP") & "") = "", "", rs("MRP"))
                If Val(tmpStr) = 0 Then
                    tmpStr = ""
                Else
                    tmpStr = Format(Val(tmpStr), "0.00")
                    ' MRP value builds up only for rows with pieces, e.g. 3 pieces at MRP 45.00
                    ' add 135 to tMRPAmt.
                    If Val(I1) > 0 Then
                        tMRPAmt = Val(tMRPAmt) + Val(I1) * Val(tmpStr)
                    End If
                End If
                arr(2) = tmpStr
                tmpStr = IIf((rs("Rate") & "") = "", "", rs("Rate"))
                If Val(tmpStr) = 0 Then
                    tmpStr = ""
                Else
                    tmpStr = Format(Val(tmpStr), "0.00")
                End If
                arr(3) = tmpStr

                tmpStr = IIf((rs("TotalAmt") & "") = "", "", rs("TotalAmt"))
                If Val(tmpStr) = 0 Then
                    tmpStr = ""
                Else
                    tmpStr = Format(Val(tmpStr), "0.00")
                    ' Positive amounts add to selrate, and negative ones add to seramount as
                    ' positive values. The net total is selrate minus seramount, so items of
                    ' 120.00 and -20.00 give 100.00.
                    If Val(tmpStr) > 0 Then
                        selrate = Val(selrate) + Val(tmpStr)
                    Else
                        seramount = Val(seramount) + Val(Val(tmpStr) * -1)
                    End If
                End If

                arr(4) = tmpStr
                .Rows.Count = .Rows.Count + 1
                .Item(.Rows.Count - 1, 1) = arr(0)
                .Item(.Rows.Count - 1, 2) = arr(1)
                .Item(.Rows.Count - 1, 3) = arr(2)
                .Item(.Rows.Count - 1, 4) = arr(3)
                .Item(.Rows.Count - 1, 5) = arr(4)
            Loop
            rs.Close()
            BRowNo = BRowNo + 1
            arr(0) = "Tot.Items: "
            arr(1) = tPcs
            arr(2) = "       Tot.Pcs. "
            arr(3) = Val(PcsAmt)
            arr(4) = " Total:"
            arr(5) = Format(selrate - seramount, "0.00")
            .Rows.Count = .Rows.Count + 1
            ' The totals row puts the item count in column 1, the piece sum in column 2 and the
            ' net amount in column 5.
            .Item(.Rows.Count - 1, 1) = arr(0) & arr(1)
            .Item(.Rows.Count - 1, 2) = arr(3)
            .Item(.Rows.Count - 1, 5) = arr(5)
            stlg2 = Nothing
            stlg2 = .Styles.Add("Yellow")
            stlg2.BackColor = Color.Yellow
            .SetCellStyle(.Rows.Count - 1, 1, stlg2)
            .SetCellStyle(.Rows.Count - 1, 2, stlg2)
            .SetCellStyle(.Rows.Count - 1, 3, stlg2)
            .SetCellStyle(.Rows.Count - 1, 4, stlg2)
            .SetCellStyle(.Rows.Count - 1, 5, stlg2)
            ' This empty row separates the totals from the customer block.
            .Rows.Count = .Rows.Count + 1
            ' The customer is found by the CusCode of the first matching flag 'D' row in TRANDB.
            ' Unlike the item query, this subquery does not require a nonzero SubCode.
            rs = SKDATA("Select * from customer where CusCode=(Select top 1 CusCode from " & TRANDB & ".Dbo.DPurchase S where refno=" & Val(RefNo) & " and RecIssNo=" & Val(RecIssNo) & " and yearcontrol='" & Replace(Trim(YearControl), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & BillDate.ToString("dd/MMM/yyyy") & "' and flag='D') ", MainCon)
            If rs.Read Then
                ' Each customer field adds a row only when it is non-blank after trimming, so the
                ' block's height varies. When no customer matches, nothing is added after the
                ' blank row.
                tmpStr = rs("cuscode") & ""
                If Trim(tmpStr) <> "" Then
                    .Rows.Count = .Rows.Count + 1
                    .Item(.Rows.Count - 1, 1) = " " & tmpStr
                End If
                tmpStr = rs("cusname") & ""
                If Trim(tmpStr) <> "" Then
                    .Rows.Count = .Rows.Count + 1
                    .Item(.Rows.Count - 1, 1) = tmpStr

                    stlg5 = Nothing
                    ' Only the customer name row gets the green background with yellow text.
                    stlg5 = .Styles.Add("Green")
                    stlg5.BackColor = Color.Green
                    stlg5.ForeColor = Color.Yellow
                    .SetCellStyle(.Rows.Count - 1, 1, stlg5)

                End If

                tmpStr = rs("doorno") & " " & rs("add1") & ""
                If Trim(tmpStr) <> "" Then
                    .Rows.Count = .Rows.Count + 1
                    .Item(.Rows.Count - 1, 1) = tmpStr
                End If
                tmpStr = rs("add2") & ""
                If Trim(tmpStr) <> "" Then
                    .Rows.Count = .Rows.Count + 1
                    .Item(.Rows.Count - 1, 1) = tmpStr
                End If
                tmpStr = rs("add3") & ""
                If Trim(tmpStr) <> "" Then
                    .Rows.Count = .Rows.Count + 1
                    .Item(.Rows.Count - 1, 1) = tmpStr
                End If
                tmpStr = rs("area") & ""
                If Trim(tmpStr) <> "" Then
                    .Rows.Count = .Rows.Count + 1
                    .Item(.Rows.Count - 1, 1) = tmpStr
                End If
                ' City and pincode are joined with no separator, as are phone and cell on the next
                ' line.
                tmpStr = rs("city") & "" & rs("pincode") & ""
                If Trim(tmpStr) <> "" Then
                    .Rows.Count = .Rows.Count + 1
                    .Item(.Rows.Count - 1, 1) = tmpStr
                End If
                tmpStr = rs("phone") & "" & rs("cell") & ""
                If Trim(tmpStr) <> "" Then
                    .Rows.Count = .Rows.Count + 1
                    .Item(.Rows.Count - 1, 1) = tmpStr
                End If
            End If
            rs.Close()

        End With
    End Sub

    Private Sub C1FlexGrid2_Click(sender As Object, e As EventArgs) Handles C1FlexGrid2.Click
        ' Any click moves the current column back to the zero-width column 0.
        C1FlexGrid2.Col = 0
    End Sub

    Private Sub C1FlexGrid2_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles C1FlexGrid2.KeyDown
        Select Case e.KeyCode
            Case Keys.Escape
                ' Escape hides the slip grid and returns focus to Msf.
                C1FlexGrid2.Visible = False : Msf.Focus()
        End Select
    End Sub

    Private Sub Msf_RowColChange(sender As Object, e As EventArgs) Handles Msf.RowColChange
        ' Every row or column change on Msf is passed to Msf_Click, with SKClick as its event
        ' argument.
        Msf_Click(Msf, SKClick)
    End Sub

End Class
