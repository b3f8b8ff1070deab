' Fills one of two report grids with staff late-pay wages over the chosen date range, after asking
' whether the abstract form is wanted. Answering No shows a detail list in MsfBata: one row per
' StaffLatePay record plus a total row added by a union, bound straight from a DataSet. Answering
' Yes builds MsfBetaAbstruct cell by cell: a header with one column per day, department and
' employee rows from Operator, then a wage lookup for each employee and a final total row. Both
' paths narrow rows by the staff and department combos, whose code is the number after a backtick
' in the shown text.
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid

Partial Public Class FrmSalaryReportsQ
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Hides the other report grids first so only the grid this click fills stays on screen.
    ''' </summary>
    Private Sub cmdBataList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBataList.Click
        Msf.Visible = False
        MsfReport.Visible = False
        MsfReport1.Visible = False
        MsfBetaAbstruct.Visible = False
        MsfBata.Visible = True
        Dim SSQL As String
        ' vbDefaultButton2 makes No the default, so pressing Enter gives the detail list; Yes
        ' gives the day-by-day abstract grid.
        If MsgBox("Abstruct Report", vbQuestion + vbYesNo + vbDefaultButton2, "A.Sample") = vbNo Then

            ' Style 100 of CONVERT ends with the time of day, so Right(...,7) then LTrim keeps
            ' just the time, turning a tail like " 9:05AM" into "9:05AM". The Sno of 0 marks
            ' detail rows.
            SSQL = "select AttnCode,Branch,D.Department,(select Top 1 OperName from Operator where Oper_Code=D.Oper_Code) StaffName,Designation,RDate,LTrim(Right(CONVERT(VARCHAR(20), FInTime, 100),7)) FInTime,LTrim(Right(CONVERT(VARCHAR(20), FOutTime, 100),7)) FOutTime,LTrim(Right(CONVERT(VARCHAR(20), SInTime, 100),7)) SInTime,LTrim(Right(CONVERT(VARCHAR(20), SOutTime, 100),7)) SOutTime,AMLate,PMLate,LuLate,Wages,ActWages,Oper_Code,Rno,0 Sno from StaffLatePay D where RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y' "
            ' The code is read from after the backtick: for "Name`25" InStr gives 5, Mid starts at
            ' 6 and Val yields 25. With no backtick InStr is 0, so the whole text is read, and a
            ' value of 0 or less adds no filter.
            If Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1)) > 0 Then SSQL = SSQL & " and isnull(Oper_Code,0)=" & Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1)) & ""
            If Val(Mid(Trim(CboDepartment.Text), InStr(Trim(CboDepartment.Text), "`") + 1)) > 0 Then SSQL = SSQL & "  and isnull(D.DepartmentCode,0)=" & Val(Mid(Trim(CboDepartment.Text), InStr(Trim(CboDepartment.Text), "`") + 1)) & " "
            ' The second half of the union repeats the same date and delete filters and gets the
            ' same staff and department filters below, so its sums cover exactly the detail rows;
            ' Sno 1 marks it as the total.
            SSQL = SSQL & " union all select Null AttnCode,Null Branch,Null Department,'Total' StaffName,Null Designation,Null RDate,Null FInTime,Null FOutTime,Null SInTime,Null SOutTime,Null AMLate,Null PMLate,Null LuLate,sum(Wages),sum(ActWages),Null Oper_Code,Null Rno,1 Sno from StaffLatePay D where RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y' "
            If Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1)) > 0 Then SSQL = SSQL & " and isnull(Oper_Code,0)=" & Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1)) & ""
            If Val(Mid(Trim(CboDepartment.Text), InStr(Trim(CboDepartment.Text), "`") + 1)) > 0 Then SSQL = SSQL & "  and isnull(D.DepartmentCode,0)=" & Val(Mid(Trim(CboDepartment.Text), InStr(Trim(CboDepartment.Text), "`") + 1)) & " "

            ' Sorting by Sno first puts the single total row after every detail row.
            SSQL = SSQL & " Order by Sno,Branch,Department,StaffName,RDate "

            Dim ConBataSlip As New SqlClient.SqlConnection(MainStr)
            ConBataSlip.Open()
            Dim DaBata As New SqlClient.SqlDataAdapter(SSQL, ConBataSlip)
            Dim DsBata As New DataSet
            ' The table name carries Node_Id, and the same name is used to bind it below.
            DaBata.Fill(DsBata, "SKBETASLIP" & Node_Id)
            ConBataSlip.Dispose()
            With MsfBata
                .Visible = True
                .DataSource = Nothing
                .DataSource = DsBata.Tables("SKBETASLIP" & Node_Id)
                ' Columns are hidden by position, so changing the order of the select list changes
                ' which fields disappear.
                .Cols(15).Visible = False
                .Cols(16).Visible = False
                .Cols(17).Visible = False
                .Refresh()
                Dim sty8 As CellStyle = Nothing
                sty8 = .Styles.Add("Yellow")
                sty8.BackColor = Color.Yellow
                For II = 1 To .Rows.Count - 1
                    ' Rows with Sno 1 are the total and are painted yellow across; every other row
                    ' gets its running row number in the first column.
                    If Val(.Item(II, "Sno") & "") = 1 Then
                        For J = 0 To .Cols.Count - 1
                            .SetCellStyle(II, J, sty8)
                        Next
                    Else
                        .Item(II, 0) = II
                    End If
                Next
                .Focus()
            End With
        Else

            With MsfBetaAbstruct

                'Yellow
                Dim Sty9 As CellStyle = Nothing
                Sty9 = .Styles.Add("Yellow")
                Sty9.BackColor = Color.Yellow

                'Pink
                Dim Sty18 As CellStyle = Nothing
                Sty18 = .Styles.Add("Pink")
                Sty18.BackColor = Color.LightPink

                'Blue
                Dim Sty45 As CellStyle = Nothing
                Sty45 = .Styles.Add("Cyan")
                Sty45.BackColor = Color.Cyan

                'Green
                Dim Sty49 As CellStyle = Nothing
                Sty49 = .Styles.Add("Green")
                Sty49.BackColor = Color.LightGreen

                .Visible = True
                ' Resets the grid to one row and one column so a repeat click rebuilds it from
                ' scratch; row 0 will hold weekday names and row 1 day numbers.
                .Rows.Count = 1
                .Row = .Rows.Count - 1
                .Cols.Count = 1
                .Item(.Row, 0) = "Section / Name"
                .Cols.Item(0).Width = 200


                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1

                ' Formatting to a date-only string drops the time, so the loop steps whole days
                ' from midnight of the from-date.
                DtpTmpDate.Value = Format(DtpFrDate.Value, "dd/MMM/yyyy")

                ' Adds one 40-wide column per day, both ends included; a three-day range gives
                ' columns 1 to 3, then TOTAL at 4 and the hidden Oper_Code at 5.
                Do While DtpTmpDate.Value <= DtpToDate.Value
                    .Cols.Count = .Cols.Count + 1
                    .Item(.Row - 1, .Cols.Count - 1) = Mid(Trim(Format(DtpTmpDate.Value, "dddd")), 1, 3)
                    .Item(.Row, .Cols.Count - 1) = Format(DtpTmpDate.Value, "dd")
                    DtpTmpDate.Value = DateAdd(DateInterval.Day, 1, DtpTmpDate.Value)
                    .Cols.Item(.Cols.Count - 1).Width = 40
                Loop

                .Item(.Row, 0) = "Days"
                .Cols.Count = .Cols.Count + 1
                .Item(.Row, .Cols.Count - 1) = "TOTAL"
                .Cols.Item(.Cols.Count - 1).Width = 75
                .Cols.Count = .Cols.Count + 1
                .Item(.Row, .Cols.Count - 1) = "Oper_Code"
                ' Oper_Code must stay the last column: the fill and total steps find an employee
                ' row by a nonzero value there.
                .Cols(.Cols.Count - 1).Visible = False

                ' WeekdayRow copies the weekday row (row 0) and DayNumberRow copies the day-number
                ' row (row 1). Both are replayed above every department after the first.
                Dim WeekdayRow As String()
                ReDim WeekdayRow(.Cols.Count - 1)
                Dim DayNumberRow As String()
                ReDim DayNumberRow(.Cols.Count - 1)

                ' Paints the two header rows and keeps copies of them so they can be written again
                ' above each later department.
                Dim M As Integer
                M = .Row
                For j = 0 To .Cols.Count - 1
                    .SetCellStyle(M, j, Sty9)
                    .SetCellStyle(M - 1, j, Sty49)
                    WeekdayRow(j) = .Item(M - 1, j)
                    DayNumberRow(j) = .Item(M, j)
                Next

                SSQL = "select (Select top 1 Department from Department where Departmentcode=D.DepartmentCode) Department,D.Departmentcode,D.Oper_code,D.OperName from Operator D where isnull(Retd,'')<>'Y' and isnull(de,'')<>'Y' and isnull(AttnCode,'')<>'' "
                If Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1)) > 0 Then SSQL = SSQL & " and isnull(Oper_Code,0)=" & Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1)) & ""
                If Val(Mid(Trim(CboDepartment.Text), InStr(Trim(CboDepartment.Text), "`") + 1)) > 0 Then SSQL = SSQL & "  and isnull(D.DepartmentCode,0)=" & Val(Mid(Trim(CboDepartment.Text), InStr(Trim(CboDepartment.Text), "`") + 1)) & " "

                SSQL = SSQL & " Order by Department,OperName "
                Dim RsEmp As SqlDataReader
                RsEmp = SKDATA(SSQL, MainCon)
                ' DeptCode and Oper hold the previous record's department and staff codes; a
                ' change against them starts a new department block or employee row.
                Dim DeptCode As Integer = 12155999
                Dim Oper As Double = "0.1581"
                ' R counts records read, so the header copy is skipped before the first
                ' department, whose header is rows 0 and 1.
                R = 0
                Do While RsEmp.Read
                    If Val(DeptCode) <> Val(RsEmp.Item("DepartmentCode") & "") Then
                        If R > 0 Then
                            ' Adding two rows leaves one blank spacer before the copied weekday
                            ' row.
                            .Rows.Count = .Rows.Count + 2
                            .Row = .Rows.Count - 1
                            For J = 0 To .Cols.Count - 1
                                .Item(.Row, J) = WeekdayRow(J)
                                .SetCellStyle(.Row, J, Sty49)
                            Next
                            .Rows.Count = .Rows.Count + 1
                            .Row = .Rows.Count - 1
                            For J = 0 To .Cols.Count - 1
                                .Item(.Row, J) = DayNumberRow(J)
                                .SetCellStyle(.Row, J, Sty9)
                            Next
                        End If
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 0) = Trim(RsEmp.Item("Department") & "")
                        DeptCode = Val(RsEmp.Item("DepartmentCode") & "")
                        M = .Row
                        For J = 0 To .Cols.Count - 1
                            .SetCellStyle(M, J, Sty18)
                        Next
                    End If
                    If Val(Oper) <> Val(RsEmp.Item("Oper_Code") & "") Then
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 0) = Trim(RsEmp.Item("OperName") & "")
                        ' The staff code goes into the hidden last column, which later steps use
                        ' to tell employee rows from headings.
                        .Item(.Row, .Cols.Count - 1) = Trim(RsEmp.Item("Oper_Code") & "")
                        Oper = Val(RsEmp.Item("Oper_Code") & "")
                    End If
                    R = R + 1
                Loop

                ' Starting at row 2 skips the fixed headers; department rows have an empty last
                ' column and copied header rows hold the text "Oper_Code", both giving Val 0, so
                ' only employee rows are queried.
                For II = 2 To .Rows.Count - 1

                    If Val(.Item(II, .Cols.Count - 1) & "") <> 0 Then

                        SSQL = "select Wages,RDate from StaffLatePay D where RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y' and isnull(Oper_Code,0)=" & Val(.Item(II, .Cols.Count - 1) & "") & " and isnull(Wages,0)<>0 order by RDate "
                        RsEmp = SKDATA(SSQL, MainCon)
                        Do While RsEmp.Read
                            ' Stopping at Cols.Count - 3 keeps day values out of the TOTAL and
                            ' hidden code columns.
                            For J = 1 To .Cols.Count - 3
                                ' Column 1 is the from-date and each next column the day after, so
                                ' wages land by matching the full date, month included.
                                If DateAdd(DateInterval.Day, J - 1, DtpFrDate.Value.Date) = CDate(RsEmp.Item("RDate")).Date Then .Item(II, J) = IIf(Val(RsEmp.Item("Wages") & "") = 0, "", Val(RsEmp.Item("Wages") & ""))
                            Next
                            ' The TOTAL column keeps a running sum of each wage read for the
                            ' employee.
                            .Item(II, .Cols.Count - 2) = Val(.Item(II, .Cols.Count - 2) & "") + Val(RsEmp.Item("Wages") & "")
                        Loop

                    End If
                Next

                ' Three new rows leave two blank spacers before the cyan TOTAL row.
                .Rows.Count = .Rows.Count + 3
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = "TOTAL"

                M = .Row
                For j = 0 To .Cols.Count - 1
                    .SetCellStyle(M, j, Sty45)
                Next

                ' Stopping at Rows.Count - 2 keeps the total row from being added into itself;
                ' blank cells count as 0 through Val.
                For II = 2 To .Rows.Count - 2
                    If Val(.Item(II, .Cols.Count - 1) & "") <> 0 Then
                        For J = 1 To .Cols.Count - 1
                            .Item(.Row, J) = Val(.Item(II, J) & "") + Val(.Item(.Row, J) & "")
                        Next
                    End If
                Next

            End With
        End If
    End Sub

End Class
