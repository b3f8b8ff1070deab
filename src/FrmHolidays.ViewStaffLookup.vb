' Gives the staff combo on the holiday form a keyboard lookup. F1 fills the combo with operators
' from the Operator table, filtered by the department and branch codes in their combos. Enter
' checks the chosen operator and switches the type combo to shift code 6 when the operator has a
' fixed, active salary record. It then lists the linked customer's name and address in LstAdd and
' moves focus to the from-date picker. Every code is read as the number after the first backtick
' in a combo's text.
Imports System.Data.SqlClient
Partial Public Class FrmHolidays
    Inherits System.Windows.Forms.Form

    Private Sub CboStaff1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboStaff1.KeyDown
        If e.KeyCode = Keys.F1 Then
            Dim DepartmentStr As String
            DepartmentStr = ""
            ' Parsing example: "Accounts`3" gives InStr 9, Mid from 10 gives "3", and Val gives 3.
            ' Text without a backtick or with a zero code gives 0, so no department filter is
            ' added.
            If Val(Trim(Mid(cboDepartment.Text, InStr(Trim(cboDepartment.Text), "`") + 1))) > 0 Then
                DepartmentStr = " and DepartmentCode=" & Val(Trim(Mid(cboDepartment.Text, InStr(Trim(cboDepartment.Text), "`") + 1)))
            End If
            ' A blank or ALL branch lists every non-deleted, non-retired operator. Any other
            ' branch keeps only operators with an open OperDepartMent row (no EndDate, not
            ' deleted) in that branch.
            If Trim(CboBranch1.Text) = "" Or Trim(CboBranch1.Text) = "ALL" Then
                CboStaff1 = FillComboBox1(CboStaff1, "select OperName Name,Oper_Code Code from Operator where isnull(de,'')<>'Y' and isnull(Retd,'')<>'Y' " & DepartmentStr & " order by OperName", MainCon, "", 1)
            Else
                CboStaff1 = FillComboBox1(CboStaff1, "select OperName Name,Oper_Code Code from Operator where isnull(de,'')<>'Y' " & " and isnull(Retd,'')<>'Y' " & " " & DepartmentStr & " and Oper_Code in(Select Oper_Code from OperDepartMent where Branch in(" & Val(Trim(Mid(CboBranch1.Text, InStr(Trim(CboBranch1.Text), "`") + 1))) & ") " & " and isnull(EndDate,'')='' and isnull(De,'')<>'Y' ) " & " order by OperName", MainCon, "", 1)
            End If
            ' The first listed operator is preselected, so pressing Enter straight away validates
            ' it.
            If CboStaff1.Items.Count > 0 Then CboStaff1.Text = CboStaff1.Items.Item(0)
        ElseIf e.KeyCode = Keys.Enter Then
            ' With no code after the backtick, Enter does nothing and focus stays on the combo.
            If Val(Trim(Mid(CboStaff1.Text, InStr(Trim(CboStaff1.Text), "`") + 1))) = 0 Then Exit Sub
            MainForm.StrSql = New SqlCommand("select * from Operator where Oper_Code=" & Val(Trim(Mid(CboStaff1.Text, InStr(Trim(CboStaff1.Text), "`") + 1))), MainCon)
            ' Closing and reopening MainCon before each command lets the new reader run on the
            ' shared connection even if an earlier reader is still open on it.
            If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
            MainForm.StrSql.Connection.Open()
            MainForm.StrSql.ExecuteNonQuery()
            MainForm.RSS = MainForm.StrSql.ExecuteReader
            ' An unknown code shows a message, returns focus to the combo and leaves LstAdd and
            ' the type combo unchanged.
            If MainForm.RSS.Read = False Then
                MsgBox("Operator Name Invalid") : CboStaff1.Focus() : Exit Sub
            Else
                Dim RS As SqlDataReader
                ' The salary record is found through the operator's Cuscode. It must not be
                ' deleted, must not have Active set to N, and must have Fixed set to Y.
                RS = SKDATA("select * from SalaryMaster where Cuscode=(select top 1 Cuscode From Operator where Oper_Code=" & Val(Trim(Mid(CboStaff1.Text, InStr(Trim(CboStaff1.Text), "`") + 1))) & ") and isnull(de,'')<>'Y' and isnull(Active,'')<>'N' and isnull(Fixed,'')='Y' ", MainCon)
                ' When such a record exists, the type combo is narrowed to shift code 6 and that
                ' entry is selected. Otherwise the type combo keeps its current list. The reader
                ' is closed in both branches before the next query.
                If RS.Read Then
                    RS.Close()
                    CboType = FillComboBox1(CboType, "Select ShiftName Name,ShiftCode Code from Shifts where shiftcode=6 Order by ShiftCode", MainCon, "", 1)
                    If CboType.Items.Count > 0 Then CboType.Text = CboType.Items.Item(0)
                Else
                    RS.Close()
                End If
                MainForm.StrSql = New SqlCommand("select * from Customer where cuscode=(select top 1 Cuscode From Operator where Oper_Code=" & Val(Trim(Mid(CboStaff1.Text, InStr(Trim(CboStaff1.Text), "`") + 1))) & ") ", MainCon)
                If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open()
                MainForm.StrSql.ExecuteNonQuery()
                MainForm.RSS = MainForm.StrSql.ExecuteReader
                With LstAdd
                    ' R counts the customer rows read, so the check after the loop can tell that
                    ' no customer was found.
                    .Items.Clear() : .Clear() : R = 0
                    Do While MainForm.RSS.Read = True
                        ' The list is cleared for each row, so it shows only the last customer
                        ' row.
                        .Clear()
                        ' The customer name becomes the only column header, 500 pixels wide.
                        .Columns.Add(IIf(MainForm.RSS!cusname & "" = "", "", MainForm.RSS!cusname), 500, HorizontalAlignment.Left)
                        Dim Str As String
                        Str = ""
                        ' Appending "" turns a DBNull into an empty string. Each blank field is
                        ' skipped, so the address has no empty lines.
                        Str = IIf(MainForm.RSS!sof & "" = "", "", MainForm.RSS!sof)
                        If Trim(Str) <> "" Then .Items.Add(Trim(Str))
                        Str = ""
                        Str = IIf(MainForm.RSS!cof & "" = "", "", MainForm.RSS!cof)
                        If Trim(Str) <> "" Then .Items.Add(Trim(Str))
                        Str = ""
                        Str = IIf(MainForm.RSS!doorno & "" = "", "", MainForm.RSS!doorno)
                        If Trim(Str) <> "" Then .Items.Add(Trim(Str))
                        Str = ""
                        Str = IIf(MainForm.RSS!add1 & "" = "", "", MainForm.RSS!add1)
                        If Trim(Str) <> "" Then .Items.Add(Trim(Str))
                        Str = ""
                        Str = IIf(MainForm.RSS!add2 & "" = "", "", MainForm.RSS!add2)
                        If Trim(Str) <> "" Then .Items.Add(Trim(Str))
                        Str = ""
                        Str = IIf(MainForm.RSS!add3 & "" = "", "", MainForm.RSS!add3)
                        If Trim(Str) <> "" Then .Items.Add(Trim(Str))
                        Str = ""
                        Str = IIf(MainForm.RSS!area & "" = "", "", MainForm.RSS!area)
                        If Trim(Str) <> "" Then .Items.Add(Trim(Str))
                        Str = ""
                        ' City and pincode share one line, separated by three spaces. If the
                        ' pincode is blank, "Chennai   " is trimmed to "Chennai".
                        Str = IIf(MainForm.RSS!city & "" = "", "", MainForm.RSS!city) & "   " & IIf(MainForm.RSS!pincode & "" = "", "", MainForm.RSS!pincode)
                        If Trim(Str) <> "" Then .Items.Add(Trim(Str))
                        Str = ""
                        Str = IIf(MainForm.RSS!phone & "" = "", "", MainForm.RSS!phone)
                        If Trim(Str) <> "" Then .Items.Add(Trim(Str))
                        Str = ""
                        Str = IIf(MainForm.RSS!cell & "" = "", "", MainForm.RSS!cell)
                        If Trim(Str) <> "" Then .Items.Add(Trim(Str))
                        Str = ""
                        Str = IIf(MainForm.RSS!PanNo & "" = "", "", MainForm.RSS!PanNo)
                        If Trim(Str) <> "" Then .Items.Add(Trim(Str))
                        Str = ""
                        Str = IIf(MainForm.RSS!TinNo & "" = "", "", MainForm.RSS!TinNo)
                        If Trim(Str) <> "" Then .Items.Add(Trim(Str))
                        R = R + 1
                    Loop
                    ' A missing customer only shows a message. Focus still moves to the date.
                    If R = 0 Then
                        MsgBox("Party Name Invalid")
                    End If
                End With
            End If
            DtpFrDate.Focus()
        End If
    End Sub

    Private Sub CboStaff1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboStaff1.Leave
        Call BackColorSk(sender, 0)
    End Sub

End Class
