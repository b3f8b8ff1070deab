' Fills a report grid with staff wage records from StaffLatePay for the chosen date range, after
' asking whether an abstract is wanted. Answering No binds MsfBata to a detail query whose last
' row, forced by Sno, carries the wage sums and is painted yellow. Otherwise MsfBetaAbstruct is
' built by hand as a matrix: two header rows of weekday and day number, then for each department a
' pink title row followed by one row per staff member. Each staff row has a wage in each day
' column, a running TOTAL column and a hidden column holding the staff code that later passes use
' to find staff rows. Both paths filter on the staff and department combos the same way.
Imports System.Data.Odbc
Imports System.Drawing.Color
Imports System.Drawing
Imports System.Data.SqlClient
Partial Public Class FrmSalaryReports
    Inherits System.Windows.Forms.Form

#Region "     Salary Report"

    Private Sub cmdBataList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBataList.Click
        Msf.Visible = False : MsfReport.Visible = False
        MsfReport1.Visible = False : MsfBetaAbstruct.Visible = False
        MsfBata.Visible = True

        Dim Selstr As String, Da As SqlDataAdapter, DS As DataSet
        Dim StyTotal As C1.Win.C1FlexGrid.CellStyle, i As Integer, J As Integer
        Dim StyPink As C1.Win.C1FlexGrid.CellStyle
        Dim StyGreen As C1.Win.C1FlexGrid.CellStyle, DepName() As String, OperName() As String
        Dim Dr As SqlDataReader, DeptCode As Integer, OperCode As Double
        Dim Row As Integer

        ' The default button is No, so pressing Enter gives the detail list rather than the
        ' abstract.
        If MsgBox("Abstruct Report", vbQuestion + vbYesNo + vbDefaultButton2, "P.Anderson") = vbNo Then
            Selstr = "select AttnCode,Branch,D.Department,(select Top 1 OperName from Operator where Oper_Code=D.Oper_Code) StaffName,Designation,convert(varchar,RDate,103) Dates,LTrim(Right(CONVERT(VARCHAR(20), FInTime, 100),7)) FInTime,LTrim(Right(CONVERT(VARCHAR(20), FOutTime, 100),7)) FOutTime,LTrim(Right(CONVERT(VARCHAR(20), SInTime, 100),7)) SInTime,LTrim(Right(CONVERT(VARCHAR(20), SOutTime, 100),7)) SOutTime,AMLate,PMLate,LuLate,Wages,ActWages,Oper_Code,Rno,0 Sno,RDate from StaffLatePay D where RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y' "
            ' Combo text is read as a label and a code separated by a backtick. Val parses what
            ' follows it, so "Name`45" filters on 45. Text with no backtick is parsed whole, and a
            ' zero result adds no filter.
            If Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1)) > 0 Then
                Selstr = Selstr & " and isnull(Oper_Code,0)=" & Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1))
            End If
            If Val(Mid(Trim(CboDepartment.Text), InStr(Trim(CboDepartment.Text), "`") + 1)) > 0 Then
                Selstr = Selstr & "  and isnull(D.DepartmentCode,0)=" & Val(Mid(Trim(CboDepartment.Text), InStr(Trim(CboDepartment.Text), "`") + 1)) & " "
            End If
            ' The union adds one summary row with Sno 1 holding the Wages and ActWages sums. The
            ' same filters are repeated so the totals cover exactly the detail rows.
            Selstr = Selstr & " union all select Null AttnCode,Null Branch,Null Department,'Total' StaffName,Null Designation,Null Dates,Null FInTime,Null FOutTime,Null SInTime,Null SOutTime,Null AMLate,Null PMLate,Null LuLate,sum(Wages),sum(ActWages),Null Oper_Code,Null Rno,1 Sno,Null RDate from StaffLatePay D where RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y' "
            If Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1)) > 0 Then
                Selstr = Selstr & " and isnull(Oper_Code,0)=" & Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1))
            End If
            If Val(Mid(Trim(CboDepartment.Text), InStr(Trim(CboDepartment.Text), "`") + 1)) > 0 Then
                Selstr = Selstr & "  and isnull(D.DepartmentCode,0)=" & Val(Mid(Trim(CboDepartment.Text), InStr(Trim(CboDepartment.Text), "`") + 1)) & " "
            End If
            ' Sorting by Sno first keeps the detail rows (Sno 0) above the summary row.
            Selstr = Selstr & " Order by Sno,Branch,Department,StaffName,RDate "

            Dim con As New SqlConnection
            con.ConnectionString = MainStr
            con.Open()
            Da = New SqlDataAdapter(Selstr, con)
            DS = New DataSet
            Da.Fill(DS, "SKBETASLIP" & Node_Id)
            con.Dispose()
            With MsfBata
                .Visible = True
                .DataSource = Nothing
                .DataSource = DS.Tables("SKBETASLIP" & Node_Id)
                ' Hides four bound columns by position, so any change to the select list's field
                ' order shifts which columns disappear.
                .Cols(15).Visible = False : .Cols(16).Visible = False
                .Cols(17).Visible = False : .Cols(18).Visible = False
                .Refresh()
                Dim sty As C1.Win.C1FlexGrid.CellStyle = Nothing
                sty = .Styles.Add("Yellow")
                sty.BackColor = Color.Yellow
                ' Row 0 is the header, so data starts at 1. The summary row is painted yellow
                ' across every column, and every other row gets its position as a serial number in
                ' column 0.
                For J = 1 To .Rows.Count - 1
                    If Val(.Item(J, "Sno") & "") = 1 Then
                        For i = 0 To .Cols.Count - 1
                            .SetCellStyle(J, i, sty)
                        Next
                    Else
                        .Item(J, 0) = J
                    End If
                Next
                .Focus()
            End With
        Else
            With Me.MsfBetaAbstruct
                Dim Column As Integer
                Dim sty As C1.Win.C1FlexGrid.CellStyle = Nothing
                sty = .Styles.Add("Yellow")
                sty.BackColor = Color.Yellow
                StyPink = .Styles.Add("Pink") : StyPink.BackColor = Color.LightPink
                StyTotal = .Styles.Add("Cyan") : StyTotal.BackColor = Color.Cyan
                StyGreen = .Styles.Add("Green") : StyGreen.BackColor = Color.LightGreen

                .Visible = True
                ' Resets the grid to a single row and column so each click rebuilds the layout
                ' from scratch. Row 0 will hold weekday names and row 1 day numbers.
                .Rows.Count = 1 : .Row = .Rows.Count - 1 : .Cols.Count = 1
                .Item(.Row, 0) = "Section / Name"
                .Cols(0).Width = 200
                .Rows.Count = .Rows.Count + 1 : .Row = .Rows.Count - 1
                ' Formatting to a date-only string drops any time part before the day-by-day loop
                ' starts.
                DtpTmpDate.Value = Format(DtpFrDate.Value, "dd/MMM/yyyy")
                ' Adds one column per day, including both ends. For a range of the 1st to the 3rd,
                ' this adds columns 1 to 3, then TOTAL becomes column 4 and the hidden code column
                ' 5.
                While DtpTmpDate.Value <= DtpToDate.Value
                    .Cols.Count = .Cols.Count + 1
                    .Item(.Row - 1, .Cols.Count - 1) = Mid(Trim(Format(DtpTmpDate.Value, "dddd")), 1, 3)
                    .Item(.Row, .Cols.Count - 1) = Format(DtpTmpDate.Value, "dd")
                    DtpTmpDate.Value = DateAdd(DateInterval.Day, 1, DtpTmpDate.Value)
                    .Cols(.Cols.Count - 1).Width = 40
                End While
                .Item(.Row, 0) = "Days"
                .Cols.Count = .Cols.Count + 1 : .Item(.Row, .Cols.Count - 1) = "TOTAL"
                .Cols(.Cols.Count - 1).Width = 75
                .Cols.Count = .Cols.Count + 1 : .Item(.Row, .Cols.Count - 1) = "Oper_Code"
                .Cols(.Cols.Count - 1).Visible = False
                ' DepName and OperName keep copies of the two header rows so they can be repeated
                ' above each later department.
                ReDim DepName(.Cols.Count - 1), OperName(.Cols.Count - 1)

                Row = .Row
                For Column = 0 To .Cols.Count - 1
                    .SetCellStyle(Row, Column, sty) : .SetCellStyle(Row - 1, Column, StyGreen)
                    DepName(Column) = .Item(Row - 1, Column)
                    OperName(Column) = .Item(Row, Column)
                Next

                Selstr = "select (Select top 1 Department from Department where Departmentcode=D.DepartmentCode) Department,D.Departmentcode,D.Oper_code,D.OperName from Operator D where isnull(Retd,'')<>'Y' and isnull(de,'')<>'Y' and isnull(AttnCode,'')<>'' "
                If Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1)) > 0 Then
                    Selstr = Selstr & " and isnull(Oper_Code,0)=" & Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1))
                End If
                If Val(Mid(Trim(CboDepartment.Text), InStr(Trim(CboDepartment.Text), "`") + 1)) > 0 Then
                    Selstr = Selstr & "  and isnull(D.DepartmentCode,0)=" & Val(Mid(Trim(CboDepartment.Text), InStr(Trim(CboDepartment.Text), "`") + 1)) & " "
                End If
                Selstr = Selstr & " Order by Department,OperName "

                Dr = SKDATA(Selstr, MainCon)
                ' The first reader row opens a department and a staff row only because its codes
                ' differ from these starting values. DeptCode and OperCode then track the last
                ' group written.
                DeptCode = 12155999
                OperCode = "0.1581"
                R = 0

                ' Rows arrive sorted by department and name, so a change of DepartmentCode marks a
                ' new section. R counts rows read. From the second section on, a blank row and
                ' copies of both header rows are inserted before the pink section title.
                While Dr.Read
                    If Val(DeptCode) <> Val(Dr!DepartmentCode & "") Then
                        If R > 0 Then
                            .Rows.Count = .Rows.Count + 2
                            .Row = .Rows.Count - 1
                            For Column = 0 To .Cols.Count - 1
                                .Item(.Row, Column) = DepName(Column)
                                .SetCellStyle(.Row, Column, StyGreen)
                            Next
                            .Rows.Count = .Rows.Count + 1
                            .Row = .Rows.Count - 1
                            For Column = 0 To .Cols.Count - 1
                                .Item(.Row, Column) = OperName(Column)
                                .SetCellStyle(.Row, Column, sty)
                            Next
                        End If
                        .Rows.Count = .Rows.Count + 1 : .Row = .Rows.Count - 1
                        .Item(.Row, 0) = Trim(Dr!Department & "")
                        DeptCode = Val(Dr!DepartmentCode & "")
                        Row = .Row
                        For Column = 0 To .Cols.Count - 1
                            .SetCellStyle(Row, Column, StyPink)
                        Next
                    End If

                    ' Each staff member gets one row, with the name in column 0 and the code in
                    ' the hidden last column. The wage and total passes use that code to tell
                    ' staff rows from header and section rows.
                    If Val(OperCode) <> Val(Dr!Oper_Code & "") Then
                        .Rows.Count = .Rows.Count + 1 : .Row = .Rows.Count - 1
                        .Item(.Row, 0) = Trim(Dr!OperName & "")
                        .Item(.Row, .Cols.Count - 1) = Trim(Dr!Oper_Code & "")
                        OperCode = Val(Dr!Oper_Code & "")
                    End If
                    R = R + 1
                End While

                ' Starts at row 2, below the first headers. Repeated header rows hold "Oper_Code"
                ' or blank in the last column, which Val reads as 0, so they are skipped.
                For Row = 2 To .Rows.Count - 1
                    If Val(.Item(Row, .Cols.Count - 1) & "") <> 0 Then
                        Selstr = "select Wages,RDate from StaffLatePay D where RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y' and isnull(Oper_Code,0)=" & Val(.Item(Row, .Cols.Count - 1) & "") & " and isnull(Wages,0)<>0 order by RDate "
                        Dr = SKDATA(Selstr, MainCon)
                        While Dr.Read
                            ' Day columns run from 1 to Cols.Count - 3, column 1 being the from-date
                            ' and each next one the day after. Each is matched against the full
                            ' date, so a day number that repeats in a range longer than a month
                            ' takes only the wage of its own date.
                            For Column = 1 To .Cols.Count - 3
                                If DateAdd(DateInterval.Day, Column - 1, DtpFrDate.Value.Date) = CDate(Dr!RDate).Date Then
                                    ' The query already drops zero wages, so a blank day cell
                                    ' means no record for that date.
                                    .Item(Row, Column) = IIf(Val(Dr!Wages & "") = 0, "", Val(Dr!Wages & ""))
                                End If
                            Next
                            ' The TOTAL column, at Cols.Count - 2, accumulates every wage returned
                            ' for the member across the range, whether or not a day column
                            ' matched.
                            .Item(Row, .Cols.Count - 2) = Val(.Item(Row, .Cols.Count - 2) & "") + Val(Dr!Wages & "")
                        End While
                    End If
                Next

                'Grand Total
                .Rows.Count = .Rows.Count + 3
                ' Three rows are added so that two blank rows separate the last staff row from the
                ' cyan TOTAL row.
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = "TOTAL"
                Row = .Row : For Column = 0 To .Cols.Count - 1 : .SetCellStyle(Row, Column, StyTotal) : Next
                ' Stops at Rows.Count - 2 so the totals row is not added into itself. Only rows
                ' carrying a staff code contribute, and each column from 1 onward is summed into
                ' the totals row, with blank cells counted as 0.
                For Row = 2 To .Rows.Count - 2
                    If Val(.Item(Row, .Cols.Count - 1) & "") <> 0 Then
                        For Column = 1 To .Cols.Count - 1
                            .Item(.Row, Column) = Val(.Item(Row, Column) & "") + Val(.Item(.Row, Column) & "")
                        Next
                    End If
                Next
            End With
        End If
    End Sub
#End Region
End Class
