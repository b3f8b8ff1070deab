' Builds the combined attendance report shown in the MsfWorking grid when the All button is
' clicked. For most company codes it runs the OK handler three times, each with a different radio
' option checked, and copies each result into one grid. The late rows come from MsfAttnd and are
' grouped by department. The absent and present-on-week-off rows come from C1FlexGrid1, and each
' section sits under a coloured, merged banner row. For company codes SRR34, SRRM0 and SRRD2 it
' instead builds a muster sheet from the SKAttndVi view for the current Node_Id, with one row per
' employee, one column per date and fourteen summary columns. Spl is set to "SPL" before the OK
' calls and is cleared again only at the end of the first path.
Partial Public Class FrmAttendance
    Inherits System.Windows.Forms.Form

    Private Sub CmdAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAll.Click
        ' Spl is form-level state that stays "SPL" through every CmdOk_Click call below, until the
        ' end of the multi-section path resets it.
        Spl = "SPL"
        RadioLate.Checked = True
        ' The late report is produced first; the department loop below reads MsfAttnd after this
        ' call returns, so the call must come first.
        CmdOk_Click(CmdOk, e)
        With MsfWorking
            ' These styles are registered in C1FlexGrid1's style collection but applied to
            ' MsfWorking cells. Yellow marks department headings, half days and leave, pink marks
            ' the absent banner and NH days, green marks week-off work, cyan marks the last copied
            ' late row, and Styl_Snco turns header text upward.
            Dim Styl_Late As C1.Win.C1FlexGrid.CellStyle : Styl_Late = C1FlexGrid1.Styles.Add("LightYellow") : Styl_Late.BackColor = Color.Yellow
            Dim Styl_Chl As C1.Win.C1FlexGrid.CellStyle : Styl_Chl = C1FlexGrid1.Styles.Add("LightPink") : Styl_Chl.BackColor = Color.LightPink
            Dim Styl_Com As C1.Win.C1FlexGrid.CellStyle : Styl_Com = C1FlexGrid1.Styles.Add("LightGreen") : Styl_Com.BackColor = Color.LightGreen
            Dim Styl_Net As C1.Win.C1FlexGrid.CellStyle : Styl_Net = C1FlexGrid1.Styles.Add("Cyan") : Styl_Net.BackColor = Color.Cyan
            Dim Styl_Snco As C1.Win.C1FlexGrid.CellStyle : Styl_Snco = C1FlexGrid1.Styles.Add("TextAlignUp") : Styl_Snco.TextDirection = C1.Win.C1FlexGrid.TextDirectionEnum.Up

            .Visible = True
            .Left = 4
            .Top = 6
            .Width = 983
            .Height = 357
            .Clear()
            .Rows.Count = 1
            .Cols.Count = 25
            .Row = .Rows.Count - 1
            ' A range longer than one day puts dates in column 0; a single day puts serial numbers
            ' there, and both later sections follow the same rule.
            If DtpFrDate.Value <> DtpToDate.Value Then .Item(.Row, 0) = "Date" Else .Item(.Row, 0) = "Sno"
            .Item(.Row, 1) = "Department" : .Cols(1).Visible = False
            .Item(.Row, 2) = "MCode" : .Cols(2).Visible = False
            .Item(.Row, 3) = "EmpNo" : .Cols(3).Width = 60
            .Item(.Row, 4) = "StaffName" : .Cols(4).Width = 250
            .Item(.Row, 5) = "InTime"
            .Item(.Row, 6) = "OutTime"

            .Item(.Row, 7) = "InTime"
            .Item(.Row, 8) = "OutTime"
            .Item(.Row, 9) = "Count" : .Cols(9).Visible = False
            .Item(.Row, 10) = "Extra" : .Cols(10).Visible = False
            .Item(.Row, 11) = "AMLate" : .Cols(11).Width = 50
            .Item(.Row, 12) = "PMLate" : .Cols(12).Width = 50
            .Item(.Row, 13) = "Lunch" : .Cols(13).Width = 50
            .Item(.Row, 14) = "Wages" : .Cols(14).Width = 75
            .Item(.Row, 15) = "Total" : .Cols(15).Width = 75
            .Item(.Row, 16) = "DepartmentCode" : .Cols(16).Visible = False
            .Item(.Row, 17) = "ActWages"
            .Item(.Row, 22) = "Branch"
            .Item(.Row, 23) = "Designation"
            .Item(.Row, 24) = "NILate" : .Cols(24).Width = 50
            ' Columns 18 to 23 stay hidden, including the Branch and Designation columns that were
            ' labelled above; the absent and week-off sections still write designation into column
            ' 23.
            .Cols(18).Visible = False : .Cols(19).Visible = False : .Cols(20).Visible = False : .Cols(21).Visible = False
            .Cols(22).Visible = False : .Cols(23).Visible = False

            ' The three listed company codes skip the multi-section report entirely and get only
            ' the muster sheet built further down.
            If UCase(Trim(conset.compcode)) = "SRR34" Or UCase(Trim(conset.compcode)) = "SRRM0" Or UCase(Trim(conset.compcode)) = "SRRD2" Then
            Else

                ' The sentinel cannot equal a real department name, so the first copied row always
                ' gets a heading row above it.
                Dim OldDepartment As String : OldDepartment = "xxxxxxxxxxxxxxxxxxxxxxxx"
                For J = 1 To MsfAttnd.Rows.Count - 1
                    ' The J < Rows.Count - 1 test means the last MsfAttnd row never starts a new
                    ' department heading; it is copied as is and painted cyan further down.
                    If UCase(Trim(OldDepartment)) <> UCase(Trim(MsfAttnd.Item(J, 1))) And J > 0 And J < MsfAttnd.Rows.Count - 1 Then
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1 : OldDepartment = UCase(Trim(MsfAttnd.Item(J, 1)))
                        ' The department name is written into every column from 1 on because free
                        ' merging joins neighbouring cells with equal text. For example, "STORES"
                        ' in columns 1 to 24 shows as one centred yellow band.
                        For I = 1 To .Cols.Count - 1
                            .Item(.Row, I) = OldDepartment
                            .SetCellStyle(.Row, I, Styl_Late)
                        Next
                        .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
                        .Rows(.Row).AllowMerging = True
                        .Rows(.Row).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                    End If
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    ' Columns are copied by index, so MsfAttnd must not have more columns than the
                    ' 25 set here.
                    For X = 0 To MsfAttnd.Cols.Count - 1
                        .Item(.Row, X) = MsfAttnd.Item(J, X)
                    Next
                    If J = MsfAttnd.Rows.Count - 1 Then
                        For I = 1 To .Cols.Count - 1
                            .SetCellStyle(.Row, I, Styl_Net)
                        Next
                    End If
                Next J

                RadioAbsent.Checked = True
                ' Re-running the OK handler with the absent option checked refills C1FlexGrid1,
                ' which the next loop reads. The late rows already copied into MsfWorking are
                ' kept.
                CmdOk_Click(CmdOk, conset.SKClick)

                ' Adding two rows leaves one blank separator row above the banner.
                .Rows.Count = .Rows.Count + 2
                .Row = .Rows.Count - 1
                For X = 1 To .Cols.Count - 1
                    .Item(.Row, X) = "ABSENT LIST"
                    .SetCellStyle(.Row, X, Styl_Chl)
                Next
                .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
                .Rows(.Row).AllowMerging = True
                .Rows(.Row).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                Dim OldStatus As String
                OldStatus = "xxxxxxxxxxxxxxxxxxxxxxxxxxxxxxx"
                For J = 1 To C1FlexGrid1.Rows.Count - 1
                    ' Because & binds tighter than <>, the sentinel is compared with the joined
                    ' text of columns 5 to 7. Each time that key changes, including at the first
                    ' row, a blank spacer row is added without moving .Row.
                    If UCase(Trim(OldStatus)) <> UCase(Trim(C1FlexGrid1.Item(J, 5))) & UCase(Trim(C1FlexGrid1.Item(J, 6))) & UCase(Trim(C1FlexGrid1.Item(J, 7))) Then
                        .Rows.Count = .Rows.Count + 1
                        OldStatus = UCase(Trim(C1FlexGrid1.Item(J, 5))) & UCase(Trim(C1FlexGrid1.Item(J, 6))) & UCase(Trim(C1FlexGrid1.Item(J, 7)))
                    End If
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    ' Source column 1 fills both column 1 and column 3, and source column 0 goes
                    ' into the hidden column 2.
                    .Item(.Row, 2) = C1FlexGrid1.Item(J, 0) : .Item(.Row, 1) = C1FlexGrid1.Item(J, 1)
                    .Item(.Row, 3) = C1FlexGrid1.Item(J, 1) : .Item(.Row, 4) = C1FlexGrid1.Item(J, 2) : .Item(.Row, 23) = C1FlexGrid1.Item(J, 3)
                    ' For a single day the serial number is the source row index J, so it counts
                    ' source rows, not the rows shown here.
                    If DtpFrDate.Value <> DtpToDate.Value Then .Item(.Row, 0) = C1FlexGrid1.Item(J, 4) Else .Item(.Row, 0) = J
                    .Item(.Row, 5) = C1FlexGrid1.Item(J, 5)
                    .Item(.Row, 6) = C1FlexGrid1.Item(J, 6)
                    .Item(.Row, 7) = C1FlexGrid1.Item(J, 7)
                Next J

                ' The third run fills C1FlexGrid1 with week-off attendance, and its columns are
                ' mapped differently from the absent list.
                RadioPresentofweekoff.Checked = True
                CmdOk_Click(CmdOk, conset.SKClick)
                .Rows.Count = .Rows.Count + 2
                .Row = .Rows.Count - 1
                For X = 1 To .Cols.Count - 1
                    .Item(.Row, X) = "PRESENT OF WEEK OFF"
                    .SetCellStyle(.Row, X, Styl_Com)
                Next
                .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
                .Rows(.Row).AllowMerging = True
                .Rows(.Row).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter

                ' A week-off present row holds no date of its own: the date is in column 1 of the
                ' date heading row (marked ".." in column 4) above it, and column 4 holds the status.
                Dim WeekOffDate As String = ""
                For J = 1 To C1FlexGrid1.Rows.Count - 1
                    ' A date heading row updates WeekOffDate and is still copied itself. Every row
                    ' after it carries that date in column 0 until the next heading.
                    If C1FlexGrid1.Item(J, 4) & "" = ".." And IsDate(C1FlexGrid1.Item(J, 1) & "") Then WeekOffDate = C1FlexGrid1.Item(J, 1) & ""
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    .Item(.Row, 2) = C1FlexGrid1.Item(J, 0) : .Item(.Row, 4) = C1FlexGrid1.Item(J, 1)
                    .Item(.Row, 3) = C1FlexGrid1.Item(J, 1) : .Item(.Row, 23) = C1FlexGrid1.Item(J, 2)
                    If DtpFrDate.Value <> DtpToDate.Value Then .Item(.Row, 0) = WeekOffDate Else .Item(.Row, 0) = J
                    .Item(.Row, 5) = C1FlexGrid1.Item(J, 3)
                    .Item(.Row, 6) = C1FlexGrid1.Item(J, 4)
                Next J


                ' Column widths are fitted only after all three sections are in, so the widths
                ' cover the widest content of every section.
                For C = 0 To .Cols.Count - 1 : .AutoSizeCol(C) : Next

                .Visible = True
                Spl = ""
            End If

            ' The muster sheet discards everything above, so these company codes see only this
            ' layout.
            If UCase(Trim(conset.compcode)) = "SRR34" Or UCase(Trim(conset.compcode)) = "SRRM0" Or UCase(Trim(conset.compcode)) = "SRRD2" Then

                .Clear()
                .Rows.Count = 2
                .Cols.Count = 8
                ' Both header rows are fixed and carry identical labels for columns 0 to 7. Under
                ' FixedOnly merging with column merging on, each label merges vertically into one
                ' tall cell.
                .Rows.Fixed = 2
                .Cols.Fixed = 0


                .Item(.Rows.Count - 2, 0) = "MCODE" : .Cols(0).Visible = False
                .Item(.Rows.Count - 2, 1) = "SNO"
                .Item(.Rows.Count - 2, 2) = "EMP_ID"
                .Item(.Rows.Count - 2, 3) = "DEPARTMENT"
                .Item(.Rows.Count - 2, 4) = "NAME"
                .Item(.Rows.Count - 2, 5) = "DESIGNATION"
                .Item(.Rows.Count - 2, 6) = "M/F"
                .Item(.Rows.Count - 2, 7) = "WO"

                .Item(.Rows.Count - 1, 0) = "MCODE"
                .Item(.Rows.Count - 1, 1) = "SNO"
                .Item(.Rows.Count - 1, 2) = "EMP_ID"
                .Item(.Rows.Count - 1, 3) = "DEPARTMENT"
                .Item(.Rows.Count - 1, 4) = "NAME"
                .Item(.Rows.Count - 1, 5) = "DESIGNATION"
                .Item(.Rows.Count - 1, 6) = "M/F"
                .Item(.Rows.Count - 1, 7) = "WO"
                ' Each distinct date adds a column in date order. Row 0 gets the date as
                ' dd/MMM/yyyy, and the per-record lookup later matches that exact text. Row 1 gets
                ' the upper-case weekday name.
                RsCus = SKDATA("Select Distinct ADate,DATENAME(WEEKDAY, ADate) DayName from SKAttndVi" & Trim(Node_Id) & " Order by ADate", BackCon)

                While RsCus.Read
                    ' After the loop .Col is the last date column. With 30 dates it is 37, the
                    ' count becomes 52 after adding 14, and .Col + 1 = 38 = 52 - 14. The two label
                    ' blocks below therefore land in the same columns.
                    .Cols.Count = .Cols.Count + 1 : .Col = .Cols.Count - 1

                    .Item(.Rows.Count - 2, .Col) = Format(RsCus.Item("ADate"), "dd/MMM/yyyy")
                    .Item(.Rows.Count - 1, .Col) = UCase(Trim(RsCus.Item("DayName") & ""))
                End While
                .Cols.Count = .Cols.Count + 14

                .Item(.Rows.Count - 2, .Col + 1) = "FIXED CL"
                .Item(.Rows.Count - 2, .Col + 2) = "LEAVE"
                .Item(.Rows.Count - 2, .Col + 3) = "WEEK OFF PRESENT"
                .Item(.Rows.Count - 2, .Col + 4) = "GROSS TOTAL"
                .Item(.Rows.Count - 2, .Col + 5) = "PRESENT"
                .Item(.Rows.Count - 2, .Col + 6) = "SL"
                .Item(.Rows.Count - 2, .Col + 7) = "CL"
                .Item(.Rows.Count - 2, .Col + 8) = "LD"
                .Item(.Rows.Count - 2, .Col + 9) = "WEEK OFf"
                .Item(.Rows.Count - 2, .Col + 10) = "OD"
                .Item(.Rows.Count - 2, .Col + 11) = "NET"
                .Item(.Rows.Count - 2, .Col + 12) = "FH"
                .Item(.Rows.Count - 2, .Col + 13) = "NH"
                .Item(.Rows.Count - 2, .Col + 14) = "TOT"


                ' The summary columns are later addressed only by their offset from the end. -14
                ' is FIXED CL, -13 LEAVE, -12 WEEK OFF PRESENT, -11 GROSS TOTAL, -10 PRESENT, -9
                ' SL, -8 CL, -7 LD, -6 WEEK OFf, -5 OD, -4 NET, -3 FH, -2 NH and -1 TOT.
                .Item(.Rows.Count - 1, .Cols.Count - 14) = "FIXED CL"
                .Item(.Rows.Count - 1, .Cols.Count - 13) = "LEAVE"
                .Item(.Rows.Count - 1, .Cols.Count - 12) = "WEEK OFF PRESENT"
                .Item(.Rows.Count - 1, .Cols.Count - 11) = "GROSS TOTAL"
                .Item(.Rows.Count - 1, .Cols.Count - 10) = "PRESENT"
                .Item(.Rows.Count - 1, .Cols.Count - 9) = "SL"
                .Item(.Rows.Count - 1, .Cols.Count - 8) = "CL"
                .Item(.Rows.Count - 1, .Cols.Count - 7) = "LD"
                .Item(.Rows.Count - 1, .Cols.Count - 6) = "WEEK OFf"
                .Item(.Rows.Count - 1, .Cols.Count - 5) = "OD"
                .Item(.Rows.Count - 1, .Cols.Count - 4) = "NET"
                .Item(.Rows.Count - 1, .Cols.Count - 3) = "FH"
                .Item(.Rows.Count - 1, .Cols.Count - 2) = "NH"
                .Item(.Rows.Count - 1, .Cols.Count - 1) = "TOT"

                .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.FixedOnly
                For Co = 0 To .Cols.Count - 1
                    .Cols(Co).AllowMerging = True
                Next

                ' Upward text starts at column 6, so the M/F, WO, date and summary headers stay
                ' narrow while the identity headers read normally.
                For C = 6 To .Cols.Count - 1
                    .SetCellStyle(.Rows.Count - 1, C, Styl_Snco) : .SetCellStyle(.Rows.Count - 2, C, Styl_Snco)
                Next

                StrStr = "Select "
                StrStr = StrStr & "(select top 1 Oper_SHName from " & MAINDB & ".Dbo.Operator where Oper_Code=D.MCode) EMPID,"
                StrStr = StrStr & "(select top 1 Gender from " & MAINDB & ".Dbo.Operator where Oper_Code=D.MCode) Gender,"
                StrStr = StrStr & "(select top 1 WeekOff from " & MAINDB & ".Dbo.Operator where Oper_Code=D.MCode) Woff,"
                ' The WeekOff number 1 to 7 is turned into a day name from SUNDAY to SATURDAY; any
                ' other value gives an empty string.
                StrStr = StrStr & "(select top 1 (Case when WeekOff=1 then 'SUNDAY' when WeekOff=2 then 'MONDAY' when WeekOff=3 then 'TUESDAY' when WeekOff=4 then 'WEDNESDAY' when WeekOff=5 then 'THURSDAY' when WeekOff=6 then 'FRIDAY' when WeekOff=7 then 'SATURDAY' else '' end) " & _
                          " from " & MAINDB & ".Dbo.Operator where Oper_Code=D.MCode) WeekOff,"
                ' Counts is how many of the four punch fields FITime, SITime, FOTime and SOTime
                ' are non-empty, from 0 to 4. Department1 and Designation1 take the first
                ' non-empty value for the employee, so every day of that employee sorts under one
                ' department.
                StrStr = StrStr & "isnull((case when ISNULL(FITime,'')<>'' then 1 else 0 end),0)+isnull((case when ISNULL(SITime,'')<>'' then 1 else 0 end),0)+isnull((case when ISNULL(FOTime,'')<>'' then 1 else 0 end),0)+isnull((case when ISNULL(SOTime,'')<>'' then 1 else 0 end),0) as Counts,(Select top 1 Department from SKAttndVi" & Trim(Node_Id) & " where isnull(Department,'')<>'' and MCode=D.MCode) Department1,(Select top 1 Designation from SKAttndVi" & Trim(Node_Id) & " where isnull(Designation,'')<>'' and MCode=D.MCode) Designation1,"
                ' The order keeps all records of one MCode together and in date order, which the
                ' loop needs, because it opens a new grid row only when MCode changes.
                StrStr = StrStr & "* from SKAttndVi" & Trim(Node_Id) & " D Order by Department1,Designation1,StaffName,MCode,ADate"
                RsCus = SKDATA(StrStr, BackCon)
                R = 0
                ' The fractional sentinel cannot equal the Val of a whole-number MCode, so the
                ' first record always opens a row.
                Dim xCode As Double = 0.9999999999
                While RsCus.Read
                    If Val(xCode) <> Val(RsCus.Item("MCode") & "") Then
                        .Rows.Count = .Rows.Count + 1
                        .Item(.Rows.Count - 1, 0) = Trim(RsCus.Item("MCODE") & "")
                        .Item(.Rows.Count - 1, 1) = R + 1
                        .Item(.Rows.Count - 1, 2) = UCase(Trim(RsCus.Item("EmpID") & ""))
                        .Item(.Rows.Count - 1, 3) = UCase(Trim(RsCus.Item("DEPARTMENT1") & ""))
                        .Item(.Rows.Count - 1, 4) = UCase(Trim(RsCus.Item("StaffName") & ""))
                        .Item(.Rows.Count - 1, 5) = UCase(Trim(RsCus.Item("Designation1") & ""))
                        ' Only the first letter of the gender is kept for the narrow M/F column.
                        .Item(.Rows.Count - 1, 6) = Mid(UCase(Trim(RsCus.Item("Gender") & "")), 1, 1)
                        .Item(.Rows.Count - 1, 7) = UCase(Trim(RsCus.Item("WeekOff") & ""))
                        ' Every employee row starts with FIXED CL "CL", SL 0, CL 1 and LD 0, so
                        ' each employee is credited one CL day in GROSS TOTAL and NET.
                        .Item(.Rows.Count - 1, .Cols.Count - 14) = "CL"
                        .Item(.Rows.Count - 1, .Cols.Count - 9) = "0" : .Item(.Rows.Count - 1, .Cols.Count - 8) = "1"
                        .Item(.Rows.Count - 1, .Cols.Count - 7) = "0"
                        R = R + 1
                    End If
                    ' The search runs from column 8 through the FIXED CL column and matches the
                    ' record's formatted date against the row-0 header text. Only the date column
                    ' for that day is marked.
                    For J = 8 To .Cols.Count - 14
                        If UCase(Trim(.Item(0, J) & "")) = UCase(Trim(Format(RsCus.Item("ADate"), "dd/MMM/yyyy"))) Then
                            ' A week off writes "W". A national holiday appends "NH" and paints
                            ' the cell pink, which gives "WNH" when both apply.
                            If Val(RsCus.Item("WO") & "") = 1 Then .Item(.Rows.Count - 1, J) = "W"
                            If Val(RsCus.Item("NH") & "") = 1 Then
                                .Item(.Rows.Count - 1, J) = .Item(.Rows.Count - 1, J) & "NH"
                                .SetCellStyle(.Rows.Count - 1, J, Styl_Chl)
                            End If
                            ' On a week off, NH adds to the NH count and otherwise FH adds to the
                            ' FH count, and TOT is reset to FH + NH each time.
                            If Val(RsCus.Item("WO") & "") = 1 Then
                                If Val(RsCus.Item("NH") & "") = 1 Then
                                    .Item(.Rows.Count - 1, .Cols.Count - 2) += 1
                                    .Item(.Rows.Count - 1, .Cols.Count - 1) = .Item(.Rows.Count - 1, .Cols.Count - 3) + .Item(.Rows.Count - 1, .Cols.Count - 2)
                                ElseIf Val(RsCus.Item("FH") & "") = 1 Then
                                    .Item(.Rows.Count - 1, .Cols.Count - 3) += 1
                                    .Item(.Rows.Count - 1, .Cols.Count - 1) = .Item(.Rows.Count - 1, .Cols.Count - 3) + .Item(.Rows.Count - 1, .Cols.Count - 2)
                                End If
                                ' On a week off, Counts exactly 1 counts a full day in both
                                ' PRESENT and WEEK OFF PRESENT. Any other punch count falls
                                ' through to the Coun value.
                                If Val(RsCus.Item("Counts") & "") = 1 Then
                                    .SetCellStyle(.Rows.Count - 1, J, Styl_Com)
                                    .Item(.Rows.Count - 1, .Cols.Count - 10) = Val(.Item(.Rows.Count - 1, .Cols.Count - 10) & "") + 1
                                    .Item(.Rows.Count - 1, J) = .Item(.Rows.Count - 1, J) & "X"
                                    .Item(.Rows.Count - 1, .Cols.Count - 12) = Val(.Item(.Rows.Count - 1, .Cols.Count - 12)) + 1
                                Else
                                    If Val(RsCus.Item("Coun") & "") = 1 Then
                                        .SetCellStyle(.Rows.Count - 1, J, Styl_Com)
                                        .Item(.Rows.Count - 1, .Cols.Count - 10) = Val(.Item(.Rows.Count - 1, .Cols.Count - 10) & "") + 1
                                        .Item(.Rows.Count - 1, J) = .Item(.Rows.Count - 1, J) & "X"
                                        .Item(.Rows.Count - 1, .Cols.Count - 12) = Val(.Item(.Rows.Count - 1, .Cols.Count - 12)) + 1
                                    End If
                                    ' A week-off half day adds 0.5 each to WEEK OFf, PRESENT,
                                    ' LEAVE and WEEK OFF PRESENT, and marks "HD".
                                    If Val(RsCus.Item("Coun") & "") = 0.5 Then
                                        .SetCellStyle(.Rows.Count - 1, J, Styl_Com)
                                        .Item(.Rows.Count - 1, .Cols.Count - 6) = Val(.Item(.Rows.Count - 1, .Cols.Count - 6) & "") + 0.5
                                        .Item(.Rows.Count - 1, .Cols.Count - 10) = Val(.Item(.Rows.Count - 1, .Cols.Count - 10) & "") + 0.5
                                        .Item(.Rows.Count - 1, J) = .Item(.Rows.Count - 1, J) & "HD"
                                        .Item(.Rows.Count - 1, .Cols.Count - 13) = Val(.Item(.Rows.Count - 1, .Cols.Count - 13)) + 0.5
                                        .Item(.Rows.Count - 1, .Cols.Count - 12) = Val(.Item(.Rows.Count - 1, .Cols.Count - 12)) + 0.5
                                    End If
                                    ' A week off with no attendance (Coun zero or below) adds one
                                    ' full day to the WEEK OFf column only.
                                    If Val(RsCus.Item("Coun") & "") <= 0 Then
                                        .Item(.Rows.Count - 1, .Cols.Count - 6) = Val(.Item(.Rows.Count - 1, .Cols.Count - 6) & "") + 1
                                    End If
                                End If
                            Else
                                ' On a working day, Counts exactly 1, or otherwise Coun exactly 1,
                                ' is a full present day marked "X". The NH or FH tallies and TOT
                                ' are updated the same way as on a week off.
                                If Val(RsCus.Item("Counts") & "") = 1 Then
                                    .Item(.Rows.Count - 1, .Cols.Count - 10) = Val(.Item(.Rows.Count - 1, .Cols.Count - 10) & "") + 1 : .Item(.Rows.Count - 1, J) = .Item(.Rows.Count - 1, J) & "X"
                                    If Val(RsCus.Item("NH") & "") = 1 Then
                                        .Item(.Rows.Count - 1, .Cols.Count - 2) = .Item(.Rows.Count - 1, .Cols.Count - 2) + 1
                                        .Item(.Rows.Count - 1, .Cols.Count - 1) = .Item(.Rows.Count - 1, .Cols.Count - 3) + .Item(.Rows.Count - 1, .Cols.Count - 2)
                                    ElseIf Val(RsCus.Item("FH") & "") = 1 Then
                                        .Item(.Rows.Count - 1, .Cols.Count - 3) = .Item(.Rows.Count - 1, .Cols.Count - 3) + 1
                                        .Item(.Rows.Count - 1, .Cols.Count - 1) = .Item(.Rows.Count - 1, .Cols.Count - 3) + .Item(.Rows.Count - 1, .Cols.Count - 2)
                                    End If
                                Else
                                    If Val(RsCus.Item("Coun") & "") = 1 Then
                                        .Item(.Rows.Count - 1, .Cols.Count - 10) = Val(.Item(.Rows.Count - 1, .Cols.Count - 10) & "") + 1 : .Item(.Rows.Count - 1, J) = .Item(.Rows.Count - 1, J) & "X"
                                        If Val(RsCus.Item("NH") & "") = 1 Then
                                            .Item(.Rows.Count - 1, .Cols.Count - 2) = .Item(.Rows.Count - 1, .Cols.Count - 2) + 1
                                            .Item(.Rows.Count - 1, .Cols.Count - 1) = .Item(.Rows.Count - 1, .Cols.Count - 3) + .Item(.Rows.Count - 1, .Cols.Count - 2)
                                        ElseIf Val(RsCus.Item("FH") & "") = 1 Then
                                            .Item(.Rows.Count - 1, .Cols.Count - 3) = .Item(.Rows.Count - 1, .Cols.Count - 3) + 1
                                            .Item(.Rows.Count - 1, .Cols.Count - 1) = .Item(.Rows.Count - 1, .Cols.Count - 3) + .Item(.Rows.Count - 1, .Cols.Count - 2)
                                        End If
                                    End If
                                    ' A working-day half day adds 0.5 each to PRESENT and LEAVE,
                                    ' appends "HD" and paints the cell yellow. A holiday flag on
                                    ' that day still adds a whole 1 to FH or NH.
                                    If Val(RsCus.Item("Coun") & "") = 0.5 Then
                                        .Item(.Rows.Count - 1, .Cols.Count - 10) = Val(.Item(.Rows.Count - 1, .Cols.Count - 10) & "") + 0.5
                                        .Item(.Rows.Count - 1, J) = .Item(.Rows.Count - 1, J) & "HD"
                                        .SetCellStyle(.Rows.Count - 1, J, Styl_Late)
                                        .Item(.Rows.Count - 1, .Cols.Count - 13) = Val(.Item(.Rows.Count - 1, .Cols.Count - 13)) + 0.5
                                        If Val(RsCus.Item("NH") & "") = 1 Then
                                            .Item(.Rows.Count - 1, .Cols.Count - 2) = .Item(.Rows.Count - 1, .Cols.Count - 2) + 1
                                            .Item(.Rows.Count - 1, .Cols.Count - 1) = .Item(.Rows.Count - 1, .Cols.Count - 3) + .Item(.Rows.Count - 1, .Cols.Count - 2)
                                        ElseIf Val(RsCus.Item("FH") & "") = 1 Then
                                            .Item(.Rows.Count - 1, .Cols.Count - 3) = .Item(.Rows.Count - 1, .Cols.Count - 3) + 1
                                            .Item(.Rows.Count - 1, .Cols.Count - 1) = .Item(.Rows.Count - 1, .Cols.Count - 3) + .Item(.Rows.Count - 1, .Cols.Count - 2)
                                        End If
                                    End If
                                    ' A working day with no attendance appends "L", paints the
                                    ' cell yellow and adds one full day to LEAVE.
                                    If Val(RsCus.Item("Coun") & "") <= 0 And Val(RsCus.Item("WO") & "") = 0 Then .Item(.Rows.Count - 1, J) = .Item(.Rows.Count - 1, J) & "L" : .SetCellStyle(.Rows.Count - 1, J, Styl_Late) : .Item(.Rows.Count - 1, .Cols.Count - 13) = Val(.Item(.Rows.Count - 1, .Cols.Count - 13)) + 1
                                End If
                            End If
                        End If
                    Next

                    ' GROSS TOTAL is recomputed after every record as WEEK OFF PRESENT minus LEAVE
                    ' plus CL, so the value left after the employee's last date stands. For
                    ' example, 2 - 1.5 + 1 = 1.5.
                    .Item(.Rows.Count - 1, .Cols.Count - 11) = Val(Val(.Item(.Rows.Count - 1, .Cols.Count - 12)) - Val(.Item(.Rows.Count - 1, .Cols.Count - 13))) + Val(.Item(.Rows.Count - 1, .Cols.Count - 8))

                    ' NET adds PRESENT, WEEK OFf, CL, WEEK OFF PRESENT, OD, SL and LD. Empty cells
                    ' count as 0 through Val, so 24 present, 3 week-off, 1 CL and 1 week-off
                    ' present give 29.
                    .Item(.Rows.Count - 1, .Cols.Count - 4) = Val(.Item(.Rows.Count - 1, .Cols.Count - 10)) + Val(.Item(.Rows.Count - 1, .Cols.Count - 6)) _
                                                              + Val(.Item(.Rows.Count - 1, .Cols.Count - 8)) + Val(.Item(.Rows.Count - 1, .Cols.Count - 12)) + Val(.Item(.Rows.Count - 1, .Cols.Count - 5)) + Val(.Item(.Rows.Count - 1, .Cols.Count - 9)) + Val(.Item(.Rows.Count - 1, .Cols.Count - 7))

                    ' xCode is updated only after the record is tallied, so the next record with
                    ' the same MCode adds to this row instead of opening a new one.
                    xCode = Val(RsCus.Item("Mcode") & "")
                End While
                ' Sizing happens once, after every employee row is filled, so columns fit the
                ' longest marks such as "WNHX".
                .AutoSizeCols()
                .AutoSizeRows()
            End If

        End With
    End Sub

End Class
