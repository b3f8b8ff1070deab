' Loads the chosen staff member's customer details into LstAdd and, for some staff, limits the
' shift choice. It also builds the bulk-attendance grid and sets how clicks behave in it. Staff
' and branch codes are read from the text after a backtick in the combo box. The queries share
' MainForm.StrSql, MainForm.RSS and MainCon. Each handler closes MainCon before reopening it, so
' any reader still open on it ends.
Imports System.Data.SqlClient

Partial Public Class FrmAttendanceTran
    Inherits System.Windows.Forms.Form

    Private Sub CboStaff1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboStaff1.SelectedIndexChanged
        ' Takes the text after the first backtick as the operator code, e.g. "Ravi`12" gives
        ' Val("12") = 12. With no backtick, InStr returns 0, so Mid reads the whole text, and a
        ' name alone gives 0 and the handler exits.
        If Val(Trim(Mid(CboStaff1.Text, InStr(Trim(CboStaff1.Text), "`") + 1))) = 0 Then Exit Sub
        MainForm.StrSql = New SqlClient.SqlCommand("select * from Operator where Oper_Code=" & Val(Trim(Mid(CboStaff1.Text, InStr(Trim(CboStaff1.Text), "`") + 1))), MainCon)
        ' MainCon is shared, and a reader left open on it would block the next ExecuteReader, so
        ' it is closed and reopened.
        If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then
            MainForm.StrSql.Connection.Close()
        End If
        MainForm.StrSql.Connection.Open()
        MainForm.StrSql.ExecuteNonQuery()
        MainForm.RSS = MainForm.StrSql.ExecuteReader
        ' Unknown operator: nothing on the form changes.
        If MainForm.RSS.Read = False Then Exit Sub

        ' A match needs a salary row that is not deleted, not inactive and marked Fixed='Y'. For
        ' such staff the shift list is refilled with only shift code 6, and its first entry is
        ' selected.
        Dim rsSalaryCheck As SqlDataReader = SKDATA("select * from SalaryMaster where Cuscode=(select top 1 Cuscode From Operator where Oper_Code=" & Val(Trim(Mid(CboStaff1.Text, InStr(Trim(CboStaff1.Text), "`") + 1))) & ") and isnull(de,'')<>'Y' and isnull(Active,'')<>'N' and isnull(Fixed,'')='Y' ", MainCon)
        If rsSalaryCheck.Read = True Then
            rsSalaryCheck.Close()

            CboShift = FillComboBox1(CboShift, "Select ShiftName Name,ShiftCode Code from Shifts where shiftcode=6 Order by ShiftCode", MainCon, "", 1)
            If CboShift.Items.Count > 0 Then CboShift.Text = CType(CboShift.Items.Item(0), String)

        Else
            rsSalaryCheck.Close()
        End If

        ' Reopening MainCon closes the operator reader held in MainForm.RSS.
        MainForm.StrSql = New SqlClient.SqlCommand("select * from Customer where cuscode=(select top 1 Cuscode From Operator where Oper_Code=" & Val(Trim(Mid(CboStaff1.Text, InStr(Trim(CboStaff1.Text), "`") + 1))) & ") ", MainCon)
        If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then
            MainForm.StrSql.Connection.Close()
        End If
        MainForm.StrSql.Connection.Open()
        MainForm.StrSql.ExecuteNonQuery()
        MainForm.RSS = MainForm.StrSql.ExecuteReader
        ' R counts the customer rows read.
        With LstAdd
            LstAdd.Items.Clear()
            LstAdd.Clear()
            R = 0
            Do While MainForm.RSS.Read
                ' Clear removes columns and items on each pass, so only the last row read stays in
                ' the list.
                LstAdd.Clear()
                ' The single 500-wide column header shows the customer name.
                LstAdd.Columns.Add(IIf(MainForm.RSS!cusname & "" = "", "", MainForm.RSS!cusname), 500, HorizontalAlignment.Left)
                Dim X As String = ""
                ' Concatenating "" turns a DB null into an empty string. Values that are blank
                ' after Trim are skipped, so the list shows only filled-in lines.
                X = IIf(MainForm.RSS!sof & "" = "", "", MainForm.RSS!sof)
                If Trim(X) <> "" Then LstAdd.Items.Add(Trim(X))
                X = ""
                X = IIf(MainForm.RSS!cof & "" = "", "", MainForm.RSS!cof)
                If Trim(X) <> "" Then LstAdd.Items.Add(Trim(X))
                X = ""
                X = IIf(MainForm.RSS!doorno & "" = "", "", MainForm.RSS!doorno)
                If Trim(X) <> "" Then LstAdd.Items.Add(Trim(X))
                X = ""
                X = IIf(MainForm.RSS!add1 & "" = "", "", MainForm.RSS!add1)
                If Trim(X) <> "" Then LstAdd.Items.Add(Trim(X))
                X = ""
                X = IIf(MainForm.RSS!add2 & "" = "", "", MainForm.RSS!add2)
                If Trim(X) <> "" Then LstAdd.Items.Add(Trim(X))
                X = ""
                X = IIf(MainForm.RSS!add3 & "" = "", "", MainForm.RSS!add3)
                If Trim(X) <> "" Then LstAdd.Items.Add(Trim(X))
                X = ""
                X = IIf(MainForm.RSS!area & "" = "", "", MainForm.RSS!area)
                If Trim(X) <> "" Then LstAdd.Items.Add(Trim(X))
                X = ""
                ' City and pincode share one line. If only the city is set, e.g. "Chennai" + "   "
                ' + "", Trim drops the padding.
                X = IIf(MainForm.RSS!city & "" = "", "", MainForm.RSS!city) & "   " & IIf(MainForm.RSS!pincode & "" = "", "", MainForm.RSS!pincode)
                If Trim(X) <> "" Then LstAdd.Items.Add(Trim(X))
                X = ""
                X = IIf(MainForm.RSS!phone & "" = "", "", MainForm.RSS!phone)
                If Trim(X) <> "" Then LstAdd.Items.Add(Trim(X))
                X = ""
                X = IIf(MainForm.RSS!cell & "" = "", "", MainForm.RSS!cell)
                If Trim(X) <> "" Then LstAdd.Items.Add(Trim(X))
                X = ""
                X = IIf(MainForm.RSS!PanNo & "" = "", "", MainForm.RSS!PanNo)
                If Trim(X) <> "" Then LstAdd.Items.Add(Trim(X))
                X = ""
                X = IIf(MainForm.RSS!TinNo & "" = "", "", MainForm.RSS!TinNo)
                If Trim(X) <> "" Then LstAdd.Items.Add(Trim(X))
                R = R + 1
            Loop
        End With
        ' These three company codes keep the date already on the form.
        If UCase(Trim(compcode)) = "SRR34" Or UCase(Trim(compcode)) = "SRRM0" Or UCase(Trim(compcode)) = "SRRD2" Then
            Exit Sub
        End If

        ' Uses the server clock, not the local one. Formatting to "dd/MMM/yyyy hh:mm tt" and
        ' converting back drops the seconds.
        Dim rsDate As SqlDataReader = SKDATA("select getdate() Dates from Code", MainCon)
        If rsDate.Read = True Then
            Me.DtpDate.Value = CType(Format(rsDate!Dates, "dd/MMM/yyyy hh:mm tt"), Date)
        End If

    End Sub
    Private Sub cmdBulkAttnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBulkAttnd.Click

        Dim rs1 As SqlDataReader
        Dim cSql As String
        ' These company codes use the FrameAttnd panel instead of the grid.
        If UCase(Trim(compcode)) = "SRR34" Or UCase(Trim(compcode)) = "SRRM0" Or UCase(Trim(compcode)) = "SRRD2" Or UCase(Trim(compcode)) = "SRR50" Or UCase(Trim(compcode)) = "SRRA2" Or UCase(Trim(compcode)) = "SRR76" Or UCase(Trim(compcode)) = "SRR55" Or UCase(Trim(compcode)) = "SRR74" Or UCase(Trim(compcode)) = "SRR54" Or UCase(Trim(compcode)) = "KPAYR" Or UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR99" Then
            FrameAttnd.Visible = True
            CboStaffOn.Focus()
            Exit Sub
        End If
        With MsfBulk

            .Top = 120 : .Left = 10 : .Width = 997 : .Height = 553
            .Visible = True
            .Refresh()
            .Clear()
            ' Resets the grid to a single header row with seven columns.
            .Rows.Count = 1 : .Cols.Count = 7
            .Row = .Rows.Count - 1
            .Item(.Row, 0) = "Rno"
            .Item(.Row, 1) = "StaffName"
            .Item(.Row, 2) = "Designation"
            .Item(.Row, 3) = "InTime"
            .Item(.Row, 4) = "OutTime"
            .Item(.Row, 5) = "Oper_Code"
            .Item(.Row, 6) = "DesignationCode"

            ' Column 0 (row number), column 5 (operator code) and column 6 (designation code) stay
            ' hidden but are filled for every staff row.
            .Cols(0).Visible = False
            .Cols(1).Width = 300
            .Cols(2).Width = 200
            .Cols(3).Width = 120
            .Cols(4).Width = 120
            .Cols(5).Visible = False
            .Cols(6).Visible = False
            ' In and out times are edited with the date-time pickers.
            .Cols(3).Editor = DtpInTime
            .Cols(4).Editor = DtpOutTime
            ' Blank or "ALL" lists every staff member who is not deleted and not retired.
            ' Otherwise the branch code after the backtick limits the list to staff with an
            ' undeleted department entry in that branch that has no end date.
            If Trim(CboBranch1.Text) = "" Or Trim(CboBranch1.Text) = "ALL" Then
                ' The designation subquery uses top 1, so a missing designation comes back null
                ' and shows as "".
                cSql = "select (Select top 1 Designation from Designation where isnull(de,'')<>'Y' and DesignationCode=D.DesignationCode) Designation,OperName Name,Oper_Code Code,DesignationCode from Operator D where isnull(de,'')<>'Y' and isnull(Retd,'')<>'Y'  order by OperName"

            Else
                cSql = "select (Select top 1 Designation from Designation where isnull(de,'')<>'Y' and DesignationCode=D.DesignationCode) Designation,OperName Name,Oper_Code Code,DesignationCode from Operator D where isnull(de,'')<>'Y'  and isnull(Retd,'')<>'Y' and Oper_Code in(Select Oper_Code from OperDepartMent where Branch in(" & Val(Trim(Mid(CboBranch1.Text, InStr(Trim(CboBranch1.Text), "`") + 1))) & ")  and isnull(EndDate,'')='' and isnull(De,'')<>'Y' )  order by OperName"
            End If
            rs1 = SKDATA(cSql, MainCon)
            Do While rs1.Read
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                ' The hidden column 0 gets the grid row index, starting at 1 under the header.
                .Item(.Row, 0) = .Row

                .Item(.Row, 1) = Trim(rs1!Name & "")
                .Item(.Row, 2) = Trim(rs1!Designation & "")
                .Item(.Row, 5) = Val(Trim(rs1!Code & ""))
                .Item(.Row, 6) = Val(Trim(rs1!DesignationCode & ""))
            Loop
            ' Selects the first staff row when the list is not empty.
            If .Rows.Count > 1 Then .Row = 1
            .Focus()
        End With
    End Sub

    Private Sub cmdBulkAttnd_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmdBulkAttnd.KeyDown

    End Sub

    Private Sub MsfBulk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MsfBulk.Click
        ' Clicking selects the whole row and moves to the in-time column.
        MsfBulk.SelectionMode() = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        MsfBulk.Col = 3
    End Sub
End Class
