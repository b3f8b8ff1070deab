Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid

' The staff ledger behind the LEDGER button (cmdSummary) and the receipt slip (SalesPrint, Print2,
' Print3) of the fine, add, incentive and advance forms.
Module SKPayReports

    ''' <summary>
    ''' Shows in Grid the ledger of the undeleted rows of TableName that Filter keeps, up to ToDate:
    ''' with Summary one row per party (opening before FrDate, issues and receipts from FrDate,
    ''' balance), otherwise per party an opening row, each entry from FrDate and a total row. A grand
    ''' total ends both. A CusCode or Branch of 0 takes all.
    ''' </summary>
    Public Sub SKLedgerShow(ByVal Grid As C1FlexGrid, ByVal TableName As String, ByVal Filter As String, ByVal Summary As Boolean, ByVal FrDate As Date, ByVal ToDate As Date, ByVal CusCode As Double, ByVal Branch As Double)
        Dim Nm As String = "(select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=D.CusCode)"
        Dim Bal As String = "(case when RecIss='I' then Amount else -Amount end)"
        Dim Sums As String = "sum(case when RDate<@Fr then " & Bal & " else 0 end) Opening,sum(case when RDate>=@Fr and RecIss='I' then Amount else 0 end) Payment,sum(case when RDate>=@Fr and RecIss='R' then Amount else 0 end) Receipt,sum(" & Bal & ") Balance,Null PB"
        Dim Keys As String = ",Null RDate,Null RefNo,Null Branch,Null YearControl,Null RecIssNo,Null CashCounterCode,Null Node_Id,"
        Dim Src As String = " from " & TableName & " D where isnull(de,'')<>'Y' and RDate<=@To and (@Cus=0 or CusCode=@Cus) and (@Branch=0 or Branch=@Branch) " & Filter
        Dim Qry As String = " union all select 3 Rno,'GRAND TOTAL' CusName,Null TranDate,Null Remarks," & Sums & ",Null CusCode" & Keys & "'zzzzzzzzzzzzzzzzzzzzz' SortName" & Src
        If Summary Then
            Qry = "select 1 Rno," & Nm & " CusName,Null TranDate,Null Remarks," & Sums & ",CusCode" & Keys & Nm & " SortName" & Src & " group by CusCode" & Qry
        Else
            Qry = "select 0 Rno," & Nm & " CusName,Null TranDate,Null Remarks,sum(case when RDate<@Fr then " & Bal & " else 0 end) Opening,Null Payment,Null Receipt,Null Balance,Null PB,CusCode" & Keys & Nm & " SortName" & Src & " group by CusCode" _
                & " union all select 1,'',convert(varchar,RDate,103),Remarks,Null,case when RecIss='I' then Amount end,case when RecIss='R' then Amount end,Null,isnull(Flag,''),CusCode,RDate,RefNo,Branch,YearControl,RecIssNo,CashCounterCode,Node_Id," & Nm & Src & " and RDate>=@Fr" _
                & " union all select 2,'TOTAL',Null,Null," & Sums & ",CusCode" & Keys & Nm & Src & " group by CusCode" & Qry
        End If
        Dim Adp As New SqlDataAdapter(Qry & " order by SortName,CusCode,Rno,RDate", TranStr)
        Adp.SelectCommand.Parameters.AddWithValue("@Fr", FrDate.Date)
        Adp.SelectCommand.Parameters.AddWithValue("@To", ToDate.Date)
        Adp.SelectCommand.Parameters.AddWithValue("@Cus", CusCode)
        Adp.SelectCommand.Parameters.AddWithValue("@Branch", Branch)
        Dim Tbl As New DataTable
        Adp.Fill(Tbl)
        Dim Yellow, Gray As CellStyle
        Dim i, j As Integer
        With Grid
            .Visible = True
            .DataSource = Nothing
            .DataSource = Tbl
            ' Rno (0) and the keys from CusCode (9) on stay hidden; the branch and type edits read them.
            For i = 0 To .Cols.Count - 1
                .Cols(i).Visible = (i > 0 And i < 9)
            Next
            .Cols(1).Width = 240 : .Cols(2).Width = 80 : .Cols(3).Width = 200 : .Cols(8).Width = 30
            For i = 4 To 7
                .Cols(i).Width = 100
            Next
            Yellow = .Styles.Add("Yellow")
            Yellow.BackColor = Color.Yellow
            Gray = .Styles.Add("Gray")
            Gray.BackColor = Color.LightGray
            ' Opening rows and the grand total are yellow, party totals gray.
            For j = 1 To .Rows.Count - 1
                If Val(.Item(j, 0)) <> 1 Then
                    For i = 0 To .Cols.Count - 1
                        .SetCellStyle(j, i, IIf(Val(.Item(j, 0)) = 2, Gray, Yellow))
                    Next
                End If
            Next
        End With
    End Sub

    ''' <summary>
    ''' Prints the slip of the entry that SupSalPrint.txt names (RefNo, RecIssNo, BillType,
    ''' YearControl, BillDate): its undeleted rows of TableName, Width characters wide, written to
    ''' ISSPrint.txt and sent to the printer through SKPrint.Bat as often as the user asks.
    ''' </summary>
    Public Sub SKSlipPrint(ByVal TableName As String, ByVal Title As String, ByVal Width As Integer)
        Dim V(4) As String, I As Integer, Total As Double
        Dim Rule As String = New String("-"c, Width)
        FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Input, OpenAccess.Read, , Len(1))
        Do While Not EOF(1) And I < 5
            ap = LineInput(1)
            V(I) = Trim(Mid(ap, InStr(1, ap, ":") + 1))
            I = I + 1
        Loop
        FileClose(1)
        Dim Con As New SqlConnection(TranStr)
        Dim Cmd As New SqlCommand("select (select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=D.CusCode) CusName,Amount,Remarks from " & TableName & " D where RefNo=@RefNo and RecIssNo=@RecIssNo and YearControl=@Year and RDate=@RDate and isnull(de,'')<>'Y'", Con)
        Cmd.Parameters.AddWithValue("@RefNo", Val(V(0)))
        Cmd.Parameters.AddWithValue("@RecIssNo", Val(V(1)))
        Cmd.Parameters.AddWithValue("@Year", V(3))
        Cmd.Parameters.AddWithValue("@RDate", CDate(V(4)))
        Con.Open()
        Dim Rs As SqlDataReader = Cmd.ExecuteReader
        FileOpen(1, SKCurDir & "\ISSPrint.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
        For Each A As String In New String() {COM, add1, add2, area & city, phone}
            If Trim(A) <> "" Then PrintLine(1, Space(Math.Max(0, (Width - Len(Trim(A))) \ 2)) & Trim(A))
        Next
        PrintLine(1, Rule)
        PrintLine(1, LSet(Title & " No : " & V(1), Width - 18) & RSet("Date : " & V(4), 18))
        PrintLine(1, Rule)
        Do While Rs.Read
            PrintLine(1, LSet(Rs("CusName") & "", Width - 14) & RSet(Format(Val(Rs("Amount") & ""), "0.00"), 14))
            If Trim(Rs("Remarks") & "") <> "" Then PrintLine(1, "  " & Trim(Rs("Remarks") & ""))
            Total = Total + Val(Rs("Amount") & "")
        Loop
        Con.Close()
        PrintLine(1, Rule)
        PrintLine(1, LSet("Total", Width - 14) & RSet(Format(Total, "0.00"), 14))
        PrintLine(1, Rule)
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, LSet("Receiver's Signature", Width - 20) & RSet("Cashier's Signature", 20))
        FileClose(1)
        If Dir(SKCurDir & "\SKPrint.Bat") = "" Then
            FileOpen(1, SKCurDir & "\SKPrint.Bat", OpenMode.Output, OpenAccess.Write, , Len(1))
            PrintLine(1, "type """ & SKCurDir & "\ISSPrint.txt"">Prn")
            PrintLine(1, "Exit")
            FileClose(1)
        End If
        Do While MsgBox("Do You Want Print", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, Title) = vbYes
            Shell("""" & SKCurDir & "\SKPrint.Bat""")
        Loop
    End Sub
End Module
