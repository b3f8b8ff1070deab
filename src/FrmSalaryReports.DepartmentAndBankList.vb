' Provides the department and staff selection combos and builds a bank salary transfer list in the
' MsfReport1 grid. Pressing Enter in CboDepartment reloads cboStaff, filtered by the branch and
' department codes that follow a backtick in the combo texts. It then moves focus on to cboStaff.
' cmdBank_Click reads staffESIPF bank amounts for the selected period through one UNION query. It
' fills the grid with a debit total per branch followed by each staff credit row, then numbers and
' highlights the rows. Both handlers read their filters from the text of the same combos.
Partial Public Class FrmSalaryReports
    Inherits System.Windows.Forms.Form

#Region "TextBox - KeyPressEvent "

    ''' <summary>
    ''' Passes 1 here and 0 on Leave, so BackColorSk is called once at the start and once at the end
    ''' of each focus visit.
    ''' </summary>
    Private Sub CboDepartment_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboDepartment.Enter
        BackColorSk(sender, 1)
    End Sub

    'Key Press Events 
    Private Sub CboDepartment_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboDepartment.KeyDown
        Dim SqlStr As String

        If e.KeyCode = Keys.Enter Then
            SqlStr = "select OperName Name,Oper_Code Code from Operator where isnull(de,'')<>'Y' and isnull(Retd,'')<>'Y' "
            ' The code is the number after the first backtick, so "North`3" gives 3. With no
            ' backtick, InStr returns 0 and Mid starts at 1, so Val reads the whole text; "ALL"
            ' gives 0 and adds no branch filter.
            If Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1)) > 0 Then
                SqlStr = SqlStr & " and oper_code in(Select Oper_Code from OperDepartMent where isnull(EndDate,'')='' and isnull(De,'')<>'Y' and branch=" & Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1)) & ") "
            End If
            ' Uses the same backtick parsing; a zero or non-numeric value leaves every department
            ' in the list.
            If Val(Trim(Mid(CboDepartment.Text, InStr(Trim(CboDepartment.Text), "`") + 1))) > 0 Then
                SqlStr = SqlStr & " and DepartmentCode=" & Val(Mid(Trim(CboDepartment.Text), InStr(Trim(CboDepartment.Text), "`") + 1)) & " "
            End If
            SqlStr = SqlStr & " order by Name"
            ' The filled combo replaces cboStaff. Focus plus the F4 keystroke then opens its
            ' drop-down so the user can pick a staff member next.
            cboStaff = conset.FillComboBox1(cboStaff, SqlStr, conset.MainCon, "ALL", 1)
            cboStaff.Focus()
            SendKeys.Send("{F4}")
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 reloads the department list with active departments only, sorted by name, and an
            ' "ALL" entry.
            CboDepartment = conset.FillComboBox(CboDepartment, "select Department Name,DepartmentCode Code from Department where isnull(active,'')<>'N' order by Department", conset.MainCon, "ALL")
        End If
    End Sub

    Private Sub CboDepartment_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboDepartment.Leave
        BackColorSk(sender, 0)
    End Sub

#End Region

#Region "Button Events"

#End Region

    Private Sub CboDepartment_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboDepartment.SelectedIndexChanged
    End Sub

    Private Sub cmdBank_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBank.Click
        Dim Indx As Integer
        Dim Mrsreport As SqlClient.SqlDataReader
        Dim SqlStr As String

        ' These form-level fields record which report the grid now holds, for other members of the
        ' form to read.
        StrType = "ESIPF"

        ' Only MsfReport1 stays visible, since this report is drawn there alone.
        MsfReport1.Visible = True
        Msf.Visible = False
        MsfReport.Visible = False

        StrPType = "BANK"

        ' The first half of the UNION gives one credit row ('C', Sno 1) per staffESIPF record. Its
        ' bank name and account number are found through the Operator's CusCode in Customer.
        SqlStr = "Select (Select top 1 Branch from Branch where branchcode=D.Branch) BranchName,Branch,(Select Top 1 BankName from Customer where CusCode=(select top 1 CusCode from Operator where Oper_Code=D.Oper_Code)) Branc,(Select Top 1 BankAcNo from Customer where CusCode=(select top 1 CusCode from Operator where Oper_Code=D.Oper_Code)) BankAcNo,(select top 1 OperName from Operator where Oper_Code=D.Oper_Code) Name,"
        SqlStr = SqlStr & "CusCode,BANK,'C' CrDr,1 Sno from staffESIPF d "
        ' Keeps records that are not deleted, match the chosen period exactly as dd/MMM/yyyy text,
        ' belong to staff whose SalaryMaster Da is at least TxtDA, and have a positive Bank
        ' amount.
        SqlStr = SqlStr & "where ISNULL(de,'')<>'Y' and FrDate='" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and ToDate='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(Oper_Code,0) in(select oper_code from SalaryMaster where isnull(Da,0)>=" & Val(TxtDA.Text) & " and isnull(de,'')<>'Y') and isnull(Bank,0)>0 "

        If Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1)) > 0 Then
            SqlStr = SqlStr & " and isnull(Oper_Code,0)=" & Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1))
        End If

        If Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1)) > 0 Then
            SqlStr = SqlStr & " and isnull(D.Branch,0)=" & Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1))
        End If

        ' The second half gives one debit row ('D', Sno 0) per branch that sums BANK under a fixed
        ' name with blank bank fields. It repeats the same filters so the total equals that
        ' branch's credits.
        SqlStr = SqlStr & " union all Select (Select top 1 Branch from Branch where branchcode=D.Branch) BranchName,Branch,'' Branc,'' BankAcNo,'SAMPLE TRADERS' Name,"
        SqlStr = SqlStr & "0 CusCode,sum(BANK) BANK,'D' CrDr,0 Sno from staffESIPF d "
        SqlStr = SqlStr & "where ISNULL(de,'')<>'Y' and FrDate='" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and ToDate='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(Oper_Code,0) in(select oper_code from SalaryMaster where isnull(Da,0)>=" & Val(TxtDA.Text) & " and isnull(de,'')<>'Y') and isnull(Bank,0)>0 "

        If Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1)) > 0 Then
            SqlStr = SqlStr & " and isnull(Oper_Code,0)=" & Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1))
        End If

        If Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1)) > 0 Then
            SqlStr = SqlStr & " and isnull(D.Branch,0)=" & Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1))
        End If

        ' Sorting by Branch, then Sno, puts each branch's debit total (Sno 0) before that branch's
        ' credit rows.
        SqlStr = SqlStr & " group by branch Order by Branch,Sno,Name"

        Mrsreport = conset.SKDATA(SqlStr, conset.MainCon)
        Try

        With MsfReport1
            .Clear()
            ' Resets the grid to a single header row of seven columns before any data row is
            ' added.
            .Rows.Count = 1
            .Cols.Count = 7

            .Row = .Rows.Count - 1
            .Item(.Row, 0) = "SL.NO"
            .Item(.Row, 1) = "Branch"
            .Item(.Row, 2) = "Account Number"
            .Item(.Row, 3) = "Name"
            .Item(.Row, 4) = "Amount"
            .Item(.Row, 5) = "C/D"
            .Item(.Row, 6) = "Description"
            Indx = 0

            While Mrsreport.Read = True
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1

                ' For the debit row of branch 1 or 7, the current row becomes a title of branch
                ' name and month repeated across every column. A second row is then appended with
                ' serial 1 and fixed branch and account literals. That second row takes the shared
                ' name, amount and type below.
                If Val(Mrsreport.Item("Branch") & "") = 1 And Val(Mrsreport.Item("Sno") & "") = 0 Then
                    .Item(.Row, 0) = Trim(Mrsreport.Item("BranchName") & "") & " SALARY FOR THE MONTH " & Format(DtpToDate.Value, "MMM") & "-" & Format(DtpToDate.Value, "yyyy")
                    .Item(.Row, 1) = .Item(.Row, 0)
                    .Item(.Row, 2) = .Item(.Row, 0)
                    .Item(.Row, 3) = .Item(.Row, 0)
                    .Item(.Row, 4) = .Item(.Row, 0)
                    .Item(.Row, 5) = .Item(.Row, 0)
                    .Item(.Row, 6) = .Item(.Row, 0)

                    ' Indx restarts at 1, so this branch's credit rows are numbered from 2.
                    Indx = 1
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    .Item(.Row, 0) = Indx
                    .Item(.Row, 1) = "743"
                    .Item(.Row, 2) = "000000000000001"

                ElseIf Val(Mrsreport.Item("Branch") & "") = 7 And Val(Mrsreport.Item("Sno") & "") = 0 Then
                    .Item(.Row, 0) = Trim(Mrsreport.Item("BranchName") & "") & " SALARY FOR THE MONTH " & Format(DtpToDate.Value, "MMM") & "-" & Format(DtpToDate.Value, "yyyy")
                    .Item(.Row, 1) = .Item(.Row, 0)
                    .Item(.Row, 2) = .Item(.Row, 0)
                    .Item(.Row, 3) = .Item(.Row, 0)
                    .Item(.Row, 4) = .Item(.Row, 0)
                    .Item(.Row, 5) = .Item(.Row, 0)
                    .Item(.Row, 6) = .Item(.Row, 0)

                    Indx = 1
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    .Item(.Row, 0) = Indx
                    .Item(.Row, 1) = "365"
                    .Item(.Row, 2) = "0000000000000002"

                Else
                    ' Other rows, including debit totals of branches other than 1 and 7, get the
                    ' running number and their own bank fields.
                    Indx = Indx + 1
                    .Item(.Row, 0) = Indx
                    .Item(.Row, 1) = Trim(Mrsreport.Item("Branc") & "")
                    .Item(.Row, 2) = Trim(Mrsreport.Item("BankAcNo") & "")
                End If
                ' These columns go to whichever row is current, which for branch 1 or 7 is the
                ' appended row, not the title.
                .Item(.Row, 3) = Trim(Mrsreport.Item("Name") & "")
                .Item(.Row, 4) = Format(Val(Mrsreport.Item("Bank") & ""), "0.00")
                .Item(.Row, 5) = Trim(Mrsreport.Item("CrDr") & "")
                ' The description is "SAL." followed by the To-date month abbreviation, an
                ' apostrophe and the year.
                .Item(.Row, 6) = "SAL." & Format(DtpToDate.Value, "MMM") & "'" & Format(DtpToDate.Value, "yyyy")
            End While
            .Refresh()

            Dim RowStyle As C1.Win.C1FlexGrid.CellStyle
            Dim StartRow As Integer

            RowStyle = Nothing
            RowStyle = .Styles.Add("Yellow")
            RowStyle.BackColor = System.Drawing.Color.Yellow
            ' A second pass highlights any row whose first cell reads as 1. Each other row has its
            ' first cell replaced by its grid row index, which replaces Indx. A title row's text
            ' reads as 0 unless it starts with digits, so its first cell is renumbered too.
            For StartRow = 1 To .Rows.Count - 1
                If Val(.Item(StartRow, 0) & "") = 1 Then
                    For Indx = 0 To .Cols.Count - 1
                        .SetCellStyle(StartRow, Indx, RowStyle)
                    Next
                Else
                    .Item(StartRow, 0) = StartRow
                End If
            Next

            .Focus()
        End With
        Finally
            ' Closes the reader even when filling the grid throws.
            If Not Mrsreport Is Nothing Then Mrsreport.Close()
        End Try
    End Sub
End Class
