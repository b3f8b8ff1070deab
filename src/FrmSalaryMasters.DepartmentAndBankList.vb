' Fills the staff combo from the department combo's keyboard input, and builds a bank salary
' transfer sheet in MsfReport1. Pressing Enter in the department combo lists active, non-retired
' operators filtered by the chosen branch and department, then opens that list; pressing F1
' reloads the departments. cmdBank_Click reads staffESIPF rows for the selected dates, staff
' member and branch. It lays them out as a debit total for each branch followed by that branch's
' credits, one per employee. Combo selections are read as text of the form Name`Code, and the
' number after the backtick drives the staff and branch filters.
Imports System.Data.sqlclient
Partial Public Class FrmSalaryMasters
    Inherits System.Windows.Forms.Form

    Private Sub CboDepartment_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboDepartment.Enter
        ' Called with 1 here and with 0 in the Leave handler, so the two calls pair up around
        ' focus.
        Call BackColorSk(sender, 1)
    End Sub
    Private Sub CboDepartment_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboDepartment.KeyDown
        If e.KeyCode = Keys.Enter Then
            Dim Str As String

            Str = "select OperName Name,Oper_Code Code from Operator where isnull(de,'')<>'Y' and isnull(Retd,'')<>'Y' "
            ' The code is whatever follows the backtick: "North`12" gives InStr 6, Mid from 7,
            ' "12", Val 12. With no backtick, InStr returns 0, Mid starts at 1, and Val("ALL") is
            ' 0, so no branch filter is added.
            If Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1)) > 0 Then Str = Str & " and oper_code in(Select Oper_Code from OperDepartMent where isnull(EndDate,'')='' and isnull(De,'')<>'Y' and branch=" & Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1)) & ") "
            ' A department code of 0 leaves the staff list unfiltered by department.
            If Val(Trim(Mid(CboDepartment.Text, InStr(Trim(CboDepartment.Text), "`") + 1))) > 0 Then Str = Str & " and DepartmentCode=" & Val(Mid(Trim(CboDepartment.Text), InStr(Trim(CboDepartment.Text), "`") + 1)) & " "
            Str = Str & " order by Name"
            cboStaff = FillComboBox1(cboStaff, Str, MainCon, "ALL", 1)
            ' Focus must move before the keystroke is sent, so that F4 opens the staff dropdown
            ' instead of the department one.
            cboStaff.Focus()
            SendKeys.Send("{F4}")
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 reloads the department list without touching the staff combo.
            CboDepartment = FillComboBox(CboDepartment, "select Department Name,DepartmentCode Code from Department where isnull(active,'')<>'N' order by Department", MainCon, "ALL")
        End If
    End Sub
    Private Sub CboDepartment_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboDepartment.Leave
        Call BackColorSk(sender, 0)
    End Sub
    Private Sub CboDepartment_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboDepartment.SelectedIndexChanged

    End Sub
    Private Sub cmdBank_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBank.Click
        Dim RsTmp As SqlClient.SqlDataReader
        Dim Str As String
        Dim K As Integer
        Dim L As Integer
        Dim Clr As Color
        Dim Grid As C1.Win.C1FlexGrid.C1FlexGrid, Style As C1.Win.C1FlexGrid.CellStyle

        ' Sets the form's report mode fields and makes MsfReport1 the only one of the three grids
        ' shown.
        StrType = "ESIPF"
        MsfReport1.Visible = True
        Msf.Visible = False
        MsfReport.Visible = False

        StrPType = "BANK"

        ' First half of the union gives one credit row (CrDr C, Sno 1) per record with a positive
        ' Bank amount. Bank name and account are looked up through the operator's customer record.
        Str = "Select (Select top 1 Branch from Branch where branchcode=D.Branch) BranchName,Branch,(Select Top 1 BankName from Customer where CusCode=(select top 1 CusCode from Operator where Oper_Code=D.Oper_Code)) Branc,(Select Top 1 BankAcNo from Customer where CusCode=(select top 1 CusCode from Operator where Oper_Code=D.Oper_Code)) BankAcNo,(select top 1 OperName from Operator where Oper_Code=D.Oper_Code) Name,"
        Str = Str & "CusCode,BANK,'C' CrDr,1 Sno from staffESIPF d "
        ' Dates are written as dd/MMM/yyyy literals. An empty TxtDA gives Val 0, so the DA
        ' condition then only drops rows whose DA is negative.
        Str = Str & "where ISNULL(de,'')<>'Y' and FrDate='" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and ToDate='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(Oper_Code,0) in(select oper_code from SalaryMaster where isnull(Da,0)>=" & Val(TxtDA.Text) & " and isnull(de,'')<>'Y') and isnull(Bank,0)>0 "
        If Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1)) > 0 Then Str = Str & " and isnull(Oper_Code,0)=" & Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1))
        If Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1)) > 0 Then Str = Str & " and isnull(D.Branch,0)=" & Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1))
        ' Second half gives one debit row per branch (CrDr D, Sno 0) that sums the same Bank
        ' amounts under a fixed payer name. Its filters repeat the first half so that the debit
        ' equals that branch's credits.
        Str = Str & " union all Select (Select top 1 Branch from Branch where branchcode=D.Branch) BranchName,Branch,'' Branc,'' BankAcNo,'DEMO TRADERS' Name,"
        Str = Str & "0 CusCode,sum(BANK) BANK,'D' CrDr,0 Sno from staffESIPF d "
        Str = Str & "where ISNULL(de,'')<>'Y' and FrDate='" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and ToDate='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(Oper_Code,0) in(select oper_code from SalaryMaster where isnull(Da,0)>=" & Val(TxtDA.Text) & " and isnull(de,'')<>'Y') and isnull(Bank,0)>0 "
        If Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1)) > 0 Then Str = Str & " and isnull(Oper_Code,0)=" & Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1))
        If Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1)) > 0 Then Str = Str & " and isnull(D.Branch,0)=" & Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1))
        ' Sno 0 sorts before 1, so each branch's debit total comes ahead of its employee credits,
        ' which are ordered by name.
        Str = Str & " group by branch Order by Branch,Sno,Name"
        RsTmp = SKDATA(Str, MainCon)

        Grid = MsfReport1
        Grid.Clear()
        ' Clearing down to the header row discards any earlier report before refilling.
        Grid.Rows.Count = 1
        Grid.Cols.Count = 7
        Grid.Row = Grid.Rows.Count - 1
        Grid(Grid.Row, 0) = "SL.NO"
        Grid(Grid.Row, 1) = "Branch"
        Grid(Grid.Row, 2) = "Account Number"
        Grid(Grid.Row, 3) = "Name"
        Grid(Grid.Row, 4) = "Amount"
        Grid(Grid.Row, 5) = "C/D"
        Grid(Grid.Row, 6) = "Description"
        ' L is the running serial number written into column 0.
        L = 0
        Do While RsTmp.Read
            Grid.Rows.Count = Grid.Rows.Count + 1
            Grid.Row = Grid.Rows.Count - 1
            ' For a debit row of branch 1 or 7, the current row becomes a heading repeated across
            ' all seven columns. A new row then gets serial 1 and a fixed bank code and account,
            ' and the branch's credits continue from 2.
            If Val(RsTmp.Item("Branch") & "") = 1 And Val(RsTmp.Item("Sno") & "") = 0 Then
                Grid(Grid.Row, 0) = Trim(RsTmp.Item("BranchName") & "") & " SALARY FOR THE MONTH " & Format(DtpToDate.Value, "MMM") & "-" & Format(DtpToDate.Value, "yyyy")
                Grid(Grid.Row, 1) = Grid(Grid.Row, 0)
                Grid(Grid.Row, 2) = Grid(Grid.Row, 0)
                Grid(Grid.Row, 3) = Grid(Grid.Row, 0)
                Grid(Grid.Row, 4) = Grid(Grid.Row, 0)
                Grid(Grid.Row, 5) = Grid(Grid.Row, 0)
                Grid(Grid.Row, 6) = Grid(Grid.Row, 0)
                L = 1
                Grid.Rows.Count = Grid.Rows.Count + 1
                Grid.Row = Grid.Rows.Count - 1
                Grid(Grid.Row, 0) = L
                Grid(Grid.Row, 1) = "743"
                Grid(Grid.Row, 2) = "743000000000001"
            ElseIf Val(RsTmp.Item("Branch") & "") = 7 And Val(RsTmp.Item("Sno") & "") = 0 Then
                Grid(Grid.Row, 0) = Trim(RsTmp.Item("BranchName") & "") & " SALARY FOR THE MONTH " & Format(DtpToDate.Value, "MMM") & "-" & Format(DtpToDate.Value, "yyyy")
                Grid(Grid.Row, 1) = Grid(Grid.Row, 0)
                Grid(Grid.Row, 2) = Grid(Grid.Row, 0)
                Grid(Grid.Row, 3) = Grid(Grid.Row, 0)
                Grid(Grid.Row, 4) = Grid(Grid.Row, 0)
                Grid(Grid.Row, 5) = Grid(Grid.Row, 0)
                Grid(Grid.Row, 6) = Grid(Grid.Row, 0)
                L = 1
                Grid.Rows.Count = Grid.Rows.Count + 1
                Grid.Row = Grid.Rows.Count - 1
                Grid(Grid.Row, 0) = L
                Grid(Grid.Row, 1) = "365"
                Grid(Grid.Row, 2) = "0365000000000001"
            Else
                ' Debit rows of other branches also land here and take blank bank and account
                ' values from the query.
                L = L + 1
                Grid(Grid.Row, 0) = L
                Grid(Grid.Row, 1) = Trim(RsTmp.Item("Branc") & "")
                Grid(Grid.Row, 2) = Trim(RsTmp.Item("BankAcNo") & "")
            End If
            ' These are shared by all cases, so for branches 1 and 7 they fill the fixed-account
            ' row rather than the heading.
            Grid(Grid.Row, 3) = Trim(RsTmp.Item("Name") & "")
            Grid(Grid.Row, 4) = Format(Val(RsTmp.Item("Bank") & ""), "0.00")
            Grid(Grid.Row, 5) = Trim(RsTmp.Item("CrDr") & "")
            ' The description is the month abbreviation and four-digit year of the To date.
            Grid(Grid.Row, 6) = "SAL." & Format(DtpToDate.Value, "MMM") & "'" & Format(DtpToDate.Value, "yyyy")
        Loop
        RsTmp.Close()
        Grid.Refresh()

        Style = Nothing
        Style = Grid.Styles.Add("Yellow")
        Style.BackColor = Color.Yellow

        ' Rows whose column 0 reads 1 are painted yellow across every column. All other rows,
        ' headings included, have column 0 overwritten with their grid row number, which replaces
        ' the serial from the loop.
        For K = 1 To Grid.Rows.Count - 1
            If Val(Grid(K, 0) & "") = 1 Then
                For L = 0 To Grid.Cols.Count - 1
                    Grid.SetCellStyle(K, L, Style)
                Next
            Else
                Grid(K, 0) = K
            End If
        Next
        Grid.Focus()
        Grid = Nothing
    End Sub


End Class
