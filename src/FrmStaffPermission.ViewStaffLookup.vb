' Fills and validates the staff combo box from the keyboard. F1 reloads CboStaff1 with operators,
' filtered by the department code in cboDepartment and the branch code in CboBranch1. Enter takes
' the code from the selected text, checks it against Operator, and may preset CboType from
' SalaryMaster. It then lists the linked Customer row's name, address and contact lines in LstAdd
' and moves focus to DtpFrDate. Each query uses the shared MainCon connection, and the Operator
' and Customer queries go through MainForm.StrSql and MainForm.RSS.
Imports System.Data.SqlClient
Partial Public Class FrmStaffPermission
    Inherits System.Windows.Forms.Form

    Private Sub CboStaff1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboStaff1.KeyDown
        If e.KeyCode = Keys.F1 Then
            Dim DepartmentStr As String = ""

            ' Combo text carries its code after a backtick. For "Sales `7", Mid starts after the
            ' backtick, Trim gives "7" and Val gives 7, so " and DepartmentCode=7" is appended.
            ' Text with no backtick makes InStr return 0, so Mid takes the whole text, and a name
            ' starting with a letter gives 0 and adds no filter.
            If Val(Trim(Mid(cboDepartment.Text, InStr(Trim(cboDepartment.Text), "`") + 1))) > 0 Then DepartmentStr = " and DepartmentCode=" & Val(Trim(Mid(cboDepartment.Text, InStr(Trim(cboDepartment.Text), "`") + 1)))
            ' A blank or "ALL" branch lists every operator not flagged in de or Retd. Any other
            ' branch also requires an OperDepartMent row in that branch with an empty EndDate.
            If Trim(CboBranch1.Text) = "" Or Trim(CboBranch1.Text) = "ALL" Then
                CboStaff1 = FillComboBox1(CboStaff1, "select OperName Name,Oper_Code Code from Operator where isnull(de,'')<>'Y' and isnull(Retd,'')<>'Y' " & DepartmentStr & " order by OperName", MainCon, "", 1)
            Else
                CboStaff1 = FillComboBox1(CboStaff1, "select OperName Name,Oper_Code Code from Operator where isnull(de,'')<>'Y'  and isnull(Retd,'')<>'Y'  " & DepartmentStr & " and Oper_Code in(Select Oper_Code from OperDepartMent where Branch in(" & Val(Trim(Mid(Trim(CboBranch1.Text), InStr(Trim(CboBranch1.Text), "`") + 1))) & ")  and isnull(EndDate,'')='' and isnull(De,'')<>'Y' )  order by OperName", MainCon, "", 1)
            End If
            ' Selects the first name so that F1 always leaves a value in the box when any operator
            ' matched.
            If CboStaff1.Items.Count > 0 Then
                CboStaff1.Text = CboStaff1.Items(0)
            End If
        ElseIf e.KeyCode = Keys.Enter Then
            ' A code of 0 skips every lookup and only moves focus on to DtpFrDate.
            If Val(Trim(Mid(CboStaff1.Text, InStr(Trim(CboStaff1.Text), "`") + 1))) <> 0 Then
                MainForm.StrSql = New SqlClient.SqlCommand("select * from Operator where Oper_Code=" & Val(Trim(Mid(CboStaff1.Text, InStr(Trim(CboStaff1.Text), "`") + 1))), MainCon)
                ' Open throws on a connection that is not closed, so the connection is closed
                ' first. This also ends any reader still open on MainCon.
                If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open()
                MainForm.StrSql.ExecuteNonQuery()
                MainForm.RSS = MainForm.StrSql.ExecuteReader
                ' An unknown code shows a message and exits with focus kept on the combo, so no
                ' customer details are loaded.
                If MainForm.RSS.Read = False Then
                    MsgBox("Operator Name Invalid")
                    CboStaff1.Focus()
                    Exit Sub
                End If

                ' A matching SalaryMaster row for the operator's Cuscode, not flagged de, not
                ' Active 'N' and with Fixed 'Y', presets CboType to the shift whose code is 6.
                Dim RSsk As SqlDataReader = SKDATA("select * from SalaryMaster where Cuscode=(select top 1 Cuscode From Operator where Oper_Code=" & Val(Trim(Mid(CboStaff1.Text, InStr(Trim(CboStaff1.Text), "`") + 1))) & ") and isnull(de,'')<>'Y' and isnull(Active,'')<>'N' and isnull(Fixed,'')='Y' ", MainCon)
                If RSsk.Read Then
                    ' The reader is closed on both paths so that the Customer query can reopen
                    ' MainCon.
                    RSsk.Close()

                    CboType = FillComboBox1(CboType, "Select ShiftName Name,ShiftCode Code from Shifts where shiftcode=6 Order by ShiftCode", MainCon, "", 1)
                    If CboType.Items.Count > 0 Then
                        CboType.Text = CboType.Items(0)
                    End If
                Else
                    RSsk.Close()
                End If

                MainForm.StrSql = New SqlClient.SqlCommand("select * from Customer where cuscode=(select top 1 Cuscode From Operator where Oper_Code=" & Val(Trim(Mid(CboStaff1.Text, InStr(Trim(CboStaff1.Text), "`") + 1))) & ") ", MainCon)
                If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open()
                MainForm.StrSql.ExecuteNonQuery()
                MainForm.RSS = MainForm.StrSql.ExecuteReader
                ' ListView.Clear removes both items and columns. Because it also runs for every
                ' row, only the last Customer row read stays on screen, while R still counts every
                ' row.
                With LstAdd
                    .Items.Clear()
                    .Clear()
                    R = 0
                    While MainForm.RSS.Read
                        .Clear()
                        .Columns.Add(IIf(MainForm.RSS!cusname & "" = "", "", MainForm.RSS!cusname), 500, HorizontalAlignment.Left)
                        Dim str As String
                        str = ""
                        ' Appending "" turns a DBNull field into an empty string before the test.
                        ' Only non-blank trimmed values become lines, so the list never holds
                        ' empty entries.
                        str = IIf(MainForm.RSS!sof & "" = "", "", MainForm.RSS!sof)
                        If Trim(str) <> "" Then .Items.Add(Trim(str))

                        str = ""
                        str = IIf(MainForm.RSS!cof & "" = "", "", MainForm.RSS!cof)
                        If Trim(str) <> "" Then .Items.Add(Trim(str))

                        str = ""
                        str = IIf(MainForm.RSS!doorno & "" = "", "", MainForm.RSS!doorno)
                        If Trim(str) <> "" Then .Items.Add(Trim(str))

                        str = ""
                        str = IIf(MainForm.RSS!add1 & "" = "", "", MainForm.RSS!add1)
                        If Trim(str) <> "" Then .Items.Add(Trim(str))

                        str = ""
                        str = IIf(MainForm.RSS!add2 & "" = "", "", MainForm.RSS!add2)
                        If Trim(str) <> "" Then .Items.Add(Trim(str))

                        str = ""
                        str = IIf(MainForm.RSS!add3 & "" = "", "", MainForm.RSS!add3)
                        If Trim(str) <> "" Then .Items.Add(Trim(str))

                        str = ""
                        str = IIf(MainForm.RSS!area & "" = "", "", MainForm.RSS!area)
                        If Trim(str) <> "" Then .Items.Add(Trim(str))

                        str = ""
                        ' City and pincode share one line, separated by three spaces. If both are
                        ' empty, the line is only spaces and Trim drops it. If one is empty, Trim
                        ' removes the leftover spaces.
                        str = IIf(MainForm.RSS!city & "" = "", "", MainForm.RSS!city) & "   " & IIf(MainForm.RSS!pincode & "" = "", "", MainForm.RSS!pincode)
                        If Trim(str) <> "" Then .Items.Add(Trim(str))

                        str = ""
                        str = IIf(MainForm.RSS!phone & "" = "", "", MainForm.RSS!phone)
                        If Trim(str) <> "" Then .Items.Add(Trim(str))

                        str = ""
                        str = IIf(MainForm.RSS!cell & "" = "", "", MainForm.RSS!cell)
                        If Trim(str) <> "" Then .Items.Add(Trim(str))

                        str = ""
                        str = IIf(MainForm.RSS!PanNo & "" = "", "", MainForm.RSS!PanNo)
                        If Trim(str) <> "" Then .Items.Add(Trim(str))

                        str = ""
                        str = IIf(MainForm.RSS!TinNo & "" = "", "", MainForm.RSS!TinNo)
                        If Trim(str) <> "" Then .Items.Add(Trim(str))
                        R = R + 1
                    End While
                    ' R stays 0 only when the operator's Cuscode matched no Customer row.
                    If R = 0 Then
                        MsgBox("Party Name Invalid")
                    End If
                End With
            End If
            DtpFrDate.Focus()
        End If
    End Sub

    Private Sub CboStaff1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboStaff1.Leave
        BackColorSk(sender, 0)
    End Sub

End Class
