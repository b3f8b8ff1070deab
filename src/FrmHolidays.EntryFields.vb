' Keyboard-driven entry handlers for the holidays form. Pressing Enter moves focus along a fixed
' path (in/out choice, date, vehicle, start hours, end hours, type), and Enter in remarks
' validates the entry and calls Save. Pressing F1 on the vehicle and branch combos fills them from
' database lookups. Every Enter and Leave handler here calls BackColorSk, passing 1 when focus
' arrives and 0 when it departs. Pressing Enter on a vehicle reads the highest recorded end hours
' from Production on TranCon and from StaffAttnd on MainCon, and the larger value becomes the
' suggested start hours.
Imports System.Data.SqlClient
Partial Public Class FrmHolidays
    Inherits System.Windows.Forms.Form

#Region "DEC MODULE"

#End Region

    Private Sub DtpDate_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles DtpDate.KeyDown

        If e.KeyCode = Keys.Enter Then
            ' Formatting to "dd/MMM/yyyy" and assigning back drops the time of day, so the date is
            ' compared as midnight.
            DtpDate1.Value = Format(DtpDate.Value, "dd/MMM/yyyy")
            ' The check date is two days before DtpRecDate, for example 10/Mar gives 08/Mar.
            DtpChkDate.Value = Format(DateAdd(DateInterval.Day, -2, DtpRecDate.Value), "dd/MMM/yyyy")
            If DtpDate1.Value < DtpChkDate.Value Then
            End If
            ' A date later than DtpRecDate is rejected and focus stays on the picker, so TxtDays
            ' is reached only with an accepted date.
            If DtpDate1.Value > DtpRecDate.Value Then
                MsgBox("Not Accept Future Date")
                Exit Sub
            End If
            TxtDays.Focus()
        End If

    End Sub

    Private Sub DtpDate_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles DtpDate.ValueChanged

    End Sub

    Private Sub CboType_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles CboType.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboType_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CboType.SelectedIndexChanged

    End Sub

    Private Sub GroupBox1_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles GroupBox1.Enter

    End Sub
    Private Sub DtpFrDate_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles DtpFrDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpToDate.Focus()
        End If
    End Sub

    Private Sub DtpToDate_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles DtpToDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter on the to-date runs the view directly, as though CmdView were clicked, with
            ' SKClick as the event arguments.
            CmdView_Click(CmdView, SKClick)
        End If
    End Sub

    Private Sub CboVehicle_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles CboVehicle.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboVehicle_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles CboVehicle.KeyDown
        Dim cn As SqlDataReader
        Dim hrs As Double
        If e.KeyCode = Keys.F1 Then

            ' F1 reloads the list with active SubProduct rows in category TRANS or LOADS, ordered
            ' by name, and selects the first item if any.
            CboVehicle = FillComboBox1(CboVehicle, _
                         "select SubProName Name,SubCode Code from SubProduct " + _
                         "where isnull(active,'')<>'N' and category in('TRANS','LOADS') order by Name", MainCon, "ALL", 1)
            If CboVehicle.Items.Count > 0 Then
                CboVehicle.Text = CboVehicle.Items(0)
            End If
        ElseIf e.KeyCode = Keys.Enter Then
            hrs = 0
            ' The machine code is whatever follows the backtick. For example, "Lorry`12" gives
            ' InStr 6, so Mid starts at 7 and Val returns 12. With no backtick, InStr is 0, Mid
            ' takes the whole text, and Val of a leading name gives 0. The query takes the largest
            ' EndHrs on or before the chosen date, skipping rows where de is 'Y'.
            cn = SKDATA("select max(EndHrs) Hrs from Production where isnull(de,'')<>'Y' and machineCode =" & Val(Mid(CboVehicle.Text, InStr(CboVehicle.Text, "`") + 1)) & " and Rdate<='" & Format(DtpDate.Value, "dd/MMM/yyyy") & "' ", TranCon)
            If cn.Read Then
                ' MAX over no rows returns NULL, and appending "" lets Val turn that into 0
                ' instead of failing.
                hrs = Val(cn.Item("Hrs") & "")
            End If
            cn.Close()
            TxtStartHrs.Text = Val(hrs)
            hrs = 0
            ' The same maximum is read from StaffAttnd on MainCon, where the code is matched
            ' against subcode and the date against Adate.
            cn = SKDATA("select max(EndHrs) Hrs from StaffAttnd where isnull(de,'')<>'Y' and subcode =" & Val(Mid(CboVehicle.Text, InStr(CboVehicle.Text, "`") + 1)) & " and Adate<='" & Format(DtpDate.Value, "dd/MMM/yyyy") & "' ", MainCon)
            If cn.Read Then
                hrs = Val(cn.Item("Hrs") & "")
            End If
            cn.Close()
            ' The larger reading wins. For example, Production 1520 and StaffAttnd 1534 leave 1534
            ' as the start hours.
            If Val(hrs) > Val(TxtStartHrs.Text) Then
                TxtStartHrs.Text = Val(hrs)
            End If
            TxtStartHrs.Focus()

        End If
    End Sub

    Private Sub TxtStartHrs_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles TxtStartHrs.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtStartHrs_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TxtStartHrs.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' End hours are cleared each time start hours are confirmed, so a stale value is never
            ' carried into the new entry.
            TxtEndHrs.Text = ""
            TxtEndHrs.Focus()
        End If
    End Sub

    Private Sub TxtStartHrs_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles TxtStartHrs.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtStartHrs_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TxtStartHrs.TextChanged

    End Sub

    Private Sub TxtRemarks_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles TxtRemarks.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtRemarks_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TxtRemarks.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Save is reached only with a non-blank type.
            If Trim(CboType.Text) = "" Then
                MsgBox("Type is not Proper")
                Exit Sub
            End If
            ' Val gives 0 for empty or non-numeric text, so any such days value needs the user to
            ' answer Yes before saving.
            If Val(TxtDays.Text) = 0 Then
                If MsgBox("Invalid Days Are You Allow", MsgBoxStyle.YesNo, "M.Rajan") = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If
            Call Save()
        End If
    End Sub

    Private Sub TxtEndHrs_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles TxtEndHrs.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtEndHrs_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TxtEndHrs.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboType.Focus()
        End If
    End Sub

    Private Sub CboVehicle_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles CboVehicle.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboVehicle_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CboVehicle.SelectedIndexChanged

    End Sub

    Private Sub cboPost_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles cboPost.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtEndHrs_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles TxtEndHrs.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboBranch1_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles CboBranch1.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboBranch1_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles CboBranch1.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboType.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            CboBranch1 = FillComboBox1(CboBranch1, _
            "select Branch Name,Branchcode Code from Branch where isnull(active,'')<>'N' order by Name", MainCon, "ALL", 1)
            If CboBranch1.Items.Count > 0 Then
                CboBranch1.Text = CboBranch1.Items(0)
            End If
            ' After the branch list is loaded, sending F4 drops the list open so the user can pick
            ' straight away.
            System.Windows.Forms.SendKeys.Send("{F4}")
        End If
    End Sub

    Private Sub CboBranch1_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles CboBranch1.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboBranch1_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CboBranch1.SelectedIndexChanged

    End Sub

    Private Sub TxtEndHrs_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TxtEndHrs.TextChanged

    End Sub

    Private Sub TxtRemarks_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles TxtRemarks.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtRemarks_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TxtRemarks.TextChanged

    End Sub

    Private Sub Label26_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Label26.Click

    End Sub

    Private Sub CboInOut_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles CboInOut.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboInOut_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles CboInOut.KeyDown
        Dim CN As SqlDataReader
        If e.KeyCode = Keys.Enter Then
            ' Only IN or OUT is accepted, ignoring case and surrounding spaces. Anything else
            ' shows a message and leaves focus on the combo.
            If (UCase(Trim(CboInOut.Text)) = "IN") Or (UCase(Trim(CboInOut.Text)) = "OUT") _
             Then
                ' For every company code except SRR34, the date is overwritten with the database
                ' server's current date and time, taken from the first row read from Code. The
                ' format keeps hours and AM/PM.
                If Not UCase(Trim(compcode)) = "SRR34" Then
                    CN = SKDATA("select getdate() Dates from Code", MainCon)
                    If CN.Read Then
                        DtpDate.Value = Format(CN.Item("Dates"), "dd/MMM/yyyy hh:mm tt")
                    End If
                    CN.Close()
                End If
                DtpDate.Focus()
            Else
                MsgBox("Invalid Input")
            End If

        End If
    End Sub


    Private Sub CboInOut_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles CboInOut.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboInOut_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CboInOut.SelectedIndexChanged

    End Sub

    Private Sub CboStaff1_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles CboStaff1.Enter
        BackColorSk(sender, 1)
    End Sub

End Class
