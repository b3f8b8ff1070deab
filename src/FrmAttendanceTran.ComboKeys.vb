' Handles focus and key events for the combo boxes and text fields of the attendance entry form.
' Enter and Leave events call BackColorSk with 1 or 0. F1 on a combo reloads its list from the
' database through FillComboBox1. Enter checks the current choice and moves focus to the next
' field: the branch choice narrows the staff lists, and the staff choice sets the shift and fills
' the address list. Codes come from the text after a backtick in each combo's display text, read
' with InStr, Mid and Val. Queries run through SKDATA or through the shared MainForm.StrSql
' command and MainForm.RSS reader on MainCon.
Option Explicit On

Imports System.Data
Imports System.Data.SqlClient


Partial Public Class FrmAttendanceTran
    Inherits System.Windows.Forms.Form

    Private Sub CboVehicle_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboVehicle.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Every Leave handler here passes 0 to BackColorSk, and every Enter handler passes 1.
    ''' </summary>
    Private Sub cboPost_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboPost.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtEndHrs_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtEndHrs.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboBranch1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch1.Enter
        BackColorSk(sender, 1)
    End Sub


    ''' <summary>
    ''' On Enter this fills cboStaff from the chosen branch and moves focus there. On F1 it reloads
    ''' the branch list and opens it.
    ''' </summary>
    Private Sub CboBranch1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch1.KeyDown

        If e.KeyCode = Keys.Enter Then
            ' A blank branch or "ALL" applies no branch filter, so every operator not flagged
            ' de='Y' is listed.
            If Trim(CboBranch1.Text) = "" Or Trim(CboBranch1.Text) = "ALL" Then
                cboStaff = FillComboBox1(cboStaff, "select OperName Name,Oper_Code Code from Operator where isnull(de,'')<>'Y' order by OperName", MainCon, "", 1)
            Else
                ' The branch code is the number after the backtick. For "MAIN `3", InStr finds the
                ' backtick at 6, Mid from 7 gives "3", and Val gives 3, so the query uses Branch
                ' in(3). Only OperDepartMent links with an empty EndDate that are not deleted
                ' count.
                cboStaff = FillComboBox1(cboStaff, "select OperName Name,Oper_Code Code from Operator where isnull(de,'')<>'Y' and Oper_Code in(Select Oper_Code from OperDepartMent where Branch in(" & Val(Trim(Mid(CboBranch1.Text, InStr(Trim(CboBranch1.Text), "`") + 1))) & ")  and isnull(EndDate,'')='' and isnull(De,'')<>'Y' )  order by OperName", MainCon, "", 1)
            End If
            cboStaff.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' The first item is selected only when the list is not empty, so an empty result
            ' raises no index error. SendKeys then sends F4, which opens the ComboBox drop-down.
            CboBranch1 = FillComboBox1(CboBranch1, "select Branch Name,Branchcode Code from Branch where isnull(active,'')<>'N' order by Name", MainCon, "ALL", 1)
            If CboBranch1.Items.Count > 0 Then CboBranch1.Text = CboBranch1.Items(0)
            SendKeys.Send("{F4}")
        End If
    End Sub

    Private Sub CboBranch1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch1.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboBranch1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboBranch1.SelectedIndexChanged

    End Sub

    Private Sub TxtEndHrs_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtEndHrs.TextChanged

    End Sub

    Private Sub TxtRemarks_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRemarks.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtRemarks_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtRemarks.TextChanged

    End Sub

    Private Sub Label26_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label26.Click

    End Sub

    Private Sub CboInOut_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboInOut.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboInOut_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboInOut.KeyDown

        ' Only IN or OUT is accepted, checked after trimming and upper-casing, so "in " passes.
        If e.KeyCode = Keys.Enter Then
            If UCase(Trim(CboInOut.Text)) = "IN" Or UCase(Trim(CboInOut.Text)) = "OUT" Then
                ' For these three company codes DtpDate keeps its current value. For any other
                ' code it is set from the database server clock.
                If UCase(Trim(compcode)) = "SRR34" Or UCase(Trim(compcode)) = "SRRM0" Or UCase(Trim(compcode)) = "SRRD2" Then
                Else
                    ' getdate() returns one row for each row in Code. Only the first is read, and
                    ' if Code is empty DtpDate is left unchanged.
                    Dim Rs = SKDATA("select getdate() Dates from Code", MainCon)
                    If Rs.Read Then
                        ' The format has no seconds field, so a server time of 10:15:42 becomes
                        ' 10:15 when the string is turned back into a date.
                        DtpDate.Value = Format(Rs("Dates"), "dd/MMM/yyyy hh:mm tt")
                    End If
                    Rs.Close()
                End If
                DtpDate.Focus()
            Else
                ' Any other value leaves focus on CboInOut, so the user must correct it before
                ' moving on.
                MsgBox("Invalid Input")
                Exit Sub
            End If
        End If
    End Sub

    Private Sub CboInOut_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboInOut.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboInOut_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboInOut.SelectedIndexChanged

    End Sub

    Private Sub CboStaff1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboStaff1.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' F1 reloads the staff list, filtered by department and branch. Enter checks the chosen
    ''' operator, then sets the shift and the address list.
    ''' </summary>
    Private Sub CboStaff1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboStaff1.KeyDown
        If e.KeyCode = Keys.F1 Then
            Dim DeptFilter As String
            DeptFilter = ""
            ' A department code of 0 adds no filter. This happens when there is no backtick,
            ' because Val of the whole name is then 0.
            If Val(Trim(Mid(cboDepartment.Text, InStr(Trim(cboDepartment.Text), "`") + 1))) > 0 Then
                DeptFilter = " and DepartmentCode=" & Val(Trim(Mid(cboDepartment.Text, InStr(Trim(cboDepartment.Text), "`") + 1)))
            End If

            If Trim(CboBranch1.Text) = "" Or Trim(CboBranch1.Text) = "ALL" Then

                ' Unlike the cboStaff list, this list also leaves out operators with Retd='Y'.
                CboStaff1 = FillComboBox1(CboStaff1, "select OperName Name,Oper_Code Code from Operator where isnull(de,'')<>'Y' and isnull(Retd,'')<>'Y' " & DeptFilter & " order by OperName", MainCon, "", 1)
            Else
                CboStaff1 = FillComboBox1(CboStaff1, "select OperName Name,Oper_Code Code from Operator where isnull(de,'')<>'Y'  and isnull(Retd,'')<>'Y'  " & DeptFilter & " and Oper_Code in(Select Oper_Code from OperDepartMent where Branch in(" & Val(Trim(Mid(CboBranch1.Text, InStr(Trim(CboBranch1.Text), "`") + 1))) & ")  and isnull(EndDate,'')='' and isnull(De,'')<>'Y' )  order by OperName", MainCon, "", 1)
            End If
            If CboStaff1.Items.Count > 0 Then CboStaff1.Text = CboStaff1.Items(0)

        ElseIf e.KeyCode = Keys.Enter Then
            ' A code of 0 skips every lookup, but focus still moves to DtpFrDate.
            If Val(Trim(Mid(CboStaff1.Text, InStr(Trim(CboStaff1.Text), "`") + 1))) = 0 Then

            Else
                MainForm.StrSql = New SqlCommand("select * from Operator where Oper_Code=" & Val(Trim(Mid(CboStaff1.Text, InStr(Trim(CboStaff1.Text), "`") + 1))), MainCon)
                ' The connection is closed first if it is in any state other than Closed, so Open
                ' is not called on an already open connection.
                If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open()
                MainForm.StrSql.ExecuteNonQuery()
                MainForm.RSS = MainForm.StrSql.ExecuteReader

                ' No Operator row for the code shows a message and returns focus to CboStaff1. The
                ' method then exits before the shift or address is touched.
                If MainForm.RSS.Read = False Then
                    MainForm.RSS.Close()
                    MsgBox("Operator Name Invalid")
                    CboStaff1.Focus()
                    Exit Sub
                End If
                MainForm.RSS.Close()

                ' The salary row is found through the operator's Cuscode. Only a row that is not
                ' deleted, not inactive and marked Fixed='Y' changes the shift.
                Dim SalMasrs = SKDATA("select * from SalaryMaster where Cuscode=(select top 1 Cuscode From Operator where Oper_Code=" & Val(Trim(Mid(CboStaff1.Text, InStr(Trim(CboStaff1.Text), "`") + 1))) & ") and isnull(de,'')<>'Y' and isnull(Active,'')<>'N' and isnull(Fixed,'')='Y' ", MainCon)
                If SalMasrs.Read Then
                    SalMasrs.Close()
                    ' The shift list is narrowed to shiftcode 6, and its first entry is selected.
                    ' Without a matching salary row, CboShift keeps its current list and text.
                    CboShift = FillComboBox1(CboShift, "Select ShiftName Name,ShiftCode Code from Shifts where shiftcode=6 Order by ShiftCode", MainCon, "", 1)
                    If CboShift.Items.Count > 0 Then CboShift.Text = CboShift.Items(0)
                Else
                    SalMasrs.Close()
                End If

                ' The operator's Cuscode also selects the Customer row that supplies the address
                ' lines below.
                MainForm.StrSql = New SqlCommand("select * from Customer where cuscode=(select top 1 Cuscode From Operator where Oper_Code=" & Val(Trim(Mid(CboStaff1.Text, InStr(Trim(CboStaff1.Text), "`") + 1))) & ") ", MainCon)
                If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open()
                MainForm.StrSql.ExecuteNonQuery()
                MainForm.RSS = MainForm.StrSql.ExecuteReader

                ' R counts the Customer rows read, and the invalid-party message depends on it.
                With LstAdd
                    .Items.Clear()
                    .Clear()
                    R = 0

                    While MainForm.RSS.Read

                        ' ListView.Clear removes columns and items on each pass. If several rows
                        ' match, only the last row's header and lines remain, while R still counts
                        ' them all.
                        .Clear()
                        ' The customer name becomes the single 500-pixel column header, and each
                        ' non-blank field below becomes one item.
                        .Columns.Add(IIf((MainForm.RSS("cusname") & "") = "", "", MainForm.RSS("cusname")), 500, HorizontalAlignment.Left)
                        Dim Addstr As String = ""

                        Addstr = ""
                        ' Appending "" turns DBNull into an empty string. Fields that are blank
                        ' after trimming are skipped, so the list holds no empty lines.
                        Addstr = IIf((MainForm.RSS("sof") & "") = "", "", MainForm.RSS("sof"))
                        If Trim(Addstr) <> "" Then
                            .Items.Add(Trim(Addstr))
                        End If

                        Addstr = ""
                        Addstr = IIf((MainForm.RSS("cof") & "") = "", "", MainForm.RSS("cof"))
                        If Trim(Addstr) <> "" Then
                            .Items.Add(Trim(Addstr))
                        End If

                        Addstr = ""
                        Addstr = IIf((MainForm.RSS("doorno") & "") = "", "", MainForm.RSS("doorno"))
                        If Trim(Addstr) <> "" Then
                            .Items.Add(Trim(Addstr))
                        End If

                        Addstr = ""
                        Addstr = IIf((MainForm.RSS("add1") & "") = "", "", MainForm.RSS("add1"))
                        If Trim(Addstr) <> "" Then
                            .Items.Add(Trim(Addstr))
                        End If

                        Addstr = ""
                        Addstr = IIf((MainForm.RSS("add2") & "") = "", "", MainForm.RSS("add2"))
                        If Trim(Addstr) <> "" Then
                            .Items.Add(Trim(Addstr))
                        End If

                        Addstr = ""
                        Addstr = IIf((MainForm.RSS("add3") & "") = "", "", MainForm.RSS("add3"))
                        If Trim(Addstr) <> "" Then
                            .Items.Add(Trim(Addstr))
                        End If

                        Addstr = ""
                        Addstr = IIf((MainForm.RSS("area") & "") = "", "", MainForm.RSS("area"))
                        If Trim(Addstr) <> "" Then
                            .Items.Add(Trim(Addstr))
                        End If

                        Addstr = ""
                        ' City and pincode share one line, three spaces apart. Trim removes the
                        ' spaces when one part is missing, so a blank city with pincode "12345"
                        ' gives "12345". Both blank gives "   ", which trims to nothing and is
                        ' skipped.
                        Addstr = IIf((MainForm.RSS("city") & "") = "", "", MainForm.RSS("city")) & "   " & IIf((MainForm.RSS("pincode") & "") = "", "", MainForm.RSS("pincode"))

                        If Trim(Addstr) <> "" Then
                            .Items.Add(Trim(Addstr))
                        End If

                        Addstr = ""
                        Addstr = IIf((MainForm.RSS("phone") & "") = "", "", MainForm.RSS("phone"))

                        If Trim(Addstr) <> "" Then
                            .Items.Add(Trim(Addstr))
                        End If

                        Addstr = ""
                        Addstr = IIf((MainForm.RSS("cell") & "") = "", "", MainForm.RSS("cell"))
                        If Trim(Addstr) <> "" Then
                            .Items.Add(Trim(Addstr))
                        End If

                        Addstr = ""
                        Addstr = IIf((MainForm.RSS("PanNo") & "") = "", "", MainForm.RSS("PanNo"))
                        If Trim(Addstr) <> "" Then
                            .Items.Add(Trim(Addstr))

                        End If

                        Addstr = ""
                        Addstr = IIf((MainForm.RSS("TinNo") & "") = "", "", MainForm.RSS("TinNo"))
                        If Trim(Addstr) <> "" Then
                            .Items.Add(Trim(Addstr))
                        End If

                        R = R + 1
                    End While
                    MainForm.RSS.Close()
                    ' The message only warns. Focus still moves to DtpFrDate after it.
                    If R = 0 Then
                        MsgBox("Party Name Invalid")
                    End If
                End With
            End If
            ' Reached after any Enter that did not exit on an invalid operator, including when the
            ' code is 0.
            DtpFrDate.Focus()
        End If
    End Sub

    Private Sub CboStaff1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboStaff1.Leave
        BackColorSk(sender, 0)
    End Sub
End Class
