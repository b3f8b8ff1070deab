' Fills the staff picker from the department combo and builds a bank transfer listing in a grid.
' Pressing Enter in the department combo loads cboStaff with active operators. The list is
' narrowed by the branch and department codes read after the backtick in each combo's text, and
' then cboStaff's dropdown opens. F1 reloads the departments. The bank button reads per-staff bank
' amounts for the chosen period, plus a debit total for each branch. It lays them out in
' MsfReport1 as a seven-column list and highlights rows whose serial reads 1.
Imports System.Data.SqlClient
Partial Public Class FrmSalaryReportsQ
    Inherits System.Windows.Forms.Form

    Private Sub CboDepartment_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboDepartment.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub CboDepartment_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboDepartment.KeyDown
        Dim Str As String
        If e.KeyCode = Keys.Enter Then
            ' Only operators not flagged deleted (de) or retired (Retd) are offered, and a NULL
            ' flag counts as not set.
            Str = "select OperName Name,Oper_Code Code from Operator where isnull(de,'')<>'Y' and isnull(Retd,'')<>'Y' "
            ' The code is whatever follows the first backtick. With no backtick, InStr gives 0 and
            ' the whole text is parsed, so "Sales`4" yields 4, while "ALL" yields 0 and skips the
            ' filter.
            If Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1)) > 0 Then
                ' This keeps only operators holding an open (no EndDate), non-deleted department
                ' posting in that branch.
                Str = Str & " and oper_code in(Select Oper_Code from OperDepartMent where isnull(EndDate,'')='' and isnull(De,'')<>'Y' and branch=" & Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1)) & ") "
            End If
            If Val(Trim(Mid(CboDepartment.Text, InStr(Trim(CboDepartment.Text), "`") + 1))) > 0 Then
                Str = Str & " and DepartmentCode=" & Val(Mid(Trim(CboDepartment.Text), InStr(Trim(CboDepartment.Text), "`") + 1)) & " "
            End If
            Str = Str & " order by Name"
            cboStaff = FillComboBox1(cboStaff, Str, MainCon, "ALL", 1)
            cboStaff.Focus()
            ' F4 drops down the staff list just filled, so the user can pick straight away.
            SendKeys.Send("{F4}")
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 reloads the active departments, with an ALL entry that parses to code 0.
            CboDepartment = FillComboBox(CboDepartment, "select Department Name,DepartmentCode Code from Department where isnull(active,'')<>'N' order by Department", MainCon, "ALL")
        End If
    End Sub
    Private Sub CboDepartment_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboDepartment.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CboDepartment_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboDepartment.SelectedIndexChanged
    End Sub
    Private Sub cmdBank_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBank.Click
        Dim DtBank As SqlDataReader
        Dim Str As String
        Dim RCount As Integer
        Dim I As Integer
        Dim CellSt As C1.Win.C1FlexGrid.CellStyle

        StrType = "ESIPF"
        ' Only MsfReport1 is shown for this report; the other two grids are hidden.
        MsfReport1.Visible = True
        Msf.Visible = False
        MsfReport.Visible = False
        StrPType = "BANK"
        ' This is the first half of the union: one credit row (CrDr 'C', Sno 1) per staffESIPF
        ' record. The bank name and account come from the Customer row reached through the
        ' operator's CusCode.
        Str = "Select (Select top 1 Branch from Branch where branchcode=D.Branch) BranchName,Branch,(Select Top 1 BankName from Customer where CusCode=(select top 1 CusCode from Operator where Oper_Code=D.Oper_Code)) Branc,(Select Top 1 BankAcNo from Customer where CusCode=(select top 1 CusCode from Operator where Oper_Code=D.Oper_Code)) BankAcNo,(select top 1 OperName from Operator where Oper_Code=D.Oper_Code) Name,"
        Str = Str & "CusCode,BANK,'C' CrDr,1 Sno from staffESIPF d "
        ' The period must equal FrDate and ToDate exactly. Only staff whose SalaryMaster Da is at
        ' least the TxtDA value, and whose Bank amount is positive, are kept.
        Str = Str & "where ISNULL(de,'')<>'Y' and FrDate='" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and ToDate='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(Oper_Code,0) in(select oper_code from SalaryMaster where isnull(Da,0)>=" & Val(TxtDA.Text) & " and isnull(de,'')<>'Y') and isnull(Bank,0)>0 "
        If Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1)) > 0 Then
            Str = Str & " and isnull(Oper_Code,0)=" & Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1))
        End If
        If Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1)) > 0 Then
            Str = Str & " and isnull(D.Branch,0)=" & Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1))
        End If
        ' This is the second half: one debit row per branch summing BANK under the same filters,
        ' with Sno 0, empty bank fields and a fixed name.
        Str = Str & " union all Select (Select top 1 Branch from Branch where branchcode=D.Branch) BranchName,Branch,'' Branc,'' BankAcNo,'SAMPLE TRADERS' Name,"
        Str = Str & "0 CusCode,sum(BANK) BANK,'D' CrDr,0 Sno from staffESIPF d "
        Str = Str & "where ISNULL(de,'')<>'Y' and FrDate='" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and ToDate='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(Oper_Code,0) in(select oper_code from SalaryMaster where isnull(Da,0)>=" & Val(TxtDA.Text) & " and isnull(de,'')<>'Y') and isnull(Bank,0)>0 "
        If Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1)) > 0 Then
            Str = Str & " and isnull(Oper_Code,0)=" & Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1))
        End If
        If Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1)) > 0 Then
            Str = Str & " and isnull(D.Branch,0)=" & Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1))
        End If

        ' GROUP BY applies only to the second select. Ordering by Branch then Sno puts each
        ' branch's total ahead of its staff. For example, a branch with 500 and 700 gives 1200.00
        ' D first, then the two C rows by name.
        Str = Str & " group by branch Order by Branch,Sno,Name"
        DtBank = SKDATA(Str, MainCon)
        With MsfReport1
            .Clear()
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
            I = 0
            Do While DtBank.Read
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                ' For a branch 1 or 7 total, the new row becomes a heading repeated in every
                ' column. The total then goes on a further row with serial 1 and a fixed branch
                ' and account code.
                If Val(DtBank.Item("Branch") & "") = 1 And Val(DtBank.Item("Sno") & "") = 0 Then
                    .Item(.Row, 0) = Trim(DtBank.Item("BranchName") & "") & " SALARY FOR THE MONTH " & Format(DtpToDate.Value, "MMM") & "-" & Format(DtpToDate.Value, "yyyy")
                    .Item(.Row, 1) = .Item(.Row, 0)
                    .Item(.Row, 2) = .Item(.Row, 0)
                    .Item(.Row, 3) = .Item(.Row, 0)
                    .Item(.Row, 4) = .Item(.Row, 0)
                    .Item(.Row, 5) = .Item(.Row, 0)
                    .Item(.Row, 6) = .Item(.Row, 0)
                    I = 1
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    .Item(.Row, 0) = I
                    .Item(.Row, 1) = "743"

                    .Item(.Row, 2) = "743600000000001"
                ElseIf Val(DtBank.Item("Branch") & "") = 7 And Val(DtBank.Item("Sno") & "") = 0 Then
                    .Item(.Row, 0) = Trim(DtBank.Item("BranchName") & "") & " SALARY FOR THE MONTH " & Format(DtpToDate.Value, "MMM") & "-" & Format(DtpToDate.Value, "yyyy")
                    .Item(.Row, 1) = .Item(.Row, 0)
                    .Item(.Row, 2) = .Item(.Row, 0)
                    .Item(.Row, 3) = .Item(.Row, 0)
                    .Item(.Row, 4) = .Item(.Row, 0)
                    .Item(.Row, 5) = .Item(.Row, 0)
                    .Item(.Row, 6) = .Item(.Row, 0)
                    I = 1
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    .Item(.Row, 0) = I
                    .Item(.Row, 1) = "365"

                    .Item(.Row, 2) = "0365600000000001"
                Else
                    ' Staff rows, and totals of other branches, take the next serial plus the bank
                    ' name and account from the query; for totals these are empty.
                    I = I + 1
                    .Item(.Row, 0) = I
                    .Item(.Row, 1) = Trim(DtBank.Item("Branc") & "")
                    .Item(.Row, 2) = Trim(DtBank.Item("BankAcNo") & "")
                End If
                ' This runs for both cases and fills the most recently added row.
                .Item(.Row, 3) = Trim(DtBank.Item("Name") & "")
                .Item(.Row, 4) = Format(Val(DtBank.Item("Bank") & ""), "0.00")
                .Item(.Row, 5) = Trim(DtBank.Item("CrDr") & "")
                ' The description is "SAL." followed by the month abbreviation, an apostrophe and
                ' the year of DtpToDate.
                .Item(.Row, 6) = "SAL." & Format(DtpToDate.Value, "MMM") & "'" & Format(DtpToDate.Value, "yyyy")
            Loop
            DtBank.Close()
            .Refresh()
            CellSt = Nothing
            CellSt = .Styles.Add("Yellow")
            CellSt.BackColor = Color.Yellow
            ' Any row whose column 0 reads 1 is painted yellow across all seven columns. Every
            ' other row, headings included, gets its grid row index in column 0, so numbering runs
            ' from the top of the grid.
            For I = 1 To .Rows.Count - 1
                If Val(.Item(I, 0) & "") = 1 Then
                    For RCount = 0 To .Cols.Count - 1
                        .SetCellStyle(I, RCount, CellSt)
                    Next
                Else
                    .Item(I, 0) = I
                End If

            Next I
            .Focus()
        End With
    End Sub
End Class
