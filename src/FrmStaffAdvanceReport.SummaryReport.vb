' Builds the staff advance report in MsfReport from the outstanding table. ChkSummary chooses
' between a detailed ledger per customer and one summary row per customer. In both modes a SQL
' string is built from the date pickers and the party, branch, PB/jewel and nil filters, then run
' through SKCREATE as a SELECT ... INTO a table whose name ends in Node_Id. A second query reads
' that table back and appends a grand total. The result is bound to the grid, columns are sized or
' hidden per mode, and each row is coloured by its Rno value.
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid
Partial Public Class FrmStaffAdvanceReport
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Handles the summary button. All filters are read from the form's controls at click time, and
    ''' the same filter fragments are appended to every part of the union, so they stay consistent
    ''' across the row kinds.
    ''' </summary>
    Private Sub cmdSummary_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSummary.Click
        ' The Using block disposes MyConnection on every exit path, including the Exit Sub taken
        ' when SKCREATE fails.
        Using MyConnection As SqlConnection = New SqlConnection
        MyConnection.ConnectionString = TranStr
        MyConnection.Open()
        Dim QryStr As String
        ' Cell styles created further down for colouring rows; only sty1, sty6 and sty8 are
        ' applied in the row loop.
        Dim sty1, sty2, sty3, sty4, sty5, sty6, sty7, sty8, sty9 As CellStyle
        Dim i, j As Integer
        ' Unchecked selects the detailed layout. Its rows carry Rno 1 for transactions, 2 for each
        ' customer's total and 0 for each customer's opening line; the read-back query adds Rno 3
        ' for the grand total.
        If ChkSummary.Checked = False Then
            ' The Rno 1 part lists movements inside the date range. Department and Designation are
            ' reached through the customer's Operator row in MAINDB, and top 1 keeps each lookup
            ' to a single value when several rows match.
            QryStr = "select 1 Rno,(select top 1 Department from " & MAINDB & ".Dbo.Department where Departmentcode=(select top 1 DepartmentCode from " & MAINDB & ".Dbo.Operator where CusCode=D.CusCode)) Department,(select Top 1 CusName from " & MAINDB & ".Dbo.customer where cuscode=D.CusCode) CusName,(select top 1 Designation from " & MAINDB & ".Dbo.Designation where Designationcode=(select top 1 DesignationCode from " & MAINDB & ".Dbo.Operator where CusCode=D.CusCode)) Designation,CusCode,convert(varchar,RDate,103) TranDate,"
            ' RecIss 'I' amounts go to Payment and 'R' amounts to Receipt. Opening and Balance
            ' stay null on transaction rows and are filled only on the Rno 0 and Rno 2 rows.
            QryStr = QryStr & "Null Opening,sum(Case when RecIss='I' then Amount Else 0 end) Payment,sum(Case when RecIss='R' then Amount Else 0 end) Receipt,"
            ' Between includes both the From and To dates. Format keeps only the day, month and
            ' year of each picker value, and the result is compared as a string literal against
            ' RDate.
            QryStr = QryStr & "Null Balance,RDate,Remarks,(Select Top 1 Branch from " & MAINDB & ".Dbo.Branch where BranchCode=D.Branch) BranchName,RefNo,Branch,YearControl,BillNo,RecIssNo,cashcountercode,node_id,isnull(flag,'') PB into SKSTAFFADV" & Node_Id & " from outstanding D where ISNULL(de,'')<>'Y' and RDate Between '" & Format(DtpView.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpViewTo.Value, "dd/MMM/yyyy") & "'"
            ' The party code is whatever follows the backtick in the combo text; for example,
            ' "Name`125" yields 125. With no backtick, InStr returns 0, so Val reads the whole
            ' text, and a leading letter gives 0. A value of 0 applies no party filter.
            If Val(Mid(Trim(CmbParty1.Text), InStr(Trim(CmbParty1.Text), "`") + 1)) <> 0 Then QryStr = QryStr + " and cusCode =" & Val(Mid(Trim(CmbParty1.Text), InStr(Trim(CmbParty1.Text), "`") + 1)) & " "
            ' The branch filter uses the same backtick parsing, and again 0 means all branches.
            If Val(Mid(Trim(CboBranchV.Text), InStr(Trim(CboBranchV.Text), "`") + 1)) <> 0 Then QryStr = QryStr + " and Branch =" & Val(Mid(Trim(CboBranchV.Text), InStr(Trim(CboBranchV.Text), "`") + 1)) & " "
            ' PB view keeps only rows flagged 'PB', jewel view keeps every other row, and with
            ' neither radio checked no flag filter is added.
            If RadioPBView.Checked = True Then
                QryStr = QryStr + " and isnull(D.flag,'')='PB' "
            ElseIf RadioJewelView.Checked = True Then
                QryStr = QryStr + " and isnull(D.flag,'')<>'PB' "
            End If
            ' Unless ChkNil is checked, customers are limited to those with a nonzero net before
            ' the From date or with any row inside the range. A customer whose opening is zero and
            ' who has no movement in the range is therefore dropped.
            If ChkNil.Checked = False Then
                QryStr = QryStr + " and D.CusCode in(select CusCode from outstanding D where ISNULL(de,'')<>'Y' and RDate<'" & Format(DtpView.Value, "dd/MMM/yyyy") & "'"
                If Val(Mid(Trim(CmbParty1.Text), InStr(Trim(CmbParty1.Text), "`") + 1)) <> 0 Then QryStr = QryStr + " and cusCode =" & Val(Mid(Trim(CmbParty1.Text), InStr(Trim(CmbParty1.Text), "`") + 1)) & " "
                If Val(Mid(Trim(CboBranchV.Text), InStr(Trim(CboBranchV.Text), "`") + 1)) <> 0 Then QryStr = QryStr + " and Branch =" & Val(Mid(Trim(CboBranchV.Text), InStr(Trim(CboBranchV.Text), "`") + 1)) & " "
                If RadioPBView.Checked = True Then
                    QryStr = QryStr + " and isnull(D.flag,'')='PB' "
                ElseIf RadioJewelView.Checked = True Then
                    QryStr = QryStr + " and isnull(D.flag,'')<>'PB' "
                End If
                QryStr = QryStr & " group by cuscode "
                ' The net counts issues as positive and everything else as negative. For example,
                ' issues of 500 and receipts of 500 net to 0, and that customer is excluded unless
                ' it also moved in the range.
                QryStr = QryStr + " Having isnull(sum(Case when RecIss='I' then Amount Else -Amount end),0)<>0"
                ' This second branch of the IN list adds customers with movement inside the date
                ' range, whatever their opening balance.
                QryStr = QryStr & " union "
                QryStr = QryStr & " select CusCode from outstanding D where ISNULL(de,'')<>'Y' and RDate between '" & Format(DtpView.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpViewTo.Value, "dd/MMM/yyyy") & "' "
                If Val(Mid(Trim(CmbParty1.Text), InStr(Trim(CmbParty1.Text), "`") + 1)) <> 0 Then QryStr = QryStr + " and cusCode =" & Val(Mid(Trim(CmbParty1.Text), InStr(Trim(CmbParty1.Text), "`") + 1)) & " "
                If Val(Mid(Trim(CboBranchV.Text), InStr(Trim(CboBranchV.Text), "`") + 1)) <> 0 Then QryStr = QryStr + " and Branch =" & Val(Mid(Trim(CboBranchV.Text), InStr(Trim(CboBranchV.Text), "`") + 1)) & " "
                If RadioPBView.Checked = True Then
                    QryStr = QryStr + " and isnull(D.flag,'')='PB' "
                ElseIf RadioJewelView.Checked = True Then
                    QryStr = QryStr + " and isnull(D.flag,'')<>'PB' "
                End If
                QryStr = QryStr & " group by cuscode "
                ' Closes the IN subquery opened above; the closing parenthesis must follow the
                ' last group by of the inner union.
                QryStr = QryStr + ") "
            End If
            ' Rows that share every listed key, including RDate, Remarks and RefNo, collapse into
            ' one Rno 1 line with summed Payment and Receipt.
            QryStr = QryStr & "group by cuscode,RDate,Remarks,RefNo,Branch,YearControl,BillNo,RecIssNo,cashcountercode,node_id,isnull(flag,'') "
            ' union all keeps duplicate rows, so each part contributes all its rows.
            QryStr = QryStr & " union all "
            'Query1 for Sub-Total of Opening Balance
            QryStr = QryStr & "select 2 Rno,(select top 1 Department from " & MAINDB & ".Dbo.Department where Departmentcode=(select top 1 DepartmentCode from " & MAINDB & ".Dbo.Operator where CusCode=D.CusCode)) Department,(select Top 1 CusName from " & MAINDB & ".Dbo.customer where cuscode=D.CusCode) CusName,(select top 1 Designation from " & MAINDB & ".Dbo.Designation where Designationcode=(select top 1 DesignationCode from " & MAINDB & ".Dbo.Operator where CusCode=D.CusCode)) Designation,CusCode,Null TranDate,"
            ' Example: issues of 5000 and receipts of 2000 before From give an Opening of 3000. An
            ' issue of 1000 and a receipt of 1500 inside the range give a Payment of 1000 and a
            ' Receipt of 1500.
            QryStr = QryStr & "(sum(Case when RDate<'" & Format(DtpView.Value, "dd/MMM/yyyy") & "' then (case when RecIss='I' then Amount Else -Amount end) else 0 end)) Opening,sum(case when RDate Between '" & Format(DtpView.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpViewTo.Value, "dd/MMM/yyyy") & "' then (Case when RecIss='I' then Amount Else 0 end) else 0 End) Payment,sum(case when RDate Between '" & Format(DtpView.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpViewTo.Value, "dd/MMM/yyyy") & "' then (Case when RecIss='R' then Amount Else 0 end) else 0 End) Receipt,"
            ' Balance nets every row up to the To date, which equals Opening plus Payment minus
            ' Receipt. In the example that is 3000 + 1000 - 1500 = 2500.
            QryStr = QryStr & "(sum(Case when RecIss='I' then Amount Else -Amount end)) Balance,Null RDate,Null Remarks,Null BranchName,Null RefNo,Null Branch,Null YearControl,Null BillNo,Null RecIssNo,Null cashcountercode,Null node_id,Null PB from outstanding D where ISNULL(de,'')<>'Y' and RDate<='" & Format(DtpViewTo.Value, "dd/MMM/yyyy") & "'"
            If Val(Mid(Trim(CmbParty1.Text), InStr(Trim(CmbParty1.Text), "`") + 1)) <> 0 Then QryStr = QryStr + " and cusCode =" & Val(Mid(Trim(CmbParty1.Text), InStr(Trim(CmbParty1.Text), "`") + 1)) & " "
            If Val(Mid(Trim(CboBranchV.Text), InStr(Trim(CboBranchV.Text), "`") + 1)) <> 0 Then QryStr = QryStr + " and Branch =" & Val(Mid(Trim(CboBranchV.Text), InStr(Trim(CboBranchV.Text), "`") + 1)) & " "
            If RadioPBView.Checked = True Then
                QryStr = QryStr + " and isnull(D.flag,'')='PB' "
            ElseIf RadioJewelView.Checked = True Then
                QryStr = QryStr + " and isnull(D.flag,'')<>'PB' "
            End If
            ' The same nil restriction is repeated so that the total rows cover the same customers
            ' as the transaction rows.
            If ChkNil.Checked = False Then
                QryStr = QryStr + " and D.CusCode in(select CusCode from outstanding D where ISNULL(de,'')<>'Y' and RDate<'" & Format(DtpView.Value, "dd/MMM/yyyy") & "'"
                If Val(Mid(Trim(CmbParty1.Text), InStr(Trim(CmbParty1.Text), "`") + 1)) <> 0 Then QryStr = QryStr + " and cusCode =" & Val(Mid(Trim(CmbParty1.Text), InStr(Trim(CmbParty1.Text), "`") + 1)) & " "
                If Val(Mid(Trim(CboBranchV.Text), InStr(Trim(CboBranchV.Text), "`") + 1)) <> 0 Then QryStr = QryStr + " and Branch =" & Val(Mid(Trim(CboBranchV.Text), InStr(Trim(CboBranchV.Text), "`") + 1)) & " "
                If RadioPBView.Checked = True Then
                    QryStr = QryStr + " and isnull(D.flag,'')='PB' "
                ElseIf RadioJewelView.Checked = True Then
                    QryStr = QryStr + " and isnull(D.flag,'')<>'PB' "
                End If
                QryStr = QryStr & " group by cuscode "
                QryStr = QryStr + " Having isnull(sum(Case when RecIss='I' then Amount Else -Amount end),0)<>0"
                QryStr = QryStr & " union "
                QryStr = QryStr & " select CusCode from outstanding D where ISNULL(de,'')<>'Y' and RDate between '" & Format(DtpView.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpViewTo.Value, "dd/MMM/yyyy") & "' "
                If Val(Mid(Trim(CmbParty1.Text), InStr(Trim(CmbParty1.Text), "`") + 1)) <> 0 Then QryStr = QryStr + " and cusCode =" & Val(Mid(Trim(CmbParty1.Text), InStr(Trim(CmbParty1.Text), "`") + 1)) & " "
                If Val(Mid(Trim(CboBranchV.Text), InStr(Trim(CboBranchV.Text), "`") + 1)) <> 0 Then QryStr = QryStr + " and Branch =" & Val(Mid(Trim(CboBranchV.Text), InStr(Trim(CboBranchV.Text), "`") + 1)) & " "
                If RadioPBView.Checked = True Then
                    QryStr = QryStr + " and isnull(D.flag,'')='PB' "
                ElseIf RadioJewelView.Checked = True Then
                    QryStr = QryStr + " and isnull(D.flag,'')<>'PB' "
                End If
                QryStr = QryStr & " group by cuscode "
                QryStr = QryStr + ") "
            End If
            ' One Rno 2 total row per customer.
            QryStr = QryStr & " group by cuscode"
            QryStr = QryStr & " union all "
            ' The Rno 0 row carries only the opening amount. With Rno 0 sorting before 1 and 2, it
            ' heads each customer's block.
            QryStr = QryStr & " select 0 Rno,(select top 1 Department from " & MAINDB & ".Dbo.Department where Departmentcode=(select top 1 DepartmentCode from " & MAINDB & ".Dbo.Operator where CusCode=D.CusCode)) Department,(select Top 1 CusName from " & MAINDB & ".Dbo.customer where cuscode=D.CusCode) CusName,(select top 1 Designation from " & MAINDB & ".Dbo.Designation where Designationcode=(select top 1 DesignationCode from " & MAINDB & ".Dbo.Operator where CusCode=D.CusCode)) Designation,CusCode,Null TranDate,"
            ' The remaining columns are null so that this part matches the column list of the
            ' other two parts of the union.
            QryStr = QryStr & "(sum(Case when RDate<'" & Format(DtpView.Value, "dd/MMM/yyyy") & "' then (case when RecIss='I' then Amount Else -Amount end) else 0 end)) Opening,Null Payment,Null Receipt,Null Balance, Null RDate,Null Remarks,Null BranchName,Null RefNo,Null Branch,Null YearControl,Null BillNo,Null RecIssNo,Null cashcountercode,Null node_id,Null PB from outstanding D where ISNULL(de,'')<>'Y' and RDate <='" & Format(DtpViewTo.Value, "dd/MMM/yyyy") & "'"
            If Val(Mid(Trim(CmbParty1.Text), InStr(Trim(CmbParty1.Text), "`") + 1)) <> 0 Then QryStr = QryStr + " and cusCode =" & Val(Mid(Trim(CmbParty1.Text), InStr(Trim(CmbParty1.Text), "`") + 1)) & " "
            If Val(Mid(Trim(CboBranchV.Text), InStr(Trim(CboBranchV.Text), "`") + 1)) <> 0 Then QryStr = QryStr + " and Branch =" & Val(Mid(Trim(CboBranchV.Text), InStr(Trim(CboBranchV.Text), "`") + 1)) & " "
            If RadioPBView.Checked = True Then
                QryStr = QryStr + " and isnull(D.flag,'')='PB' "
            ElseIf RadioJewelView.Checked = True Then
                QryStr = QryStr + " and isnull(D.flag,'')<>'PB' "
            End If
            If ChkNil.Checked = False Then
                QryStr = QryStr + " and D.CusCode in(select CusCode from outstanding D where ISNULL(de,'')<>'Y' and RDate<'" & Format(DtpView.Value, "dd/MMM/yyyy") & "'"
                If Val(Mid(Trim(CmbParty1.Text), InStr(Trim(CmbParty1.Text), "`") + 1)) <> 0 Then QryStr = QryStr + " and cusCode =" & Val(Mid(Trim(CmbParty1.Text), InStr(Trim(CmbParty1.Text), "`") + 1)) & " "
                If Val(Mid(Trim(CboBranchV.Text), InStr(Trim(CboBranchV.Text), "`") + 1)) <> 0 Then QryStr = QryStr + " and Branch =" & Val(Mid(Trim(CboBranchV.Text), InStr(Trim(CboBranchV.Text), "`") + 1)) & " "
                If RadioPBView.Checked = True Then
                    QryStr = QryStr + " and isnull(D.flag,'')='PB' "
                ElseIf RadioJewelView.Checked = True Then
                    QryStr = QryStr + " and isnull(D.flag,'')<>'PB' "
                End If
                QryStr = QryStr & " group by cuscode "
                QryStr = QryStr + " Having isnull(sum(Case when RecIss='I' then Amount Else -Amount end),0)<>0"
                QryStr = QryStr & " Union "
                QryStr = QryStr & " select CusCode from outstanding D where ISNULL(de,'')<>'Y' and RDate between '" & Format(DtpView.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpViewTo.Value, "dd/MMM/yyyy") & "' "
                If Val(Mid(Trim(CmbParty1.Text), InStr(Trim(CmbParty1.Text), "`") + 1)) <> 0 Then QryStr = QryStr + " and cusCode =" & Val(Mid(Trim(CmbParty1.Text), InStr(Trim(CmbParty1.Text), "`") + 1)) & " "
                If Val(Mid(Trim(CboBranchV.Text), InStr(Trim(CboBranchV.Text), "`") + 1)) <> 0 Then QryStr = QryStr + " and Branch =" & Val(Mid(Trim(CboBranchV.Text), InStr(Trim(CboBranchV.Text), "`") + 1)) & " "
                If RadioPBView.Checked = True Then
                    QryStr = QryStr + " and isnull(D.flag,'')='PB' "
                ElseIf RadioJewelView.Checked = True Then
                    QryStr = QryStr + " and isnull(D.flag,'')<>'PB' "
                End If
                QryStr = QryStr & " group by cuscode "
                QryStr = QryStr + " ) "
            End If
            QryStr = QryStr & " group by cuscode"
            ' This ordering is ignored when the table is created; the read-back query below sets
            ' the order on screen.
            QryStr = QryStr & " order by CusName,CusCode,Rno,RDate"
            ' SELECT ... INTO fails when its target table already exists, so SKCLEAR is called on
            ' that name first.
            SKCLEAR("SKSTAFFADV" & Node_Id, TranCon)
            ' A False result shows a message and leaves the method before any read-back.
            If SKCREATE(QryStr, TranCon) = False Then
                MsgBox("CREATE ERROR KINDLY RETRY")
                Exit Sub
            End If
            ' Name, department and designation are blanked on Rno 1 rows, and CusName becomes
            ' 'TOTAL' on Rno 2 rows. Only the Rno 0 opening line still shows who the block belongs
            ' to.
            QryStr = "SELECT Rno,(case when Rno=2 then '' when Rno=1 then '' else Department end) Department,(case when Rno=2 then 'TOTAL' when Rno=1 then '' else cusname end) CusName,(case when Rno=2 then '' when Rno=1 then '' else Designation end) Designation,CusCode,TranDate,"

            ' cusname1 keeps the real customer name, so sorting still groups each block even after
            ' CusName has been blanked or replaced.
            QryStr = QryStr & "Opening,Payment,Receipt,Balance,RDate,Remarks,BranchName,RefNo,Branch,YearControl,BillNo,RecIssNo,cashcountercode,node_id,PB,cusname cusname1 FROM SKSTAFFADV" & Node_Id & " "
            ' The grand total is appended as Rno 3 and is coloured like the opening rows.
            QryStr = QryStr & " UNION ALL select 3 Rno,Null,'GRAND TOTAL' CusName,Null,Null CusCode,Null TranDate,"
            QryStr = QryStr & "sum(Opening) Opening,sum(Payment) Payment,sum(Receipt) Receipt,"
            ' Only Rno 2 rows are summed, because the Rno 0 rows repeat the same Opening and would
            ' count it twice. The string of z characters in cusname1 sorts the grand total after
            ' every customer name.
            QryStr = QryStr & "sum(Balance) Balance,Null RDate,Null Remarks,Null BranchName,Null RefNo,Null Branch,Null YearControl,Null BillNo,Null RecIssNo,Null cashcountercode,Null node_id,Null PB,'zzzzzzzzzzzzzzzzzzzzz' cusname1 from SKSTAFFADV" & Node_Id & " where rno=2 "

            ' RDate is a date column, so transactions sort chronologically; the TranDate column is
            ' text in dd/mm/yyyy form.
            QryStr = QryStr & " order by CusName1,CusCode,Rno,RDate"
        Else

            'Query1 for Sub-Total of Opening Balance
            QryStr = "select 1 Rno,(select top 1 Department from " & MAINDB & ".Dbo.Department where Departmentcode=(select top 1 DepartmentCode from " & MAINDB & ".Dbo.Operator where CusCode=D.CusCode)) Department,(select Top 1 CusName from " & MAINDB & ".Dbo.customer where cuscode=D.CusCode) CusName,(select top 1 Designation from " & MAINDB & ".Dbo.Designation where Designationcode=(select top 1 DesignationCode from " & MAINDB & ".Dbo.Operator where CusCode=D.CusCode)) Designation,CusCode,Null TranDate,"
            QryStr = QryStr & "(sum(Case when RDate<'" & Format(DtpView.Value, "dd/MMM/yyyy") & "' then (case when RecIss='I' then Amount Else -Amount end) else 0 end)) Opening,sum(case when RDate Between '" & Format(DtpView.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpViewTo.Value, "dd/MMM/yyyy") & "' then (Case when RecIss='I' then Amount Else 0 end) else 0 End) Payment,sum(case when RDate Between '" & Format(DtpView.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpViewTo.Value, "dd/MMM/yyyy") & "' then (Case when RecIss='R' then Amount Else 0 end) else 0 End) Receipt,"
            ' The created table has 12 columns, from Rno through Remarks. The read-back query and
            ' the grid indexes below depend on that order.
            QryStr = QryStr & "sum(Case when RecIss='I' then Amount Else -Amount end) Balance,Null RDate,Null Remarks INTO SKSTAFFADV" & Node_Id & " from outstanding D where ISNULL(de,'')<>'Y' and RDate<='" & Format(DtpViewTo.Value, "dd/MMM/yyyy") & "'"
            If RadioPBView.Checked = True Then
                QryStr = QryStr + " and isnull(D.flag,'')='PB' "
            ElseIf RadioJewelView.Checked = True Then
                QryStr = QryStr + " and isnull(D.flag,'')<>'PB' "
            End If
            If Val(Mid(Trim(CmbParty1.Text), InStr(Trim(CmbParty1.Text), "`") + 1)) <> 0 Then QryStr = QryStr + " and cusCode =" & Val(Mid(Trim(CmbParty1.Text), InStr(Trim(CmbParty1.Text), "`") + 1)) & " "
            If Val(Mid(Trim(CboBranchV.Text), InStr(Trim(CboBranchV.Text), "`") + 1)) <> 0 Then QryStr = QryStr + " and Branch =" & Val(Mid(Trim(CboBranchV.Text), InStr(Trim(CboBranchV.Text), "`") + 1)) & " "
            ' The same nil restriction as in detailed mode decides which customers appear.
            If ChkNil.Checked = False Then
                QryStr = QryStr + " and D.CusCode in(select CusCode from outstanding D where ISNULL(de,'')<>'Y' and RDate<'" & Format(DtpView.Value, "dd/MMM/yyyy") & "'"
                If Val(Mid(Trim(CmbParty1.Text), InStr(Trim(CmbParty1.Text), "`") + 1)) <> 0 Then QryStr = QryStr + " and cusCode =" & Val(Mid(Trim(CmbParty1.Text), InStr(Trim(CmbParty1.Text), "`") + 1)) & " "
                If Val(Mid(Trim(CboBranchV.Text), InStr(Trim(CboBranchV.Text), "`") + 1)) <> 0 Then QryStr = QryStr + " and Branch =" & Val(Mid(Trim(CboBranchV.Text), InStr(Trim(CboBranchV.Text), "`") + 1)) & " "
                If RadioPBView.Checked = True Then
                    QryStr = QryStr + " and isnull(D.flag,'')='PB' "
                ElseIf RadioJewelView.Checked = True Then
                    QryStr = QryStr + " and isnull(D.flag,'')<>'PB' "
                End If
                QryStr = QryStr & " group by cuscode "
                QryStr = QryStr + " Having isnull(sum(Case when RecIss='I' then Amount Else -Amount end),0)<>0"
                QryStr = QryStr & " Union "
                QryStr = QryStr & " select CusCode from outstanding D where ISNULL(de,'')<>'Y' and RDate between '" & Format(DtpView.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpViewTo.Value, "dd/MMM/yyyy") & "' "

                If Val(Mid(Trim(CmbParty1.Text), InStr(Trim(CmbParty1.Text), "`") + 1)) <> 0 Then QryStr = QryStr + " and cusCode =" & Val(Mid(Trim(CmbParty1.Text), InStr(Trim(CmbParty1.Text), "`") + 1)) & " "
                If Val(Mid(Trim(CboBranchV.Text), InStr(Trim(CboBranchV.Text), "`") + 1)) <> 0 Then QryStr = QryStr + " and Branch =" & Val(Mid(Trim(CboBranchV.Text), InStr(Trim(CboBranchV.Text), "`") + 1)) & " "
                If RadioPBView.Checked = True Then
                    QryStr = QryStr + " and isnull(D.flag,'')='PB' "
                ElseIf RadioJewelView.Checked = True Then
                    QryStr = QryStr + " and isnull(D.flag,'')<>'PB' "
                End If
                QryStr = QryStr & " group by cuscode "
                QryStr = QryStr + " ) "
            End If
            QryStr = QryStr & " group by cuscode"
            SKCLEAR("SKSTAFFADV" & Node_Id, TranCon)
            If SKCREATE(QryStr, TranCon) = False Then
                MsgBox("CREATE ERROR KINDLY RETRY")
                Exit Sub
            End If
            ' SELECT * relies on the created table's column order matching the 12 columns of the
            ' grand total part that follows.
            QryStr = "SELECT * FROM SKSTAFFADV" & Node_Id & " "
            ' Here the grand total is Rno 2, so it gets the gray total style in the row loop.
            QryStr = QryStr & " UNION ALL select 2 Rno,Null,'GRAND TOTAL' CusName,Null,Null CusCode,Null TranDate,"
            QryStr = QryStr & "sum(Opening) Opening,sum(Payment) Payment,sum(Receipt) Receipt,"
            QryStr = QryStr & "sum(Balance) Balance,Null RDate,Null Remarks from SKSTAFFADV" & Node_Id & " "
            ' Sorting on Rno first puts every customer row (Rno 1) ahead of the grand total (Rno
            ' 2).
            QryStr = QryStr & " order by RNO,CusName,CusCode,RDate"
        End If
        ' The created table is read back through MyConnection, which is opened from TranStr.
        Dim cmd As New SqlDataAdapter(QryStr, MyConnection)
        Dim objDs As New DataSet
        ' The DataTable name is built from Node_Id, and the grid binding below looks it up by the
        ' same name.
        cmd.Fill(objDs, "SKSuperOutView" & Node_Id)
        With MsfReport
            .Visible = True
            ' Clearing DataSource before rebinding drops the previous result. The two modes return
            ' different column sets, 22 columns in detailed mode and 12 in summary mode.
            .DataSource() = Nothing
            .DataSource() = objDs.Tables("SKSuperOutView" & Node_Id)
            .Refresh()
            ' The indexes follow the query's column order, starting with Rno at 0. Rno, CusCode
            ' and RDate are hidden, while TranDate, the four amounts, Remarks and BranchName are
            ' shown.
            If ChkSummary.Checked = False Then
                .Cols(0).Visible = False
                .Cols(1).Width = 150
                .Cols(2).Width = 240
                .Cols(3).Width = 150
                .Cols(4).Visible = False
                .Cols(5).Width = 70
                .Cols(6).Width = 100
                .Cols(7).Width = 100
                .Cols(8).Width = 100
                .Cols(9).Width = 100
                .Cols(10).Visible = False
                .Cols(11).Width = 105
                .Cols(12).Width = 100
                ' This hides RefNo through node_id, which are the columns between BranchName and
                ' PB.
                For i = 13 To .Cols.Count - 3
                    .Cols(i).Visible = False
                Next
                ' The next-to-last column is PB, kept narrow. The last column is cusname1, which
                ' exists only for sorting and is hidden.
                .Cols(.Cols.Count - 2).Width = 25
                .Cols(.Cols.Count - 1).Visible = False
            Else
                ' Summary layout: TranDate, RDate and Remarks are always null here, so they are
                ' hidden along with Rno and CusCode.
                .Cols(0).Visible = False
                .Cols(1).Width = 150
                .Cols(2).Width = 250
                .Cols(3).Width = 150
                .Cols(4).Visible = False
                .Cols(5).Visible = False
                .Cols(6).Width = 100
                .Cols(7).Width = 100
                .Cols(8).Width = 100
                .Cols(9).Width = 100
                .Cols(10).Visible = False
                .Cols(11).Visible = False
            End If
            .Refresh()
            ' Each style is added to the grid's style collection under a fixed name before being
            ' applied to cells.
            sty1 = Nothing
            sty1 = MsfReport.Styles.Add("Yellow")
            sty1.BackColor = Color.Yellow
            sty2 = Nothing
            sty2 = MsfReport.Styles.Add("Cyan")
            sty2.BackColor = Color.Cyan
            sty8 = Nothing
            sty8 = MsfReport.Styles.Add("White")
            sty8.BackColor = Color.White
            sty3 = Nothing
            sty3 = MsfReport.Styles.Add("Blue")
            sty3.BackColor = Color.MediumPurple
            sty4 = Nothing
            sty4 = MsfReport.Styles.Add("Green")
            sty4.BackColor = Color.LimeGreen
            sty5 = Nothing
            sty5 = MsfReport.Styles.Add("Rose")
            sty5.BackColor = Color.DeepPink
            sty6 = Nothing
            sty6 = MsfReport.Styles.Add("Gray")
            sty6.BackColor = Color.LightGray
            sty7 = Nothing
            sty7 = MsfReport.Styles.Add("Orange")
            sty7.BackColor = Color.Orange
            sty9 = Nothing
            sty9 = MsfReport.Styles.Add("Red")
            sty9.BackColor = Color.LightPink

            ' The loop starts at 1 because row 0 holds the headers, and column 0 is read as Rno.
            For j = 1 To .Rows.Count - 1
                ' Rno 0 marks the opening line of each customer block in detailed mode; no row has
                ' Rno 0 in summary mode.
                If Val(.Item(j, 0)) = 0 Then
                    For i = 0 To .Cols.Count - 1
                        .SetCellStyle(j, i, sty1)
                    Next
                ElseIf Val(.Item(j, 0)) = 2 Then
                    For i = 0 To .Cols.Count - 1
                        .SetCellStyle(j, i, sty6)
                    Next
                ElseIf Val(.Item(j, 0)) = 3 Then
                    For i = 0 To .Cols.Count - 1
                        .SetCellStyle(j, i, sty1)
                    Next
                Else
                    For i = 0 To .Cols.Count - 1
                        .SetCellStyle(j, i, sty8)
                    Next
                End If
            Next
        End With
        End Using
    End Sub
End Class
