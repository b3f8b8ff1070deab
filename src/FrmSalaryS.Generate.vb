Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid
Partial Public Class FrmSalaryS
    Inherits System.Windows.Forms.Form

    ' True while GENERATE runs the grid's L recalculation row by row: the leave to adjust is then the row's total.
    Dim GenAdjt As Boolean

    ' GENERATE: the FINAL grid (StrType "FINAL") that F3 posts. Staff with their SalaryMaster pay, the period's
    ' attendance and the opening leave, then each row is worked out by the L recalculation of Msf_KeyDown.
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' FINAL is the StrType this grid is posted under. Both report grids are hidden so that
        ' only the GENERATE grid shows.
        StrType = "FINAL" : MsfReport.Visible = False : MsfReport1.Visible = False : Msf.Visible = True
        ' The loop below reads H(0) to H(93) as the headers of grid columns 0 to 93, so this list
        ' must keep at least 94 entries in grid column order.
        Dim H() As String = Split("S.NO|BRANCHCODE|BRANCH NAME|Name|CusCode|DESIGNATION|Basic|Ope|Curr|Tot|Adjt+|Adjt-|Bal|Sal/Day|SalAmt|Night|Bata|Total+|Total-|Oper_Code|Sele||||||BASIC|BASIC + DA|HRA|CONVEY|LEAVE SAL(-)|EMPLOYER_PF|EMPLOYER_ESI|EMPLOYEE_PF|EMPLOYERE_ESI|SALARY|DEDUCT|PAYMENT|PAID||BANK|CASH|CASH/BANK|Oper_Code|DA|ADVANCE|||||BASIC|SALARY|BATA|SALARY+BATA|ADVANCE|JEWEL|LEAVE|S.DIFF|TOT_DEDUT|ADJT_BANK|BALANCE|Oper_Code|DA|OpeAdvance|CurAdvance|AdjAdvance|BalAdvance|OpeJewel|CurJewel|AdjJewel|BalJewel|DepartmentCode|ExAddLess||SalPerDay|||||BataAmt|LeaveAmt|NightS|N.Days|HolidayRem|BasicO|DAO|LDeduct|LDeductAmt|ExSalDays|ExSalAmt|ProTax|NHDays|NHAmt|HRABasic", "|")
        ' F3 posts these columns (first of each pair) from their twins that the L recalculation fills.
        Dim Twin() As Integer = {74, 13, 79, 16, 80, 14, 81, 15, 84, 27, 85, 29, 93, 26}
        ' Code returns the number after the backtick in a combo's text, so "Name`12" gives 12. A
        ' result of 0 makes the matching @p test in the query below pass every row.
        Dim Code = Function(C As ComboBox) Val(Mid(Trim(C.Text), InStr(Trim(C.Text), "`") + 1))
        Dim I, J As Integer, Rs As SqlDataReader
        With Msf
            ' Columns 0 to 5 are fixed, so serial, branch, name, code and designation stay in view
            ' while scrolling.
            .Clear() : .Rows.Count = 1 : .Rows.Fixed = 1 : .Cols.Count = 94 : .Cols.Fixed = 6
            For I = 0 To 93
                .Item(0, I) = H(I)
                ' A column is shown only if it is not in the listed set and is either below 73 or
                ' exactly 82. Column 82 (N.Days) is shown, while 74 and every later column except
                ' 82 are hidden.
                .Cols(I).Visible = Array.IndexOf(New Integer() {1, 2, 4, 5, 19, 20, 39, 42, 43, 44, 50, 51, 52, 61, 62, 71}, I) < 0 And (I < 73 Or I = 82)
            Next
            ' Staff are listed if they joined on or before the To date and are neither deleted nor
            ' retired. Branch comes from the open department assignment, and Basic, CashBank and
            ' DA come from the latest non-deleted SalaryMaster row (highest Rno). SKRead binds @p0
            ' to @p3 in argument order.
            Rs = SKRead("select (select top 1 Branch from Branch where branchcode=(Select top 1 Branch from OperDepartMent where isnull(EndDate,'')='' and isnull(De,'')<>'Y' and Oper_Code=D.oper_Code)) BranchName,(Select top 1 Branch from OperDepartMent where isnull(EndDate,'')='' and isnull(De,'')<>'Y' and Oper_Code=D.oper_Code) BranchCode,CusCode,OperName,Oper_Code,DepartmentCode," & _
                "(Select top 1 Designation from Designation where isnull(de,'')<>'Y' and DesignationCode=D.DesignationCode) Designation,(select top 1 Basic from SalaryMaster where Oper_Code=D.Oper_Code and isnull(De,'')<>'Y' order by Rno desc) Basic,(select top 1 CashPayment from SalaryMaster where Oper_Code=D.Oper_Code and isnull(De,'')<>'Y' order by Rno desc) CashBank,(select top 1 DA from SalaryMaster where Oper_Code=D.Oper_Code and isnull(De,'')<>'Y' order by Rno desc) DA " & _
                "from Operator D where JDate<=@p0 and isnull(de,'')<>'Y' and isnull(Retd,'')<>'Y' and (@p1=0 or D.Oper_Code=@p1) and (@p2=0 or D.Oper_Code in(Select Oper_Code from OperDepartMent where isnull(EndDate,'')='' and isnull(De,'')<>'Y' and Branch=@p2)) and (@p3=0 or isnull(D.DepartmentCode,0)=@p3) ORDER BY BranchCode,OperName", _
                MainCon, DtpToDate.Value.Date, Code(cboStaff), Code(CboBranch), Code(CboDepartment))
            Do While Rs.Read
                .Rows.Count = .Rows.Count + 1 : I = .Rows.Count - 1
                .Item(I, 0) = I : .Item(I, 1) = Val(Rs("BranchCode") & "") : .Item(I, 2) = Trim(Rs("BranchName") & "") : .Item(I, 3) = Trim(Rs("OperName") & "")
                ' Basic is also written to columns 26 and 50, which head the other BASIC sections.
                .Item(I, 4) = Val(Rs("CusCode") & "") : .Item(I, 5) = Trim(Rs("Designation") & "") : .Item(I, 6) = Val(Rs("Basic") & "") : .Item(I, 26) = .Item(I, 6) : .Item(I, 50) = .Item(I, 6)
                ' Oper_Code is written to columns 19, 43 and 61, one copy for each section that
                ' carries its own Oper_Code.
                .Item(I, 19) = Val(Rs("Oper_Code") & "") : .Item(I, 43) = .Item(I, 19) : .Item(I, 61) = .Item(I, 19) : .Item(I, 42) = Trim(Rs("CashBank") & "")
                .Item(I, 44) = Val(Rs("DA") & "") : .Item(I, 62) = .Item(I, 44) : .Item(I, 71) = Val(Rs("DepartmentCode") & "")
            Loop
            Rs.Close()
            ' Second pass: each row is made Msf's current row before Msf_KeyDown is called with L
            ' for it.
            For I = 1 To .Rows.Count - 1
                .Row = I
                ' Extras is Present minus the non-off days, plus ExDw and ExNw. For example,
                ' Present 28, dayss 30, W_Off 4 and ExDw 1 give 28 − 26 + 1 = 3, and NoDays is 28
                ' + 4 = 32.
                Rs = SKRead("select sum(Nights) Nights,sum(Present)+sum(W_Off) NoDays,(sum(Present)-(sum(dayss)-sum(W_Off)))+sum(ExDw)+sum(ExNw) Extras from StaffAttndDetailss where isnull(De,'')<>'Y' and FrDate between @p0 and @p1 and Oper_Code=@p2", MainCon, DtpFrDate.Value.Date, DtpToDate.Value.Date, Val(.Item(I, 19) & ""))
                ' In this single-line If, all three assignments run only when a row is read. A
                ' period with no attendance makes every sum NULL, and Val turns that into 0.
                If Rs.Read Then .Item(I, 15) = Val(Rs("Nights") & "") : .Item(I, 8) = Val(Rs("Extras") & "") : .Item(I, 82) = Val(Rs("NoDays") & "")
                Rs.Close()
                ' The opening leave is the balance of the latest performance period ending before
                ' the From date. If there is none, it is 0.
                Rs = SKRead("select top 1 BalLeave from StaffPerfomance where isnull(De,'')<>'Y' and ToDate<@p0 and Oper_Code=@p1 order by FrDate desc", MainCon, DtpFrDate.Value.Date, Val(.Item(I, 19) & ""))
                .Item(I, 7) = If(Rs.Read, Val(Rs("BalLeave") & ""), 0)
                Rs.Close()
                GenAdjt = True
                Msf_KeyDown(Msf, New KeyEventArgs(Keys.L))
                GenAdjt = False
                ' The 14 entries form 7 pairs. For example, the first pair copies column 13 into
                ' column 74.
                For J = 0 To Twin.Length - 1 Step 2
                    .Item(I, Twin(J)) = .Item(I, Twin(J + 1))
                Next
            Next
            .AutoSizeCols()
            .Focus()
        End With
    End Sub

    Private Function SKRead(ByVal Sql As String, ByVal Con As SqlConnection, ByVal ParamArray Values() As Object) As SqlDataReader
        Dim Cmd As New SqlCommand(Sql, Con)
        For i As Integer = 0 To Values.Length - 1
            Cmd.Parameters.AddWithValue("@p" & i, Values(i))
        Next
        ' Closing the connection first also ends any reader still open on it. Each reader must
        ' therefore be read fully before the next SKRead call.
        If Con.State <> ConnectionState.Closed Then Con.Close()
        Con.Open()
        Return Cmd.ExecuteReader
    End Function

    ' CONSULTANT: the PF summary with the EPF/ESI earnings and gross columns that the returns are filed on.
    Private Sub CmdConsultant_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdConsultant.Click
        ' Columns 41 to 45 are revealed only when the summary grid has more than 45 columns.
        CmdPFSummary_Click(CmdPFSummary, SKClick)
        If MsfReport.Cols.Count > 45 Then
            For i As Integer = 41 To 45
                MsfReport.Cols(i).Visible = True
            Next
        End If
        ' StrType is set after the summary call, so it replaces any value that the call leaves.
        StrType = "CONSULTANT"
    End Sub

    Private Sub MsfReport1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MsfReport1.Click
    End Sub

    ' The BANK and PRO.TAX lists: P prints, F4 saves to Excel and opens it, Escape hides the list.
    Private Sub MsfReport1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfReport1.KeyDown
        If e.KeyCode = Keys.Escape Then
            MsfReport1.Visible = False
        ElseIf e.KeyCode = Keys.P Then
            ' The page header joins StrType and the picked dates. In the footer, {0} and {1} take
            ' the page number and the page count.
            MsfReport1.PrintGrid("REPORT", PrintGridFlags.ExtendLastCol Or PrintGridFlags.FitToPage Or PrintGridFlags.ShowPageSetupDialog Or PrintGridFlags.ShowPreviewDialog, StrType & " " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " - " & Format(DtpToDate.Value, "dd/MMM/yyyy"), vbTab & vbTab & "Page {0} of {1}")
        ElseIf e.KeyCode = Keys.F4 Then
            Dim Fname As New SaveFileDialog, Sfname As String = ""
            Fname.Filter = "(*.xls)|*.xls"
            If Fname.ShowDialog() = Windows.Forms.DialogResult.OK Then Sfname = Fname.FileName
            ' A cancelled dialog leaves Sfname empty, so nothing is saved.
            If Trim(Sfname) = "" Then MsgBox("InValid File") : Exit Sub
            ' IncludeFixedCells writes the header row as well.
            MsfReport1.SaveExcel(Sfname, "REPORT", FileFlags.IncludeFixedCells)
            Dim excel As Object
            Try
                ' Excel is reached late-bound through COM. If creation fails, Excel is treated as
                ' not installed and the saved file is not opened.
                excel = CreateObject("Excel.Application")
            Catch
                excel = Nothing
            End Try
            If excel Is Nothing Then MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical) : Exit Sub
            excel.Workbooks.Open(Sfname)
            excel.Visible = True
        End If
    End Sub
End Class
