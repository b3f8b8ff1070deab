' Handles keyboard lookup for the staff selector on the shift form. F1 refills the staff list from
' the Operator table, narrowed by the department and branch chosen in their own combo boxes. Enter
' checks the chosen staff code and loads details linked to that person. Combo entries carry a
' numeric code after a backtick, and every step takes it out the same way with Mid, InStr and Val.
' The Enter path reuses MainForm's shared command and reader: it confirms the operator, checks
' SalaryMaster to possibly preset the shift, then fills LstAdd with the linked Customer record.
Partial Public Class FrmStaffShifts
    Inherits System.Windows.Forms.Form

    Private Sub CboStaff1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboStaff1.KeyDown
        If e.KeyCode = Keys.F1 Then
            Dim str As String = ""
            ' The department code is the text after the backtick. For example, "SALES`4" has the
            ' backtick at position 6, so Mid from 7 gives "4" and Val gives 4, which adds " and
            ' DepartmentCode=4". With no backtick, InStr returns 0 and Mid takes the whole text,
            ' whose Val is usually 0, so no filter is added.
            If 0 < Val(Trim(Mid(cboDepartment.Text, InStr(Trim(cboDepartment.Text), "`") + 1))) Then
                str = " and DepartmentCode=" & Val(Trim(Mid(cboDepartment.Text, InStr(Trim(cboDepartment.Text), "`") + 1)))
            End If
            ' A blank or ALL branch lists every operator that is not deleted and not retired.
            ' Otherwise the list keeps only operators with an open OperDepartMent row (no EndDate,
            ' not deleted) in the chosen branch.
            If Trim(CboBranch1.Text) = "" Or Trim(CboBranch1.Text) = "ALL" Then
                CboStaff1 = conset.FillComboBox1(CboStaff1, "select OperName Name,Oper_Code Code from Operator where isnull(de,'')<>'Y' and isnull(Retd,'')<>'Y' " & str & " order by OperName", conset.MainCon, "", 1)
            Else
                CboStaff1 = conset.FillComboBox1(CboStaff1, "select OperName Name,Oper_Code Code from Operator where isnull(de,'')<>'Y'  and isnull(Retd,'')<>'Y'  " & str & " and Oper_Code in(Select Oper_Code from OperDepartMent where Branch in(" & Val(Trim(Mid(Trim(CboBranch1.Text), InStr(Trim(CboBranch1.Text), "`") + 1))) & ")  and isnull(EndDate,'')='' and isnull(De,'')<>'Y' )  order by OperName", conset.MainCon, "", 1)
            End If
            ' Selecting the first item leaves a usable entry in the box, so Enter can be pressed
            ' straight after F1.
            If CboStaff1.Items.Count > 0 Then CboStaff1.Text = CboStaff1.Items(0)
        ElseIf e.KeyCode = Keys.Enter Then
            ' A code of 0 (no backtick or a non-numeric tail) skips every lookup and only moves
            ' focus to the date picker.
            If Val(Trim(Mid(CboStaff1.Text, InStr(Trim(CboStaff1.Text), "`") + 1))) <> 0 Then
                MainForm.StrSql = New SqlClient.SqlCommand("select * from Operator where Oper_Code=" & Val(Trim(Mid(CboStaff1.Text, InStr(Trim(CboStaff1.Text), "`") + 1))), MainCon)
                ' The connection is closed first so that Open does not fail on a connection that
                ' is already open.
                If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open()
                MainForm.StrSql.ExecuteNonQuery()
                MainForm.RSS = MainForm.StrSql.ExecuteReader
                ' No Operator row means the code is unknown. Focus returns to the staff box, but
                ' the DtpFrDate focus below still runs afterwards.
                If MainForm.RSS.Read = False Then
                    MsgBox("Operator Name Invalid")
                    CboStaff1.Focus()
                Else
                    Dim Tmp As SqlClient.SqlDataReader
                    ' The salary row is found through the operator's Cuscode and must be not
                    ' deleted, not marked inactive, and flagged Fixed='Y'.
                    Tmp = SKDATA("select * from SalaryMaster where Cuscode=(select top 1 Cuscode From Operator where Oper_Code=" & Val(Trim(Mid(CboStaff1.Text, InStr(Trim(CboStaff1.Text), "`") + 1))) & ") and isnull(de,'')<>'Y' and isnull(Active,'')<>'N' and isnull(Fixed,'')='Y' ", MainCon)
                    If Tmp.Read = True Then
                        Tmp.Close()
                        ' When such a row exists, the shift list is narrowed to the shift with
                        ' code 6 and that shift is selected. Otherwise the shift combo is left as
                        ' it was.
                        CboShift = conset.FillComboBox1(CboShift, "Select ShiftName Name,ShiftCode Code from Shifts where shiftcode=6 Order by ShiftCode", conset.MainCon, "", 1)
                        If CboShift.Items.Count > 0 Then CboShift.Text = CboShift.Items(0)
                    Else
                        Tmp.Close()
                    End If
                    MainForm.StrSql = New SqlClient.SqlCommand("select * from Customer where cuscode=(select top 1 Cuscode From Operator where Oper_Code=" & Val(Trim(Mid(CboStaff1.Text, InStr(Trim(CboStaff1.Text), "`") + 1))) & ") ", MainCon)
                    If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
                    MainForm.StrSql.Connection.Open()
                    MainForm.StrSql.ExecuteNonQuery()
                    MainForm.RSS = MainForm.StrSql.ExecuteReader
                    Dim v As ListView = LstAdd
                    v.Items.Clear()
                    ' Clear removes the columns as well as the items, so the previous staff
                    ' member's heading does not linger.
                    v.Clear()
                    R = 0
                    While MainForm.RSS.Read = True
                        ' Each row clears the view again, so if several customers match, only the
                        ' last one's lines remain while R counts them all.
                        v.Clear()
                        ' The customer name becomes the single 500-pixel column header, and the
                        ' non-empty fields below become its rows.
                        v.Columns.Add(IIf(MainForm.RSS("cusname") & "" = "", "", MainForm.RSS("cusname")), 500, HorizontalAlignment.Left)
                        Dim S As String = ""
                        ' Appending "" turns DBNull into an empty string, so a missing field is
                        ' tested without error; empty or blank values add no row.
                        S = IIf(MainForm.RSS("sof") & "" = "", "", MainForm.RSS("sof"))
                        If Trim(S) <> "" Then v.Items.Add(Trim(S))
                        S = ""
                        S = IIf(MainForm.RSS("cof") & "" = "", "", MainForm.RSS("cof"))
                        If Trim(S) <> "" Then v.Items.Add(Trim(S))
                        S = ""
                        S = IIf(MainForm.RSS("doorno") & "" = "", "", MainForm.RSS("doorno"))
                        If Trim(S) <> "" Then v.Items.Add(Trim(S))
                        S = ""
                        S = IIf(MainForm.RSS("add1") & "" = "", "", MainForm.RSS("add1"))
                        If Trim(S) <> "" Then v.Items.Add(Trim(S))
                        S = ""
                        S = IIf(MainForm.RSS("add2") & "" = "", "", MainForm.RSS("add2"))
                        If Trim(S) <> "" Then v.Items.Add(Trim(S))
                        S = ""
                        S = IIf(MainForm.RSS("add3") & "" = "", "", MainForm.RSS("add3"))
                        If Trim(S) <> "" Then v.Items.Add(Trim(S))
                        S = ""
                        S = IIf(MainForm.RSS("area") & "" = "", "", MainForm.RSS("area"))
                        If Trim(S) <> "" Then v.Items.Add(Trim(S))
                        S = ""
                        ' City and pincode share one line, separated by three spaces. When both
                        ' are empty, the trimmed string is empty and the line is skipped.
                        S = IIf(MainForm.RSS("city") & "" = "", "", MainForm.RSS("city")) & "   " & IIf(MainForm.RSS("pincode") & "" = "", "", MainForm.RSS("pincode"))
                        If Trim(S) <> "" Then v.Items.Add(Trim(S))
                        S = ""
                        S = IIf(MainForm.RSS("phone") & "" = "", "", MainForm.RSS("phone"))
                        If Trim(S) <> "" Then v.Items.Add(Trim(S))
                        S = ""
                        S = IIf(MainForm.RSS("cell") & "" = "", "", MainForm.RSS("cell"))
                        If Trim(S) <> "" Then v.Items.Add(Trim(S))
                        S = ""
                        S = IIf(MainForm.RSS("PanNo") & "" = "", "", MainForm.RSS("PanNo"))
                        If Trim(S) <> "" Then v.Items.Add(Trim(S))
                        S = ""
                        S = IIf(MainForm.RSS("TinNo") & "" = "", "", MainForm.RSS("TinNo"))
                        If Trim(S) <> "" Then v.Items.Add(Trim(S))
                        R += 1
                    End While
                    ' R counts the customer rows read, so zero means the operator has no linked
                    ' Customer.
                    If R = 0 Then MsgBox("Party Name Invalid")
                    v = Nothing
                End If
            End If
            ' Focus moves to the from-date picker after every Enter press, whether or not the
            ' lookups succeeded.
            DtpFrDate.Focus()
        End If
    End Sub

    Private Sub CboStaff1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboStaff1.Leave
        BackColorSk(sender, 0)
    End Sub

End Class
