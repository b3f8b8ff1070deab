' Switches the form from the summary grid C1FlexGrid1 to the detail grid MsfAttnd and fills it
' with day-by-day attendance for the operator on the selected summary row, or for all operators
' when AllStaff is True. The SQL is chosen by conset.compcode and put into StrStr. Every branch
' unions detail rows tagged Rno 0 with one summed row per operator tagged Rno 1. The read loop
' depends on the ORDER BY (Branch, Department, OperName, mcode, rno): it inserts a green header
' when the department changes and a yellow header when the operator changes, and the cyan total
' lands after that operator's days.
Imports System.Data.SqlClient
Imports System.Resources
Partial Public Class FrmAttendance
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Builds MsfAttnd from scratch on each call. It reads the selected C1FlexGrid1 row and the
    ''' shared fields AllStaff, StrStr, strmcode, R and Con.
    ''' </summary>
    Private Sub AttnViews()
        Dim Sty1, Sty, Sty2 As C1.Win.C1FlexGrid.CellStyle
        Dim ColID As Integer
        Dim MyDR As SqlDataReader
        Dim Opername, OldDepartment As String
        With MsfAttnd
            ' For these four company codes the operator code is in column 0 of the summary grid;
            ' for all others it is in column 14. Val turns an empty cell into 0, which matches no
            ' MCode when AllStaff is False.
            If UCase(Trim(conset.compcode)) = "ANNAI" Or UCase(Trim(conset.compcode)) = "ANNA0" Or UCase(Trim(conset.compcode)) = "KOVIL" Or UCase(Trim(conset.compcode)) = "HOANN" Then
                strmcode = Val(C1FlexGrid1(C1FlexGrid1.Row, 0) & "")
            Else
                strmcode = Val(C1FlexGrid1(C1FlexGrid1.Row, 14) & "")
            End If

            .Visible = True
            C1FlexGrid1.Visible = False
            ' Clearing and resetting to one header row and 12 columns (0 to 11) discards any
            ' earlier view. Rows are then appended one at a time below the header.
            .Clear()
            .Rows.Count = 1
            .Cols.Count = 12
            ''Columns Headings for MsfAttnd
            .Row = .Rows.Count - 1
            ' Columns 1 and 4 get no heading and are hidden below. The first InTime/OutTime pair
            ' (5, 6) and the second pair (7, 8) are filled from the first and second in/out
            ' punches in the read loop.
            .Item(.Row, 0) = "Date"
            .Item(.Row, 2) = "OperCode"
            .Item(.Row, 3) = "AttndCode"
            .Item(.Row, 5) = "InTime"
            .Item(.Row, 6) = "OutTime"
            .Item(.Row, 7) = "InTime"
            .Item(.Row, 8) = "OutTime"
            .Item(.Row, 9) = "Count"
            .Item(.Row, 10) = "Extra"
            .Item(.Row, 11) = "LunchEx"
            ''End of Columns
            ''Formating Function
            .Cols(1).Visible = False
            .Cols(2).Width = 75
            .Cols(3).Width = 75
            .Cols(4).Visible = False
            .Cols(5).Width = 60
            .Cols(6).Width = 60
            .Cols(7).Width = 60
            .Cols(8).Width = 60
            .Cols(9).Width = 30
            .Cols(10).Width = 30
            .Cols(11).Width = 50
            '' End of Format Function
            If UCase(Trim(conset.compcode)) = "SRR09" Or UCase(Trim(conset.compcode)) = "SRR99" Or UCase(Trim(conset.compcode)) = "SRR13" Or UCase(Trim(conset.compcode)) = "SRR14" Or UCase(Trim(conset.compcode)) = "SRR18" Or UCase(Trim(conset.compcode)) = "SRR15" Or UCase(Trim(conset.compcode)) = "SRR16" Or UCase(Trim(conset.compcode)) = "SRR17" Or UCase(Trim(conset.compcode)) = "SRR19" Or UCase(Trim(conset.compcode)) = "SRR20" Then
                ' The SRR group multiplies Extra by 10 in both the daily rows and the total, so a
                ' stored Extra of 1.5 shows as 15. Designation, Branch and Department each come
                ' from a Top 1 subselect. Branch only counts an open (no EndDate), not deleted
                ' OperDepartMent entry whose Branch is not marked inactive. The attendance table
                ' name is suffixed with conset.Node_Id.
                StrStr = "Select M.Oper_Code,M.OperName,0 Rno,Mcode,ADate,FITime,FOTime,SITime,SOTime,Coun,isnull(Extra,0)*10 Extra,LunExtra," &
                           "(Select Top 1 Designation From Designation where DesignationCode=M.Designationcode) Designation," &
                           "(select Top 1 Branch from Branch where isnull(Active,'')<>'N' and branchcode =(Select top 1 Branch from OperDepartMent where Oper_Code=M.Oper_Code and isnull(EndDate,'')='' and isnull(De,'')<>'Y')) Branch," &
                           "(Select Top 1 Department From Department where DepartmentCode=M.Departmentcode) Department " &
                           "from AttndChk" & Trim(conset.Node_Id) & " D inner join Operator M on M.Oper_Code=D.MCode "
                ' The MCode filter is added to each half of the UNION separately. Without it on
                ' both halves, either the daily rows or the totals would cover every operator.
                If AllStaff = False Then
                    StrStr = StrStr & " where MCode = " & Val(strmcode)
                End If
                ' The Rno 1 half collapses all of an operator's days into one row with NULL date
                ' and times, summing Coun, Extra and LunExtra.
                StrStr = StrStr & " union all Select M.Oper_Code,M.OperName,1 Rno,Mcode,Null ADate,Null FITime,Null FOTime,Null SITime,Null SOTime,sum(Coun) Coun,sum(isnull(Extra,0)*10) Extra,sum(LunExtra) LunExtra," &
                            "(Select Top 1 Designation From Designation where DesignationCode=M.Designationcode) Designation," &
                           "(select Top 1 Branch from Branch where isnull(Active,'')<>'N' and branchcode =(Select top 1 Branch from OperDepartMent where Oper_Code=M.Oper_Code and isnull(EndDate,'')='' and isnull(De,'')<>'Y')) Branch," &
                            "(Select Top 1 Department From Department where DepartmentCode=M.Departmentcode) Department " &
                            "from AttndChk" & Trim(conset.Node_Id) & "  D inner join Operator M on M.Oper_Code=D.MCode "
                If AllStaff = False Then
                    StrStr = StrStr & " where MCode=" & Val(strmcode)
                End If
                ' Rno sorts last within each operator, so the total row follows that operator's
                ' daily rows in the grid.
                StrStr = StrStr & " group by M.Departmentcode,M.Oper_Code,M.DesignationCode,M.OperName,mcode Order by Branch,Department,OperName,mcode,rno "
            Else
                ' SRR55 splits daily rows by Shifts. For Shifts = 2 the FITime and SOTime columns
                ' are swapped in the SELECT, so that operator's last punch appears under the first
                ' InTime. The code filter is appended with "and" because a WHERE is already
                ' present.
                If UCase(Trim(conset.compcode)) = "SRR55" Then
                    StrStr = "Select M.Oper_Code,M.OperName,0 Rno,M.AttnCode Mcode,ADate,SOTime FITime,FOTime,SITime,FITime SOTime,Coun,Extra,LunExtra," &
                               "(Select Top 1 Designation From Designation where DesignationCode=M.Designationcode) Designation," &
                           "(select Top 1 Branch from Branch where isnull(Active,'')<>'N' and branchcode =(Select top 1 Branch from OperDepartMent where Oper_Code=M.Oper_Code and isnull(EndDate,'')='' and isnull(De,'')<>'Y')) Branch," &
                               "(Select Top 1 Department From Department where DepartmentCode=M.Departmentcode) Department " &
                               "from AttndChk" & Trim(conset.Node_Id) & "  D inner join Operator M on M.Oper_Code=D.MCode " &
                               "where isnull(Shifts,0)=2 "
                    If AllStaff = False Then
                        StrStr = StrStr & " and MCode=" & Val(strmcode) & " "
                    End If
                    ' The other daily rows, with Shifts not equal to 2 or NULL (isnull maps NULL
                    ' to 0), keep the times in their stored order. Mcode here is M.AttnCode rather
                    ' than the attendance table's MCode.
                    StrStr = StrStr & " union all Select M.Oper_Code,M.OperName,0 Rno,M.AttnCode Mcode,ADate,FITime,FOTime,SITime,SOTime,Coun,Extra,LunExtra," &
                               "(Select Top 1 Designation From Designation where DesignationCode=M.Designationcode) Designation," &
                           "(select Top 1 Branch from Branch where isnull(Active,'')<>'N' and branchcode =(Select top 1 Branch from OperDepartMent where Oper_Code=M.Oper_Code and isnull(EndDate,'')='' and isnull(De,'')<>'Y')) Branch," &
                               "(Select Top 1 Department From Department where DepartmentCode=M.Departmentcode) Department " &
                               "from AttndChk" & Trim(conset.Node_Id) & "  D inner join Operator M on M.Oper_Code=D.MCode " &
                               "where  isnull(Shifts,0) not in(2) "
                    If AllStaff = False Then
                        StrStr = StrStr & " and MCode=" & Val(strmcode) & " "
                    End If
                    ' The total half has no WHERE of its own, so its filter starts with "where".
                    ' Here Extra is summed without scaling.
                    StrStr = StrStr & " union all Select M.Oper_Code,M.OperName,1 Rno,M.AttnCode Mcode,Null ADate,Null FITime,Null FOTime,Null SITime,Null SOTime,sum(Coun) Coun,sum(Extra) Extra,sum(LunExtra) LunExtra," &
                               "(Select Top 1 Designation From Designation where DesignationCode=M.Designationcode) Designation," &
                           "(select Top 1 Branch from Branch where isnull(Active,'')<>'N' and branchcode =(Select top 1 Branch from OperDepartMent where Oper_Code=M.Oper_Code and isnull(EndDate,'')='' and isnull(De,'')<>'Y')) Branch," &
                               "(Select Top 1 Department From Department where DepartmentCode=M.Departmentcode) Department " &
                               "from AttndChk" & Trim(conset.Node_Id) & "  D inner join Operator M on M.Oper_Code=D.MCode "
                    If AllStaff = False Then
                        StrStr = StrStr & " where MCode=" & Val(strmcode) & ""
                    End If
                    ' Adding ADate to the sort orders each operator's daily rows by date ahead of
                    ' the total.
                    StrStr = StrStr & " group by M.AttnCode,M.Departmentcode,M.Oper_Code,M.DesignationCode,M.OperName,mcode Order by Branch,Department,OperName,mcode,rno,ADate "
                Else
                    ' These companies join the Employees table of the etimetracklite1 database on
                    ' the linked server named by TimeSoftServer. Designation and Branch are found
                    ' through the Operator row whose AttnCode matches EmployeeCode. Department is
                    ' always NULL, so the read loop emits exactly one empty department header,
                    ' before the first row.
                    If UCase(Trim(conset.compcode)) = "ANNAI" Or UCase(Trim(conset.compcode)) = "ANNA0" Or UCase(Trim(conset.compcode)) = "KOVIL" Or UCase(Trim(conset.compcode)) = "HOANN" Then
                        StrStr = "Select M.EmployeeCode Oper_Code,M.EmployeeName OperName,0 Rno,Mcode,ADate,FITime,FOTime,SITime,SOTime,Coun,Extra,LunExtra," _
                               & "(Select Top 1 Designation From Designation where DesignationCode=(select top 1 Designationcode from Operator where AttnCode=M.Employeecode and isnull(de,'')<>'Y')) Designation," _
                               & "(Select top 1 Branch from OperDepartMent where Oper_Code=(select top 1 Oper_Code from Operator where AttnCode=M.EmployeeCode and isnull(de,'')<>'Y') and isnull(EndDate,'')='' and isnull(De,'')<>'Y') Branch,Null Department " _
                               & "from AttndChk" & Trim(conset.Node_Id) & "  D inner join " & TimeSoftServer & ".etimetracklite1.dbo.Employees M on M.EmployeeCode=D.MCode "
                        If AllStaff = False Then
                            StrStr = StrStr & " where MCode = " & Val(strmcode)
                        End If
                        StrStr = StrStr & " union all Select M.EmployeeCode Oper_Code,M.EmployeeName OperName,1 Rno,Mcode,Null ADate,Null FITime,Null FOTime,Null SITime,Null SOTime,sum(Coun) Coun,sum(Extra) Extra,sum(LunExtra) LunExtra," _
                                 & "(Select Top 1 Designation From Designation where DesignationCode=(select top 1 Designationcode from Operator where AttnCode=M.Employeecode and isnull(de,'')<>'Y')) Designation," _
                                 & "(Select top 1 Branch from OperDepartMent where Oper_Code=(select top 1 Oper_Code from Operator where AttnCode=M.EmployeeCode and isnull(de,'')<>'Y') and isnull(EndDate,'')='' and isnull(De,'')<>'Y')  Branch,Null  Department " _
                                 & "from AttndChk" & Trim(conset.Node_Id) & "  D inner join " & TimeSoftServer & ".etimetracklite1.dbo.Employees M on M.EmployeeCode=D.MCode "
                        If AllStaff = False Then
                            StrStr = StrStr & " where MCode=" & Val(strmcode) & ""
                        End If
                        ' Department is NULL for every row, so sorting on it has no effect here.
                        ' Grouping is by employee code and name only.
                        StrStr = StrStr & " group by M.EmployeeCode,M.EmployeeName,mcode Order by Branch,Department,OperName,mcode,rno "
                    Else
                        ' Default query for all other company codes. It has the same shape as the
                        ' SRR group, but Extra is unscaled and M.AttnCode is returned as Mcode.
                        StrStr = "Select M.Oper_Code,M.OperName,0 Rno,M.AttnCode Mcode,ADate,FITime,FOTime,SITime,SOTime,Coun,Extra,LunExtra," _
                               & "(Select Top 1 Designation From Designation where DesignationCode=M.Designationcode) Designation," _
                               & "(select Top 1 Branch from Branch where isnull(Active,'')<>'N' and branchcode =(Select top 1 Branch from OperDepartMent where Oper_Code=M.Oper_Code and isnull(EndDate,'')='' and isnull(De,'')<>'Y')) Branch," _
                               & "(Select Top 1 Department From Department where DepartmentCode=M.Departmentcode) Department " _
                               & "from AttndChk" & Trim(conset.Node_Id) & "  D inner join Operator M on M.Oper_Code=D.MCode "
                        If AllStaff = False Then
                            StrStr = StrStr & " where MCode = " & Val(strmcode)
                        End If
                        StrStr = StrStr & " union all Select M.Oper_Code,M.OperName,1 Rno,M.AttnCode Mcode,Null ADate,Null FITime,Null FOTime,Null SITime,Null SOTime,sum(Coun) Coun,sum(Extra) Extra,sum(LunExtra) LunExtra," _
                                 & "(Select Top 1 Designation From Designation where DesignationCode=M.Designationcode) Designation," _
                               & "(select Top 1 Branch from Branch where isnull(Active,'')<>'N' and branchcode =(Select top 1 Branch from OperDepartMent where Oper_Code=M.Oper_Code and isnull(EndDate,'')='' and isnull(De,'')<>'Y')) Branch," _
                                 & "(Select Top 1 Department From Department where DepartmentCode=M.Departmentcode) Department " _
                                 & "from AttndChk" & Trim(conset.Node_Id) & "  D inner join Operator M on M.Oper_Code=D.MCode "
                        If AllStaff = False Then
                            StrStr = StrStr & " where MCode=" & Val(strmcode) & ""
                        End If
                        StrStr = StrStr & " group by M.AttnCode,M.Departmentcode,M.Oper_Code,M.DesignationCode,M.OperName,mcode Order by Branch,Department,OperName,mcode,rno,Adate "
                    End If
                End If
            End If
            Opername = ""
            ' This sentinel differs from any real department, and from the empty string a NULL
            ' department becomes, so the first record always gets a department header.
            OldDepartment = "xxxxxxxxxxxxxxxxxxxxxxx"
            ' Records arrive in the ORDER BY sequence. The header logic below relies on that order
            ' to group rows.
            MyDR = conset.SKDATA(StrStr, conset.MainCon)
            Do While MyDR.Read


                ' NULL departments compare as empty strings, through the & "" concatenation. The
                ' comparison ignores case and surrounding spaces.
                If UCase(Trim(OldDepartment)) <> UCase(Trim((MyDR("Department") & ""))) Then


                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    .Item(.Row, 2) = MyDR("Department") & ""
                    OldDepartment = UCase(MyDR("Department") & "")

                    Sty1 = Nothing
                    ' The style object comes from C1FlexGrid1's style collection but is applied to
                    ' every one of the 12 MsfAttnd columns of the header row.
                    Sty1 = C1FlexGrid1.Styles.Add("blues")
                    Sty1.BackColor = Color.LightGreen

                    For ColID = 0 To .Cols.Count - 1
                        .SetCellStyle(.Row, ColID, Sty1)
                    Next ColID

                End If


                ' The header is keyed on the operator name, not the code. If two adjacent
                ' operators share a name, they get one header between them. A new department does
                ' not reset Opername.
                If UCase(Trim(Opername)) <> UCase(Trim((MyDR("OperName") & ""))) Then


                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    .Item(.Row, 2) = MyDR("OperName") & ""
                    Opername = UCase(MyDR("OperName") & "")

                    Sty2 = Nothing
                    Sty2 = C1FlexGrid1.Styles.Add("yellows")
                    Sty2.BackColor = Color.Yellow

                    For ColID = 0 To .Cols.Count - 1
                        .SetCellStyle(.Row, ColID, Sty2)
                    Next ColID

                End If

                ' Each record adds exactly one grid row, either a daily row or a total, after any
                ' headers it triggered.
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                ' Rno 0 marks a daily row and Rno 1 marks an operator's total.
                If Val(MyDR("Rno") & "") = 0 Then
                    If Not MyDR("Adate") Is DBNull.Value Then .Item(.Row, 0) = Trim(CStr(MyDR("Adate")))
                    If Not MyDR("Oper_Code") Is DBNull.Value Then .Item(.Row, 2) = Val(Trim(CStr(MyDR("Oper_Code"))))
                    If Not MyDR("Mcode") Is DBNull.Value Then .Item(.Row, 3) = Val(Trim(CStr(MyDR("Mcode"))))
                    ' When FOTime and SITime are both empty, the lone FITime punch goes to column
                    ' 7 instead of column 5. For example, FITime 09:05 with nothing else shows
                    ' "09:05 AM" under the second InTime, and columns 5 and 6 stay blank.
                    If Trim(MyDR("FOTime") & "") = "" And Trim(MyDR("SItime") & "") = "" Then
                        If Not MyDR("FItime") Is DBNull.Value Then .Item(.Row, 7) = Format(MyDR("FItime"), "hh:mm tt")
                    Else
                        If Not MyDR("FItime") Is DBNull.Value Then .Item(.Row, 5) = Format(MyDR("FItime"), "hh:mm tt")
                        If Not MyDR("FOTime") Is DBNull.Value Then .Item(.Row, 6) = Format(MyDR("FOTime"), "hh:mm tt")
                        If Not MyDR("SItime") Is DBNull.Value Then .Item(.Row, 7) = Format(MyDR("SItime"), "hh:mm tt")
                    End If
                    ' SOTime always goes to column 8, whichever layout was used above. The "hh:mm
                    ' tt" format gives 12-hour time with AM/PM.
                    If Not MyDR("SOTime") Is DBNull.Value Then .Item(.Row, 8) = Format(MyDR("SOTime"), "hh:mm tt")
                    If Not MyDR("Coun") Is DBNull.Value Then .Item(.Row, 9) = Val(MyDR("Coun"))
                    If Not MyDR("Extra") Is DBNull.Value Then .Item(.Row, 10) = Val(MyDR("Extra"))
                    If Not MyDR("LunExtra") Is DBNull.Value Then .Item(.Row, 11) = Val(MyDR("LunExtra"))
                Else
                    If Not MyDR("Oper_Code") Is DBNull.Value Then .Item(.Row, 2) = Val(Trim(CStr(MyDR("Oper_Code"))))
                    If Not MyDR("Mcode") Is DBNull.Value Then .Item(.Row, 3) = Val(Trim(CStr(MyDR("Mcode"))))
                    .Item(.Row, 5) = "Total"
                    If Not MyDR("Coun") Is DBNull.Value Then .Item(.Row, 9) = Val(MyDR("Coun"))
                    If Not MyDR("Extra") Is DBNull.Value Then .Item(.Row, 10) = Val(MyDR("Extra"))
                    If Not MyDR("LunExtra") Is DBNull.Value Then .Item(.Row, 11) = Val(MyDR("LunExtra"))
                    Sty = Nothing
                    ' Cyan marks every column of the total row, so it stands apart from the
                    ' uncoloured daily rows above it.
                    Sty = C1FlexGrid1.Styles.Add("blue")
                    Sty.BackColor = Color.Cyan

                    For ColID = 0 To .Cols.Count - 1
                        .SetCellStyle(.Row, ColID, Sty)
                    Next ColID
                End If
                ' R counts every record read, headers excluded. It is not reset in this method, so
                ' it grows across calls.
                R = R + 1
            Loop
            ' Con is closed once all records have been read, unless it is already closed.
            If Not Con.State = ConnectionState.Closed Then
                Con.Close()
            End If
        End With
    End Sub
End Class
