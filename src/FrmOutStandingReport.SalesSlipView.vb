' Builds an on-screen copy of one sales slip in the C1FlexGrid2 grid. ViewShowS reads the slip's
' reference number, issue number, year control and date from SupSalPrint.txt in conset.SKCurDir.
' It then uses those four values as the shared key for every query. The Collection flags decide
' the bill type, the sales rows become item lines and totals, a grouped Collection query supplies
' payment, scheme, credit and counter details, and the customer table supplies the address block.
' Rows are appended in that order, so each section sits below the one before it, and the grid is
' cleared first so repeated calls start from an empty slip.
Partial Public Class FrmOutStandingReport
    Inherits System.Windows.Forms.Form

    Private Sub ViewShowS()
        Dim RefNo, RecIssNo As Double
        Dim YearControl, sql As String
        Dim Cmd As SqlClient.SqlCommand
        Dim DR As SqlClient.SqlDataReader
        Dim d As Integer, Columns(5), FILE_NAME As String, TDATE As Date
        ' SCHTOT counts pieces, TTOT holds the MRP value of non-free items, ITEMS counts sales
        ' rows, Tot sums positive line totals and NetRet sums negative line totals as a positive
        ' amount.
        Dim SCHTOT, TTOT, ITEMS As Double, PCS As Double, Tot, NetRet As Double
        TTOT = 0
        SCHTOT = 0
        ITEMS = 0
        Tot = 0
        NetRet = 0
        FILE_NAME = conset.SKCurDir & "\SupSalPrint.txt"
        ' File number 1 is used, so it must not already be open elsewhere, and FileOpen raises an
        ' error if SupSalPrint.txt does not exist.
        FileOpen(1, FILE_NAME, OpenMode.Input, OpenAccess.Read, , Len(1))
        d = 0
        YearControl = ""
        ' Each line is expected as label:value, and only the text after the first colon is kept.
        ' With no colon, InStr returns 0, Mid starts at 1 and the whole line is taken. Only the
        ' first five lines are assigned; any later lines are read and ignored.
        While Not EOF(1)
            d = d + 1
            conset.ap = LineInput(1)
            If d = 1 Then
                RefNo = Mid(conset.ap, InStr(1, conset.ap, ":") + 1)
            ElseIf d = 2 Then
                RecIssNo = Mid(conset.ap, InStr(1, conset.ap, ":") + 1)
            ElseIf d = 3 Then
                FILE_NAME = Mid(conset.ap, InStr(1, conset.ap, ":") + 1)
            ElseIf d = 4 Then
                YearControl = Mid(conset.ap, InStr(1, conset.ap, ":") + 1)
            ElseIf d = 5 Then
                TDATE = CDate(Mid(conset.ap, InStr(1, conset.ap, ":") + 1))
                ' Formatting to dd/MMM/yyyy and parsing back drops any time part, so TDATE is the
                ' bare slip date; the same format is used for every rdate comparison below.
                TDATE = CDate(TDATE.ToString("dd/MMM/yyyy"))
            End If
        End While
        FileClose(1)
        With C1FlexGrid2
            .Clear()
            .Rows.Count = 0
            .Cols.Count = 0
            .Cols.Count = 6
            .Width = 575
            ' Column 0 is hidden at zero width, so all visible content goes in columns 1 to 5.
            .Cols(0).Width = 0
            .Cols(1).Width = 250
            .Cols(2).Width = 50
            .Cols(3).Width = 75
            .Cols(4).Width = 75
            .Cols(5).Width = 100
            .Rows.Count = .Rows.Count + 1
            .Item(.Rows.Count - 1, 1) = Format(TDATE, "dd/MMM/yyyy")
            Dim CellStyle3 As C1.Win.C1FlexGrid.CellStyle = Nothing
            CellStyle3 = .Styles.Add("Yellow")
            CellStyle3.BackColor = Color.Yellow
            .SetCellStyle(.Rows.Count - 1, 1, CellStyle3)
            .SetCellStyle(.Rows.Count - 1, 2, CellStyle3)
            .SetCellStyle(.Rows.Count - 1, 3, CellStyle3)
            .SetCellStyle(.Rows.Count - 1, 4, CellStyle3)
            .SetCellStyle(.Rows.Count - 1, 5, CellStyle3)
            Dim Billtype As String

            ' The flags are tried in order CR, R, Q, and the first match wins: credit, card,
            ' cheque, and cash when none match. Apostrophes in YearControl are doubled for the SQL
            ' literal, and rows whose de is 'Y' are excluded here as in every query in this
            ' method.
            sql = "Select * from Collection S where refno=" & Val(RefNo) & " and RecIssNo=" & Val(RecIssNo) & " and yearcontrol='" & Replace(Trim(YearControl), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & TDATE.ToString("dd/MMM/yyyy") & "' and isnull(Flag,'')='CR'"
            DR = SKDATA(sql, TranCon)
            If DR.Read = True Then
                Billtype = "CREDIT BILL"
            Else
                DR.Close()
                sql = "Select * from Collection S where refno=" & Val(RefNo) & " and RecIssNo=" & Val(RecIssNo) & " and yearcontrol='" & Replace(Trim(YearControl), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & TDATE.ToString("dd/MMM/yyyy") & "' and isnull(Flag,'')='R'"
                DR = SKDATA(sql, TranCon)
                If DR.Read = True Then
                    Billtype = "CARD BILL"
                Else
                    DR.Close()
                    sql = "Select * from Collection S where refno=" & Val(RefNo) & " and RecIssNo=" & Val(RecIssNo) & " and yearcontrol='" & Replace(Trim(YearControl), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & TDATE.ToString("dd/MMM/yyyy") & "' and isnull(Flag,'')='Q'"
                    DR = SKDATA(sql, TranCon)
                    If DR.Read = True Then
                        Billtype = "CHEQUE BILL"
                    Else
                        DR.Close()
                        Billtype = "CASH BILL"
                    End If
                End If
            End If


            .Rows.Count = .Rows.Count + 1
            .Item(.Rows.Count - 1, 1) = Billtype
            Dim CellStyle1 As C1.Win.C1FlexGrid.CellStyle = Nothing
            CellStyle1 = .Styles.Add("blue")
            CellStyle1.BackColor = Color.Blue
            CellStyle1.ForeColor = Color.White
            .SetCellStyle(.Rows.Count - 1, 1, CellStyle1)
            Columns(0) = "Product Name"
            Columns(1) = "Pcs"
            Columns(2) = "MRP"
            Columns(3) = "Rate"
            Columns(4) = "Amount"
            .Rows.Count = .Rows.Count + 1
            .Item(.Rows.Count - 1, 1) = Columns(0)
            .Item(.Rows.Count - 1, 2) = Columns(1)
            .Item(.Rows.Count - 1, 3) = Columns(2)
            .Item(.Rows.Count - 1, 4) = Columns(3)
            .Item(.Rows.Count - 1, 5) = Columns(4)
            Dim CellStyle2 As C1.Win.C1FlexGrid.CellStyle = Nothing
            CellStyle2 = .Styles.Add("Yellow")
            CellStyle2.BackColor = Color.Yellow
            .SetCellStyle(.Rows.Count - 1, 1, CellStyle2)
            .SetCellStyle(.Rows.Count - 1, 2, CellStyle2)
            .SetCellStyle(.Rows.Count - 1, 3, CellStyle2)
            .SetCellStyle(.Rows.Count - 1, 4, CellStyle2)
            .SetCellStyle(.Rows.Count - 1, 5, CellStyle2)
            ' One row comes back per sales line of the slip, with PName looked up from SubProduct
            ' in MAINDB by the row's subcode.
            sql = "select (Select Top 1 SubProname from " & MAINDB & ".Dbo.SubProduct where subcode=S.SubCode) PName,* from sales S where refno=" & Val(RefNo) & " and RecIssNo=" & Val(RecIssNo) & " and yearcontrol='" & Replace(Trim(YearControl), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & TDATE.ToString("dd/MMM/yyyy") & "' "
            Cmd = New SqlClient.SqlCommand(sql, TranCon)
            ' Closing and reopening makes the command start on a freshly opened TranCon, whatever
            ' state the bill-type lookup left the connection in.
            If Cmd.Connection.State <> ConnectionState.Closed Then Cmd.Connection.Close()
            Cmd.Connection.Open()
            ' This runs the select once and discards the result; the reader on the next line runs
            ' it again to fetch the rows.
            Cmd.ExecuteNonQuery()
            DR = Cmd.ExecuteReader
            d = 9
            While DR.Read
                ITEMS = ITEMS + 1
                d = d + 1
                sql = IIf(DR.Item("PName") & "" = "", "", DR.Item("PName"))
                Columns(0) = sql
                sql = IIf(DR.Item("Pieces") & "" = "", "", DR.Item("Pieces"))
                PCS = 0
                ' In a single-line If, every colon-joined statement after Else belongs to the
                ' Else. So PCS and SCHTOT change only when pieces are nonzero, and zero pieces
                ' show as blank. Example: Pieces 3 shows "3", sets PCS to 3 and adds 3 to SCHTOT.
                If Val(sql) = 0 Then sql = "" Else sql = Format(Val(sql), "0") : PCS = Val(sql) : SCHTOT = Val(SCHTOT) + Val(sql)
                Columns(1) = sql
                sql = IIf(DR.Item("FREE") & "" = "", "", DR.Item("FREE"))
                ' A free item shows FREE in the MRP column and adds nothing to TTOT.
                If UCase(Trim(sql)) = "Y" Then
                    sql = "FREE"
                Else
                    sql = IIf(DR.Item("MRP") & "" = "", "", DR.Item("MRP"))
                    ' TTOT builds the MRP value of the slip. Example: 3 pieces at MRP 40.00 add
                    ' 120 to TTOT; rows with zero pieces add nothing.
                    If Val(sql) = 0 Then sql = "" Else sql = Format(Val(sql), "0.00") : If Val(PCS) > 0 Then TTOT = Val(TTOT) + (Val(PCS) * Val(sql))
                End If
                Columns(2) = sql
                sql = IIf(DR.Item("Rate") & "" = "", "", DR.Item("Rate"))
                If Val(sql) = 0 Then sql = "" Else sql = Format(Val(sql), "0.00")
                Columns(3) = sql
                sql = IIf(DR.Item("Total") & "" = "", "", DR.Item("Total"))
                ' The sign of Total splits the amounts: positive totals go to Tot, and negative
                ' totals go to NetRet as positive values. Example: lines of 100 and -30 give Tot
                ' 100 and NetRet 30, while a zero total adds to neither.
                If Val(sql) = 0 Then sql = "" Else sql = Format(Val(sql), "0.00") : If Val(sql) > 0 Then Tot = Val(Tot) + Val(sql) Else NetRet = Val(NetRet) + Val(Val(sql) * -1)
                Columns(4) = sql
                .Rows.Count = .Rows.Count + 1
                .Item(.Rows.Count - 1, 1) = Columns(0)
                .Item(.Rows.Count - 1, 2) = Columns(1)
                .Item(.Rows.Count - 1, 3) = Columns(2)
                .Item(.Rows.Count - 1, 4) = Columns(3)
                .Item(.Rows.Count - 1, 5) = Columns(4)
            End While
            d = d + 1
            Columns(0) = "Tot.Items: "
            Columns(1) = ITEMS
            Columns(2) = "       Tot.Pcs. "
            Columns(3) = Val(SCHTOT)
            Columns(4) = " Total:"
            ' The net slip value is Tot minus NetRet, so the example above shows 70.00.
            Columns(5) = Format(Tot - NetRet, "0.00")
            .Rows.Count = .Rows.Count + 1
            ' Columns is a String array, so ITEMS was stored as text and + concatenates, giving
            ' for example "Tot.Items: 3". The piece count goes in column 2 and the net total in
            ' column 5.
            .Item(.Rows.Count - 1, 1) = Columns(0) + Columns(1)
            .Item(.Rows.Count - 1, 2) = Columns(3)
            .Item(.Rows.Count - 1, 5) = Columns(5)
            Dim CellStyle4 As C1.Win.C1FlexGrid.CellStyle = Nothing
            CellStyle4 = .Styles.Add("Yellow")
            CellStyle4.BackColor = Color.Yellow
            .SetCellStyle(.Rows.Count - 1, 1, CellStyle4)
            .SetCellStyle(.Rows.Count - 1, 2, CellStyle4)
            .SetCellStyle(.Rows.Count - 1, 3, CellStyle4)
            .SetCellStyle(.Rows.Count - 1, 4, CellStyle4)
            .SetCellStyle(.Rows.Count - 1, 5, CellStyle4)
            ' The saving is the MRP value minus the positive totals. Example: TTOT 120 and Tot 100
            ' give "Your's Saving Rs.20.00"; if Tot exceeds TTOT, the figure shows as negative.
            If Val(Tot) - Val(TTOT) <> 0 Then
                .Rows.Count = .Rows.Count + 1
                .Item(.Rows.Count - 1, 1) = "Your's Saving Rs." & Format(Val(TTOT) - Val(Tot), "0.00")
            End If
            ' When the slip has returns, gross sales and the return amount appear on separate rows
            ' under the net total.
            If Val(NetRet) > 0 Then
                .Rows.Count = .Rows.Count + 1
                .Item(.Rows.Count - 1, 1) = "Sales"
                .Item(.Rows.Count - 1, 5) = Tot

                .Rows.Count = .Rows.Count + 1
                .Item(.Rows.Count - 1, 1) = "Return"
                .Item(.Rows.Count - 1, 5) = NetRet
            End If
            ' Rows are grouped by customer, counter, slip keys and staff, and only the first group
            ' is read. Scheme and CreditBal are running balances from customerpoints and
            ' OutStanding, where R adds and anything else subtracts. Cash nets collections flagged
            ' C, with issues positive and receipts negative. Diff is returncash from the slip's
            ' sales rows.
            sql = "select sum(case when reciss='I' and isnull(flag,'')='CR' then amount when reciss='R' and isnull(flag,'')='CR' then -amount end) Credit,(select sum(case when RecIss='R' then amount else -Amount end) from OutStanding where isnull(de,'')<>'Y' and cuscode=c.tcuscode)CreditBal,(select sum(case when RecIss='R' then amount else -Amount end) from customerpoints where isnull(de,'')<>'Y' and cuscode=c.tcuscode)Scheme,cashcountercode,(select top 1 OperName from " & MAINDB & ".Dbo.operator where oper_code=c.upstaff) OperName,(select top 1 returncash from sales where refno=c.refno  and recissno=c.recissno and yearcontrol=c.yearcontrol and branch=c.branch),(select top 1 UPTime from sales where refno=c.refno  and recissno=c.recissno and yearcontrol=c.yearcontrol and branch=c.branch) UpTime,sum(case when reciss='I' and isnull(flag,'')<>'C' then amount when reciss='R' and isnull(flag,'')<>'C' then -amount end) Total,sum(case when reciss='I' and isnull(flag,'')='C' then amount when reciss='R' and isnull(flag,'')='C' then -amount end) Cash,(select top 1 returncash from sales where refno=c.refno  and recissno=c.recissno and yearcontrol=c.yearcontrol and branch=c.branch and isnull(de,'')<>'Y') Diff from collection c where refno=" & Val(RefNo) & " and RecIssNo=" & Val(RecIssNo) & " and yearcontrol='" & Replace(Trim(YearControl), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & TDATE.ToString("dd/MMM/yyyy") & "' group by c.tcuscode,cashcountercode,refno,yearcontrol,branch,upstaff,C.Recissno "

            Cmd = New SqlClient.SqlCommand(sql, TranCon)
            If Cmd.Connection.State <> ConnectionState.Closed Then Cmd.Connection.Close()
            Cmd.Connection.Open()
            Cmd.ExecuteNonQuery()
            DR = Cmd.ExecuteReader
            If DR.Read = True Then
                sql = ""
                ' The scheme text is held in Columns(0) so it can be printed just above AMT
                ' TENDERED, and only when a tendered amount is shown.
                If DR.Item("scheme") Is System.DBNull.Value = False Then sql = Format(Val(DR.Item("scheme")), "0.00")
                If Val(sql) <> 0 Then Columns(0) = "Scheme : " & sql Else Columns(0) = ""
                sql = ""
                If DR.Item("Cash") Is System.DBNull.Value = False Then sql = Format(Val(DR.Item("cash")), "0.00")
                Dim Ret As Double
                Ret = Val(sql)
                sql = ""
                If DR.Item("DIFF") Is System.DBNull.Value = False Then sql = Format(Val(DR.Item("DIFF")), "0.00")
                ' Cash received is Cash minus Diff. Example: Cash 500 and Diff 20 give 480.00.
                ' RSet pads the value to 14 characters so the amounts right-align in column 5.
                Ret = Val(Val(sql) * -1) + Val(Ret)
                If Val(Ret) <> 0 Then
                    .Rows.Count = .Rows.Count + 1
                    .Item(.Rows.Count - 1, 1) = "CASH RECEIVED: "
                    .Item(.Rows.Count - 1, 5) = RSet(Format(Ret, "0.00"), 14)
                End If
                sql = ""
                If DR.Item("Total") Is System.DBNull.Value = False Then sql = Format(Val(sql) + Val(DR.Item("Total")), "0.00")
                ' The tendered amount comes from Tot rounded to a whole number and shown unsigned
                ' with two decimals. Example: Tot 249.60 becomes "250", then "250.00".
                sql = Format(Val(Tot), "0")
                If Val(sql) <> 0 Then
                    If Val(sql) < 0 Then
                        sql = Format(Val(sql) * -1, "0.00")
                    Else
                        sql = Format(Val(sql), "0.00")
                    End If
                    sql = RSet(sql, 14)
                    If Columns(0) <> "" Then
                        .Rows.Count = .Rows.Count + 1
                        .Item(.Rows.Count - 1, 1) = Columns(0)
                    End If
                    .Rows.Count = .Rows.Count + 1
                    .Item(.Rows.Count - 1, 1) = "AMT TENDERED : "
                    .Item(.Rows.Count - 1, 5) = sql
                End If
                sql = ""
                ' The credit balance line is printed above TENDERED BAL, and only when Diff is
                ' nonzero; TENDERED BAL shows Diff itself.
                If DR.Item("CreditBal") Is System.DBNull.Value = False Then sql = Format(Val(DR.Item("CreditBal")), "0.00")
                If Val(sql) <> 0 Then Columns(0) = "Credit : " & sql Else Columns(0) = ""
                sql = ""
                If DR.Item("DIFF") Is System.DBNull.Value = False Then sql = Format(Val(DR.Item("DIFF")), "0.00")
                If Val(sql) <> 0 Then
                    sql = RSet(sql, 14)
                    If Columns(0) <> "" Then
                        .Rows.Count = .Rows.Count + 1
                        .Item(.Rows.Count - 1, 1) = Columns(0)
                    End If
                    .Rows.Count = .Rows.Count + 1
                    .Item(.Rows.Count - 1, 1) = "TENDERED BAL : "
                    .Item(.Rows.Count - 1, 5) = sql
                End If
                sql = ""
                ' The counter code, the update time as HH:mm and the operator name each get their
                ' own row, even when empty.
                If DR.Item("CashCountercode") Is System.DBNull.Value = False Then sql = DR.Item("CashCountercode")
                Columns(0) = sql
                sql = ""
                If DR.Item("UPTIME") Is System.DBNull.Value = False Then sql = Format(DR.Item("UPTIME"), "HH:mm")
                Columns(1) = sql
                sql = ""
                If DR.Item("OperName") Is System.DBNull.Value = False Then sql = DR.Item("OperName")
                .Rows.Count = .Rows.Count + 1
                .Item(.Rows.Count - 1, 1) = Columns(0)
                .Rows.Count = .Rows.Count + 1
                .Item(.Rows.Count - 1, 1) = Columns(1)
                .Rows.Count = .Rows.Count + 1
                .Item(.Rows.Count - 1, 1) = sql
                sql = ""
            End If
            ' This blank row separates the payment details from the customer block.
            .Rows.Count = .Rows.Count + 1
            ' The customer code comes from the first matching sales row in TRANDB, and the
            ' customer record is read through MainCon. When no customer matches, no address rows
            ' are added.
            sql = "Select * from customer where CusCode=(Select top 1 TcusCode from " & TRANDB & ".Dbo.sales S where refno=" & Val(RefNo) & " and RecIssNo=" & Val(RecIssNo) & " and yearcontrol='" & Replace(Trim(YearControl), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & TDATE.ToString("dd/MMM/yyyy") & "') "
            DR = SKDATA(sql, MainCon)
            If DR.Read = True Then
                sql = DR.Item("cuscode") & ""
                If Trim(sql) <> "" Then
                    .Rows.Count = .Rows.Count + 1
                    .Item(.Rows.Count - 1, 1) = " " & sql
                End If
                ' Only non-blank fields get a row; the customer name is highlighted in yellow text
                ' on green.
                sql = DR.Item("cusname") & ""
                If Trim(sql) <> "" Then
                    .Rows.Count = .Rows.Count + 1
                    .Item(.Rows.Count - 1, 1) = sql
                    Dim CellStyle5 As C1.Win.C1FlexGrid.CellStyle = Nothing
                    CellStyle5 = .Styles.Add("Green")
                    CellStyle5.BackColor = Color.Green
                    CellStyle5.ForeColor = Color.Yellow
                    .SetCellStyle(.Rows.Count - 1, 1, CellStyle5)
                End If
                sql = DR.Item("doorno") & " " & DR.Item("add1") & ""
                If Trim(sql) <> "" Then
                    .Rows.Count = .Rows.Count + 1
                    .Item(.Rows.Count - 1, 1) = sql
                End If
                sql = DR.Item("add2") & ""
                If Trim(sql) <> "" Then
                    .Rows.Count = .Rows.Count + 1
                    .Item(.Rows.Count - 1, 1) = sql
                End If
                sql = DR.Item("add3") & ""
                If Trim(sql) <> "" Then
                    .Rows.Count = .Rows.Count + 1
                    .Item(.Rows.Count - 1, 1) = sql
                End If
                sql = DR.Item("area") & ""
                If Trim(sql) <> "" Then
                    .Rows.Count = .Rows.Count + 1
                    .Item(.Rows.Count - 1, 1) = sql
                End If
                ' City and pincode are joined with no separator, and so are phone and cell on the
                ' next line.
                sql = DR.Item("city") & "" & DR.Item("pincode") & ""
                If Trim(sql) <> "" Then
                    .Rows.Count = .Rows.Count + 1
                    .Item(.Rows.Count - 1, 1) = sql
                End If
                sql = DR.Item("phone") & "" & DR.Item("cell") & ""
                If Trim(sql) <> "" Then
                    .Rows.Count = .Rows.Count + 1
                    .Item(.Rows.Count - 1, 1) = sql
                End If
            End If
            ' This closes the reader opened by the customer query.
            DR.Close()
        End With
    End Sub

End Class
